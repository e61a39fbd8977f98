''' <summary>
''' These are end-to-end tests of sending, receiving, storing, reading, deleting and replying
''' through MainForm, against a mail server on localhost (SMTP on 25, POP3 on 110) and the SQLite
''' store file. SendForm fills the send tab for alice writing to bob. ReceiveForm opens the receive
''' tab as bob with an empty store, and FillBobsMailbox seeds bob's mailbox with two marked mails
''' and one unmarked mail. All tests share bob's mailbox and the store file, so each one first
''' empties or deletes what it relies on. Test parallelization is turned off in FormDriver.
''' </summary>
Public Class MailTests
    ''' <summary>
    ''' Must equal the private mark in EmailRS.
    ''' </summary>
    Private Const Mark As String = "*<迈普尔加密邮件>*"

    Private Function SendForm(password As String) As MainForm
        Dim form = NewForm()
        form.sendmailqian_txtbox.Text = "alice"
        form.sendmailhou_txtbox.Text = Domain
        form.sendmailserver_txtbox.Text = "localhost"
        form.rmailaddr_txtbox.Text = "bob@" & Domain
        form.sendMailPwd_txtbox.Text = password
        form.passwd_txtbox.Text = "pw"
        form.mess_txtbox.Text = "邮件正文"
        ' The cipher text is set directly, so the send tests do not need the licence-gated encrypt
        ' button.
        form.result_txtbox.Text = Text3Des.EncodingText("邮件正文", "pw")
        Return form
    End Function

    ' The receive tab opened, logged in as bob, with a fresh store.
    Private Function ReceiveForm() As MainForm
        ' An empty store makes LastREmailTime MinValue, so the first new-mail receive takes every
        ' marked mail.
        DeleteStore()
        Dim form = NewForm()
        form.maintcl.SelectedTab = form.ReceiveEmail_tp
        Application.DoEvents()
        form.cry_r_email__qian_txtbox.Text = "bob"
        form.cry_r_email__hou_txtbox.Text = Domain
        form.email_sever_txtbox.Text = "localhost"
        form.r_email_pwd_txtbox.Text = "bob-pass"
        form.is_ssl_cbx.Checked = False
        form.email_pwd_txtbox.Text = "pw"
        Return form
    End Function

    ' Two marked mails from alice (cipher text of "第一封" and "第二封" with password pw) and one unmarked.
    Private Sub FillBobsMailbox()
        EmptyMailbox("bob")
        For Each body In {"第一封", "第二封"}
            ' SendEmailMessage returns the subject, which contains the mark unless the send failed
            ' and it returned "error".
            Assert.Contains(Mark, EmailRS.SendEmailMessage("localhost", "alice@" & Domain, "bob@" & Domain, "alice-pass",
                                                          Text3Des.EncodingText(body, "pw"), False, False))
        Next
        Using client As New Net.Mail.SmtpClient("localhost", 25)
            client.Send("alice@" & Domain, "bob@" & Domain, "no mark", "plain")
        End Using
        ' Waits until all three mails have arrived, so that a later receive lists them.
        Mailbox("bob", 3)
    End Sub

    Private Sub Receive(button As Button, form As MainForm)
        button.PerformClick()
        ' The receive button is enabled again when a run ends.
        WaitFor(Function() form.receive_email_btn.Enabled)
    End Sub

    <Fact>
    Public Sub SendEncryptedMailOverSslAndPlainReachesRecipient()
        EmptyMailbox("bob")
        Using form = SendForm("alice-pass")
            Unlock(form.email_send_btn)
            Assert.StartsWith("邮件发送成功，邮件主题为：" & Mark, ReadBox(AddressOf form.email_send_btn.PerformClick))
            form.send_is_ssl_cb.Checked = False
            ReadBox(AddressOf form.email_send_btn.PerformClick)
            For Each mail In Mailbox("bob", 2)
                Assert.Contains(Mark, mail.Subject)
                ' Trimmed because the mail body can come back with an added line ending.
                Assert.Equal(form.result_txtbox.Text, mail.TextBody.Trim())
                Assert.Equal("alice@" & Domain, mail.From.Mailboxes.Single().Address)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SendReplyIsMarkedAsReply()
        EmptyMailbox("bob")
        Using form = SendForm("alice-pass")
            Unlock(form.reply_send_email_btn)
            ReadBox(AddressOf form.reply_send_email_btn.PerformClick)
            Assert.StartsWith("回复:" & Mark, Mailbox("bob", 1).Single().Subject)
        End Using
    End Sub

    <Fact>
    Public Sub SendWithWrongPasswordOrMissingFieldShowsMessage()
        Using form = SendForm("wrong-pass")
            Unlock(form.email_send_btn)
            ' A wrong SMTP password makes SendEmailMessage return "error", and the form reports it
            ' with this message.
            Assert.Equal("邮件发送失败，请检查邮箱配置！", ReadBox(AddressOf form.email_send_btn.PerformClick))
            form.rmailaddr_txtbox.Text = ""
            Assert.Equal("请输入收件邮箱", ReadBox(AddressOf form.email_send_btn.PerformClick))
            form.rmailaddr_txtbox.Text = "bob@" & Domain
            form.result_txtbox.Text = ""
            Assert.Equal("请加密后再发送", ReadBox(AddressOf form.email_send_btn.PerformClick))
        End Using
    End Sub

    <Fact>
    Public Sub StoredMailsAreListedOnOpeningReceiveTabAlsoAfterRestart()
        DeleteStore()
        Dim db As New Sqlite3(True)
        ' Only the subject and date are set; every other field stays "".
        db.AddEmail(New Sqlite3.EmailInfo With {.subject = Mark & "old", .emaildate = "2026-01-01 08:00:00"})
        db.AddEmail(New Sqlite3.EmailInfo With {.subject = Mark & "new", .emaildate = "2026-02-01 08:00:00"})
        ' Each pass builds a new form that reads the same file, so the list must come from the
        ' store and not from an earlier form.
        For restart = 1 To 2
            Using form = NewForm()
                form.maintcl.SelectedTab = form.ReceiveEmail_tp
                Application.DoEvents()
                ' Newest first: the February mail comes before the January one.
                Assert.Equal({Mark & "new", Mark & "old"}, form.remail_list_lbx.Items.Cast(Of String))
            End Using
        Next
        Assert.Equal(New DateTime(2026, 2, 1, 8, 0, 0), db.LastREmailTime)
    End Sub

    <Fact>
    Public Sub StoreGivesCachedListUntilRefreshed()
        DeleteStore()
        Dim db As New Sqlite3(True)
        Assert.Equal(DateTime.MinValue, db.LastREmailTime)
        Assert.Empty(db.EmailDbContent)
        Assert.True(db.AddEmail(New Sqlite3.EmailInfo With {.subject = "a", .emaildate = "2026-03-01 08:00:00"}))
        ' The same subject again inserts nothing and gives False.
        Assert.False(db.AddEmail(New Sqlite3.EmailInfo With {.subject = "a", .emaildate = "2026-03-01 08:00:00"}))
        ' Still empty because the cached list was read before the insert.
        Assert.Empty(db.EmailDbContent)
        db.IsRefresh = True
        Assert.Single(db.EmailDbContent)
    End Sub

    <Fact>
    Public Sub ReceiveNewTakesOnlyNewerMarkedMailsAndReceiveAllOverSslStoresNoneTwice()
        FillBobsMailbox()
        Using form = ReceiveForm()
            Receive(form.receive_email_btn, form)
            Assert.Equal("完成!", form.worked_result_lb.Text)
            Assert.Equal("邮件收取完毕", form.working_lb.Text)
            Assert.Equal(2, form.remail_list_lbx.Items.Count)
            Assert.All(form.remail_list_lbx.Items.Cast(Of String), Sub(s) Assert.Contains(Mark, s))
            ' Stored dates keep whole seconds only. The new mail's Date must be strictly later
            ' than MAX(emaildate), or the new-mail scan stops at it.
            Threading.Thread.Sleep(1100)
            EmailRS.SendEmailMessage("localhost", "alice@" & Domain, "bob@" & Domain, "alice-pass", "x", False, False)
            Mailbox("bob", 4)
            Receive(form.receive_email_btn, form)
            ' Only the one new marked mail was listed, so the progress bar's maximum is 1.
            Assert.Equal(1, form.working_pb.Maximum)
            Assert.Equal(3, form.remail_list_lbx.Items.Count)
            Assert.Equal(3, New Sqlite3(True).EmailDbContent.Count)
            form.is_ssl_cbx.Checked = True
            ' Receive-all lists all four mails. The unmarked mail is not stored, and the three
            ' marked ones already share subjects with stored rows, so INSERT OR IGNORE keeps the
            ' count at 3.
            Receive(form.receive_all_email_btn, form)
            Assert.Equal("完成!", form.worked_result_lb.Text)
            Assert.Equal(3, form.remail_list_lbx.Items.Count)
            Assert.Equal(3, New Sqlite3(True).EmailDbContent.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ReceiveWithWrongPasswordShowsMessageAndStopEndsTheRun()
        FillBobsMailbox()
        Using form = ReceiveForm()
            form.r_email_pwd_txtbox.Text = "wrong"
            Assert.Equal("邮件收取错误，请检查邮箱配置！", ReadBox(AddressOf form.receive_email_btn.PerformClick))
            form.r_email_pwd_txtbox.Text = "bob-pass"
            form.receive_all_email_btn.PerformClick()
            ' Cancels straight after the start, while the run is still going.
            form.cancel_receive_email_btn.PerformClick()
            WaitFor(Function() form.receive_email_btn.Enabled)
            Assert.Equal("取消!", form.worked_result_lb.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ReadDeleteAndReplyToReceivedMail()
        FillBobsMailbox()
        Using form = ReceiveForm()
            Receive(form.receive_all_email_btn, form)
            form.remail_list_lbx.SelectedIndex = 0
            Assert.Contains("发件人:alice@" & Domain & "     收件人:bob@" & Domain, form.email_subject_txtbox.Text)
            ' Index 0 is the newest mail, 第二封, decrypted with pw from email_pwd_txtbox.
            Assert.Equal("第二封", form.remail_txtbox.Text)
            form.email_pwd_txtbox.Text = "wrong"
            form.remail_list_lbx.SelectedIndex = 1
            Assert.Equal("密码错误！", form.decry_result_lb.Text)
            form.email_pwd_txtbox.Text = ""
            form.remail_list_lbx.SelectedIndex = 0
            Assert.Equal("密码为空！", form.decry_result_lb.Text)

            form.email_pwd_txtbox.Text = "pw"
            Dim kept As String = form.remail_list_lbx.Items(1)
            ' Yes answers the confirmation box.
            ReadBox(AddressOf form.delete_email_btn.PerformClick, DialogResult.Yes)
            Assert.Equal({kept}, form.remail_list_lbx.Items.Cast(Of String))
            form.remail_list_lbx.SelectedIndex = 0
            Assert.Equal("第一封", form.remail_txtbox.Text)
            ' The row is also gone from the store, not just from the list.
            Assert.Equal(kept, New Sqlite3(True).EmailDbContent.Cast(Of Sqlite3.EmailInfo).Single().subject)

            Unlock(form.reply_email_btn)
            form.reply_email_btn.PerformClick()
            Assert.Same(form.text_encry_tp, form.maintcl.SelectedTab)
            Assert.Equal("bob", form.sendmailqian_txtbox.Text)
            Assert.Equal(Domain, form.sendmailhou_txtbox.Text)
            ' The reply takes the sender from the receive tab and the recipient from the mail's
            ' From. The server is smtp. followed by the domain, not the receive tab's localhost.
            Assert.Equal("smtp." & Domain, form.sendmailserver_txtbox.Text)
            Assert.Equal("alice@" & Domain, form.rmailaddr_txtbox.Text)
            Assert.Equal("bob-pass", form.sendMailPwd_txtbox.Text)
            Assert.Equal("pw", form.passwd_txtbox.Text)
            Assert.EndsWith(vbCrLf & "第一封", form.mess_txtbox.Text)
            ' ReceiveForm left is_ssl_cbx unchecked.
            Assert.False(form.send_is_ssl_cb.Checked)
        End Using
    End Sub
End Class
