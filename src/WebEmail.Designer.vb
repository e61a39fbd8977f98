<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WebEmail
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.email_wb = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'email_wb
        '
        Me.email_wb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.email_wb.Location = New System.Drawing.Point(0, 0)
        Me.email_wb.Name = "email_wb"
        Me.email_wb.Size = New System.Drawing.Size(800, 600)
        Me.email_wb.TabIndex = 0
        '
        'WebEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.email_wb)
        Me.Name = "WebEmail"
        Me.Text = "邮件"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents email_wb As WebBrowser
End Class
