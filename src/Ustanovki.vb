' Holds the program's shared state as public module variables that any form reads and writes
' directly: log and HTML folder paths under the startup folder, a character buffer with a counter,
' colours, a password, and parallel control arrays indexed 0 to 8. Nothing here sets the order of
' use, so each caller relies on the others having filled a value first.
Imports System.IO

Module Ustanovki

    Public SpaceCount As Byte = 0
    ''' <summary>
    ''' Indexing by a value from 0 to 15 gives its hexadecimal digit, e.g. index 11 yields "B".
    ''' </summary>
    Public LookUpTable As String = "0123456789ABCDEF"
    ''' <summary>
    ''' Set once when the module first loads, and ends in a backslash so file names can be appended
    ''' directly.
    ''' </summary>
    Public T_Kat As String = Application.StartupPath + "\LOG\"
    Public Chas, Mins, Secs, T_File, Tmp_File As String
    ''' <summary>
    ''' Points at LOG\HTML\ under the startup folder; building a DirectoryInfo does not create the
    ''' folder.
    ''' </summary>
    Public di As DirectoryInfo = New DirectoryInfo(T_Kat & "HTML\")
    Public Rss1, Rss2, Rss3, Rss4, Rss5 As Byte
    Public Day_folder As String
    Public RXCnt As Integer
    ''' <summary>
    ''' The bound is the upper index, so the buffer has 2048 slots, 0 to 2047.
    ''' </summary>
    Public RXArray(2047) As Char
    Public zap, otv, Tmp_zap, FileToDelete As String
    Public s_server As String = "www.service.example"
    Public html_file, html_file2, DopFile1 As String
    Public Days, Mes, Mes2, Gods As String
    Public naz_k, Cnt_d As Byte
    Public all_min, tm_all_min, lbl_times As String
    Public Ddd(10) As String
    Public Ob_mash, Dr1, Dr2, Dr3, Dr4, Dr5 As String
    Public prov_b As Byte
    Public Tmr_otpravka As Integer
    Public Dnn1, Dnn2, Dnn3, Dnn4, Dnn5, Dnn6, Dnn7 As String
    Public Temp_dn1, Temp_dn2, Temp_dn3, Temp_dn4, Temp_dn5 As String
    Public ports, numsik As String
    Public F As Integer
    Public FF, s_start, DF_Count As Byte
    Public ob_kol As String
    Public Slk As Integer
    Public R_temp1, R_temp2, R_temp3, R_temp4, R_temp5, R_temp6, R_temp7, R_temp8 As Integer
    Public name_color, post_color, mf_yark, mig_count As String
    Public On_color1 As Color = Color.Gainsboro
    Public off_color1 As Color = Color.DeepPink
    Public Passwords As String
    Public S_pass, pass_count As Byte

    Public P_propusk As Byte
    Public TextString As String
    Public Oprosnik, Tmr_opr, Cnt_Tmr_opr, WinState As Byte
    Public n_nums, n_nums2, n_nums3, n_nums4, n_nums5 As String
    ''' <summary>
    ''' These controls are created when the module loads, but this code never places them on a form.
    ''' </summary>
    Public Received2 As New TextBox
    Public Text1 As New TextBox
    Public Oplata, Min_p As Integer
    Public Sec_p As Double
    Public Bb_byte1, Bb_byte2, Bb_byte3 As Integer
    Public Ddays, MMes, All_days, Wells1, Wells2 As String
    Public S_Width As Integer
    ''' <summary>
    ''' Max_Post is text, yet frm_pass compares it with the number 4, so it must hold numeric text.
    ''' </summary>
    Public Cnt_obnul, Max_Post As String
    ''' <summary>
    ''' Each array has nine slots, 0 to 8, and all start as Nothing until other code assigns
    ''' controls.
    ''' </summary>
    Public Boxes(8) As Panel
    Public Posts(8) As Panel
    Public Pict(8) As PictureBox
    Public Sect_Name(8) As Label
    Public Post_Time(8) As Label
    Public Empty(8) As Label
    Public Lab_opl(8) As Label
    Public Lab_Sec(8) As Label
    Public Lab_Oplata(8) As Label
    Public Lab_Pay(8) As Label
    Public Count_post(8) As Byte
    Public Post_value(8) As String
    Public Lbl_Post(8) As Label
    Public Lbl_All_Time(8) As Label
    Public Pp(8) As String
    Public Al_List(8) As ListBox
    Public L_Box1(8) As ListBox
    Public L_Box2(8) As ListBox
    Public LB_HTML(8) As ListBox
    Public Pokaz(8) As ListBox
    Public H_Box1 As New ListBox
    Public H_Box2 As New ListBox
    Public But_Pay(8) As Button
    Public But_Stop(8) As Button
    Public But_Close(8) As Button
    Public Panno, Ojidan As Panel
    Public Lbl_Now_Day As Label
    Public All_Col_Mash As Label
    Public All_Col_Min As Label
    Public Lbl_Qr As Label
    Public Lbl_name As LinkLabel

End Module
