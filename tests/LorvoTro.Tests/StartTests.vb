Imports Microsoft.Win32

Public Class StartTests
    <Fact>
    Public Sub StartShowsHardwareIdAndLocksUnregisteredCopy()
        ' Removes any saved registration under HKCU\SOFTWARE. False means no error is raised when
        ' the key is absent, so the form starts unregistered.
        Registry.CurrentUser.OpenSubKey("SOFTWARE", True).DeleteSubKeyTree("velsatia", False)
        Using form = NewForm()
            Assert.Equal(3, form.maintcl.TabPages.Count)
            ' The hardware id must be at least 16 upper-case hex digits.
            Assert.Matches("^[0-9A-F]{16,}$", form.hardId_txtbox.Text)
            ' While unregistered, the licence-gated buttons stay hidden.
            Assert.False(form.encrypt_btn.Visible)
            Assert.False(form.email_send_btn.Visible)
            Assert.False(form.reply_send_email_btn.Visible)
            Assert.False(form.reply_email_btn.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub RegisterWithCodeThatDoesNotFitStaysLockedAndIsReadBackAtNextStart()
        Using form = NewForm()
            form.maintcl.SelectedTab = form.zhuce_tp
            form.name_txtbox.Text = "张三"
            ' This is valid cipher text of the id, but under the wrong key.
            form.zhuce_txtbox.Text = Text3Des.EncodingText(form.hardId_txtbox.Text, "not the key")
            ' "" means the click showed no message box at all.
            Assert.Equal("", ReadBox(AddressOf form.zhuce_btn.PerformClick))
            Assert.False(form.zhuce_lbl.Visible)
            form.zhuce_txtbox.Text = "这不是注册码"
            ReadBox(AddressOf form.zhuce_btn.PerformClick)
            Assert.False(form.zhuce_lbl.Visible)
            form.zhuce_txtbox.Text = ""
            Assert.Equal("注册名字为空或注册码为空！", ReadBox(AddressOf form.zhuce_btn.PerformClick))
        End Using
        Using form = NewForm()
            ' Name and code are saved even though registration failed, and they are read back at
            ' the next start.
            Assert.Equal("张三", form.name_txtbox.Text)
            Assert.Equal("这不是注册码", form.zhuce_txtbox.Text)
            Assert.False(form.encrypt_btn.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub CopyRegistrationInfoPutsItOnClipboardAndOpensShopPage()
        Dim log As String = IO.Path.GetTempFileName()
        ' The test waits for this file to name the shop page.
        Environment.SetEnvironmentVariable("IEXPLORE_LOG", log)
        Using form = NewForm()
            form.maintcl.SelectedTab = form.zhuce_tp
            form.name_txtbox.Text = "李四"
            Assert.StartsWith("注册信息已经复制", ReadBox(AddressOf form.cpy_zhuce_btn.PerformClick))
            ' Name and feature code are joined with no separator.
            Assert.Equal("名字:李四特征码:" & form.hardId_txtbox.Text, My.Computer.Clipboard.GetText())
            form.name_txtbox.Text = ""
            Assert.Equal("注册名字为空或特征码为空！", ReadBox(AddressOf form.cpy_zhuce_btn.PerformClick))
        End Using
        WaitFor(Function() IO.File.ReadAllText(log).Contains("https://shop.example/item.htm?id=1000001"))
    End Sub

    <Fact>
    Public Sub ExitButtonAndClosingEndTheProgramWithNothingReceived()
        Dim form = NewForm()
        form.Close()
        ' Closing a form shown without a dialog disposes it.
        Assert.True(form.IsDisposed)
        form = NewForm()
        form.exitsystem_btn.PerformClick()
        Application.DoEvents()
        Assert.True(form.IsDisposed)
    End Sub
End Class
