#!/bin/bash
# Mail stand-in: stands in for the mail provider's SMTP and POP3 servers with Debian's
# postfix and dovecot-pop3d on 127.0.0.1. Test domain lorvo.test, mailboxes
# alice@lorvo.test (password alice-pass) and bob@lorvo.test (password bob-pass).
# SMTP on 25 and 587 (STARTTLS) with login, POP3 on 110 and 995 (SSL), a self-made
# certificate for localhost that Mono trusts. Run as root; running it twice does no harm.
set -e
export DEBIAN_FRONTEND=noninteractive
if ! command -v postfix >/dev/null || ! command -v dovecot >/dev/null || ! command -v cert-sync >/dev/null ; then
    echo "postfix postfix/main_mailer_type select No configuration" | debconf-set-selections
    apt-get install -y postfix dovecot-pop3d ca-certificates-mono openssl
fi
conf=/etc/lorvotro-mail
mkdir -p $conf /var/mail/vhosts
id vmail >/dev/null 2>&1 || useradd -r -d /var/mail/vhosts -s /usr/sbin/nologin vmail
chown vmail:vmail /var/mail/vhosts
if [ ! -f $conf/localhost.crt ]; then
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=localhost \
        -addext subjectAltName=DNS:localhost -keyout $conf/localhost.key -out $conf/localhost.crt
    cp $conf/localhost.crt /usr/local/share/ca-certificates/lorvotro-localhost.crt
    update-ca-certificates
    cert-sync /etc/ssl/certs/ca-certificates.crt
fi
printf '%s\n' 'alice@lorvo.test:{PLAIN}alice-pass' 'bob@lorvo.test:{PLAIN}bob-pass' > $conf/passwd
printf '%s\n' 'alice@lorvo.test lorvo.test/alice/' 'bob@lorvo.test lorvo.test/bob/' > $conf/mailboxes
[ -f /etc/postfix/main.cf ] || cp /usr/share/postfix/main.cf.debian /etc/postfix/main.cf
postconf -e inet_interfaces=loopback-only myhostname=localhost mydestination=localhost \
    virtual_mailbox_domains=lorvo.test virtual_mailbox_base=/var/mail/vhosts \
    virtual_mailbox_maps=texthash:$conf/mailboxes \
    virtual_uid_maps=static:$(id -u vmail) virtual_gid_maps=static:$(id -g vmail) \
    smtpd_sasl_type=dovecot smtpd_sasl_path=private/auth smtpd_sasl_auth_enable=yes \
    smtpd_tls_cert_file=$conf/localhost.crt smtpd_tls_key_file=$conf/localhost.key \
    smtpd_tls_security_level=may \
    "smtpd_relay_restrictions=permit_sasl_authenticated, reject_unauth_destination"
postconf -M submission/inet="submission inet n - y - - smtpd"
cat > $conf/dovecot.conf <<CONF
protocols = pop3
listen = 127.0.0.1, ::1
base_dir = /run/lorvotro-dovecot
ssl = yes
ssl_cert = <$conf/localhost.crt
ssl_key = <$conf/localhost.key
disable_plaintext_auth = no
auth_mechanisms = plain login
first_valid_uid = 1
mail_location = maildir:/var/mail/vhosts/%d/%n
log_path = /var/log/lorvotro-dovecot.log
passdb {
  driver = passwd-file
  args = $conf/passwd
}
userdb {
  driver = static
  args = uid=vmail gid=vmail home=/var/mail/vhosts/%d/%n
}
service auth {
  unix_listener /var/spool/postfix/private/auth {
    mode = 0660
    user = postfix
    group = postfix
  }
}
CONF
# the daemons keep no standard streams, so that a pipe on this script ends with it
# (a dovecot that its package may have started with the default configuration is stopped first)
(dovecot stop || true
 if kill -0 "$(cat /run/lorvotro-dovecot/master.pid)"; then dovecot -c $conf/dovecot.conf reload; else dovecot -c $conf/dovecot.conf; fi
 if postfix status >/dev/null 2>&1; then postfix reload; else postfix start; fi) </dev/null >/dev/null 2>&1
for port in 25 587 110 995; do
    for i in $(seq 50); do (echo >/dev/tcp/127.0.0.1/$port) 2>/dev/null && break; sleep 0.2; done
done
