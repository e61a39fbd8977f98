''' <summary>
''' These tests cover the text tab through MainForm: Triple DES round trips and their error
''' messages, the clipboard buttons, server names filled in from the mail domain and type, and the
''' HTML preview window. Each test builds its own form with NewForm and unlocks the licence-gated
''' encrypt button where it is needed. Buttons are clicked with PerformClick, and results are read
''' from text boxes or, through ReadBox, from message boxes.
''' </summary>
Public Class TextTests
    <Fact>
    Public Sub EncryptThenDecryptGivesTextBack()
        Using form = NewForm()
            Unlock(form.encrypt_btn)
            form.passwd_txtbox.Text = "Pa$$w0rd密码"
            ' The samples are ASCII, Chinese with a full-width comma, and mixed scripts over
            ' several CRLF lines, so UTF-8 and line endings must both survive the round trip.
            For Each plain In {"hello", "你好，世界", "第一行" & vbCrLf & "second line" & vbCrLf & "третья"}
                form.mess_txtbox.Text = plain
                form.encrypt_btn.PerformClick()
                Dim cipher As String = form.result_txtbox.Text
                Assert.NotEqual(plain, cipher)
                ' Throws, and so fails the test, if the cipher text is not valid Base64.
                Convert.FromBase64String(cipher)
                ' Cleared so that the text checked below can only have come from decryption.
                form.mess_txtbox.Text = ""
                form.decrypt_btn.PerformClick()
                Assert.Equal(plain, form.mess_txtbox.Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub DecryptOrEncryptWithWrongInputShowsItsMessage()
        Using form = NewForm()
            Unlock(form.encrypt_btn)
            form.passwd_txtbox.Text = "right password"
            form.mess_txtbox.Text = "secret"
            form.encrypt_btn.PerformClick()
            form.passwd_txtbox.Text = "wrong password"
            ' A wrong password makes Text3Des throw CryptographicException, and the form shows
            ' this message.
            Assert.Equal("密码错误", ReadBox(AddressOf form.decrypt_btn.PerformClick))
            form.result_txtbox.Text = "这不是密文"
            ' Text that is not Base64 makes Text3Des throw FormatException, which gets its own
            ' message.
            Assert.Equal("请检查待解密文本正确性", ReadBox(AddressOf form.decrypt_btn.PerformClick))
            form.passwd_txtbox.Text = ""
            Assert.Equal("密码为空或源文本为空", ReadBox(AddressOf form.encrypt_btn.PerformClick))
            ' A refused encrypt also empties the result box.
            Assert.Equal("", form.result_txtbox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClipboardCopiesPastesAndClears()
        Using form = NewForm()
            form.mess_txtbox.Text = "源文本"
            form.cpy_stxt_btn.PerformClick()
            form.paste_dtxt_btn.PerformClick()
            Assert.Equal("源文本", form.result_txtbox.Text)
            form.result_txtbox.Text = "加密文本"
            form.cpy_dtxt_btn.PerformClick()
            form.paste_stxt_btn.PerformClick()
            Assert.Equal("加密文本", form.mess_txtbox.Text)
            Assert.Equal("系统剪粘板和文本框已经清空！", ReadBox(AddressOf form.clear_btn.PerformClick))
            Assert.Equal("", form.mess_txtbox.Text & form.result_txtbox.Text)
            ' Clearing leaves a single space on the clipboard, not an empty one.
            Assert.Equal(" ", My.Computer.Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub ServerIsFilledFromDomainAndMailType()
        Using form = NewForm()
            form.sendmailhou_txtbox.Text = "example.org"
            Assert.Equal("smtp.example.org", form.sendmailserver_txtbox.Text)
            ' An unknown domain selects type 2, qq.com selects type 0, and type 1 gives the
            ' exmail.qq.com server.
            Assert.Equal(2, form.sendemailaddrtype_cbx.SelectedIndex)
            form.sendmailhou_txtbox.Text = "qq.com"
            Assert.Equal(0, form.sendemailaddrtype_cbx.SelectedIndex)
            Assert.Equal("smtp.qq.com", form.sendmailserver_txtbox.Text)
            form.sendemailaddrtype_cbx.SelectedIndex = 1
            Assert.Equal("smtp.exmail.qq.com", form.sendmailserver_txtbox.Text)
            form.automake_cb.Checked = False
            ' With automatic filling off, the type box is disabled and the server name stays as it
            ' was.
            Assert.False(form.sendemailaddrtype_cbx.Enabled)
            form.sendmailhou_txtbox.Text = "example.net"
            Assert.Equal("smtp.exmail.qq.com", form.sendmailserver_txtbox.Text)
            form.automake_cb.Checked = True
            ' Turning automatic filling back on recomputes the server from the current domain.
            Assert.Equal("smtp.example.net", form.sendmailserver_txtbox.Text)

            form.maintcl.SelectedTab = form.ReceiveEmail_tp
            form.cry_r_email__hou_txtbox.Text = "qq.com"
            Assert.Equal(0, form.email_type_cmb.SelectedIndex)
            Assert.Equal("pop.qq.com", form.email_sever_txtbox.Text)
            form.email_type_cmb.SelectedIndex = 1
            Assert.Equal("pop.exmail.qq.com", form.email_sever_txtbox.Text)
            form.automake_remail_chb.Checked = False
            Assert.False(form.email_type_cmb.Enabled)
            form.cry_r_email__hou_txtbox.Text = "example.com"
            form.automake_remail_chb.Checked = True
            Assert.Equal("pop.example.com", form.email_sever_txtbox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ShowAsHtmlOpensOneWindowAndReplacesIt()
        Using form = NewForm()
            form.browse_txt_html_btn.PerformClick()
            ' With empty source text, no window opens.
            Assert.Null(form.WebEmailReadWin)
            form.mess_txtbox.Text = "<b>第一</b>"
            form.browse_txt_html_btn.PerformClick()
            Dim first As WebEmail = form.WebEmailReadWin
            Assert.True(first.Visible)
            Assert.IsType(Of WebBrowser)(first.Controls(0))
            form.mess_txtbox.Text = "<b>第二</b>"
            form.browse_txt_html_btn.PerformClick()
            ' The second click disposes the first window, so at most one WebEmail is open at a
            ' time.
            Assert.True(first.IsDisposed)
            Assert.True(form.WebEmailReadWin.Visible)
            Assert.Equal(1, Application.OpenForms.OfType(Of WebEmail).Count())
            ' Closed here so that no WebEmail stays open into later tests.
            form.WebEmailReadWin.Close()
        End Using
    End Sub
End Class
