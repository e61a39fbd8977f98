Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.Management
Imports System.Text

''' <summary>
''' Windows form that encrypts and decrypts text with Text3Des under a user password, sends the
''' ciphertext by mail through EmailRS, and receives mail on BackgroundWorker1 into a list backed by
''' a Sqlite3 store. Encrypting and sending only become available after the stored registration code
''' passes the hardware check in MainForm_Load.
''' </summary>
Public Class MainForm
    ''' <summary>
    ''' Subkey name under HKEY_CURRENT_USER\SOFTWARE. Both the registration handler and
    ''' MainForm_Load build the same path from it, ending in a "reginfo" subkey, so a saved name and
    ''' code are found again at the next start.
    ''' </summary>
    Private ReadOnly RegInfoName As String = "velsatia"

    ''' <summary>
    ''' Trims both inputs and encrypts only when both are non-empty. Otherwise the result box is set
    ''' to an empty string. The progress bar runs from 0 to 2 in steps of 1: one step before
    ''' encrypting and one at the end, so an empty input leaves it at 1 of 2.
    ''' </summary>
    Private Sub encrypt_btn_Click(sender As Object, e As EventArgs) Handles encrypt_btn.Click
        Dim mess As String = Trim(mess_txtbox.Text)
        Dim passwd As String = Trim(passwd_txtbox.Text)
        Dim restxt As String = ""
        working_lb.Text = "消息、邮件、文本加密"
        InitPB(2, 0, 0, 1)
        If mess.Length > 0 And passwd.Length > 0 Then
            working_pb.PerformStep()
            restxt = Text3Des.EncodingText(mess, passwd)
        Else
            restxt = ""
            MsgBox("密码为空或源文本为空", , "提示")
        End If
        result_txtbox.Text = restxt

        ' Runs on both branches, so the label reads "完成" even after the empty-input warning.
        working_pb.PerformStep()
        worked_result_lb.Text = "完成"
    End Sub
    ''' <summary>
    ''' Works in the opposite direction from encrypt_btn_Click: it reads the result box and writes
    ''' the source box. Whatever path is taken, the source box is overwritten at the end. On empty
    ''' input or any failure it becomes empty.
    ''' </summary>
    Private Sub decrypt_btn_Click(sender As Object, e As EventArgs) Handles decrypt_btn.Click
        Dim mess As String = Trim(result_txtbox.Text)
        Dim passwd As String = Trim(passwd_txtbox.Text)
        Dim restxt As String = ""
        working_lb.Text = "消息、邮件、文本解密"
        InitPB(2, 0, 0, 1)
        If mess.Length > 0 And passwd.Length > 0 Then
            Try
                working_pb.PerformStep()
                restxt = Text3Des.DecodingText(mess, passwd)
                working_pb.PerformStep()
                worked_result_lb.Text = "完成"
            Catch ex As CryptographicException
                restxt = ""
                worked_result_lb.Text = "错误"
                MsgBox("密码错误", , "提示")
            Catch ex2 As Exception
                worked_result_lb.Text = "错误"
                MsgBox("请检查待解密文本正确性", , "提示")
            End Try
        Else
            MsgBox("密码为空或源文本为空", , "提示")
        End If
        mess_txtbox.Text = restxt
    End Sub
    Private Sub clear_btn_Click(sender As Object, e As EventArgs) Handles clear_btn.Click
        mess_txtbox.Text = ""
        result_label.Text = ""
        result_txtbox.Text = ""
        ' Uses a single space rather than an empty string, because Clipboard.SetText throws on an
        ' empty string.
        My.Computer.Clipboard.SetText(" ")
        MsgBox("系统剪粘板和文本框已经清空！", , "提示")
    End Sub
    Private Sub paste_btn_Click(sender As Object, e As EventArgs) Handles paste_stxt_btn.Click
        mess_txtbox.Text = My.Computer.Clipboard.GetText()
    End Sub
    ''' <summary>
    ''' Clipboard access can fail while another process holds the clipboard open. The handler pumps
    ''' pending messages once and retries a single time. A second failure is not caught.
    ''' </summary>
    Private Sub cpy_result_btn_Click(sender As Object, e As EventArgs) Handles cpy_dtxt_btn.Click
        Dim cpytxt As String = Trim(result_txtbox.Text)
        If cpytxt <> "" Then
            Try
                My.Computer.Clipboard.SetText(cpytxt)
            Catch err As Exception
                Application.DoEvents()
                My.Computer.Clipboard.SetText(cpytxt)
            End Try
        End If
    End Sub
    Private Sub cpy_stxt_btn_Click(sender As Object, e As EventArgs) Handles cpy_stxt_btn.Click
        If Trim(mess_txtbox.Text) <> "" Then
            Try
                My.Computer.Clipboard.SetText(mess_txtbox.Text)
            Catch err As Exception
                Application.DoEvents()
                My.Computer.Clipboard.SetText(mess_txtbox.Text)
            End Try
        End If
    End Sub
    Private Sub paste_dtxt_btn_Click(sender As Object, e As EventArgs) Handles paste_dtxt_btn.Click
        result_txtbox.Text = My.Computer.Clipboard.GetText()
    End Sub
    Private Sub email_send_btn_Click(sender As Object, e As EventArgs) Handles email_send_btn.Click
        sendCryEmail(False, send_is_ssl_cb.Checked)
    End Sub
    ''' <summary>
    ''' Shared by plain send (isReply False) and reply send (isReply True). The checks run in order:
    ''' sender prefix and domain, recipient, SMTP server, mail password, then both text boxes
    ''' non-empty. The first missing item stops the send with a message. Requiring both the source
    ''' and result boxes is how it insists that encryption happened first. The ciphertext in
    ''' result_txtbox is what gets sent.
    ''' </summary>
    Private Sub sendCryEmail(isReply As Boolean, isSsl As Boolean)
        working_lb.Text = "发送加密文本邮件"
        InitPB(2, 0, 0, 1)
        Dim sendMail As String = ""
        Dim q As String = ""
        Dim h As String = ""
        Dim rMail As String = ""
        Dim smtpServer As String = ""
        Dim sendMailPwd As String = ""
        q = Trim(sendmailqian_txtbox.Text)
        h = Trim(sendmailhou_txtbox.Text)
        rMail = Trim(rmailaddr_txtbox.Text)
        If q.Length > 0 And h.Length > 0 Then
            sendMail = q & "@" & h
        Else
            MsgBox("请输入发件邮箱", , "提示")
            Exit Sub
        End If
        If rMail.Length <= 0 Then
            MsgBox("请输入收件邮箱", , "提示")
            Exit Sub
        End If
        smtpServer = sendmailserver_txtbox.Text
        If smtpServer.Length <= 0 Then
            MsgBox("请输入发件邮箱smtp服务器", , "提示")
            Exit Sub
        End If
        sendMailPwd = sendMailPwd_txtbox.Text
        ' The first progress step is taken before the password check, so a missing password leaves
        ' the bar at 1 of 2.
        working_pb.PerformStep()
        If sendMailPwd.Length <= 0 Then
            MsgBox("请输入发件邮箱密码", , "提示")
            Exit Sub
        End If
        Dim resTxt As String = Trim(result_txtbox.Text)
        Dim mess As String = Trim(mess_txtbox.Text)
        If resTxt.Length <= 0 Or mess.Length <= 0 Then
            MsgBox("请加密后再发送", , "提示")
            encrypt_btn.Focus()
            Exit Sub
        End If
        ' SendEmailMessage reports failure with the literal string "error". Any other return value
        ' is taken as the subject that was used and is shown to the user.
        Dim sendResult As String = EmailRS.SendEmailMessage(smtpServer, sendMail, rMail, sendMailPwd, resTxt, isReply, isSsl)
        If sendResult <> "error" Then
            working_pb.PerformStep()
            worked_result_lb.Text = "完成"
            MsgBox("邮件发送成功，邮件主题为：" & sendResult)
        Else
            MsgBox("邮件发送失败，请检查邮箱配置！")
        End If
    End Sub
    ''' <summary>
    ''' Builds the machine fingerprint that registration codes are compared against. Processor and
    ''' disk values come from the last object WMI returns. The MAC comes from the first adapter with
    ''' IPEnabled true. Any part that is not found stays an empty string.
    ''' </summary>
    Private Function getHardWareId() As String
        Dim resWord As String = ""
        Dim sha1 As New SHA1CryptoServiceProvider
        Dim mbsearch As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_Processor")
        Dim pidstr As String = ""
        For Each info As ManagementObject In mbsearch.Get
            pidstr = info("ProcessorId").ToString
        Next
        Dim macstr As String = ""
        Dim search1 As New System.Management.ManagementObjectSearcher("select * from win32_NetworkAdapterConfiguration")
        Dim info11 As ManagementObjectCollection = search1.Get()
        For Each obj As ManagementObject In info11
            If Convert.ToBoolean(obj("IPEnabled")) = True Then
                macstr = obj("MACAddress").ToString()
                Exit For
            End If
        Next
        Dim searcher As New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
        Dim diskSN As String = "" 'disk 序列号 
        For Each [Property] As ManagementObject In searcher.Get()
            diskSN = CStr([Property]("signature"))
        Next
        ' The parts are joined without separators. The result is turned into UTF-16 little-endian
        ' bytes and printed as hex with the dashes removed, so each character becomes four hex
        ' digits. For example, "AB" gives bytes 41 00 42 00 and then "41004200".
        resWord = pidstr + macstr + diskSN
        Return BitConverter.ToString(Encoding.Unicode.GetBytes(resWord)).Replace("-", "")
    End Function
    ''' <summary>
    ''' Validates a registration code against this machine. The key is built from fixed substrings
    ''' of two constant strings plus the user's name encrypted under another substring. The code is
    ''' decrypted with that key and compared character by character with the hardware id. The
    ''' outcome is folded into ismr so that only an exact match leaves a non-zero last digit.
    ''' </summary>
    Private Sub zhuce_btn_Click(sender As Object, e As EventArgs) Handles zhuce_btn.Click
        Dim pswd As String = ""
        Dim zcma As String = ""
        zcma = Trim(zhuce_txtbox.Text)
        pswd = Trim(name_txtbox.Text)
        If pswd.Length <= 0 Or zcma.Length <= 0 Then
            MsgBox("注册名字为空或注册码为空！", , "提示")
            Exit Sub
        End If
        ' The base value 10000 ends in 0, and each path adds an amount. Exact match adds 1, giving
        ' 10001. A mismatch adds 10, giving 10010. A CryptographicException adds 100, giving
        ' 10100. Any other error adds 1000, giving 11000. If the lengths differ, nothing is added
        ' and the value stays 10000.
        Dim ismr As Integer = 10000
        Dim name As String = ""
        Dim hardid As String = ""
        hardid = getHardWareId()
        If hardid.Length > 0 Then
            hardId_txtbox.Text = hardid
        End If
        Dim jiamm1 As String = "qYnNnGzl#6tRGtfp#qz4sPlw9da!YV%Dm*2ThgR&LoH4upX1NFM&JSBlTnGtuswEKVpmMvrMybA%w1$fD1EyfQlDJfI94DhB27b"
        Dim jiamm2 As String = "0JVc3HyyhBhycNIZUd8e7Q$0wL0lTgCOOihKrM6vayA5y*ccRVHQunbu!8r!EmCZ!6VGrLCP*SyNcjWEXPvyObapWX33iZg7FW9"
        Dim jmpwd As String = Text3Des.EncodingText(pswd, jiamm2.Substring(16, 22))
        Try
            name = Text3Des.DecodingText(zcma, jiamm1.Substring(20, 48) & jiamm2.Substring(60, 28) & jmpwd)
            If name.Length > 0 And hardid.Length > 0 And hardid.Length = name.Length Then
                Dim a As Integer = 0
                Dim ms As Integer = 0
                For a = 0 To hardid.Length - 1
                    ' GetNumericValue returns 0–9 for decimal digits and -1 for other characters.
                    ' The absolute differences are summed over every position, so a total of zero
                    ' means the numeric values agree at each position.
                    ms = ms + Math.Abs(Char.GetNumericValue(hardid.Chars(a)) - Char.GetNumericValue(name.Chars(a)))
                Next
                If ms <= 0 Then
                    ms = 1
                Else
                    ms = 10
                End If
                ismr = ismr + ms
            End If
        Catch ex As CryptographicException
            ismr = ismr + 100
        Catch ex2 As Exception
            ismr = ismr + 1000
        End Try

        ' A non-zero Integer is True here, so only the exact-match total (last digit 1) shows the
        ' registered label and disables the register button.
        If ismr Mod 10 Then
            zhuce_lbl.Visible = True
            zhuce_btn.Enabled = False

        Else
            zhuce_lbl.Visible = False
            zhuce_btn.Enabled = True

        End If
        ' The name and code are saved even when validation fails. The next MainForm_Load re-checks
        ' them and sets the feature buttons from the result.
        Dim reg As RegistryKey
        reg = Registry.CurrentUser.OpenSubKey("SOFTWARE", True).CreateSubKey(RegInfoName).CreateSubKey("reginfo")
        reg.SetValue("name", pswd)
        reg.SetValue("reg", zcma)
    End Sub
    ''' <summary>
    ''' On startup, restores any saved registration and reruns the same check as zhuce_btn_Click,
    ''' with a base of 1000. The encrypt and send buttons are shown and enabled only when the last
    ''' digit of ismr is non-zero. With no saved name or code, they stay hidden.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim reg As RegistryKey
        ' CreateSubKey opens the key if it already exists, so the first run creates an empty key.
        ' GetValue then falls back to the "" defaults.
        reg = Registry.CurrentUser.OpenSubKey("SOFTWARE", True).CreateSubKey(RegInfoName).CreateSubKey("reginfo")
        Dim name As String = ""
        Dim zcma As String = ""
        name = reg.GetValue("name", "")
        zcma = reg.GetValue("reg", "")
        Dim hardid As String = ""
        hardid = getHardWareId()
        If hardid.Length > 0 Then
            hardId_txtbox.Text = hardid
        End If
        If name.Length > 0 Then
            name_txtbox.Text = name
        End If
        If zcma.Length > 0 Then
            zhuce_txtbox.Text = zcma
        End If
        If name.Length <= 0 Or zcma.Length <= 0 Then '没有注册的名字，没有注册码
            Dim isRegOK As Integer = 1
            zhuce_lbl.Visible = False
            zhuce_btn.Enabled = True
            encrypt_btn.Visible = False
            encrypt_btn.Enabled = False
            reply_email_btn.Visible = False
            reply_email_btn.Enabled = False
            email_send_btn.Visible = False
            email_send_btn.Enabled = False
            reply_send_email_btn.Visible = False
            reply_send_email_btn.Enabled = False
        Else                        '注册了
            Dim isRegOK As Integer = 2
            Dim ismr As Integer = 1000
            Dim regNameHardId As String = ""
            Dim jiamm1 As String = "qYnNnGzl#6tRGtfp#qz4sPlw9da!YV%Dm*2ThgR&LoH4upX1NFM&JSBlTnGtuswEKVpmMvrMybA%w1$fD1EyfQlDJfI94DhB27b"
            Dim jiamm2 As String = "0JVc3HyyhBhycNIZUd8e7Q$0wL0lTgCOOihKrM6vayA5y*ccRVHQunbu!8r!EmCZ!6VGrLCP*SyNcjWEXPvyObapWX33iZg7FW9"
            Dim jmpwd As String = Text3Des.EncodingText(name, jiamm2.Substring(16, 22))
            Try
                regNameHardId = Text3Des.DecodingText(zcma, jiamm1.Substring(20, 48) & jiamm2.Substring(60, 28) & jmpwd)
                If regNameHardId.Length > 0 And hardid.Length > 0 And hardid.Length = regNameHardId.Length Then
                    Dim a As Integer = 0
                    Dim ms As Integer = 0
                    For a = 0 To hardid.Length - 1
                        ms = ms + Math.Abs(Char.GetNumericValue(hardid.Chars(a)) - Char.GetNumericValue(regNameHardId.Chars(a)))
                    Next
                    If ms <= 0 Then
                        ms = 1
                    Else
                        ms = 10
                    End If
                    isRegOK = isRegOK + ms * 100
                    ismr = ismr + ms
                End If
            Catch ex As CryptographicException
                ismr = ismr + 100
            Catch ex2 As Exception
                ismr = ismr + 1000
            End Try
            isRegOK = isRegOK + ismr * 25
            ' The rule is the same as in zhuce_btn_Click: 1001 (exact match) unlocks the features.
            ' 1000, 1010, 1100 and 2000 all end in 0 and keep them hidden.
            If ismr Mod 10 Then
                zhuce_lbl.Visible = True
                zhuce_btn.Enabled = False
                encrypt_btn.Visible = True
                encrypt_btn.Enabled = True
                reply_email_btn.Visible = True
                reply_email_btn.Enabled = True
                email_send_btn.Visible = True
                email_send_btn.Enabled = True
                reply_send_email_btn.Visible = True
                reply_send_email_btn.Enabled = True
            Else
                zhuce_lbl.Visible = False
                zhuce_btn.Enabled = True
                encrypt_btn.Visible = False
                encrypt_btn.Enabled = False
                reply_email_btn.Visible = False
                reply_email_btn.Enabled = False
                email_send_btn.Visible = False
                email_send_btn.Enabled = False
                reply_send_email_btn.Visible = False
                reply_send_email_btn.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Besides starting the browser, copies the name and the fingerprint to the clipboard as a
    ''' single string, for requesting a code. The copy only happens when both are non-empty, and it
    ''' uses the same one-retry clipboard pattern.
    ''' </summary>
    Private Sub cpy_zhuce_btn_Click(sender As Object, e As EventArgs) Handles cpy_zhuce_btn.Click
        Process.Start("iexplore.exe", "https://shop.example/item.htm?id=1000001")
        Dim zhuce_name As String = ""
        Dim hardid As String = ""
        hardid = getHardWareId()
        zhuce_name = Trim(name_txtbox.Text)
        If hardid.Length > 0 And zhuce_name.Length > 0 Then
            Try
                My.Computer.Clipboard.SetText("名字:" & zhuce_name & "特征码:" & hardid)
            Catch err As Exception
                Application.DoEvents()
                My.Computer.Clipboard.SetText("名字:" & zhuce_name & "特征码:" & hardid)
            End Try
            MsgBox("注册信息已经复制到系统剪粘板中，请粘贴后索取注册码", , "提示")
        Else
            MsgBox("注册名字为空或特征码为空！", , "提示")
        End If
    End Sub
    ''' <summary>
    ''' When auto-fill is on, the SMTP server is derived from the sender domain, e.g. "example.org"
    ''' gives "smtp.example.org". Setting the preset index raises
    ''' sendemailaddrtype_cbx_SelectedIndexChanged whenever the index actually changes. That handler
    ''' can then replace the server text.
    ''' </summary>
    Private Sub sendmailhou_txtbox_TextChanged(sender As Object, e As EventArgs) Handles sendmailhou_txtbox.TextChanged
        Dim h As String = ""
        h = Trim(sendmailhou_txtbox.Text)
        If h.Length > 0 And automake_cb.Checked Then
            sendmailserver_txtbox.Text = "smtp." & h
            If h = "qq.com" Then
                sendemailaddrtype_cbx.SelectedIndex = 0
            Else
                sendemailaddrtype_cbx.SelectedIndex = 2
            End If
        End If
    End Sub
    Private Sub automake_cb_CheckedChanged(sender As Object, e As EventArgs) Handles automake_cb.CheckedChanged
        Dim h As String = ""
        h = Trim(sendmailhou_txtbox.Text)
        If h.Length > 0 And automake_cb.Checked Then
            sendmailserver_txtbox.Text = "smtp." & h
        End If
        If automake_cb.Checked Then
            sendemailaddrtype_cbx.Enabled = True
        Else
            sendemailaddrtype_cbx.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Preset 1 and preset 0 map to fixed servers. Any other index falls back to "smtp." plus the
    ''' domain. With auto-fill off, the server box is cleared.
    ''' </summary>
    Private Sub sendemailaddrtype_cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles sendemailaddrtype_cbx.SelectedIndexChanged
        Dim h As String = ""
        h = Trim(sendmailhou_txtbox.Text)
        If sendemailaddrtype_cbx.SelectedIndex = 1 And automake_cb.Checked Then
            sendmailserver_txtbox.Text = "smtp.exmail.qq.com"
        ElseIf sendemailaddrtype_cbx.SelectedIndex = 0 And automake_cb.Checked Then
            sendmailserver_txtbox.Text = "smtp.qq.com"
        ElseIf h.Length > 0 And automake_cb.Checked Then
            sendmailserver_txtbox.Text = "smtp." & h
        Else
            sendmailserver_txtbox.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Besides configuring working_pb, this also clears the subject box and the result label. Every
    ''' operation that calls it therefore starts with those two cleared.
    ''' </summary>
    Private Sub InitPB(max As Integer, min As Integer, nowValue As Integer, nowStep As Integer)
        working_pb.Maximum = max
        working_pb.Minimum = min
        working_pb.Value = nowValue
        working_pb.Step = nowStep
        email_subject_txtbox.Text = ""
        worked_result_lb.Text = ""
    End Sub
    ''' <summary>
    ''' Incremental receive. Ports 110 and 995 are the standard POP3 and POP3-over-TLS ports. It
    ''' relies on emailDbSqlite already being created, which RefreshEmailList does when the receive
    ''' tab is entered.
    ''' </summary>
    Private Sub receive_email_btn_Click(sender As Object, e As EventArgs) Handles receive_email_btn.Click
        emailDbSqlite.IsRefresh = True
        Dim is_ssl As Boolean = is_ssl_cbx.Checked
        Dim port As Integer = 110
        If is_ssl Then
            port = 995
        End If
        Dim q As String = Trim(cry_r_email__qian_txtbox.Text)
        Dim h As String = Trim(cry_r_email__hou_txtbox.Text)
        If q.Length <= 0 Or h.Length <= 0 Then
            decry_result_lb.Text = "请输入邮箱前缀以及邮箱后缀"
            Exit Sub
        End If
        Dim server As String = ""
        Dim usr As String = q & "@" & h
        Dim pwd As String = Trim(r_email_pwd_txtbox.Text)
        If pwd.Length <= 0 Then
            decry_result_lb.Text = "请输入收件邮箱密码"
            Exit Sub
        End If
        server = Trim(email_sever_txtbox.Text)
        If server.Length <= 0 Then
            decry_result_lb.Text = "请输入邮箱服务器"
            Exit Sub
        End If
        ' Only messages after the last time stored in the database are wanted. isAllReceive False
        ' also tells ProgressChanged to insert items rather than append them.
        EmailRS.LastREmailTime = emailDbSqlite.LastREmailTime
        EmailRS.isAllReceive = False
        ' Controls that could touch the list or the database are locked while the worker runs.
        ' They are unlocked again in RunWorkerCompleted, or right here in the failure branch.
        cancel_receive_email_btn.Enabled = True
        receive_email_btn.Enabled = False
        receive_all_email_btn.Enabled = False
        read_html_email_btn.Enabled = False
        delete_email_btn.Enabled = False
        remail_list_lbx.Enabled = False

        working_lb.Text = ""
        ' GetEmailMessage connects and sets NowReceiveEmailCount. The bar's maximum is taken from
        ' that count before the worker starts. The IsBusy check stops a second RunWorkerAsync
        ' while one is still running.
        If EmailRS.GetEmailMessage(server, usr, pwd, is_ssl, port) Then
            InitPB(EmailRS.NowReceiveEmailCount, 0, 0, 1)
            worked_result_lb.Text = ""
            If Not BackgroundWorker1.IsBusy Then
                BackgroundWorker1.RunWorkerAsync()
            End If
        Else
            MsgBox("邮件收取错误，请检查邮箱配置！", , "提示")
            email_subject_txtbox.Text = ""
            working_lb.Text = ""
            cancel_receive_email_btn.Enabled = False
            receive_all_email_btn.Enabled = True
            receive_email_btn.Enabled = True
            read_html_email_btn.Enabled = True
            delete_email_btn.Enabled = True
            remail_list_lbx.Enabled = True

        End If

    End Sub
    Private Sub clearEmailList()
        remail_list_lbx.Items.Clear()
    End Sub
    ''' <summary>
    ''' Runs off the UI thread and pulls one message per pass through EmailRS.ReceiveNextEmail. The
    ''' loop runs at most readCount + 1 times and stops early when ReceiveNextEmail returns
    ''' "finished". Cancellation is checked before each message. Progress reports the current
    ''' message id, not a percentage, with the subject as state.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker
        worker = CType(sender, System.ComponentModel.BackgroundWorker)
        Dim readCount As Integer = EmailRS.NowReceiveEmailCount
        Dim a As Integer = 0
        For a = 0 To readCount Step 1
            If BackgroundWorker1.CancellationPending Then
                e.Cancel = True
                Exit For
            Else
                Threading.Thread.Sleep(50)
                If EmailRS.ReceiveNextEmail(emailDbSqlite) = "finished" Then
                    e.Cancel = False
                    Exit Sub
                Else
                    worker.ReportProgress(EmailRS.NowReceiveEmailId, EmailRS.NowEmailSubject)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Runs on the UI thread. The maximum is refreshed first because the count may change during
    ''' receive, and Value must stay within Maximum.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        If working_pb.Maximum <> EmailRS.NowReceiveEmailCount Then
            working_pb.Maximum = EmailRS.NowReceiveEmailCount
        End If
        working_pb.Value = e.ProgressPercentage
        Dim subject As String = e.UserState
        email_subject_txtbox.Text = subject
        ' Only subjects containing the fixed marker string are listed. In incremental mode,
        ' message id n is inserted at index n - 1; in all-mail mode, it is appended.
        If subject.IndexOf("*<迈普尔加密邮件>*") <> -1 Then
            If EmailRS.isAllReceive Then
                remail_list_lbx.Items.Add(subject)
            Else
                remail_list_lbx.Items.Insert(e.ProgressPercentage - 1, subject)
            End If
        End If
        working_lb.Text = "邮件收取中:" & e.ProgressPercentage & "/" & EmailRS.NowReceiveEmailCount & "加密邮件数量:" & EmailRS.NowCryEmailCount
        worked_result_lb.Text = ""
    End Sub
    ''' <summary>
    ''' Cancellation support is switched on before CancelAsync is called, because CancelAsync throws
    ''' when WorkerSupportsCancellation is False. The POP3 client is closed after cancellation is
    ''' requested.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        BackgroundWorker1.WorkerSupportsCancellation = True
        If Me.BackgroundWorker1.WorkerSupportsCancellation = True Then
            Me.BackgroundWorker1.CancelAsync()
        End If
        EmailRS.ClosePop3Client()
    End Sub
    Private Sub Cancel_receive_email_btn_Click(sender As Object, e As EventArgs) Handles cancel_receive_email_btn.Click
        BackgroundWorker1.WorkerSupportsCancellation = True
        If Me.BackgroundWorker1.WorkerSupportsCancellation = True Then
            Me.BackgroundWorker1.CancelAsync()
        End If
    End Sub
    ''' <summary>
    ''' isReadEmailDb is cleared before RefreshEmailList. Without that, the refresh would be skipped
    ''' and the list would not be rebuilt from the database. The rebuild runs whether the worker
    ''' finished, was cancelled or failed, and the outcome only changes the labels.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        email_subject_txtbox.Text = ""
        working_lb.Text = ""
        cancel_receive_email_btn.Enabled = False
        receive_all_email_btn.Enabled = True
        receive_email_btn.Enabled = True
        read_html_email_btn.Enabled = True
        delete_email_btn.Enabled = True
        remail_list_lbx.Enabled = True
        isReadEmailDb = False
        RefreshEmailList()
        If e.Cancelled Then
            worked_result_lb.Text = "取消!"
        ElseIf Not IsNothing(e.Error) Then
            worked_result_lb.Text = "错误: " & e.Error.Message
        Else
            working_lb.Text = "邮件收取完毕"
            worked_result_lb.Text = "完成!"
        End If
    End Sub
    Private Sub ReceiveEmail_tp_Enter(sender As Object, e As EventArgs) Handles ReceiveEmail_tp.Enter
        RefreshEmailList()
    End Sub
    ''' <summary>
    ''' Created lazily by RefreshEmailList. Both receive handlers, deletion and selection use it.
    ''' The list box rows line up by index with its EmailDbContent.
    ''' </summary>
    Private emailDbSqlite As Sqlite3 = Nothing
    ''' <summary>
    ''' Caches whether the list box already shows the database contents, so re-entering the tab does
    ''' not reload it. The completed handler clears it to force a reload.
    ''' </summary>
    Private isReadEmailDb As Boolean = False

    ''' <summary>
    ''' Holds the single HTML viewer window. Each browse handler closes the previous one before
    ''' opening a new one.
    ''' </summary>
    Public Property WebEmailReadWin As WebEmail

    ''' <summary>
    ''' IsRefresh is set to True around the read of EmailDbContent and reset to False afterwards.
    ''' EmailRS.LastREmailTime is synced here, so the next incremental receive starts after the
    ''' newest stored message.
    ''' </summary>
    Private Sub RefreshEmailList()
        If Not isReadEmailDb Then
            If IsNothing(emailDbSqlite) Then
                emailDbSqlite = New Sqlite3(True)
            End If
            emailDbSqlite.IsRefresh = True
            Dim tmplist As ArrayList = emailDbSqlite.EmailDbContent
            clearEmailList()
            For Each email_item As Sqlite3.EmailInfo In tmplist
                remail_list_lbx.Items.Add(email_item.subject)
            Next
            isReadEmailDb = True
            EmailRS.LastREmailTime = emailDbSqlite.LastREmailTime
            emailDbSqlite.IsRefresh = False
        End If
    End Sub

    ''' <summary>
    ''' Full receive. It uses the same validation as receive_email_btn_Click, but sets isAllReceive
    ''' True and clears the list up front, so rows are appended in the order they arrive.
    ''' LastREmailTime is not copied from the database here.
    ''' </summary>
    Private Sub receive_all_email_btn_Click(sender As Object, e As EventArgs) Handles receive_all_email_btn.Click
        emailDbSqlite.IsRefresh = True
        Dim is_ssl As Boolean = is_ssl_cbx.Checked
        Dim port As Integer = 110
        If is_ssl Then
            port = 995
        End If
        Dim q As String = Trim(cry_r_email__qian_txtbox.Text)
        Dim h As String = Trim(cry_r_email__hou_txtbox.Text)
        If q.Length <= 0 Or h.Length <= 0 Then
            decry_result_lb.Text = "请输入邮箱前缀以及邮箱后缀"
            Exit Sub
        End If
        Dim server As String = ""
        Dim usr As String = q & "@" & h
        Dim pwd As String = Trim(r_email_pwd_txtbox.Text)
        If pwd.Length <= 0 Then
            decry_result_lb.Text = "请输入收件邮箱密码"
            Exit Sub
        End If
        server = Trim(email_sever_txtbox.Text)
        If server.Length <= 0 Then
            decry_result_lb.Text = "请输入邮箱服务器"
            Exit Sub
        End If
        EmailRS.isAllReceive = True

        working_lb.Text = ""
        cancel_receive_email_btn.Enabled = True
        receive_email_btn.Enabled = False
        receive_all_email_btn.Enabled = False
        read_html_email_btn.Enabled = False
        delete_email_btn.Enabled = False
        remail_list_lbx.Enabled = False
        clearEmailList()

        If EmailRS.GetEmailMessage(server, usr, pwd, is_ssl, port) Then
            InitPB(EmailRS.NowReceiveEmailCount, 0, 0, 1)
            worked_result_lb.Text = ""
            If Not BackgroundWorker1.IsBusy Then
                BackgroundWorker1.RunWorkerAsync()
            End If
        Else
            MsgBox("邮件收取错误，请检查邮箱配置！", , "提示")
            email_subject_txtbox.Text = ""
            working_lb.Text = ""
            cancel_receive_email_btn.Enabled = False
            receive_all_email_btn.Enabled = True
            receive_email_btn.Enabled = True
            read_html_email_btn.Enabled = True
            delete_email_btn.Enabled = True
            remail_list_lbx.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Deletion is keyed by the subject text passed to EmailRS.DelEmail. The list row is removed
    ''' only after the user confirms with Yes.
    ''' </summary>
    Private Sub delete_email_btn_Click(sender As Object, e As EventArgs) Handles delete_email_btn.Click
        If remail_list_lbx.SelectedIndex >= 0 Then
            If MsgBox("您确认删除该邮件吗?" & vbCrLf & "邮件主题为:" & remail_list_lbx.SelectedItem.ToString, MsgBoxStyle.YesNo, "提示") = MsgBoxResult.Yes Then
                EmailRS.DelEmail(emailDbSqlite, remail_list_lbx.SelectedItem.ToString)
                remail_list_lbx.Items.RemoveAt(remail_list_lbx.SelectedIndex)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Maps the selected row index into EmailDbContent through getEmailMemInfo. It shows the header
    ''' fields and the raw body, then tries to decrypt the body with the mail password box. Status
    ''' texts are appended to decry_result_lb after it is cleared. Any decrypt failure leaves the
    ''' plaintext box empty.
    ''' </summary>
    Private Sub remail_list_lbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles remail_list_lbx.SelectedIndexChanged
        If remail_list_lbx.SelectedIndex >= 0 Then
            decry_result_lb.Text = ""
            remail_txtbox.Text = ""
            email_sct_txtbox.Text = ""
            If emailDbSqlite.IsRefresh Then
                emailDbSqlite.IsRefresh = False
            End If
            Dim ei As Sqlite3.EmailInfo = EmailRS.getEmailMemInfo(emailDbSqlite.EmailDbContent, remail_list_lbx.SelectedIndex)

            email_subject_txtbox.Text = ""
            email_subject_txtbox.Text &= "邮件主题:" & ei.subject & vbCrLf
            email_subject_txtbox.Text &= "发件人:" & ei.fromaddr & "     收件人:" & ei.toaddr & vbCrLf
            email_subject_txtbox.Text &= "时间:" & ei.emaildate & vbCrLf
            email_subject_txtbox.Text &= "抄送:" & ei.emailcc & vbCrLf & "密送:" & ei.emailbcc & vbCrLf

            email_sct_txtbox.Text = ei.emailbodytext

            If ei.emailbodytext.Length > 0 Then
                Dim mess As String = Trim(ei.emailbodytext)
                Dim passwd As String = Trim(email_pwd_txtbox.Text)
                Dim restxt As String = ""
                If passwd.Length > 0 Then
                    Try
                        restxt = Text3Des.DecodingText(mess, passwd)
                        decry_result_lb.Text &= " 邮件内容解密完成！"
                    Catch ex As CryptographicException
                        decry_result_lb.Text &= "密码错误！"

                    Catch ex2 As Exception
                        decry_result_lb.Text &= "请检查待解密文本正确性！"

                    End Try
                Else
                    restxt = ""
                    decry_result_lb.Text &= "密码为空！"

                End If
                remail_txtbox.Text = restxt
            Else
                decry_result_lb.Text &= "待解密邮件内容为空！"
            End If
        End If
    End Sub
    Private Sub exitsystem_btn_Click(sender As Object, e As EventArgs) Handles exitsystem_btn.Click
        Application.Exit()
    End Sub
    ''' <summary>
    ''' Both browse handlers pass the trimmed text to a new WebEmail window. An empty text opens
    ''' nothing and leaves any existing window open.
    ''' </summary>
    Private Sub browse_txt_html_btn_Click(sender As Object, e As EventArgs) Handles browse_txt_html_btn.Click
        Dim ht As String = Trim(mess_txtbox.Text)
        If ht.Length > 0 Then
            If Not IsNothing(WebEmailReadWin) Then
                WebEmailReadWin.Close()
            End If
            WebEmailReadWin = New WebEmail(ht)
            WebEmailReadWin.Show()
        End If

    End Sub
    Private Sub read_html_email_btn_Click(sender As Object, e As EventArgs) Handles read_html_email_btn.Click
        Dim ht As String = Trim(remail_txtbox.Text)
        If ht.Length > 0 Then
            If Not IsNothing(WebEmailReadWin) Then
                WebEmailReadWin.Close()
            End If
            WebEmailReadWin = New WebEmail(ht)
            WebEmailReadWin.Show()
        End If

    End Sub
    ''' <summary>
    ''' Works like the SMTP preset handler but for POP: preset 1 and preset 0 map to fixed hosts,
    ''' other indexes use "pop." plus the domain, and with auto-fill off the box is cleared.
    ''' </summary>
    Private Sub email_type_cmb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles email_type_cmb.SelectedIndexChanged
        Dim h As String = ""
        h = Trim(cry_r_email__hou_txtbox.Text)
        If email_type_cmb.SelectedIndex = 1 And automake_remail_chb.Checked Then
            email_sever_txtbox.Text = "pop.exmail.qq.com"
        ElseIf email_type_cmb.SelectedIndex = 0 And automake_remail_chb.Checked Then
            email_sever_txtbox.Text = "pop.qq.com"
        ElseIf h.Length > 0 And automake_remail_chb.Checked Then
            email_sever_txtbox.Text = "pop." & h
        Else
            email_sever_txtbox.Text = ""
        End If
    End Sub

    Private Sub automake_remail_chb_CheckedChanged(sender As Object, e As EventArgs) Handles automake_remail_chb.CheckedChanged
        Dim h As String = ""
        h = Trim(cry_r_email__hou_txtbox.Text)
        If h.Length > 0 And automake_remail_chb.Checked Then
            email_sever_txtbox.Text = "pop." & h
        End If
        If automake_remail_chb.Checked Then
            email_type_cmb.Enabled = True
        Else
            email_type_cmb.Enabled = False
        End If
    End Sub

    Private Sub cry_r_email__hou_txtbox_TextChanged(sender As Object, e As EventArgs) Handles cry_r_email__hou_txtbox.TextChanged
        Dim h As String = ""
        h = Trim(cry_r_email__hou_txtbox.Text)
        If h.Length > 0 And automake_remail_chb.Checked Then
            email_sever_txtbox.Text = "pop." & h
            If h = "qq.com" Then
                email_type_cmb.SelectedIndex = 0
            Else
                email_type_cmb.SelectedIndex = 2
            End If
        End If
    End Sub
    ''' <summary>
    ''' Prefills the send tab to answer the selected message. The received message's recipient
    ''' becomes the new sender, split at the first "@" into prefix and domain, so toaddr must
    ''' contain "@". Its sender becomes the new recipient. Passwords, SSL and preset are copied from
    ''' the receive side, and the first tab is shown.
    ''' </summary>
    Private Sub reply_email_btn_Click(sender As Object, e As EventArgs) Handles reply_email_btn.Click
        If emailDbSqlite.IsRefresh Then
            emailDbSqlite.IsRefresh = False
        End If
        If remail_list_lbx.SelectedIndex >= 0 Then
            Dim ei As Sqlite3.EmailInfo = EmailRS.getEmailMemInfo(emailDbSqlite.EmailDbContent, remail_list_lbx.SelectedIndex)
            Dim reSend As String = ei.fromaddr
            If reSend.Length > 0 Then
                Dim reRec As String = ei.toaddr
                If reRec.Length > 0 Then
                    Dim q As String = reRec.Substring(0, reRec.IndexOf("@"))
                    Dim h As String = reRec.Substring(reRec.IndexOf("@") + 1)
                    sendmailqian_txtbox.Text = q
                    ' Assigning the domain also raises sendmailhou_txtbox_TextChanged. The server
                    ' and preset may therefore be set twice: there, and in the block below.
                    sendmailhou_txtbox.Text = h
                    sendmailserver_txtbox.Text = email_sever_txtbox.Text
                    rmailaddr_txtbox.Text = reSend
                    Dim he As String = ""
                    he = Trim(sendmailhou_txtbox.Text)
                    If he.Length > 0 And automake_cb.Checked Then
                        sendmailserver_txtbox.Text = "smtp." & he
                        If he = "qq.com" Then
                            sendemailaddrtype_cbx.SelectedIndex = 0
                        Else
                            sendemailaddrtype_cbx.SelectedIndex = 2
                        End If
                    End If
                    passwd_txtbox.Text = email_pwd_txtbox.Text
                    sendMailPwd_txtbox.Text = r_email_pwd_txtbox.Text
                    mess_txtbox.Text = "您好，邮件已经收到，您在邮件中写到:" & vbCrLf & remail_txtbox.Text
                    send_is_ssl_cb.Checked = is_ssl_cbx.Checked
                    ' Runs last, so the receive-side preset wins over the domain-based choice made
                    ' just above. Its change handler then sets the final SMTP server.
                    sendemailaddrtype_cbx.SelectedIndex = email_type_cmb.SelectedIndex
                    maintcl.SelectedIndex = 0
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same path as email_send_btn_Click except isReply is True. The caller must first run
    ''' reply_email_btn_Click and encrypt, so that both text boxes are filled.
    ''' </summary>
    Private Sub reply_send_email_btn_Click(sender As Object, e As EventArgs) Handles reply_send_email_btn.Click
        sendCryEmail(True, send_is_ssl_cb.Checked)
    End Sub
End Class
