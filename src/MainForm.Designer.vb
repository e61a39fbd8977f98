<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.maintcl = New System.Windows.Forms.TabControl()
        Me.text_encry_tp = New System.Windows.Forms.TabPage()
        Me.send_is_ssl_cb = New System.Windows.Forms.CheckBox()
        Me.reply_send_email_btn = New System.Windows.Forms.Button()
        Me.browse_txt_html_btn = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.sendemailaddrtype_cbx = New System.Windows.Forms.ComboBox()
        Me.email_send_btn = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.sendMailPwd_txtbox = New System.Windows.Forms.TextBox()
        Me.automake_cb = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.sendmailserver_txtbox = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.rmailaddr_txtbox = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.sendmailqian_txtbox = New System.Windows.Forms.TextBox()
        Me.sendmailhou_txtbox = New System.Windows.Forms.TextBox()
        Me.cpy_stxt_btn = New System.Windows.Forms.Button()
        Me.paste_dtxt_btn = New System.Windows.Forms.Button()
        Me.clear_btn = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.passwd_txtbox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.explain_lbl = New System.Windows.Forms.Label()
        Me.paste_stxt_btn = New System.Windows.Forms.Button()
        Me.cpy_dtxt_btn = New System.Windows.Forms.Button()
        Me.result_txtbox = New System.Windows.Forms.TextBox()
        Me.mess_txtbox = New System.Windows.Forms.TextBox()
        Me.decrypt_btn = New System.Windows.Forms.Button()
        Me.result_label = New System.Windows.Forms.Label()
        Me.encrypt_btn = New System.Windows.Forms.Button()
        Me.ReceiveEmail_tp = New System.Windows.Forms.TabPage()
        Me.encry_email_pl = New System.Windows.Forms.Panel()
        Me.is_ssl_cbx = New System.Windows.Forms.CheckBox()
        Me.reply_email_btn = New System.Windows.Forms.Button()
        Me.decry_result_lb = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.email_sct_txtbox = New System.Windows.Forms.TextBox()
        Me.receive_all_email_btn = New System.Windows.Forms.Button()
        Me.read_html_email_btn = New System.Windows.Forms.Button()
        Me.delete_email_btn = New System.Windows.Forms.Button()
        Me.email_subject_txtbox = New System.Windows.Forms.TextBox()
        Me.cancel_receive_email_btn = New System.Windows.Forms.Button()
        Me.email_pwd_txtbox = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.email_type_cmb = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.automake_remail_chb = New System.Windows.Forms.CheckBox()
        Me.email_sever_txtbox = New System.Windows.Forms.TextBox()
        Me.cry_r_email__hou_txtbox = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.receive_email_btn = New System.Windows.Forms.Button()
        Me.r_email_pwd_txtbox = New System.Windows.Forms.TextBox()
        Me.cry_r_email__qian_txtbox = New System.Windows.Forms.TextBox()
        Me.remail_txtbox = New System.Windows.Forms.TextBox()
        Me.remail_list_lbx = New System.Windows.Forms.ListBox()
        Me.zhuce_tp = New System.Windows.Forms.TabPage()
        Me.cpy_zhuce_btn = New System.Windows.Forms.Button()
        Me.zhuce_lbl = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.zhuce_txtbox = New System.Windows.Forms.TextBox()
        Me.hardId_txtbox = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.name_txtbox = New System.Windows.Forms.TextBox()
        Me.zhuce_btn = New System.Windows.Forms.Button()
        Me.working_lb = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.working_pb = New System.Windows.Forms.ProgressBar()
        Me.worked_result_lb = New System.Windows.Forms.Label()
        Me.exitsystem_btn = New System.Windows.Forms.Button()
        Me.maintcl.SuspendLayout()
        Me.text_encry_tp.SuspendLayout()
        Me.ReceiveEmail_tp.SuspendLayout()
        Me.encry_email_pl.SuspendLayout()
        Me.zhuce_tp.SuspendLayout()
        Me.SuspendLayout()
        '
        'maintcl
        '
        Me.maintcl.Controls.Add(Me.text_encry_tp)
        Me.maintcl.Controls.Add(Me.ReceiveEmail_tp)
        Me.maintcl.Controls.Add(Me.zhuce_tp)
        Me.maintcl.Location = New System.Drawing.Point(12, 12)
        Me.maintcl.Name = "maintcl"
        Me.maintcl.SelectedIndex = 0
        Me.maintcl.Size = New System.Drawing.Size(754, 409)
        Me.maintcl.TabIndex = 45
        '
        'text_encry_tp
        '
        Me.text_encry_tp.Controls.Add(Me.send_is_ssl_cb)
        Me.text_encry_tp.Controls.Add(Me.reply_send_email_btn)
        Me.text_encry_tp.Controls.Add(Me.browse_txt_html_btn)
        Me.text_encry_tp.Controls.Add(Me.Label4)
        Me.text_encry_tp.Controls.Add(Me.sendemailaddrtype_cbx)
        Me.text_encry_tp.Controls.Add(Me.email_send_btn)
        Me.text_encry_tp.Controls.Add(Me.Label13)
        Me.text_encry_tp.Controls.Add(Me.sendMailPwd_txtbox)
        Me.text_encry_tp.Controls.Add(Me.automake_cb)
        Me.text_encry_tp.Controls.Add(Me.Label12)
        Me.text_encry_tp.Controls.Add(Me.sendmailserver_txtbox)
        Me.text_encry_tp.Controls.Add(Me.Label11)
        Me.text_encry_tp.Controls.Add(Me.rmailaddr_txtbox)
        Me.text_encry_tp.Controls.Add(Me.Label10)
        Me.text_encry_tp.Controls.Add(Me.Label9)
        Me.text_encry_tp.Controls.Add(Me.sendmailqian_txtbox)
        Me.text_encry_tp.Controls.Add(Me.sendmailhou_txtbox)
        Me.text_encry_tp.Controls.Add(Me.cpy_stxt_btn)
        Me.text_encry_tp.Controls.Add(Me.paste_dtxt_btn)
        Me.text_encry_tp.Controls.Add(Me.clear_btn)
        Me.text_encry_tp.Controls.Add(Me.Label3)
        Me.text_encry_tp.Controls.Add(Me.passwd_txtbox)
        Me.text_encry_tp.Controls.Add(Me.Label2)
        Me.text_encry_tp.Controls.Add(Me.Label1)
        Me.text_encry_tp.Controls.Add(Me.explain_lbl)
        Me.text_encry_tp.Controls.Add(Me.paste_stxt_btn)
        Me.text_encry_tp.Controls.Add(Me.cpy_dtxt_btn)
        Me.text_encry_tp.Controls.Add(Me.result_txtbox)
        Me.text_encry_tp.Controls.Add(Me.mess_txtbox)
        Me.text_encry_tp.Controls.Add(Me.decrypt_btn)
        Me.text_encry_tp.Controls.Add(Me.result_label)
        Me.text_encry_tp.Controls.Add(Me.encrypt_btn)
        Me.text_encry_tp.Location = New System.Drawing.Point(4, 22)
        Me.text_encry_tp.Name = "text_encry_tp"
        Me.text_encry_tp.Padding = New System.Windows.Forms.Padding(3)
        Me.text_encry_tp.Size = New System.Drawing.Size(746, 383)
        Me.text_encry_tp.TabIndex = 0
        Me.text_encry_tp.Text = "消息、邮件与文本加密"
        Me.text_encry_tp.UseVisualStyleBackColor = True
        '
        'send_is_ssl_cb
        '
        Me.send_is_ssl_cb.AutoSize = True
        Me.send_is_ssl_cb.Checked = True
        Me.send_is_ssl_cb.CheckState = System.Windows.Forms.CheckState.Checked
        Me.send_is_ssl_cb.Location = New System.Drawing.Point(631, 128)
        Me.send_is_ssl_cb.Name = "send_is_ssl_cb"
        Me.send_is_ssl_cb.Size = New System.Drawing.Size(42, 16)
        Me.send_is_ssl_cb.TabIndex = 15
        Me.send_is_ssl_cb.Text = "SSL"
        Me.send_is_ssl_cb.UseVisualStyleBackColor = True
        '
        'reply_send_email_btn
        '
        Me.reply_send_email_btn.Location = New System.Drawing.Point(553, 286)
        Me.reply_send_email_btn.Name = "reply_send_email_btn"
        Me.reply_send_email_btn.Size = New System.Drawing.Size(180, 29)
        Me.reply_send_email_btn.TabIndex = 20
        Me.reply_send_email_btn.Text = "发送回复邮件"
        Me.reply_send_email_btn.UseVisualStyleBackColor = True
        '
        'browse_txt_html_btn
        '
        Me.browse_txt_html_btn.Location = New System.Drawing.Point(230, 251)
        Me.browse_txt_html_btn.Name = "browse_txt_html_btn"
        Me.browse_txt_html_btn.Size = New System.Drawing.Size(103, 49)
        Me.browse_txt_html_btn.TabIndex = 7
        Me.browse_txt_html_btn.Text = "浏览解密后的html文本"
        Me.browse_txt_html_btn.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(551, 132)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 12)
        Me.Label4.TabIndex = 46
        Me.Label4.Text = "发件邮箱类型"
        '
        'sendemailaddrtype_cbx
        '
        Me.sendemailaddrtype_cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sendemailaddrtype_cbx.FormattingEnabled = True
        Me.sendemailaddrtype_cbx.Items.AddRange(New Object() {"QQ邮箱", "腾讯企业邮箱", "其它邮箱"})
        Me.sendemailaddrtype_cbx.Location = New System.Drawing.Point(550, 147)
        Me.sendemailaddrtype_cbx.Name = "sendemailaddrtype_cbx"
        Me.sendemailaddrtype_cbx.Size = New System.Drawing.Size(181, 20)
        Me.sendemailaddrtype_cbx.TabIndex = 16
        '
        'email_send_btn
        '
        Me.email_send_btn.Location = New System.Drawing.Point(551, 251)
        Me.email_send_btn.Name = "email_send_btn"
        Me.email_send_btn.Size = New System.Drawing.Size(180, 29)
        Me.email_send_btn.TabIndex = 19
        Me.email_send_btn.Text = "发送加密邮件"
        Me.email_send_btn.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(548, 209)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(125, 12)
        Me.Label13.TabIndex = 43
        Me.Label13.Text = "发件邮箱密码或授权码"
        '
        'sendMailPwd_txtbox
        '
        Me.sendMailPwd_txtbox.Location = New System.Drawing.Point(550, 224)
        Me.sendMailPwd_txtbox.Name = "sendMailPwd_txtbox"
        Me.sendMailPwd_txtbox.Size = New System.Drawing.Size(180, 21)
        Me.sendMailPwd_txtbox.TabIndex = 18
        Me.sendMailPwd_txtbox.UseSystemPasswordChar = True
        '
        'automake_cb
        '
        Me.automake_cb.AutoSize = True
        Me.automake_cb.Checked = True
        Me.automake_cb.CheckState = System.Windows.Forms.CheckState.Checked
        Me.automake_cb.Location = New System.Drawing.Point(659, 85)
        Me.automake_cb.Name = "automake_cb"
        Me.automake_cb.Size = New System.Drawing.Size(72, 16)
        Me.automake_cb.TabIndex = 13
        Me.automake_cb.Text = "自动生成"
        Me.automake_cb.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(549, 89)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(113, 12)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "发件邮箱smtp服务器"
        '
        'sendmailserver_txtbox
        '
        Me.sendmailserver_txtbox.Location = New System.Drawing.Point(550, 104)
        Me.sendmailserver_txtbox.Name = "sendmailserver_txtbox"
        Me.sendmailserver_txtbox.Size = New System.Drawing.Size(181, 21)
        Me.sendmailserver_txtbox.TabIndex = 14
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(551, 170)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.TabIndex = 38
        Me.Label11.Text = "收件邮箱"
        '
        'rmailaddr_txtbox
        '
        Me.rmailaddr_txtbox.Location = New System.Drawing.Point(550, 185)
        Me.rmailaddr_txtbox.Name = "rmailaddr_txtbox"
        Me.rmailaddr_txtbox.Size = New System.Drawing.Size(180, 21)
        Me.rmailaddr_txtbox.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(551, 46)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(185, 12)
        Me.Label10.TabIndex = 36
        Me.Label10.Text = " 发件邮箱前缀     发件邮箱后缀"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.Location = New System.Drawing.Point(633, 63)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(19, 19)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "@"
        '
        'sendmailqian_txtbox
        '
        Me.sendmailqian_txtbox.Location = New System.Drawing.Point(551, 61)
        Me.sendmailqian_txtbox.Name = "sendmailqian_txtbox"
        Me.sendmailqian_txtbox.Size = New System.Drawing.Size(76, 21)
        Me.sendmailqian_txtbox.TabIndex = 11
        '
        'sendmailhou_txtbox
        '
        Me.sendmailhou_txtbox.Location = New System.Drawing.Point(657, 61)
        Me.sendmailhou_txtbox.Name = "sendmailhou_txtbox"
        Me.sendmailhou_txtbox.Size = New System.Drawing.Size(74, 21)
        Me.sendmailhou_txtbox.TabIndex = 12
        '
        'cpy_stxt_btn
        '
        Me.cpy_stxt_btn.Location = New System.Drawing.Point(78, 11)
        Me.cpy_stxt_btn.Name = "cpy_stxt_btn"
        Me.cpy_stxt_btn.Size = New System.Drawing.Size(65, 25)
        Me.cpy_stxt_btn.TabIndex = 0
        Me.cpy_stxt_btn.Text = "复制"
        Me.cpy_stxt_btn.UseVisualStyleBackColor = True
        '
        'paste_dtxt_btn
        '
        Me.paste_dtxt_btn.Location = New System.Drawing.Point(479, 8)
        Me.paste_dtxt_btn.Name = "paste_dtxt_btn"
        Me.paste_dtxt_btn.Size = New System.Drawing.Size(66, 23)
        Me.paste_dtxt_btn.TabIndex = 9
        Me.paste_dtxt_btn.Text = "粘贴"
        Me.paste_dtxt_btn.UseVisualStyleBackColor = True
        '
        'clear_btn
        '
        Me.clear_btn.Location = New System.Drawing.Point(230, 162)
        Me.clear_btn.Name = "clear_btn"
        Me.clear_btn.Size = New System.Drawing.Size(106, 65)
        Me.clear_btn.TabIndex = 6
        Me.clear_btn.Text = "清空文本和剪粘板"
        Me.clear_btn.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Maroon
        Me.Label3.Location = New System.Drawing.Point(4, 338)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 12)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "密码:"
        '
        'passwd_txtbox
        '
        Me.passwd_txtbox.HideSelection = False
        Me.passwd_txtbox.Location = New System.Drawing.Point(45, 335)
        Me.passwd_txtbox.Name = "passwd_txtbox"
        Me.passwd_txtbox.Size = New System.Drawing.Size(160, 21)
        Me.passwd_txtbox.TabIndex = 3
        Me.passwd_txtbox.UseSystemPasswordChar = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(337, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "加密后文本"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "未加密文本"
        '
        'explain_lbl
        '
        Me.explain_lbl.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.explain_lbl.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.explain_lbl.Location = New System.Drawing.Point(211, 333)
        Me.explain_lbl.Name = "explain_lbl"
        Me.explain_lbl.Size = New System.Drawing.Size(492, 37)
        Me.explain_lbl.TabIndex = 23
        Me.explain_lbl.Text = "本加密系统将对每个数据块应用三次数据加密算法(基于数字货币加密标准)，加密强度高,请用户设置复杂且8位以上密码。密码应包括符号、大小写字母、数字的共同组合"
        Me.explain_lbl.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'paste_stxt_btn
        '
        Me.paste_stxt_btn.Location = New System.Drawing.Point(149, 11)
        Me.paste_stxt_btn.Name = "paste_stxt_btn"
        Me.paste_stxt_btn.Size = New System.Drawing.Size(73, 25)
        Me.paste_stxt_btn.TabIndex = 1
        Me.paste_stxt_btn.Text = "粘贴"
        Me.paste_stxt_btn.UseVisualStyleBackColor = True
        '
        'cpy_dtxt_btn
        '
        Me.cpy_dtxt_btn.Location = New System.Drawing.Point(408, 7)
        Me.cpy_dtxt_btn.Name = "cpy_dtxt_btn"
        Me.cpy_dtxt_btn.Size = New System.Drawing.Size(65, 24)
        Me.cpy_dtxt_btn.TabIndex = 8
        Me.cpy_dtxt_btn.Text = "复制"
        Me.cpy_dtxt_btn.UseVisualStyleBackColor = True
        '
        'result_txtbox
        '
        Me.result_txtbox.BackColor = System.Drawing.Color.SteelBlue
        Me.result_txtbox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.result_txtbox.ForeColor = System.Drawing.SystemColors.ScrollBar
        Me.result_txtbox.Location = New System.Drawing.Point(339, 43)
        Me.result_txtbox.Multiline = True
        Me.result_txtbox.Name = "result_txtbox"
        Me.result_txtbox.ReadOnly = True
        Me.result_txtbox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.result_txtbox.Size = New System.Drawing.Size(206, 286)
        Me.result_txtbox.TabIndex = 10
        '
        'mess_txtbox
        '
        Me.mess_txtbox.Location = New System.Drawing.Point(6, 43)
        Me.mess_txtbox.Multiline = True
        Me.mess_txtbox.Name = "mess_txtbox"
        Me.mess_txtbox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.mess_txtbox.Size = New System.Drawing.Size(216, 286)
        Me.mess_txtbox.TabIndex = 2
        '
        'decrypt_btn
        '
        Me.decrypt_btn.Location = New System.Drawing.Point(229, 104)
        Me.decrypt_btn.Name = "decrypt_btn"
        Me.decrypt_btn.Size = New System.Drawing.Size(106, 40)
        Me.decrypt_btn.TabIndex = 5
        Me.decrypt_btn.Text = "<=====解密"
        Me.decrypt_btn.UseVisualStyleBackColor = True
        '
        'result_label
        '
        Me.result_label.AutoSize = True
        Me.result_label.Location = New System.Drawing.Point(484, 356)
        Me.result_label.Name = "result_label"
        Me.result_label.Size = New System.Drawing.Size(0, 12)
        Me.result_label.TabIndex = 17
        '
        'encrypt_btn
        '
        Me.encrypt_btn.Location = New System.Drawing.Point(229, 50)
        Me.encrypt_btn.Name = "encrypt_btn"
        Me.encrypt_btn.Size = New System.Drawing.Size(107, 40)
        Me.encrypt_btn.TabIndex = 4
        Me.encrypt_btn.Text = "加密=====>"
        Me.encrypt_btn.UseVisualStyleBackColor = True
        '
        'ReceiveEmail_tp
        '
        Me.ReceiveEmail_tp.Controls.Add(Me.encry_email_pl)
        Me.ReceiveEmail_tp.Location = New System.Drawing.Point(4, 22)
        Me.ReceiveEmail_tp.Name = "ReceiveEmail_tp"
        Me.ReceiveEmail_tp.Padding = New System.Windows.Forms.Padding(3)
        Me.ReceiveEmail_tp.Size = New System.Drawing.Size(746, 383)
        Me.ReceiveEmail_tp.TabIndex = 1
        Me.ReceiveEmail_tp.Text = "加密邮件收取"
        Me.ReceiveEmail_tp.UseVisualStyleBackColor = True
        '
        'encry_email_pl
        '
        Me.encry_email_pl.Controls.Add(Me.is_ssl_cbx)
        Me.encry_email_pl.Controls.Add(Me.reply_email_btn)
        Me.encry_email_pl.Controls.Add(Me.decry_result_lb)
        Me.encry_email_pl.Controls.Add(Me.Label20)
        Me.encry_email_pl.Controls.Add(Me.Label19)
        Me.encry_email_pl.Controls.Add(Me.email_sct_txtbox)
        Me.encry_email_pl.Controls.Add(Me.receive_all_email_btn)
        Me.encry_email_pl.Controls.Add(Me.read_html_email_btn)
        Me.encry_email_pl.Controls.Add(Me.delete_email_btn)
        Me.encry_email_pl.Controls.Add(Me.email_subject_txtbox)
        Me.encry_email_pl.Controls.Add(Me.cancel_receive_email_btn)
        Me.encry_email_pl.Controls.Add(Me.email_pwd_txtbox)
        Me.encry_email_pl.Controls.Add(Me.Label18)
        Me.encry_email_pl.Controls.Add(Me.Label17)
        Me.encry_email_pl.Controls.Add(Me.email_type_cmb)
        Me.encry_email_pl.Controls.Add(Me.Label16)
        Me.encry_email_pl.Controls.Add(Me.automake_remail_chb)
        Me.encry_email_pl.Controls.Add(Me.email_sever_txtbox)
        Me.encry_email_pl.Controls.Add(Me.cry_r_email__hou_txtbox)
        Me.encry_email_pl.Controls.Add(Me.Label15)
        Me.encry_email_pl.Controls.Add(Me.Label14)
        Me.encry_email_pl.Controls.Add(Me.Label5)
        Me.encry_email_pl.Controls.Add(Me.receive_email_btn)
        Me.encry_email_pl.Controls.Add(Me.r_email_pwd_txtbox)
        Me.encry_email_pl.Controls.Add(Me.cry_r_email__qian_txtbox)
        Me.encry_email_pl.Controls.Add(Me.remail_txtbox)
        Me.encry_email_pl.Controls.Add(Me.remail_list_lbx)
        Me.encry_email_pl.Location = New System.Drawing.Point(3, 16)
        Me.encry_email_pl.Name = "encry_email_pl"
        Me.encry_email_pl.Size = New System.Drawing.Size(737, 361)
        Me.encry_email_pl.TabIndex = 21
        '
        'is_ssl_cbx
        '
        Me.is_ssl_cbx.AutoSize = True
        Me.is_ssl_cbx.Checked = True
        Me.is_ssl_cbx.CheckState = System.Windows.Forms.CheckState.Checked
        Me.is_ssl_cbx.Location = New System.Drawing.Point(340, 26)
        Me.is_ssl_cbx.Name = "is_ssl_cbx"
        Me.is_ssl_cbx.Size = New System.Drawing.Size(42, 16)
        Me.is_ssl_cbx.TabIndex = 25
        Me.is_ssl_cbx.Text = "SSL"
        Me.is_ssl_cbx.UseVisualStyleBackColor = True
        '
        'reply_email_btn
        '
        Me.reply_email_btn.Location = New System.Drawing.Point(645, 157)
        Me.reply_email_btn.Name = "reply_email_btn"
        Me.reply_email_btn.Size = New System.Drawing.Size(89, 23)
        Me.reply_email_btn.TabIndex = 33
        Me.reply_email_btn.Text = "回复邮件"
        Me.reply_email_btn.UseVisualStyleBackColor = True
        '
        'decry_result_lb
        '
        Me.decry_result_lb.AutoSize = True
        Me.decry_result_lb.Location = New System.Drawing.Point(205, 162)
        Me.decry_result_lb.Name = "decry_result_lb"
        Me.decry_result_lb.Size = New System.Drawing.Size(0, 12)
        Me.decry_result_lb.TabIndex = 60
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(4, 327)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(89, 12)
        Me.Label20.TabIndex = 59
        Me.Label20.Text = "邮件解密后内容"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(7, 279)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(89, 12)
        Me.Label19.TabIndex = 58
        Me.Label19.Text = "邮件原加密内容"
        '
        'email_sct_txtbox
        '
        Me.email_sct_txtbox.Location = New System.Drawing.Point(99, 264)
        Me.email_sct_txtbox.Multiline = True
        Me.email_sct_txtbox.Name = "email_sct_txtbox"
        Me.email_sct_txtbox.ReadOnly = True
        Me.email_sct_txtbox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.email_sct_txtbox.Size = New System.Drawing.Size(635, 40)
        Me.email_sct_txtbox.TabIndex = 37
        '
        'receive_all_email_btn
        '
        Me.receive_all_email_btn.Location = New System.Drawing.Point(645, 34)
        Me.receive_all_email_btn.Name = "receive_all_email_btn"
        Me.receive_all_email_btn.Size = New System.Drawing.Size(89, 25)
        Me.receive_all_email_btn.TabIndex = 29
        Me.receive_all_email_btn.Text = "接收所有邮件"
        Me.receive_all_email_btn.UseVisualStyleBackColor = True
        '
        'read_html_email_btn
        '
        Me.read_html_email_btn.Location = New System.Drawing.Point(645, 126)
        Me.read_html_email_btn.Name = "read_html_email_btn"
        Me.read_html_email_btn.Size = New System.Drawing.Size(89, 25)
        Me.read_html_email_btn.TabIndex = 32
        Me.read_html_email_btn.Text = "阅览邮件"
        Me.read_html_email_btn.UseVisualStyleBackColor = True
        '
        'delete_email_btn
        '
        Me.delete_email_btn.Location = New System.Drawing.Point(645, 96)
        Me.delete_email_btn.Name = "delete_email_btn"
        Me.delete_email_btn.Size = New System.Drawing.Size(89, 25)
        Me.delete_email_btn.TabIndex = 31
        Me.delete_email_btn.Text = "删除邮件"
        Me.delete_email_btn.UseVisualStyleBackColor = True
        '
        'email_subject_txtbox
        '
        Me.email_subject_txtbox.Location = New System.Drawing.Point(5, 185)
        Me.email_subject_txtbox.Multiline = True
        Me.email_subject_txtbox.Name = "email_subject_txtbox"
        Me.email_subject_txtbox.ReadOnly = True
        Me.email_subject_txtbox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.email_subject_txtbox.Size = New System.Drawing.Size(729, 73)
        Me.email_subject_txtbox.TabIndex = 36
        '
        'cancel_receive_email_btn
        '
        Me.cancel_receive_email_btn.Enabled = False
        Me.cancel_receive_email_btn.Location = New System.Drawing.Point(645, 65)
        Me.cancel_receive_email_btn.Name = "cancel_receive_email_btn"
        Me.cancel_receive_email_btn.Size = New System.Drawing.Size(89, 25)
        Me.cancel_receive_email_btn.TabIndex = 30
        Me.cancel_receive_email_btn.Text = "停止接收邮件"
        Me.cancel_receive_email_btn.UseVisualStyleBackColor = True
        '
        'email_pwd_txtbox
        '
        Me.email_pwd_txtbox.Location = New System.Drawing.Point(73, 159)
        Me.email_pwd_txtbox.Name = "email_pwd_txtbox"
        Me.email_pwd_txtbox.Size = New System.Drawing.Size(126, 21)
        Me.email_pwd_txtbox.TabIndex = 35
        Me.email_pwd_txtbox.UseSystemPasswordChar = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(7, 162)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(53, 12)
        Me.Label18.TabIndex = 49
        Me.Label18.Text = "解密密码"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(403, 7)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(77, 12)
        Me.Label17.TabIndex = 47
        Me.Label17.Text = "收件邮箱类型"
        '
        'email_type_cmb
        '
        Me.email_type_cmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.email_type_cmb.FormattingEnabled = True
        Me.email_type_cmb.Items.AddRange(New Object() {"QQ邮箱", "腾讯企业邮箱", "其它邮箱"})
        Me.email_type_cmb.Location = New System.Drawing.Point(388, 22)
        Me.email_type_cmb.Name = "email_type_cmb"
        Me.email_type_cmb.Size = New System.Drawing.Size(117, 20)
        Me.email_type_cmb.TabIndex = 26
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(218, 6)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 12)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "邮箱服务器"
        '
        'automake_remail_chb
        '
        Me.automake_remail_chb.AutoSize = True
        Me.automake_remail_chb.Checked = True
        Me.automake_remail_chb.CheckState = System.Windows.Forms.CheckState.Checked
        Me.automake_remail_chb.Location = New System.Drawing.Point(289, 6)
        Me.automake_remail_chb.Name = "automake_remail_chb"
        Me.automake_remail_chb.Size = New System.Drawing.Size(72, 16)
        Me.automake_remail_chb.TabIndex = 24
        Me.automake_remail_chb.Text = "自动生成"
        Me.automake_remail_chb.UseVisualStyleBackColor = True
        '
        'email_sever_txtbox
        '
        Me.email_sever_txtbox.Location = New System.Drawing.Point(216, 22)
        Me.email_sever_txtbox.Name = "email_sever_txtbox"
        Me.email_sever_txtbox.Size = New System.Drawing.Size(117, 21)
        Me.email_sever_txtbox.TabIndex = 23
        '
        'cry_r_email__hou_txtbox
        '
        Me.cry_r_email__hou_txtbox.Location = New System.Drawing.Point(114, 22)
        Me.cry_r_email__hou_txtbox.Name = "cry_r_email__hou_txtbox"
        Me.cry_r_email__hou_txtbox.Size = New System.Drawing.Size(96, 21)
        Me.cry_r_email__hou_txtbox.TabIndex = 22
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label15.Location = New System.Drawing.Point(95, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(19, 19)
        Me.Label15.TabIndex = 7
        Me.Label15.Text = "@"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(531, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 12)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "收件邮箱密码"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(42, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(125, 12)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "收    件    邮    箱"
        '
        'receive_email_btn
        '
        Me.receive_email_btn.Location = New System.Drawing.Point(645, 3)
        Me.receive_email_btn.Name = "receive_email_btn"
        Me.receive_email_btn.Size = New System.Drawing.Size(89, 25)
        Me.receive_email_btn.TabIndex = 28
        Me.receive_email_btn.Text = "接收未读邮件"
        Me.receive_email_btn.UseVisualStyleBackColor = True
        '
        'r_email_pwd_txtbox
        '
        Me.r_email_pwd_txtbox.Location = New System.Drawing.Point(511, 22)
        Me.r_email_pwd_txtbox.Name = "r_email_pwd_txtbox"
        Me.r_email_pwd_txtbox.Size = New System.Drawing.Size(128, 21)
        Me.r_email_pwd_txtbox.TabIndex = 27
        Me.r_email_pwd_txtbox.UseSystemPasswordChar = True
        '
        'cry_r_email__qian_txtbox
        '
        Me.cry_r_email__qian_txtbox.Location = New System.Drawing.Point(5, 22)
        Me.cry_r_email__qian_txtbox.Name = "cry_r_email__qian_txtbox"
        Me.cry_r_email__qian_txtbox.Size = New System.Drawing.Size(88, 21)
        Me.cry_r_email__qian_txtbox.TabIndex = 21
        '
        'remail_txtbox
        '
        Me.remail_txtbox.Location = New System.Drawing.Point(99, 310)
        Me.remail_txtbox.Multiline = True
        Me.remail_txtbox.Name = "remail_txtbox"
        Me.remail_txtbox.ReadOnly = True
        Me.remail_txtbox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.remail_txtbox.Size = New System.Drawing.Size(635, 48)
        Me.remail_txtbox.TabIndex = 38
        '
        'remail_list_lbx
        '
        Me.remail_list_lbx.FormattingEnabled = True
        Me.remail_list_lbx.ItemHeight = 12
        Me.remail_list_lbx.Location = New System.Drawing.Point(3, 51)
        Me.remail_list_lbx.Name = "remail_list_lbx"
        Me.remail_list_lbx.Size = New System.Drawing.Size(636, 100)
        Me.remail_list_lbx.TabIndex = 34
        '
        'zhuce_tp
        '
        Me.zhuce_tp.Controls.Add(Me.cpy_zhuce_btn)
        Me.zhuce_tp.Controls.Add(Me.zhuce_lbl)
        Me.zhuce_tp.Controls.Add(Me.Label8)
        Me.zhuce_tp.Controls.Add(Me.zhuce_txtbox)
        Me.zhuce_tp.Controls.Add(Me.hardId_txtbox)
        Me.zhuce_tp.Controls.Add(Me.Label7)
        Me.zhuce_tp.Controls.Add(Me.Label6)
        Me.zhuce_tp.Controls.Add(Me.name_txtbox)
        Me.zhuce_tp.Controls.Add(Me.zhuce_btn)
        Me.zhuce_tp.Location = New System.Drawing.Point(4, 22)
        Me.zhuce_tp.Name = "zhuce_tp"
        Me.zhuce_tp.Padding = New System.Windows.Forms.Padding(3)
        Me.zhuce_tp.Size = New System.Drawing.Size(746, 383)
        Me.zhuce_tp.TabIndex = 2
        Me.zhuce_tp.Text = "注册信息"
        Me.zhuce_tp.UseVisualStyleBackColor = True
        '
        'cpy_zhuce_btn
        '
        Me.cpy_zhuce_btn.Location = New System.Drawing.Point(494, 6)
        Me.cpy_zhuce_btn.Name = "cpy_zhuce_btn"
        Me.cpy_zhuce_btn.Size = New System.Drawing.Size(151, 36)
        Me.cpy_zhuce_btn.TabIndex = 42
        Me.cpy_zhuce_btn.Text = "复制注册信息"
        Me.cpy_zhuce_btn.UseVisualStyleBackColor = True
        '
        'zhuce_lbl
        '
        Me.zhuce_lbl.AutoSize = True
        Me.zhuce_lbl.ForeColor = System.Drawing.Color.Blue
        Me.zhuce_lbl.Location = New System.Drawing.Point(292, 17)
        Me.zhuce_lbl.Name = "zhuce_lbl"
        Me.zhuce_lbl.Size = New System.Drawing.Size(179, 12)
        Me.zhuce_lbl.TabIndex = 31
        Me.zhuce_lbl.Text = "本软件已经注册，谢谢您的支持 "
        Me.zhuce_lbl.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 140)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 12)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = " 注册码"
        '
        'zhuce_txtbox
        '
        Me.zhuce_txtbox.Location = New System.Drawing.Point(74, 131)
        Me.zhuce_txtbox.Multiline = True
        Me.zhuce_txtbox.Name = "zhuce_txtbox"
        Me.zhuce_txtbox.Size = New System.Drawing.Size(582, 93)
        Me.zhuce_txtbox.TabIndex = 41
        '
        'hardId_txtbox
        '
        Me.hardId_txtbox.Location = New System.Drawing.Point(74, 52)
        Me.hardId_txtbox.Multiline = True
        Me.hardId_txtbox.Name = "hardId_txtbox"
        Me.hardId_txtbox.ReadOnly = True
        Me.hardId_txtbox.Size = New System.Drawing.Size(582, 72)
        Me.hardId_txtbox.TabIndex = 40
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "特征码"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(21, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 12)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "名字"
        '
        'name_txtbox
        '
        Me.name_txtbox.Location = New System.Drawing.Point(74, 14)
        Me.name_txtbox.Name = "name_txtbox"
        Me.name_txtbox.Size = New System.Drawing.Size(151, 21)
        Me.name_txtbox.TabIndex = 39
        '
        'zhuce_btn
        '
        Me.zhuce_btn.Location = New System.Drawing.Point(236, 246)
        Me.zhuce_btn.Name = "zhuce_btn"
        Me.zhuce_btn.Size = New System.Drawing.Size(151, 36)
        Me.zhuce_btn.TabIndex = 43
        Me.zhuce_btn.Text = "注册"
        Me.zhuce_btn.UseVisualStyleBackColor = True
        '
        'working_lb
        '
        Me.working_lb.AutoSize = True
        Me.working_lb.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.working_lb.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.working_lb.Location = New System.Drawing.Point(470, 426)
        Me.working_lb.Name = "working_lb"
        Me.working_lb.Size = New System.Drawing.Size(2, 14)
        Me.working_lb.TabIndex = 51
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        '
        'working_pb
        '
        Me.working_pb.BackColor = System.Drawing.Color.White
        Me.working_pb.ForeColor = System.Drawing.Color.Teal
        Me.working_pb.Location = New System.Drawing.Point(133, 423)
        Me.working_pb.Name = "working_pb"
        Me.working_pb.Size = New System.Drawing.Size(331, 15)
        Me.working_pb.TabIndex = 52
        '
        'worked_result_lb
        '
        Me.worked_result_lb.AutoSize = True
        Me.worked_result_lb.Location = New System.Drawing.Point(681, 426)
        Me.worked_result_lb.Name = "worked_result_lb"
        Me.worked_result_lb.Size = New System.Drawing.Size(0, 12)
        Me.worked_result_lb.TabIndex = 53
        '
        'exitsystem_btn
        '
        Me.exitsystem_btn.Location = New System.Drawing.Point(16, 420)
        Me.exitsystem_btn.Name = "exitsystem_btn"
        Me.exitsystem_btn.Size = New System.Drawing.Size(96, 20)
        Me.exitsystem_btn.TabIndex = 44
        Me.exitsystem_btn.Text = "退出系统"
        Me.exitsystem_btn.UseVisualStyleBackColor = True
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(777, 453)
        Me.Controls.Add(Me.exitsystem_btn)
        Me.Controls.Add(Me.worked_result_lb)
        Me.Controls.Add(Me.working_lb)
        Me.Controls.Add(Me.working_pb)
        Me.Controls.Add(Me.maintcl)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "tordenex v2.0"
        Me.maintcl.ResumeLayout(False)
        Me.text_encry_tp.ResumeLayout(False)
        Me.text_encry_tp.PerformLayout()
        Me.ReceiveEmail_tp.ResumeLayout(False)
        Me.encry_email_pl.ResumeLayout(False)
        Me.encry_email_pl.PerformLayout()
        Me.zhuce_tp.ResumeLayout(False)
        Me.zhuce_tp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents maintcl As TabControl
    Friend WithEvents text_encry_tp As TabPage
    Friend WithEvents cpy_stxt_btn As Button
    Friend WithEvents paste_dtxt_btn As Button
    Friend WithEvents clear_btn As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents passwd_txtbox As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents explain_lbl As Label
    Friend WithEvents paste_stxt_btn As Button
    Friend WithEvents cpy_dtxt_btn As Button
    Friend WithEvents result_txtbox As TextBox
    Friend WithEvents mess_txtbox As TextBox
    Friend WithEvents decrypt_btn As Button
    Friend WithEvents result_label As Label
    Friend WithEvents encrypt_btn As Button
    Friend WithEvents ReceiveEmail_tp As TabPage
    Friend WithEvents encry_email_pl As Panel
    Friend WithEvents zhuce_tp As TabPage
    Friend WithEvents hardId_txtbox As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents name_txtbox As TextBox
    Friend WithEvents zhuce_btn As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents zhuce_lbl As Label
    Friend WithEvents cpy_zhuce_btn As Button
    Friend WithEvents zhuce_txtbox As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents sendmailqian_txtbox As TextBox
    Friend WithEvents sendmailhou_txtbox As TextBox
    Friend WithEvents automake_cb As CheckBox
    Friend WithEvents Label12 As Label
    Friend WithEvents sendmailserver_txtbox As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents rmailaddr_txtbox As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents sendMailPwd_txtbox As TextBox
    Friend WithEvents email_send_btn As Button
    Friend WithEvents sendemailaddrtype_cbx As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents remail_list_lbx As ListBox
    Friend WithEvents remail_txtbox As TextBox
    Friend WithEvents receive_email_btn As Button
    Friend WithEvents r_email_pwd_txtbox As TextBox
    Friend WithEvents cry_r_email__qian_txtbox As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents cry_r_email__hou_txtbox As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents email_sever_txtbox As TextBox
    Friend WithEvents automake_remail_chb As CheckBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents email_type_cmb As ComboBox
    Friend WithEvents email_pwd_txtbox As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents working_lb As Label
    Friend WithEvents working_pb As ProgressBar
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents cancel_receive_email_btn As Button
    Friend WithEvents worked_result_lb As Label
    Friend WithEvents email_subject_txtbox As TextBox
    Friend WithEvents delete_email_btn As Button
    Friend WithEvents read_html_email_btn As Button
    Friend WithEvents receive_all_email_btn As Button
    Friend WithEvents exitsystem_btn As Button
    Friend WithEvents browse_txt_html_btn As Button
    Friend WithEvents Label20 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents email_sct_txtbox As TextBox
    Friend WithEvents decry_result_lb As Label
    Friend WithEvents reply_email_btn As Button
    Friend WithEvents is_ssl_cbx As CheckBox
    Friend WithEvents reply_send_email_btn As Button
    Friend WithEvents send_is_ssl_cb As CheckBox
End Class
