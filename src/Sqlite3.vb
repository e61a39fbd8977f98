Imports Microsoft.Data.Sqlite

' The local store of received encrypted mail: a SQLite file beside the program.
Public Class Sqlite3
    ''' <summary>
    ''' Every field defaults to an empty string. EmailDbContent reads each column with GetString,
    ''' which throws on a NULL column.
    ''' </summary>
    Public Class EmailInfo
        Public subject As String = ""
        Public fromaddr As String = ""
        Public toaddr As String = ""
        Public emaildate As String = ""
        Public emailcc As String = ""
        Public emailbcc As String = ""
        Public emailbodytext As String = ""
    End Class

    ''' <summary>
    ''' Shared by all instances and by the tests, which delete the file to start with an empty
    ''' store.
    ''' </summary>
    Public Shared ReadOnly DbFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "email.db")
    ''' <summary>
    ''' Zero-padded and most significant part first, so string order equals time order. ORDER BY
    ''' emaildate and MAX(emaildate) rely on this.
    ''' </summary>
    Public Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"
    ''' <summary>
    ''' Cached result of EmailDbContent. Nothing means the next read goes to the file.
    ''' </summary>
    Private emailList As ArrayList = Nothing

    ' While True, EmailDbContent reads the store again; otherwise it gives the list it read last.
    Public Property IsRefresh As Boolean = False

    ''' <summary>
    ''' Pass False only when the table already exists. The UNIQUE subject column is what makes
    ''' AddEmail skip duplicates.
    ''' </summary>
    Public Sub New(isCreateTable As Boolean)
        If isCreateTable Then
            Execute("CREATE TABLE IF NOT EXISTS email (id INTEGER PRIMARY KEY, subject TEXT UNIQUE, fromaddr TEXT, " &
                    "toaddr TEXT, emaildate TEXT, emailcc TEXT, emailbcc TEXT, emailbodytext TEXT)")
        End If
    End Sub

    ' Newest first, as the list box shows them.
    Public ReadOnly Property EmailDbContent As ArrayList
        Get
            ' The store is read only on refresh or when the cache is empty. Between those reads,
            ' rows added by AddEmail stay invisible.
            If IsRefresh Or emailList Is Nothing Then
                emailList = New ArrayList
                Using conn = Open(), cmd = conn.CreateCommand()
                    cmd.CommandText = "SELECT subject, fromaddr, toaddr, emaildate, emailcc, emailbcc, emailbodytext " &
                                      "FROM email ORDER BY emaildate DESC, id"
                    Using reader = cmd.ExecuteReader()
                        While reader.Read()
                            emailList.Add(New EmailInfo With {.subject = reader.GetString(0), .fromaddr = reader.GetString(1),
                                .toaddr = reader.GetString(2), .emaildate = reader.GetString(3), .emailcc = reader.GetString(4),
                                .emailbcc = reader.GetString(5), .emailbodytext = reader.GetString(6)})
                        End While
                    End Using
                End Using
            End If
            Return emailList
        End Get
    End Property

    ' The time of the newest stored mail; DateTime.MinValue while the store is empty.
    Public ReadOnly Property LastREmailTime As DateTime
        Get
            Using conn = Open(), cmd = conn.CreateCommand()
                cmd.CommandText = "SELECT MAX(emaildate) FROM email"
                ' MAX over an empty table gives DBNull.
                Dim last As Object = cmd.ExecuteScalar()
                If IsDBNull(last) Then Return DateTime.MinValue
                ' Throws FormatException if the stored date is not in DateFormat.
                Return DateTime.ParseExact(last, DateFormat, Globalization.CultureInfo.InvariantCulture)
            End Using
        End Get
    End Property

    ' Stores a mail unless one with the same subject is stored already; True when stored.
    Public Function AddEmail(ei As EmailInfo) As Boolean
        ' A duplicate subject inserts 0 rows and gives False. Unlike DelEmail, this leaves the
        ' cached list as it was.
        Return Execute("INSERT OR IGNORE INTO email (subject, fromaddr, toaddr, emaildate, emailcc, emailbcc, emailbodytext) " &
                       "VALUES ($subject, $from, $to, $date, $cc, $bcc, $body)",
                       {"$subject", ei.subject}, {"$from", ei.fromaddr}, {"$to", ei.toaddr},
                       {"$date", ei.emaildate}, {"$cc", ei.emailcc}, {"$bcc", ei.emailbcc}, {"$body", ei.emailbodytext}) > 0
    End Function

    Public Sub DelEmail(subject As String)
        Execute("DELETE FROM email WHERE subject = $subject", {"$subject", subject})
        ' Drops the cache so the next EmailDbContent read shows the deletion.
        emailList = Nothing
    End Sub

    Private Function Open() As SqliteConnection
        ' Each call opens its own connection. Pooled connections can keep the file open after
        ' Dispose, which is why the tests clear the pools before deleting it.
        Dim conn As New SqliteConnection("Data Source=" & DbFile)
        conn.Open()
        Return conn
    End Function

    ''' <summary>
    ''' Each params entry is a {name, value} pair.
    ''' </summary>
    Private Function Execute(sql As String, ParamArray params()() As String) As Integer
        Using conn = Open(), cmd = conn.CreateCommand()
            cmd.CommandText = sql
            For Each p In params
                cmd.Parameters.AddWithValue(p(0), p(1))
            Next
            Return cmd.ExecuteNonQuery()
        End Using
    End Function
End Class
