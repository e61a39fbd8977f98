Imports System.Net
Imports System.Net.Mail
Imports MailKit.Net.Pop3
Imports MimeKit
Imports MimeKit.Utils

' Sends encrypted text as mail over SMTP, and receives marked mail over POP3 into the store.
Module EmailRS
    ''' <summary>
    ''' Every sent subject carries this mark, and both receive modes look for it. The tests compare
    ''' against the same literal, so a change here must be made there too, and mails sent with the
    ''' old mark would no longer be recognised.
    ''' </summary>
    Private Const CryEmailMark As String = "*<迈普尔加密邮件>*"

    ''' <summary>
    ''' In new-mail mode this is the cut-off. Scanning from the newest mail down, the first mail
    ''' whose Date, taken as local time, is at or before this value ends the scan.
    ''' </summary>
    Public LastREmailTime As DateTime = DateTime.MinValue
    ''' <summary>
    ''' True lists every mail in the mailbox. False lists only marked mails newer than
    ''' LastREmailTime.
    ''' </summary>
    Public isAllReceive As Boolean = False
    ''' <summary>
    ''' These counters and the subject are progress state for the caller. GetEmailMessage resets
    ''' them, and ReceiveNextEmail advances them.
    ''' </summary>
    Public NowReceiveEmailCount As Integer = 0
    Public NowReceiveEmailId As Integer = 0
    Public NowEmailSubject As String = ""
    Public NowCryEmailCount As Integer = 0

    ''' <summary>
    ''' The connection stays open between calls. The order is GetEmailMessage, then ReceiveNextEmail
    ''' until it returns "finished", then ClosePop3Client.
    ''' </summary>
    Private pop3Client As Pop3Client = Nothing
    ''' <summary>
    ''' Holds POP3 message indexes in descending order. NowReceiveEmailId is a position in this
    ''' list, not a POP3 index.
    ''' </summary>
    Private receiveIndexes As New List(Of Integer)

    ' Returns the mail's subject, or "error" when sending fails. SSL: STARTTLS on 587, else 25.
    Public Function SendEmailMessage(smtpServer As String, fromAddr As String, toAddr As String, passwd As String,
                                     body As String, isReply As Boolean, isSsl As Boolean) As String
        ' The millisecond timestamp keeps the subjects of two sends apart. This matters because
        ' the store keeps at most one mail per subject.
        Dim subject As String = If(isReply, "回复:", "") & CryEmailMark & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")
        Try
            Using client As New SmtpClient(smtpServer, If(isSsl, 587, 25)),
                  mail As New MailMessage(fromAddr, toAddr, subject, body)
                client.EnableSsl = isSsl
                client.Credentials = New NetworkCredential(fromAddr, passwd)
                ' The subject holds non-ASCII text (the mark and the reply prefix), so it is
                ' encoded as UTF-8.
                mail.SubjectEncoding = System.Text.Encoding.UTF8
                client.Send(mail)
            End Using
            Return subject
        Catch ex As Exception
            ' Every failure, whether connection, authentication or address, gives the same
            ' "error", so the caller cannot tell them apart.
            Return "error"
        End Try
    End Function

    ' Connects and logs in, and lists the mails to receive, newest first: all of them, or in
    ' new-mail mode the marked ones newer than LastREmailTime. False on any failure.
    Public Function GetEmailMessage(server As String, usr As String, passwd As String, isSsl As Boolean, port As Integer) As Boolean
        ' Any session left from an earlier run is released before a new one is opened.
        ClosePop3Client()
        NowReceiveEmailId = 0
        NowCryEmailCount = 0
        NowEmailSubject = ""
        receiveIndexes.Clear()
        Try
            pop3Client = New Pop3Client()
            pop3Client.Connect(server, port, isSsl)
            pop3Client.Authenticate(usr, passwd)
            ' Walks from the highest index down. The early exit below assumes higher indexes are
            ' newer. For example, with mails 2 and 3 after the cut-off and mail 1 at it, mails 3
            ' and 2 are checked, the scan stops at mail 1, and mail 0 is never read.
            For index = pop3Client.Count - 1 To 0 Step -1
                If isAllReceive Then
                    receiveIndexes.Add(index)
                Else
                    Dim header As HeaderList = pop3Client.GetMessageHeaders(index)
                    Dim sent As DateTimeOffset = DateTimeOffset.MinValue
                    ' A Date header that is absent or unreadable leaves sent at MinValue, so that
                    ' mail is treated as the earliest.
                    DateUtils.TryParse(If(header(HeaderId.Date), ""), sent)
                    If sent.LocalDateTime <= LastREmailTime Then Exit For
                    If If(header(HeaderId.Subject), "").Contains(CryEmailMark) Then receiveIndexes.Add(index)
                End If
            Next
            NowReceiveEmailCount = receiveIndexes.Count
            Return True
        Catch ex As Exception
            ClosePop3Client()
            Return False
        End Try
    End Function

    ' Receives the next listed mail and stores it when marked; "finished" when none is left.
    Public Function ReceiveNextEmail(db As Sqlite3) As String
        ' An empty list also gives "finished" on the first call.
        If NowReceiveEmailId >= receiveIndexes.Count Then Return "finished"
        Dim msg As MimeMessage = pop3Client.GetMessage(receiveIndexes(NowReceiveEmailId))
        Dim subject As String = If(msg.Subject, "")
        If subject.Contains(CryEmailMark) Then
            ' Counts marked mails received in this run, including any that AddEmail ignores
            ' because the store already has them.
            NowCryEmailCount += 1
            ' The date is written in the invariant DateFormat, so text order in the store matches
            ' time order; fractions of a second are dropped.
            db.AddEmail(New Sqlite3.EmailInfo With {.subject = subject, .fromaddr = Addresses(msg.From),
                .toaddr = Addresses(msg.To), .emailcc = Addresses(msg.Cc), .emailbcc = Addresses(msg.Bcc),
                .emaildate = msg.Date.LocalDateTime.ToString(Sqlite3.DateFormat, Globalization.CultureInfo.InvariantCulture),
                .emailbodytext = If(msg.TextBody, "")})
        End If
        ' Set for unmarked mails too, so the caller can show every mail as it passes.
        NowEmailSubject = subject
        NowReceiveEmailId += 1
        Return "received"
    End Function

    Private Function Addresses(list As InternetAddressList) As String
        ' Group members are flattened through Mailboxes. An empty list gives "".
        Return String.Join(",", list.Mailboxes.Select(Function(m) m.Address))
    End Function

    Public Sub ClosePop3Client()
        If pop3Client IsNot Nothing Then
            Try
                ' Disconnect(True) sends QUIT before the connection is closed.
                If pop3Client.IsConnected Then pop3Client.Disconnect(True)
            Catch ex As InvalidOperationException ' still busy with a receive that is being stopped
            End Try
            ' Dispose runs even when Disconnect threw.
            pop3Client.Dispose()
            pop3Client = Nothing
        End If
    End Sub

    Public Sub DelEmail(db As Sqlite3, subject As String)
        db.DelEmail(subject)
    End Sub

    Public Function getEmailMemInfo(emailList As ArrayList, index As Integer) As Sqlite3.EmailInfo
        ' Throws if the index is out of range or the item is not an EmailInfo.
        Return CType(emailList(index), Sqlite3.EmailInfo)
    End Function
End Module
