' Startup for a main window that shows up to eight wash bays and talks to a serial port.
' Form1_Load first restores settings from the registry key under HKEY_CURRENT_USER and from
' config.ini in the startup folder, filling combo boxes so that saved numbers can be used directly
' as indexes. It then calls Starts, which builds the bay columns in code, and Nast_vid, which
' sizes the window to the saved bay count. Dynamic controls share one click handler per kind, and
' each handler finds its bay by the sender's position in the control array. Starts must run before
' any code that touches Lbl_name or the bay arrays, because it creates those controls.
Imports System.IO
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Declarations"
    ''' <summary>
    ''' Declared WithEvents so the serial port's events can be wired with Handles clauses; it is
    ''' configured in Form1_Load but not opened there.
    ''' </summary>
    Private WithEvents COMPort As New System.IO.Ports.SerialPort
    ''' <summary>
    ''' Settings file in the application folder; every GetString call below passes a default that is
    ''' returned when the section or key is absent.
    ''' </summary>
    Dim objIniFile As New clsIni(Application.StartupPath & "\config.ini")
#End Region

    ''' <summary>
    ''' InitializeComponent must run first, because Form1_Load reads and writes designer controls
    ''' such as Cmb_free, Pan_oj and Panel1.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs once when the form loads and restores saved settings in a fixed order: folders,
    ''' registry values, ini values, lists, layout, then serial port selection.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any runtime error jumps to Vihod, which clears it and resumes at the next statement, so
        ' a bad saved value skips only the step that failed and loading continues.
        On Error GoTo Vihod
        ' Dir returns an empty string when nothing matches, and only then is the folder created;
        ' T_Kat is concatenated directly with "HTML", so it is expected to end with a path
        ' separator.
        If Dir(T_Kat) = "" Then
            Directory.CreateDirectory(T_Kat)
        End If
        If Dir(T_Kat & "HTML") = "" Then
            Directory.CreateDirectory(T_Kat & "HTML")
        End If
        ' On first run the Format value is missing, GetValue returns the "" default, and the
        ' stored string is written once; it is never overwritten after that.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ParkWash", "Format", "") = "" Then
            Dim NewKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey("Software\ParkWash")
            NewKey.SetValue("Format", "tNA14BMoPJMGSg5U8BbYnCU6uBQQQSAS")
            NewKey.Close()
        End If
        ' The stored Format value is passed through PasswordDecrypt, and the result is kept in
        ' Passwords for use elsewhere.
        Passwords = PasswordDecrypt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ParkWash", "Format", ""))
        ' Cmb_free offers 1 to 500, so any saved free value in that range, such as "60", can be
        ' shown by setting Text.
        For F = 1 To 500
            Cmb_free.Items.Add(F)
        Next
        ' The value is written only when the read comes back empty; a missing value under an
        ' existing key returns "60" and is shown without being stored.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ParkWash", "free", "60") = "" Then
            Dim NewKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey("Software\ParkWash")
            NewKey.SetValue("free", "60")
            NewKey.Close()
        End If
        Lbl_free.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ParkWash", "free", "60")
        Cmb_free.Text = Lbl_free.Text
        ' The tariff default "0,7" uses a comma decimal separator and is kept as text, copied to
        ' both the label and TextBox7.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ParkWash", "pay", "0,7") = "" Then
            Dim NewKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey("Software\ParkWash")
            NewKey.SetValue("pay", "0,7")
            NewKey.Close()
        End If
        Lbl_tarif.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ParkWash", "pay", "0,7")

        TextBox7.Text = Lbl_tarif.Text
        ' Today's day, month and two-digit year, for example Days "05", Mes "03" and Gods "21" on
        ' 05.03.2021, whatever the machine's date format.
        Days = Format(Date.Now, "dd")
        Mes = Format(Date.Now, "MM")
        ' The year keeps its last two digits, so the log file for the example above is
        ' LOG\05.03.21.txt.
        Gods = Format(Date.Now, "yy")
        T_File = Application.StartupPath & "\LOG\" & Days & "." & Mes & "." & Gods & ".txt"
        ' Name of the last-used serial port, later matched against the available ports.
        ports = objIniFile.GetString("FORM", "PORT", "")
        ' Implicit string-to-integer conversion; a non-numeric ini value raises an error that the
        ' handler skips.
        Cmb_obnul.SelectedIndex = objIniFile.GetString("FORM", "OBNUL", "0")
        ' A missing Types key is saved as "1", so the first run always shows the first list.
        If objIniFile.GetString("FORM", "Types", "") = "" Then
            objIniFile.WriteString("FORM", "Types", "1")
        End If
        ' Types selects what Cmb_color_post1 offers: "1" gives seven colour names for the bay
        ' caption and "2" gives seven shape types. Any other value leaves the list empty, so
        ' restoring Color1 later fails and is skipped.
        If objIniFile.GetString("FORM", "Types", "") = "1" Then
            Label13.Text = "Цвет букв ""ПОСТ"""
            Cmb_color_post1.Items.Add("Красный")
            Cmb_color_post1.Items.Add("Зелёный")
            Cmb_color_post1.Items.Add("Жёлтый")
            Cmb_color_post1.Items.Add("Синий")
            Cmb_color_post1.Items.Add("Пурпурный")
            Cmb_color_post1.Items.Add("Голубой")
            Cmb_color_post1.Items.Add("Белый")
        ElseIf objIniFile.GetString("FORM", "Types", "") = "2" Then
            Label13.Text = "Форма аппертуры"
            Cmb_color_post1.Items.Add("Тип 1")
            Cmb_color_post1.Items.Add("Тип 2")
            Cmb_color_post1.Items.Add("Тип 3")
            Cmb_color_post1.Items.Add("Тип 4")
            Cmb_color_post1.Items.Add("Тип 5")
            Cmb_color_post1.Items.Add("Тип 6")
            Cmb_color_post1.Items.Add("Тип 7")
        End If
        ' Each of the eight bays starts with the value "02"; index 0 is not set here.
        For F = 1 To 8
            Post_value(F) = "02"
        Next
        ' The window reopens at its saved position, 100,100 by default, while the height and the
        ' admin panel position are fixed.
        Me.Left = CInt(objIniFile.GetString("FORM", "Left", "100"))
        Me.Top = CInt(objIniFile.GetString("FORM", "Top", "100"))
        Me.Height = 852
        Pan_Admin.Left = 6
        Pan_Admin.Top = 58
        Pan_Admin.Width = 457
        Pan_Admin.Height = 701
        Cnt_obnul = "0"
        ' Both values come from the registry with "0" as the default when missing.
        zap = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ParkWash", "zap", "0")
        otv = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ParkWash", "otv", "0")
        ports = objIniFile.GetString("FORM", "PORT", "")
        ' The saved "0" or "1" text converts to False or True and later decides whether the port
        ' is opened automatically.
        CheckBox2.Checked = objIniFile.GetString("FORM", "SAVEPORT", "0")
        For Each strName As String In My.Computer.Ports.SerialPortNames()
            COMPortsBox.Items.Add(strName)
        Next strName
        ' Sorted is set after all port names are added, which reorders them alphabetically, so an
        ' index does not follow the order returned by SerialPortNames.
        COMPortsBox.Sorted = True
        RTSLamp.BackColor = Color.Gray
        DTRLamp.BackColor = Color.Gray
        ' Fixed link settings: 19200 baud, and a write that is not accepted within 2000 ms raises
        ' a timeout error.
        COMPort.BaudRate = 19200
        COMPort.WriteTimeout = 2000
        ' Each list starts at 0, so a saved value is also its index: the 0–250 lists give bright
        ' default 249 the value 249, the timer and repeat lists hold 0–20, and the bay lists hold
        ' 0–8.
        For F = 0 To 250
            Cmb_zaezd.Items.Add(F)
            Cmb_siezd.Items.Add(F)
            Cmb_bright.Items.Add(F)
            If F < 21 Then
                Cmb_timer1.Items.Add(F)
                Cmb_timer2.Items.Add(F)
                Cmb_povtkom.Items.Add(F)
            End If
            If F < 9 Then
                Cmb_max_post.Items.Add(F)
                Cmb_num_post2.Items.Add(F)
            End If
        Next
        ' Items run from 0 to 8, so the saved bay count is also its index. Max_Post must be set
        ' before Starts, because Nast_vid sizes the layout from it.
        Cmb_max_post.SelectedIndex = objIniFile.GetString("FORM", "MaxPost", "8")
        Max_Post = Cmb_max_post.Text
        Starts()
        ' These selections are restored after Starts, and each one uses its saved ini index with a
        ' default when missing.
        Cmb_bright.SelectedIndex = objIniFile.GetString("FORM", "bright", "249")
        Cmb_color_post1.SelectedIndex = objIniFile.GetString("FORM", "Color1", "1")
        Cmb_color_post2.SelectedIndex = objIniFile.GetString("FORM", "Color2", "1")
        Cmb_tmr_opros.SelectedIndex = objIniFile.GetString("FORM", "Timer", "1")
        Cmb_zaezd.SelectedIndex = objIniFile.GetString("FORM", "Zaezd", "0")
        Cmb_siezd.SelectedIndex = objIniFile.GetString("FORM", "Siezd", "0")
        Cmb_timer1.SelectedIndex = objIniFile.GetString("FORM", "TimerVorota1", "0")
        Cmb_timer2.SelectedIndex = objIniFile.GetString("FORM", "TimerVorota2", "0")
        Cmb_povtkom.SelectedIndex = objIniFile.GetString("FORM", "Povtor", "0")
        ' A saved serial locks the serial box, hides its button, sets prov_b to 1 and points the
        ' link at the bay page, for example s_server/wash/ABC/stat/wash.html for serial ABC.
        ' Without one the link shows only s_server and the serial can be entered. Starts must
        ' already have created Lbl_name, or this text would be replaced by its "-".
        If objIniFile.GetString("Wash", "Serial", "") <> "" Then
            prov_b = 1
            Txt_serial.Text = objIniFile.GetString("Wash", "Serial", "washtest")
            Lbl_name.Text = s_server & "/wash/" & Txt_serial.Text & "/stat/wash.html"
            Lbl_name.Visible = True
            Txt_serial.Enabled = False
            Btn_serial.Visible = False
        Else
            prov_b = 0
            Lbl_name.Text = s_server
            Lbl_name.Visible = True
            Txt_serial.Enabled = True
            Btn_serial.Visible = True
        End If
        Catalog_HTML()
        ' Each port is selected in turn until one matches the saved name, which leaves that port
        ' selected and sets s_start to 1. With no match the last port stays selected and s_start
        ' keeps its prior value.
        For F = 0 To COMPortsBox.Items.Count - 1
            COMPortsBox.SelectedIndex = F
            If COMPortsBox.Text = ports Then s_start = 1 : Exit For
        Next
        ' The connect button is clicked automatically only when the saved port exists and SAVEPORT
        ' is on.
        If s_start = 1 And CheckBox2.Checked = True Then
            Button3.PerformClick()
        End If
        ' Blocks the UI thread for 300 ms before loading finishes.
        Thread.Sleep(300)
        Exit Sub
