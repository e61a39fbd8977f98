' A window that shows text as HTML.
Public Class WebEmail
    Public Sub New(html As String)
        InitializeComponent()
        email_wb.DocumentText = html
    End Sub
End Class
