Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents АдминистрированиеToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TlSS1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Ttime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents COMPortsBox As System.Windows.Forms.ComboBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents DTRLamp As System.Windows.Forms.Button
    Friend WithEvents RTSLamp As System.Windows.Forms.Button
    Friend WithEvents b_rx As System.Windows.Forms.Button
    Friend WithEvents b_tx As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ComPortLabel As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Tmr_Poisk_Com As System.Windows.Forms.Timer
    Friend WithEvents TmR_Rx As System.Windows.Forms.Timer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Lbl_tarif As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tls As System.Windows.Forms.Label
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Lbl_free As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Transmitted As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_zapr As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lbl_c_timer As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Btn_save2 As System.Windows.Forms.Button
    Friend WithEvents Cmb_tmr_opros As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Cmb_bright As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Cmb_color_post2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Cmb_color_post1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Btn_save1 As System.Windows.Forms.Button
    Friend WithEvents Cmb_num_post2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Cmb_max_post As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Cmb_povtkom As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Cmb_timer2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Cmb_timer1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Cmb_siezd As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Cmb_zaezd As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Txt_time1 As System.Windows.Forms.TextBox
    Friend WithEvents Txt_adres As System.Windows.Forms.TextBox
    Friend WithEvents Pan_Admin As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Cmb_free As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Txt_serial As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.АдминистрированиеToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.АналитикаToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.TlSS1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Ttime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Lbl_tarif = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Lbl_free = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Transmitted = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_zapr = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_c_timer = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TmR_Rx = New System.Windows.Forms.Timer(Me.components)
        Me.Tmr_Poisk_Com = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ComPortLabel = New System.Windows.Forms.Label()
        Me.COMPortsBox = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.ttx = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.RTSLamp = New System.Windows.Forms.Button()
        Me.DTRLamp = New System.Windows.Forms.Button()
        Me.b_tx = New System.Windows.Forms.Button()
        Me.b_rx = New System.Windows.Forms.Button()
        Me.Pan_oj = New System.Windows.Forms.Panel()
        Me.Lbl_oj = New System.Windows.Forms.Label()
        Me.Pan_Admin = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Txt_adres = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Cmb_zaezd = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Cmb_siezd = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Cmb_max_post = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Cmb_num_post2 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Cmb_povtkom = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Cmb_timer1 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Cmb_timer2 = New System.Windows.Forms.ComboBox()
        Me.Btn_save1 = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Cmb_color_post1 = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Cmb_color_post2 = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Cmb_bright = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Cmb_tmr_opros = New System.Windows.Forms.ComboBox()
        Me.Btn_save2 = New System.Windows.Forms.Button()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Cmb_free = New System.Windows.Forms.ComboBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Txt_serial = New System.Windows.Forms.TextBox()
        Me.Btn_serial = New System.Windows.Forms.Button()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Btn_opros = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Btn_synhr = New System.Windows.Forms.Button()
        Me.Btn_obnull = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Cmb_obnul = New System.Windows.Forms.ComboBox()
        Me.tls = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lbl_001 = New System.Windows.Forms.Label()
        Me.txt_old_pass = New System.Windows.Forms.TextBox()
        Me.lbl_002 = New System.Windows.Forms.Label()
        Me.txt_n_p1 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_n_p2 = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Txt_time1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Pan_oj.SuspendLayout()
        Me.Pan_Admin.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.АдминистрированиеToolStripMenuItem, Me.АналитикаToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(925, 24)
        '
        'АдминистрированиеToolStripMenuItem
        '
        Me.АдминистрированиеToolStripMenuItem.Name = "АдминистрированиеToolStripMenuItem"
        Me.АдминистрированиеToolStripMenuItem.Text = "Администрирование"
        '
        'АналитикаToolStripMenuItem
        '
        Me.АналитикаToolStripMenuItem.Name = "АналитикаToolStripMenuItem"
        Me.АналитикаToolStripMenuItem.Text = "Аналитика"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TlSS1, Me.Ttime, Me.TStatus})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(925, 22)
        '
        'TlSS1
        '
        Me.TlSS1.Name = "TlSS1"
        Me.TlSS1.Text = "Конвертер отключен"
        '
        'Ttime
        '
        Me.Ttime.Name = "Ttime"
        Me.Ttime.Text = ""
        '
        'TStatus
        '
        Me.TStatus.Name = "TStatus"
        Me.TStatus.Text = ""
        '
        'StatusStrip2
        '
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.Lbl_tarif, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.Lbl_free, Me.ToolStripStatusLabel5, Me.Transmitted, Me.lbl_zapr, Me.lbl_c_timer})
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Size = New System.Drawing.Size(925, 22)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Text = "Тариф:"
        '
        'Lbl_tarif
        '
        Me.Lbl_tarif.Name = "Lbl_tarif"
        Me.Lbl_tarif.Text = ""
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Text = "руб./сек."
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Text = "Бесплатно:"
        '
        'Lbl_free
        '
        Me.Lbl_free.Name = "Lbl_free"
        Me.Lbl_free.Text = ""
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Text = "сек. Передача:"
        '
        'Transmitted
        '
        Me.Transmitted.Name = "Transmitted"
        Me.Transmitted.Text = ""
        '
        'lbl_zapr
        '
        Me.lbl_zapr.Name = "lbl_zapr"
        Me.lbl_zapr.Text = "0/0"
        '
        'lbl_c_timer
        '
        Me.lbl_c_timer.Name = "lbl_c_timer"
        Me.lbl_c_timer.Text = "0"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'TmR_Rx
        '
        Me.TmR_Rx.Interval = 100
        '
        'Tmr_Poisk_Com
        '
        Me.Tmr_Poisk_Com.Interval = 3000
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ComPortLabel)
        Me.Panel1.Controls.Add(Me.COMPortsBox)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.CheckBox2)
        Me.Panel1.Controls.Add(Me.ttx)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(3, 27)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(927, 28)
        Me.Panel1.TabIndex = 0
        '
        'ComPortLabel
        '
        Me.ComPortLabel.AutoSize = True
        Me.ComPortLabel.Location = New System.Drawing.Point(3, 6)
        Me.ComPortLabel.Name = "ComPortLabel"
        Me.ComPortLabel.Size = New System.Drawing.Size(64, 13)
        Me.ComPortLabel.TabIndex = 1
        Me.ComPortLabel.Text = "COM порт:"
        '
        'COMPortsBox
        '
        Me.COMPortsBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMPortsBox.Location = New System.Drawing.Point(70, 2)
        Me.COMPortsBox.Name = "COMPortsBox"
        Me.COMPortsBox.Size = New System.Drawing.Size(121, 21)
        Me.COMPortsBox.TabIndex = 2
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(195, 1)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Обновить"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(274, 1)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(90, 23)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "Подключить"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(370, 4)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(170, 17)
        Me.CheckBox2.TabIndex = 5
        Me.CheckBox2.Text = "Подключать при запуске"
        '
        'ttx
        '
        Me.ttx.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ttx.Location = New System.Drawing.Point(545, 2)
        Me.ttx.Name = "ttx"
        Me.ttx.Size = New System.Drawing.Size(1, 20)
        Me.ttx.TabIndex = 6
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.RTSLamp)
        Me.Panel3.Controls.Add(Me.DTRLamp)
        Me.Panel3.Controls.Add(Me.b_tx)
        Me.Panel3.Controls.Add(Me.b_rx)
        Me.Panel3.Location = New System.Drawing.Point(741, 1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(178, 24)
        Me.Panel3.TabIndex = 7
        '
        'RTSLamp
        '
        Me.RTSLamp.Location = New System.Drawing.Point(2, 1)
        Me.RTSLamp.Name = "RTSLamp"
        Me.RTSLamp.Size = New System.Drawing.Size(42, 22)
        Me.RTSLamp.TabIndex = 8
        Me.RTSLamp.Text = "RTS"
        '
        'DTRLamp
        '
        Me.DTRLamp.Location = New System.Drawing.Point(46, 1)
        Me.DTRLamp.Name = "DTRLamp"
        Me.DTRLamp.Size = New System.Drawing.Size(42, 22)
        Me.DTRLamp.TabIndex = 9
        Me.DTRLamp.Text = "DTR"
        '
        'b_tx
        '
        Me.b_tx.Location = New System.Drawing.Point(90, 1)
        Me.b_tx.Name = "b_tx"
        Me.b_tx.Size = New System.Drawing.Size(42, 22)
        Me.b_tx.TabIndex = 10
        Me.b_tx.Text = "TX"
        '
        'b_rx
        '
        Me.b_rx.Location = New System.Drawing.Point(134, 1)
        Me.b_rx.Name = "b_rx"
        Me.b_rx.Size = New System.Drawing.Size(42, 22)
        Me.b_rx.TabIndex = 11
        Me.b_rx.Text = "RX"
        '
        'Pan_oj
        '
        Me.Pan_oj.Controls.Add(Me.Lbl_oj)
        Me.Pan_oj.BackColor = System.Drawing.Color.White
        Me.Pan_oj.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pan_oj.Visible = False
        Me.Pan_oj.Location = New System.Drawing.Point(14, 352)
        Me.Pan_oj.Name = "Pan_oj"
        Me.Pan_oj.Size = New System.Drawing.Size(898, 305)
        Me.Pan_oj.TabIndex = 12
        '
        'Lbl_oj
        '
        Me.Lbl_oj.AutoSize = True
        Me.Lbl_oj.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold)
        Me.Lbl_oj.Location = New System.Drawing.Point(320, 135)
        Me.Lbl_oj.Name = "Lbl_oj"
        Me.Lbl_oj.Size = New System.Drawing.Size(260, 23)
        Me.Lbl_oj.TabIndex = 13
        Me.Lbl_oj.Text = "Ожидание данных..."
        '
        'Pan_Admin
        '
        Me.Pan_Admin.Controls.Add(Me.Label1)
        Me.Pan_Admin.Controls.Add(Me.Panel2)
        Me.Pan_Admin.Controls.Add(Me.Panel4)
        Me.Pan_Admin.Controls.Add(Me.Panel5)
        Me.Pan_Admin.Controls.Add(Me.Panel6)
        Me.Pan_Admin.Controls.Add(Me.Panel7)
        Me.Pan_Admin.Controls.Add(Me.Panel8)
        Me.Pan_Admin.Controls.Add(Me.Label6)
        Me.Pan_Admin.Controls.Add(Me.Txt_time1)
        Me.Pan_Admin.Controls.Add(Me.Button1)
        Me.Pan_Admin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pan_Admin.Visible = False
        Me.Pan_Admin.Location = New System.Drawing.Point(6, 58)
        Me.Pan_Admin.Name = "Pan_Admin"
        Me.Pan_Admin.Size = New System.Drawing.Size(457, 701)
        Me.Pan_Admin.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(140, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 16)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "АДМИНИСТРИРОВАНИЕ"
        Me.Label1.AutoSize = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Txt_adres)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Cmb_zaezd)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Cmb_siezd)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.Cmb_max_post)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.Cmb_num_post2)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Cmb_povtkom)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Cmb_timer1)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Cmb_timer2)
        Me.Panel2.Controls.Add(Me.Btn_save1)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Location = New System.Drawing.Point(4, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(220, 250)
        Me.Panel2.TabIndex = 16
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(4, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(210, 16)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "Настройки контроллера"
        Me.Label12.AutoSize = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(4, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(130, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Адрес контроллера"
        Me.Label3.AutoSize = True
        '
        'Txt_adres
        '
        Me.Txt_adres.Location = New System.Drawing.Point(140, 24)
        Me.Txt_adres.Name = "Txt_adres"
        Me.Txt_adres.Size = New System.Drawing.Size(70, 21)
        Me.Txt_adres.TabIndex = 19
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(130, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Время заезда"
        Me.Label4.AutoSize = True
        '
        'Cmb_zaezd
        '
        Me.Cmb_zaezd.Location = New System.Drawing.Point(140, 49)
        Me.Cmb_zaezd.Name = "Cmb_zaezd"
        Me.Cmb_zaezd.Size = New System.Drawing.Size(70, 21)
        Me.Cmb_zaezd.TabIndex = 21
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(4, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(130, 13)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Время съезда"
        Me.Label5.AutoSize = True
        '
        'Cmb_siezd
        '
        Me.Cmb_siezd.Location = New System.Drawing.Point(140, 74)
        Me.Cmb_siezd.Name = "Cmb_siezd"
        Me.Cmb_siezd.Size = New System.Drawing.Size(70, 21)
        Me.Cmb_siezd.TabIndex = 23
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(4, 102)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(130, 13)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Количество постов"
        Me.Label10.AutoSize = True
        '
        'Cmb_max_post
        '
        Me.Cmb_max_post.Location = New System.Drawing.Point(140, 99)
        Me.Cmb_max_post.Name = "Cmb_max_post"
        Me.Cmb_max_post.Size = New System.Drawing.Size(70, 21)
        Me.Cmb_max_post.TabIndex = 25
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(4, 127)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(130, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Номер поста"
        Me.Label11.AutoSize = True
        '
        'Cmb_num_post2
        '
        Me.Cmb_num_post2.Location = New System.Drawing.Point(140, 124)
        Me.Cmb_num_post2.Name = "Cmb_num_post2"
        Me.Cmb_num_post2.Size = New System.Drawing.Size(70, 21)
        Me.Cmb_num_post2.TabIndex = 27
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(4, 152)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(130, 13)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Повтор команды"
        Me.Label9.AutoSize = True
        '
        'Cmb_povtkom
        '
        Me.Cmb_povtkom.Location = New System.Drawing.Point(140, 149)
        Me.Cmb_povtkom.Name = "Cmb_povtkom"
        Me.Cmb_povtkom.Size = New System.Drawing.Size(70, 21)
        Me.Cmb_povtkom.TabIndex = 29
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(4, 177)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(130, 13)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Таймер ворот 1"
        Me.Label7.AutoSize = True
        '
        'Cmb_timer1
        '
        Me.Cmb_timer1.Location = New System.Drawing.Point(140, 174)
        Me.Cmb_timer1.Name = "Cmb_timer1"
        Me.Cmb_timer1.Size = New System.Drawing.Size(70, 21)
        Me.Cmb_timer1.TabIndex = 31
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(4, 202)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(130, 13)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "Таймер ворот 2"
        Me.Label8.AutoSize = True
        '
        'Cmb_timer2
        '
        Me.Cmb_timer2.Location = New System.Drawing.Point(140, 199)
        Me.Cmb_timer2.Name = "Cmb_timer2"
        Me.Cmb_timer2.Size = New System.Drawing.Size(70, 21)
        Me.Cmb_timer2.TabIndex = 33
        '
        'Btn_save1
        '
        Me.Btn_save1.Location = New System.Drawing.Point(60, 226)
        Me.Btn_save1.Name = "Btn_save1"
        Me.Btn_save1.Size = New System.Drawing.Size(100, 23)
        Me.Btn_save1.TabIndex = 34
        Me.Btn_save1.Text = "Записать"
        Me.Btn_save1.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label13)
        Me.Panel4.Controls.Add(Me.Cmb_color_post1)
        Me.Panel4.Controls.Add(Me.Label14)
        Me.Panel4.Controls.Add(Me.Cmb_color_post2)
        Me.Panel4.Controls.Add(Me.Label15)
        Me.Panel4.Controls.Add(Me.Cmb_bright)
        Me.Panel4.Controls.Add(Me.Label18)
        Me.Panel4.Controls.Add(Me.Cmb_tmr_opros)
        Me.Panel4.Controls.Add(Me.Btn_save2)
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Location = New System.Drawing.Point(228, 24)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(222, 170)
        Me.Panel4.TabIndex = 35
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(4, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 13)
        Me.Label13.TabIndex = 36
        Me.Label13.Text = "Цвет букв ""ПОСТ"""
        Me.Label13.AutoSize = True
        '
        'Cmb_color_post1
        '
        Me.Cmb_color_post1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_color_post1.Location = New System.Drawing.Point(126, 6)
        Me.Cmb_color_post1.Name = "Cmb_color_post1"
        Me.Cmb_color_post1.Size = New System.Drawing.Size(90, 21)
        Me.Cmb_color_post1.TabIndex = 37
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(4, 36)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 13)
        Me.Label14.TabIndex = 38
        Me.Label14.Text = "Цвет цифр"
        Me.Label14.AutoSize = True
        '
        'Cmb_color_post2
        '
        Me.Cmb_color_post2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_color_post2.Items.AddRange(New Object() {"Красный", "Зелёный", "Жёлтый", "Синий", "Пурпурный", "Голубой", "Белый"})
        Me.Cmb_color_post2.Location = New System.Drawing.Point(126, 33)
        Me.Cmb_color_post2.Name = "Cmb_color_post2"
        Me.Cmb_color_post2.Size = New System.Drawing.Size(90, 21)
        Me.Cmb_color_post2.TabIndex = 39
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(4, 63)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 13)
        Me.Label15.TabIndex = 40
        Me.Label15.Text = "Яркость"
        Me.Label15.AutoSize = True
        '
        'Cmb_bright
        '
        Me.Cmb_bright.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_bright.Location = New System.Drawing.Point(126, 60)
        Me.Cmb_bright.Name = "Cmb_bright"
        Me.Cmb_bright.Size = New System.Drawing.Size(90, 21)
        Me.Cmb_bright.TabIndex = 41
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(4, 90)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(120, 13)
        Me.Label18.TabIndex = 42
        Me.Label18.Text = "Период опроса, сек."
        Me.Label18.AutoSize = True
        '
        'Cmb_tmr_opros
        '
        Me.Cmb_tmr_opros.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_tmr_opros.Items.AddRange(New Object() {"4", "5", "6", "7", "8", "9", "10"})
        Me.Cmb_tmr_opros.Location = New System.Drawing.Point(126, 87)
        Me.Cmb_tmr_opros.Name = "Cmb_tmr_opros"
        Me.Cmb_tmr_opros.Size = New System.Drawing.Size(90, 21)
        Me.Cmb_tmr_opros.TabIndex = 43
        '
        'Btn_save2
        '
        Me.Btn_save2.Location = New System.Drawing.Point(60, 118)
        Me.Btn_save2.Name = "Btn_save2"
        Me.Btn_save2.Size = New System.Drawing.Size(100, 23)
        Me.Btn_save2.TabIndex = 44
        Me.Btn_save2.Text = "Записать"
        Me.Btn_save2.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label32)
        Me.Panel5.Controls.Add(Me.TextBox7)
        Me.Panel5.Controls.Add(Me.Label33)
        Me.Panel5.Controls.Add(Me.Cmb_free)
        Me.Panel5.Controls.Add(Me.Button9)
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Location = New System.Drawing.Point(228, 198)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(222, 76)
        Me.Panel5.TabIndex = 45
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(4, 7)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(120, 13)
        Me.Label32.TabIndex = 46
        Me.Label32.Text = "Тариф за 1 сек."
        Me.Label32.AutoSize = True
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(140, 4)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(76, 20)
        Me.TextBox7.TabIndex = 47
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(4, 31)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(130, 13)
        Me.Label33.TabIndex = 48
        Me.Label33.Text = "Бесплатно, сек."
        Me.Label33.AutoSize = True
        '
        'Cmb_free
        '
        Me.Cmb_free.Location = New System.Drawing.Point(140, 28)
        Me.Cmb_free.Name = "Cmb_free"
        Me.Cmb_free.Size = New System.Drawing.Size(76, 21)
        Me.Cmb_free.TabIndex = 49
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(140, 51)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(76, 22)
        Me.Button9.TabIndex = 50
        Me.Button9.Text = "Сохранить"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label44)
        Me.Panel6.Controls.Add(Me.Txt_serial)
        Me.Panel6.Controls.Add(Me.Btn_serial)
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Location = New System.Drawing.Point(4, 278)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(446, 54)
        Me.Panel6.TabIndex = 51
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(4, 6)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(200, 13)
        Me.Label44.TabIndex = 52
        Me.Label44.Text = "Серийный номер мойки"
        Me.Label44.AutoSize = True
        '
        'Txt_serial
        '
        Me.Txt_serial.Location = New System.Drawing.Point(4, 25)
        Me.Txt_serial.Name = "Txt_serial"
        Me.Txt_serial.Size = New System.Drawing.Size(200, 20)
        Me.Txt_serial.TabIndex = 53
        '
        'Btn_serial
        '
        Me.Btn_serial.Location = New System.Drawing.Point(210, 23)
        Me.Btn_serial.Name = "Btn_serial"
        Me.Btn_serial.Size = New System.Drawing.Size(110, 23)
        Me.Btn_serial.TabIndex = 54
        Me.Btn_serial.Text = "Регистрация"
        Me.Btn_serial.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Label16)
        Me.Panel7.Controls.Add(Me.Btn_opros)
        Me.Panel7.Controls.Add(Me.Button5)
        Me.Panel7.Controls.Add(Me.Button6)
        Me.Panel7.Controls.Add(Me.Btn_synhr)
        Me.Panel7.Controls.Add(Me.Btn_obnull)
        Me.Panel7.Controls.Add(Me.Button4)
        Me.Panel7.Controls.Add(Me.Label2)
        Me.Panel7.Controls.Add(Me.TextBox1)
        Me.Panel7.Controls.Add(Me.Label17)
        Me.Panel7.Controls.Add(Me.Cmb_obnul)
        Me.Panel7.Controls.Add(Me.tls)
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Location = New System.Drawing.Point(4, 336)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(446, 160)
        Me.Panel7.TabIndex = 55
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label16.Location = New System.Drawing.Point(4, 3)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(200, 16)
        Me.Label16.TabIndex = 56
        Me.Label16.Text = "Ручные команды"
        Me.Label16.AutoSize = True
        '
        'Btn_opros
        '
        Me.Btn_opros.Location = New System.Drawing.Point(4, 22)
        Me.Btn_opros.Name = "Btn_opros"
        Me.Btn_opros.Size = New System.Drawing.Size(140, 23)
        Me.Btn_opros.TabIndex = 57
        Me.Btn_opros.Text = "Запрос настроек"
        Me.Btn_opros.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(150, 22)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(140, 23)
        Me.Button5.TabIndex = 58
        Me.Button5.Text = "Запрос постов"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(296, 22)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(140, 23)
        Me.Button6.TabIndex = 59
        Me.Button6.Text = "Запрос таблицы"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Btn_synhr
        '
        Me.Btn_synhr.Location = New System.Drawing.Point(4, 49)
        Me.Btn_synhr.Name = "Btn_synhr"
        Me.Btn_synhr.Size = New System.Drawing.Size(140, 23)
        Me.Btn_synhr.TabIndex = 60
        Me.Btn_synhr.Text = "Синхронизация"
        Me.Btn_synhr.UseVisualStyleBackColor = True
        '
        'Btn_obnull
        '
        Me.Btn_obnull.Location = New System.Drawing.Point(150, 49)
        Me.Btn_obnull.Name = "Btn_obnull"
        Me.Btn_obnull.Size = New System.Drawing.Size(140, 23)
        Me.Btn_obnull.TabIndex = 61
        Me.Btn_obnull.Text = "Обнуление"
        Me.Btn_obnull.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(296, 49)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(140, 23)
        Me.Button4.TabIndex = 62
        Me.Button4.Text = "Копировать ответ"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 13)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "Длина таблицы"
        Me.Label2.AutoSize = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(150, 77)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(80, 20)
        Me.TextBox1.TabIndex = 64
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(4, 105)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(140, 13)
        Me.Label17.TabIndex = 65
        Me.Label17.Text = "Обнулять при длине"
        Me.Label17.AutoSize = True
        '
        'Cmb_obnul
        '
        Me.Cmb_obnul.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_obnul.Items.AddRange(New Object() {"0", "100", "200", "300", "400", "500"})
        Me.Cmb_obnul.Location = New System.Drawing.Point(150, 102)
        Me.Cmb_obnul.Name = "Cmb_obnul"
        Me.Cmb_obnul.Size = New System.Drawing.Size(80, 21)
        Me.Cmb_obnul.TabIndex = 66
        '
        'tls
        '
        Me.tls.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tls.Location = New System.Drawing.Point(4, 128)
        Me.tls.Name = "tls"
        Me.tls.Size = New System.Drawing.Size(436, 28)
        Me.tls.TabIndex = 67
        Me.tls.Text = ""
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Label19)
        Me.Panel8.Controls.Add(Me.lbl_001)
        Me.Panel8.Controls.Add(Me.txt_old_pass)
        Me.Panel8.Controls.Add(Me.lbl_002)
        Me.Panel8.Controls.Add(Me.txt_n_p1)
        Me.Panel8.Controls.Add(Me.Label22)
        Me.Panel8.Controls.Add(Me.txt_n_p2)
        Me.Panel8.Controls.Add(Me.Button7)
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Location = New System.Drawing.Point(4, 500)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(446, 130)
        Me.Panel8.TabIndex = 68
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label19.Location = New System.Drawing.Point(4, 3)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(200, 16)
        Me.Label19.TabIndex = 69
        Me.Label19.Text = "Смена пароля"
        Me.Label19.AutoSize = True
        '
        'lbl_001
        '
        Me.lbl_001.Location = New System.Drawing.Point(4, 25)
        Me.lbl_001.Name = "lbl_001"
        Me.lbl_001.Size = New System.Drawing.Size(140, 13)
        Me.lbl_001.TabIndex = 70
        Me.lbl_001.Text = "Старый пароль"
        Me.lbl_001.AutoSize = True
        '
        'txt_old_pass
        '
        Me.txt_old_pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_old_pass.Location = New System.Drawing.Point(150, 22)
        Me.txt_old_pass.Name = "txt_old_pass"
        Me.txt_old_pass.Size = New System.Drawing.Size(150, 20)
        Me.txt_old_pass.TabIndex = 71
        '
        'lbl_002
        '
        Me.lbl_002.Location = New System.Drawing.Point(4, 51)
        Me.lbl_002.Name = "lbl_002"
        Me.lbl_002.Size = New System.Drawing.Size(140, 13)
        Me.lbl_002.TabIndex = 72
        Me.lbl_002.Text = "Новый пароль"
        Me.lbl_002.AutoSize = True
        '
        'txt_n_p1
        '
        Me.txt_n_p1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_n_p1.Location = New System.Drawing.Point(150, 48)
        Me.txt_n_p1.Name = "txt_n_p1"
        Me.txt_n_p1.Size = New System.Drawing.Size(150, 20)
        Me.txt_n_p1.TabIndex = 73
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(4, 77)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(140, 13)
        Me.Label22.TabIndex = 74
        Me.Label22.Text = "Повторите пароль"
        Me.Label22.AutoSize = True
        '
        'txt_n_p2
        '
        Me.txt_n_p2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_n_p2.Location = New System.Drawing.Point(150, 74)
        Me.txt_n_p2.Name = "txt_n_p2"
        Me.txt_n_p2.Size = New System.Drawing.Size(150, 20)
        Me.txt_n_p2.TabIndex = 75
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(150, 100)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(150, 23)
        Me.Button7.TabIndex = 76
        Me.Button7.Text = "Сменить пароль"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(4, 641)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 77
        Me.Label6.Text = "Время"
        Me.Label6.AutoSize = True
        '
        'Txt_time1
        '
        Me.Txt_time1.Location = New System.Drawing.Point(70, 638)
        Me.Txt_time1.Name = "Txt_time1"
        Me.Txt_time1.Size = New System.Drawing.Size(150, 20)
        Me.Txt_time1.TabIndex = 78
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(350, 668)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 25)
        Me.Button1.TabIndex = 79
        Me.Button1.Text = "Выход"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(925, 813)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Pan_oj)
        Me.Controls.Add(Me.Pan_Admin)
        Me.Controls.Add(Me.StatusStrip2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Мойка"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Pan_oj.ResumeLayout(False)
        Me.Pan_oj.PerformLayout()
        Me.Pan_Admin.ResumeLayout(False)
        Me.Pan_Admin.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