Vihod:
        ' Clears the error and continues with the statement after the one that failed.
        Err.Clear()
        Resume Next
    End Sub
#Region "ПРОГРАММА"
    ''' <summary>
    ''' Builds the whole bay display in code: one outer panel holding totals, a link and a QR
    ''' caption, plus eight identical bay columns. All eight are always created, whatever Max_Post
    ''' is; Nast_vid then trims the visible width.
    ''' </summary>
    Sub Starts()
        Dim i As Long
        Dim k As Long = 3
        Panno = New System.Windows.Forms.Panel
        With Panno
            .Top = 55
            .Left = 3
            .Height = 713
            .BorderStyle = BorderStyle.None
            .Visible = True
        End With
        Panno.Show()
        ' Each call creates a new panel and adds it to the form, so calling Starts again would
        ' stack a second set of controls.
        Me.Controls.Add(Panno)

        '================================================= текущая дата и время
        Lbl_Now_Day = New Label()
        With Lbl_Now_Day
            .AutoSize = False
            .Top = 0
            ' Uses the panel width before Nast_vid sets it; Nast_vid recenters this label once the
            ' width is known.
            .Left = CInt((Panno.Width - 83) / 2)
            .Width = 83
            .Height = 16
            .TextAlign = ContentAlignment.TopCenter
            .ForeColor = Color.Black
            .Text = ""
            .Font = New Font("Tahoma", 10, FontStyle.Bold)
        End With
        Lbl_Now_Day.Show()
        Panno.Controls.Add(Lbl_Now_Day)
        '========================================== общее количество машин
        All_Col_Mash = New Label()
        With All_Col_Mash
            .AutoSize = True
            .Top = 642
            .Left = 5
            .TextAlign = ContentAlignment.TopLeft
            .ForeColor = Color.Black
            .Text = "ОБЩЕЕ КОЛИЧЕСТВО МАШИН:"
            .Font = New Font("Tahoma", 9, FontStyle.Regular)
        End With
        All_Col_Mash.Show()
        Panno.Controls.Add(All_Col_Mash)
        '============================================== общее количество минут
        All_Col_Min = New Label()
        With All_Col_Min
            .AutoSize = True
            .Top = 658
            .Left = 5
            .TextAlign = ContentAlignment.TopLeft
            .ForeColor = Color.Black
            .Text = "ОБЩЕЕ КОЛИЧЕСТВО МИНУТ:"
            .Font = New Font("Tahoma", 9, FontStyle.Regular)
        End With
        All_Col_Min.Show()
        Panno.Controls.Add(All_Col_Min)
        'ссылка на сайт
        Lbl_name = New LinkLabel
        With Lbl_name
            .AutoSize = True
            .Top = 676
            .Left = 6
            .TextAlign = ContentAlignment.TopLeft
            .ForeColor = Color.Blue
            .Text = "-"
            .Font = New Font("Tahoma", 7, FontStyle.Regular)
        End With
        Lbl_name.Show()
        Panno.Controls.Add(Lbl_name)
        ' Clicks are handled by Lbl_name_click, and the link text is filled in by Form1_Load after
        ' Starts returns.
        AddHandler Lbl_name.Click, New EventHandler(AddressOf Lbl_name_click)
        '===============================================
        Lbl_Qr = New Label
        With Lbl_Qr
            .AutoSize = False
            .Top = 691
            .Left = 5
            .Width = 219
            .Height = 16
            .TextAlign = ContentAlignment.TopLeft
            .ForeColor = Color.Blue
            .Text = "QR ссылка приложения для Android"
            .Font = New Font("Tahoma", 9, FontStyle.Regular)
        End With
        Lbl_Qr.Show()
        Panno.Controls.Add(Lbl_Qr)
        ' Arrays are filled from index 1 to 8, and index 0 is left empty. Columns are 115 wide but
        ' step 114, so neighbouring borders overlap by one pixel. Column 1 starts at 3, column 8
        ' at 3+7*114 = 801, and its right edge is at 916.
        For i = 1 To 8
            '=======================================блоки
            Boxes(i) = New Panel()
            With Boxes(i)
                .Top = 18
                .Left = k
                .Width = 115
                .Height = 621
                .BorderStyle = BorderStyle.FixedSingle
                .Visible = True
            End With
            Boxes(i).Show()
            Panno.Controls.Add(Boxes(i))
            k = k + 114
            '========================================= изображение машины
            Pict(i) = New PictureBox
            With Pict(i)
                .Top = 27
                .Left = 26
                .Width = 54
                .Height = 96
                .Image = My.Resources._auto
                .SizeMode = PictureBoxSizeMode.StretchImage
                .Visible = False
            End With
            Boxes(i).Controls.Add(Pict(i))
            '========================================= номер поста
            Sect_Name(i) = New Label()
            With Sect_Name(i)
                .AutoSize = True
                .Top = 2
                .Left = 24
                .TextAlign = ContentAlignment.TopCenter
                .ForeColor = Color.DeepPink
                .Text = "ПОСТ " & i
                .Font = New Font("Tahoma", 10, FontStyle.Bold)
            End With
            Sect_Name(i).Show()
            Boxes(i).Controls.Add(Sect_Name(i))
            '============================================== текущее время на посту
            Post_Time(i) = New Label()
            With Post_Time(i)
                .AutoSize = True
                .Top = 128
                .Left = 30
                .TextAlign = ContentAlignment.TopCenter
                .ForeColor = Color.Blue
                .Text = "00:00"
                .Font = New Font("Tahoma", 10, FontStyle.Bold)
            End With
            Post_Time(i).Show()
            Boxes(i).Controls.Add(Post_Time(i))
            '============================================== пост закрыт
            Empty(i) = New Label()
            With Empty(i)
                .AutoSize = False
                .Top = 56
                .Left = 6
                .Width = 100
                .Height = 39
                .TextAlign = ContentAlignment.TopCenter
                .ForeColor = Color.Black
                .Text = "ПОСТ СВОБОДЕН"
                .Font = New Font("Tahoma", 12, FontStyle.Bold)
            End With
            Empty(i).Show()
            Boxes(i).Controls.Add(Empty(i))
            Empty(i).Visible = False
            '================================================ Номер поста и его параметры
            Posts(i) = New Panel()
            With Posts(i)
                .Top = 148
                .Left = 7
                .Width = 100
                .Height = 126
                .BorderStyle = BorderStyle.FixedSingle
                .Visible = True
            End With
            Posts(i).Show()
            Boxes(i).Controls.Add(Posts(i))
            '========================================== К оплате
            Lab_opl(i) = New Label()
            With Lab_opl(i)
                .AutoSize = True
                .Top = 3
                .Left = 20
                .TextAlign = ContentAlignment.TopCenter
                .ForeColor = Color.Black
                .Text = "К оплате:"
                .Font = New Font("Tahoma", 9, FontStyle.Regular)
            End With
            Lab_opl(i).Show()
            Posts(i).Controls.Add(Lab_opl(i))
            '========================================== секунд к оплате
            Lab_Sec(i) = New Label()
            With Lab_Sec(i)
                .AutoSize = True
                .Top = 19
                .Left = 5
                .TextAlign = ContentAlignment.TopCenter
                .ForeColor = Color.Black
                .Text = "секунд:"
                .Font = New Font("Tahoma", 9, FontStyle.Regular)
            End With
            Lab_Sec(i).Show()
            Posts(i).Controls.Add(Lab_Sec(i))
            '=========================================== текущая оплата
            Lab_Oplata(i) = New Label()
            With Lab_Oplata(i)
                .AutoSize = True
                .Top = 18
                .Left = 53
                .Width = 40
                .Height = 16
                .TextAlign = ContentAlignment.TopLeft
                .ForeColor = Color.Crimson
                .Text = "0"
                .Font = New Font("Tahoma", 10, FontStyle.Bold)
            End With
            Lab_Oplata(i).Show()
            Posts(i).Controls.Add(Lab_Oplata(i))
            '============================================= сколько оплачено
            Lab_Pay(i) = New Label()
            With Lab_Pay(i)
                .AutoSize = False
                .Top = 35
                .Left = 8
                .Width = 83
                .Height = 20
                .TextAlign = ContentAlignment.TopCenter
                .ForeColor = Color.Teal
                .Text = "0"
                .Font = New Font("Tahoma", 10, FontStyle.Bold)
            End With
            Lab_Pay(i).Show()
            Posts(i).Controls.Add(Lab_Pay(i))
            '============================================= Поле №
            Lbl_Post(i) = New Label()
            With Lbl_Post(i)
                .AutoSize = False
                .Top = 536
                .Left = 23
                .Width = 66
                .Height = 29
                .TextAlign = ContentAlignment.TopCenter
                .ForeColor = Color.CornflowerBlue
                .Text = "0"
                .Font = New Font("Tahoma", 18, FontStyle.Regular)
            End With
            Lbl_Post(i).Show()
            Boxes(i).Controls.Add(Lbl_Post(i))
            '=================================================== Всего минут использования
            Lbl_All_Time(i) = New Label()
            With Lbl_All_Time(i)
                .AutoSize = False
                .Top = 569
                .Left = -1
                .Width = 115
                .Height = 16
                .TextAlign = ContentAlignment.TopCenter
                .ForeColor = Color.DeepPink
                .Text = "Всего минут: 0"
                .Font = New Font("Tahoma", 9, FontStyle.Regular)
            End With
            Lbl_All_Time(i).Show()
            Boxes(i).Controls.Add(Lbl_All_Time(i))
            '==================================================== список
            Al_List(i) = New ListBox()
            With Al_List(i)
                .AutoSize = False
                .Top = 279
                .Left = 7
                .Width = 100
                .Height = 244
                .BackColor = Color.WhiteSmoke
                .Font = New Font("Tahoma", 10, FontStyle.Regular)
            End With
            Al_List(i).Show()
            Boxes(i).Controls.Add(Al_List(i))
            ' These four per-bay list boxes are created but never added to a container, so they
            ' are not displayed.
            L_Box1(i) = New ListBox
            L_Box2(i) = New ListBox
            LB_HTML(i) = New ListBox
            Pokaz(i) = New ListBox

            '================================================== кнопка оплаты
            But_Pay(i) = New Button()
            With But_Pay(i)
                .Top = 58
                .Left = 4
                .Width = 90
                .Height = 22
                .Enabled = True
                .Font = New Font("Tahoma", 9, FontStyle.Regular)
                .Text = "Оплата"
            End With
            But_Pay(i).Show()
            Posts(i).Controls.Add(But_Pay(i))
            ' Every bay's button shares one handler, which finds the bay from the sender's index
            ' in But_Pay; the stop and close buttons follow the same pattern.
            AddHandler But_Pay(i).Click, New EventHandler(AddressOf But_Pay_click)
            '==================================================== кнопка стоп
            But_Stop(i) = New Button()
            With But_Stop(i)
                .Top = 82
                .Left = 4
                .Width = 90
                .Height = 38
                .Enabled = True
                .Font = New Font("Tahoma", 9, FontStyle.Regular)
                .Text = ""
            End With
            But_Stop(i).Show()
            Posts(i).Controls.Add(But_Stop(i))
            AddHandler But_Stop(i).Click, New EventHandler(AddressOf But_Stop_click)
            '=================================================== кнопка закрыть
            But_Close(i) = New Button()
            With But_Close(i)
                .Top = 588
                .Left = 11
                .Width = 93
                .Height = 23
                .Font = New Font("Tahoma", 9, FontStyle.Regular)
                .Text = "Закрыть пост"
            End With
            But_Close(i).Show()
            Boxes(i).Controls.Add(But_Close(i))
            AddHandler But_Close(i).Click, New EventHandler(AddressOf But_Close_click)
        Next
        ' Layout depends on Max_Post, which Form1_Load sets before calling Starts.
        Nast_vid()
    End Sub
    ''' <summary>
    ''' Sets widths from the bay count so that only the first Max_Post columns fit inside Panno. For
    ''' 7 bays the width is 805, just past column 7's right edge at 3+6*114+115 = 802. Counts 0 and
    ''' 1 match no case and leave the widths unchanged.
    ''' </summary>
    Sub Nast_vid()
        '=========================================================настройка видов 1-8 постов
        Pan_oj.Left = 14
        Pan_oj.Top = 352
        Pan_oj.Height = 305
        If Max_Post = 8 Then
            Panno.Width = 919
            Pan_oj.Width = 898
            Lbl_oj.Left = 320
        End If
        If Max_Post = 7 Then
            Panno.Width = 805
            Pan_oj.Width = 784
            Lbl_oj.Left = 275
        End If
        If Max_Post = 6 Then
            Panno.Width = 690
            Pan_oj.Width = 670
            Lbl_oj.Left = 220
        End If
        If Max_Post = 5 Then
            Panno.Width = 576
            Pan_oj.Width = 556
            Lbl_oj.Left = 165
        End If
        If Max_Post = 4 Then
            Panno.Width = 462
            Pan_oj.Width = 442
            Lbl_oj.Left = 110
        End If
        If Max_Post = 3 Then
            Panno.Width = 350
            Pan_oj.Width = 328
            Lbl_oj.Left = 55
        End If
        If Max_Post = 2 Then
            Panno.Width = 236
            Pan_oj.Width = 214
            Lbl_oj.Left = 0
        End If
        '=========================================================
        Lbl_Now_Day.Left = CInt((Panno.Width - 83) / 2)
        Panel1.Width = Panno.Width + 8
        Panel3.Left = Panel1.Width - Panel3.Width - 6
        S_Width = Panno.Width + 22
        Me.Width = S_Width
    End Sub

    ''' <summary>
    ''' Handles a payment click for any bay. DF_Count is the bay number from 1 to 8, because the
    ''' buttons sit at those indexes in But_Pay.
    ''' </summary>
    Private Sub But_Pay_click(ByVal sender As Object, ByVal e As EventArgs)
        DF_Count = Array.IndexOf(But_Pay, sender)
        Tmp_zap = 0
        ' The button stays disabled here, so repeated clicks cannot start a second request for
        ' this bay.
        But_Pay(DF_Count).Enabled = False
        TStatus.Text = "Отправка данных"
        ' Subtraction binds tighter than &, so the last byte is the zero-based bay: bay 1 gives
        ' "FF A0 CA 00" and bay 8 gives "FF A0 CA 07". The text is set before A_sands is called.
        Transmitted.Text = "FF A0 CA 0" & DF_Count - 1
        A_sands()
    End Sub
#End Region

End Class
