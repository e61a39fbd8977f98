Imports System.Reflection
Imports System.Threading
Imports MailKit.Net.Pop3
Imports MimeKit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives MainForm as a person would, and reads the mail stand-in's mailboxes.
Module FormDriver
    ''' <summary>
    ''' Each user's mailbox is user@Domain with the password user-pass, as Mailbox and EmptyMailbox
    ''' build them.
    ''' </summary>
    Public Const Domain As String = "lorvo.test"

    Function NewForm() As MainForm
        Dim form As New MainForm()
        form.Show()
        ' Lets the form's start-up handlers run before the test touches any control.
        Application.DoEvents()
        Return form
    End Function

    ' Behind the licence: the test itself shows the button.
    Sub Unlock(button As Button)
        button.Visible = True
        button.Enabled = True
    End Sub

    ' Runs the action; the message box it shows is read and answered. Gives its text, "" when none.
    Function ReadBox(action As Action, Optional answer As DialogResult = DialogResult.OK) As String
        Dim text As String = ""
        ' A Forms timer ticks on the UI thread. The modal box shown inside action keeps pumping
        ' messages, so the tick fires while the box is open.
        Using timer As New Windows.Forms.Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       Dim box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                                       If box Is Nothing Then Return
                                       ' The timer stops at the first box, so only that box is
                                       ' read and answered.
                                       timer.Stop()
                                       text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                                       ' Setting DialogResult closes the modal box, which lets
                                       ' action return.
                                       box.DialogResult = answer
                                   End Sub
            timer.Start()
            action()
        End Using
        ' Stays "" when action shows no box.
        Return text
    End Function

    Sub DeleteStore()
        ' Pooled connections can still hold the file open, and clearing them lets File.Delete
        ' succeed.
        Microsoft.Data.Sqlite.SqliteConnection.ClearAllPools()
        System.IO.File.Delete(Sqlite3.DbFile)
    End Sub

    Sub WaitFor(condition As Func(Of Boolean))
        Dim clock = Diagnostics.Stopwatch.StartNew()
        Do Until condition()
            ' Fails the test after 30 seconds instead of hanging.
            If clock.Elapsed.TotalSeconds > 30 Then Throw New TimeoutException()
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ' The mails in a mailbox of the stand-in, once there are at least count of them.
    Function Mailbox(user As String, Optional count As Integer = 0) As List(Of MimeMessage)
        Using client As New Pop3Client()
            Dim mails As List(Of MimeMessage) = Nothing
            ' Reconnects on every poll because a POP3 session does not show mail that arrives
            ' after login.
            WaitFor(Function()
                        client.Connect("localhost", 110, False)
                        client.Authenticate(user & "@" & Domain, user & "-pass")
                        mails = Enumerable.Range(0, client.Count).Select(Function(i) client.GetMessage(i)).ToList()
                        client.Disconnect(True)
                        Return mails.Count >= count
                    End Function)
            Return mails
        End Using
    End Function

    Sub EmptyMailbox(user As String)
        Using client As New Pop3Client()
            client.Connect("localhost", 110, False)
            client.Authenticate(user & "@" & Domain, user & "-pass")
            ' DeleteAllMessages only marks the mails. The QUIT sent by Disconnect(True) is what
            ' removes them.
            If client.Count > 0 Then client.DeleteAllMessages()
            client.Disconnect(True)
        End Using
    End Sub
End Module
