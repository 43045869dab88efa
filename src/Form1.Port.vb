' Connects the form to a serial port, sends water and post-closure commands for the wash posts,
' and turns the controller's replies into the form's controls. Click handlers put a hex command in
' Transmitted.Text, set numsik to name the expected reply, and call A_sands. Receiver reads bytes
' on the port's event thread, renders each as two LookUpTable characters plus a space, and passes
' the text to Display on the UI thread. Display adds it to Received2 and, once the text has the
' length that numsik's reply needs, parses it. Tmr_Poisk_Com, Button3, COM_Opened and COM_Closed
' handle the port's life, and objIniFile and the registry keep settings.
Imports System.Threading.Thread
Imports System.IO.Ports
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds which post's water button was clicked by its position in But_Stop and sends a command
    ''' that sets the water to the state opposite the one the button's text shows.
    ''' </summary>
    Private Sub But_Stop_click(sender As Object, e As EventArgs)
        DF_Count = Array.IndexOf(But_Stop, sender)
        Tmp_zap = 0
        numsik = "21"
        TStatus.Text = "Отправка данных"
        If But_Stop(DF_Count).Text = "Вода включена" Then
            ' A button reading "Вода включена" means the water is on, so 00 switches it off and 01
            ' switches it on; for DF_Count = 3 the text is "FF A0 C2 02 00", as the post number is
            ' sent minus one.
            Transmitted.Text = "FF A0 C2 0" & DF_Count - 1 & " 00"
            But_Stop(DF_Count).Text = "Вода выключена"
        Else
            Transmitted.Text = "FF A0 C2 0" & DF_Count - 1 & " 01"
            But_Stop(DF_Count).Text = "Вода включена"
        End If
        ' The button stays disabled until a post-status reply goes through Razdelka_Postov, which
        ' enables every post's water button again.
        But_Stop(DF_Count).Enabled = False
        A_sands()
    End Sub

    ''' <summary>
    ''' Toggles a post between closed ("03") and open ("02"), saves that choice, and resends the
    ''' whole settings frame, because one frame carries the state of all eight posts.
    ''' </summary>
    Private Sub But_Close_click(sender As Object, e As EventArgs)
        DF_Count = Array.IndexOf(But_Close, sender)
        If But_Close(DF_Count).Text = "Закрыть пост" Then
            But_Close(DF_Count).BackColor = off_color1
            But_Close(DF_Count).ForeColor = Color.White
            But_Close(DF_Count).Text = "Пост ЗАКРЫТ"
            Post_value(DF_Count) = "03"
        Else
            But_Close(DF_Count).BackColor = On_color1
            But_Close(DF_Count).ForeColor = Color.Black
            But_Close(DF_Count).Text = "Закрыть пост"
            Post_value(DF_Count) = "02"
        End If
        ' The INI section is named after the post, for example "POST3" for the third button, so
        ' each post's state is restored separately.
        objIniFile.WriteString("POST" & DF_Count, "Value", Post_value(DF_Count))
        ' The frame reads Post_value(1) to Post_value(8) in order, followed by the name and post
        ' colours, a fixed 00, the brightness, and FD as the last byte.
        Transmitted.Text = "FF A0 C6 " & Post_value(1) & " " & Post_value(2) & " " & Post_value(3) & " " & Post_value(4) & " " & Post_value(5) & " " & Post_value(6) & " " & Post_value(7) & " " & Post_value(8) & " " & name_color & " " & post_color & " 00 " & mf_yark & " FD"
        Tmp_zap = 0
        ' "8" tells Display to expect the two-byte acknowledgement "FE FD ".
        numsik = "8"
        TStatus.Text = "Отправка настроек"
        A_sands()
    End Sub

    Private Sub Lbl_name_click(sender As Object, e As EventArgs)
        ' The label's text goes to the shell, which opens it with the program registered for it,
        ' such as a browser for a web address.
        System.Diagnostics.Process.Start(Lbl_name.Text)
    End Sub

    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The request and answer counters are kept in the current user's registry, while the
        ' form's layout and entry values go to the INI file.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\ParkWash").SetValue("zap", zap)
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\ParkWash").SetValue("otv", otv)

        objIniFile.WriteString("FORM", "Top", Me.Top)
        objIniFile.WriteString("FORM", "Left", Me.Left)
        objIniFile.WriteString("FORM", "Width", Me.Width)

        ' The poll timer's list starts at 4 and takes no typing: its index is stored. The other boxes
        ' take typing, which leaves SelectedIndex at -1: their texts are stored.
        objIniFile.WriteString("FORM", "Timer", Cmb_tmr_opros.SelectedIndex)
        objIniFile.WriteString("FORM", "MaxPost", Cmb_max_post.Text)
        objIniFile.WriteString("FORM", "NumPost", Cmb_num_post2.Text)
        objIniFile.WriteString("FORM", "Tarif", Lbl_tarif.Text)

        objIniFile.WriteString("FORM", "Zaezd", Cmb_zaezd.Text)
        objIniFile.WriteString("FORM", "Siezd", Cmb_siezd.Text)
        objIniFile.WriteString("FORM", "TimerVorota1", Cmb_timer1.Text)
        objIniFile.WriteString("FORM", "TimerVorota2", Cmb_timer2.Text)
        objIniFile.WriteString("FORM", "Povtor", Cmb_povtkom.Text)
        Form2.Close()
    End Sub

    Private Sub COMPortsBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COMPortsBox.SelectedIndexChanged
        ' Each change of selection renames the port, so the search in Tmr_Poisk_Com, which selects
        ' the items one at a time, leaves PortName on the item it stops at.
        COMPort.PortName = COMPortsBox.Text
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        s_start = 0
        COMPortsBox.Items.Clear()
        ' The port is closed before the list is rebuilt, so the later PortName changes are not
        ' made on an open port.
        If COMPort.IsOpen Then COM_Closed()
        For Each s As String In My.Computer.Ports.SerialPortNames
            COMPortsBox.Items.Add(s)
        Next
        If s_start = 1 And CheckBox2.Checked = True Then Button3.PerformClick()
        Sleep(300)
    End Sub

    Public Sub COM_Opened()
        ' A port that is in use or gone is not opened, and the status says so.
        Try
            COMPort.Open()
        Catch ex As Exception
            TStatus.Text = "Ошибка открытия COM порта"
        End Try

        If COMPort.IsOpen Then
            COMPort.RtsEnable = True
            RTSLamp.BackColor = Color.LightGreen
            COMPort.DtrEnable = True
            DTRLamp.BackColor = Color.LightGreen
            Button3.Text = "Отключить"
            COMPortsBox.Enabled = False
            TlSS1.Text = "Конвертер подключен"
            TlSS1.ForeColor = Color.Blue
            Button2.Enabled = False
            ' Timer1 runs only while the port is open, and the port search stops.
            Timer1.Enabled = True
            Tmr_Poisk_Com.Enabled = False
        End If
    End Sub

    Public Sub COM_Closed()

        ' RTS and DTR are dropped and the status shows the converter disconnected before the port
        ' itself closes.
        COMPort.RtsEnable = False
        COMPort.DtrEnable = False
        TlSS1.ForeColor = Color.Red
        TlSS1.Text = "Конвертер отключен"
        Button2.Enabled = True
        COMPortsBox.Enabled = True
        naz_k = 1
        Sleep(100)
        If COMPort.IsOpen Then COMPort.Close()
        ' Lets the UI thread handle messages waiting in its queue, such as Display calls that
        ' Receiver queued before the close, before the button text and Timer1 are reset.
        Application.DoEvents()
        Button3.Text = "Подключить"
        Timer1.Enabled = False
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' With no port chosen, nothing is opened or closed, and focus still moves to ttx.
        If COMPortsBox.Text <> "" Then

            RTSLamp.BackColor = Color.Gray
            DTRLamp.BackColor = Color.Gray

            If COMPort.IsOpen Then
                COM_Closed()
                objIniFile.WriteString("FORM", "PORT", "")
            Else
                COM_Opened()
                ' The port name is saved only when the open worked; a manual disconnect saves an
                ' empty name instead.
                If COMPort.IsOpen Then objIniFile.WriteString("FORM", "PORT", COMPortsBox.Text)
            End If
        End If
        ttx.Focus()
    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        ' The Boolean is stored as its text form.
        objIniFile.WriteString("FORM", "SAVEPORT", CheckBox2.Checked)
    End Sub

    Private Sub Tmr_Poisk_Com_Tick(sender As Object, e As EventArgs) Handles Tmr_Poisk_Com.Tick
        s_start = 0
        b_tx.BackColor = Color.Gainsboro
        b_rx.BackColor = Color.Gainsboro
        TStatus.Text = "Попытка поиска COM порта..."
        COMPortsBox.Items.Clear()
        For Each s As String In My.Computer.Ports.SerialPortNames
            COMPortsBox.Items.Add(s)
        Next
        ' Compares each listed port with the name in ports; with an empty list or no match,
        ' s_start stays 0 and no connection is tried.
        For F = 0 To COMPortsBox.Items.Count - 1
            COMPortsBox.SelectedIndex = F
            If COMPortsBox.Text = ports Then
                s_start = 1
                Exit For
            End If
        Next
        ' The timer keeps searching until a port is opened (COM_Opened stops it), and it keeps
        ' running while auto-connect is switched off.
        If s_start = 1 And CheckBox2.Checked = True Then
            Button3.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Runs on the serial port's own event thread, so it touches no controls and only builds text.
    ''' Each byte takes three characters in RXArray.
    ''' </summary>
    Private Sub Receiver(sender As Object, e As SerialDataReceivedEventArgs) Handles COMPort.DataReceived
        On Error Resume Next
        Do

            ' processing incoming data
            RXCnt = 0                                           ' start at least one array location
            Do                                                  ' have to test existance of byte in loop
                Dim DataByte As Byte = COMPort.ReadByte         ' get a byte

                ' For byte A5 (hex) the entries are LookUpTable(10), LookUpTable(5) and a space.
                RXArray(RXCnt) = LookUpTable(DataByte >> 4)     ' byte 'upper' half nibble value
                RXCnt += 1                                      ' increment array pointer by 1

                RXArray(RXCnt) = LookUpTable(DataByte And 15)   ' byte 'lower' half nibble value
                RXCnt += 1                                      ' increment array pointer by 1

                RXArray(RXCnt) = Chr(32)
                RXCnt += 1

                SpaceCount += 1                                 ' increment the counter
                SpaceCount = SpaceCount And 31                  ' keep bytes in HEX 'lines' of 32 bytes each
            Loop Until COMPort.BytesToRead = 0
            ' BeginInvoke hands Display this part's text on the UI thread without waiting for it,
            ' as the UI thread may be waiting in COMPort.Close for this handler to end. The outer
            ' loop then picks up any bytes that arrived meanwhile.
            Me.BeginInvoke(New Action(Of String)(AddressOf Display), New String(RXArray, 0, RXCnt))
        Loop Until COMPort.BytesToRead = 0
    End Sub

    ''' <summary>
    ''' Received2 gathers every part, and each reply check counts its length at three characters per
    ''' byte, so a reply that arrives in several parts is parsed only once it is all there.
    ''' </summary>
    Private Sub Display(ByVal Part As String)
        b_tx.BackColor = Color.Gainsboro
        b_rx.BackColor = Color.Red
        TmR_Rx.Enabled = True
        Try

            Received2.AppendText(Part)
            If numsik = "tablica" Then
                If Len(Received2.Text) >= 6 Then
                    ' Bytes 2 and 3 form a big-endian count. For "FE 00 0A " the count is 10, so
                    ' 13 bytes (39 characters) are expected. The value is recomputed with every
                    ' part, so it is correct once byte 3 has arrived.
                    Bb_byte1 = Convert.ToInt32(Mid(Received2.Text, 4, 2) & Mid(Received2.Text, 7, 2), 16)
                    TextBox1.Text = Bb_byte1
                    Bb_byte2 = Bb_byte1 + 3
                End If

                ' For 39 characters, 39 / 3 = 13 matches Bb_byte2, and the table is split.
                Bb_byte3 = Math.Round(Len(Received2.Text) / 3)
                If Bb_byte3 = Bb_byte2 Then
                    tls.Text = Received2.Text
                    Razdelka_Tablic()
                    ' A threshold of "0" leaves Cnt_obnul unchanged; otherwise it becomes "1" once
                    ' the count reaches the threshold.
                    If Cmb_obnul.Text <> "0" Then
                        If Bb_byte1 >= CType(Cmb_obnul.Text, Double) Then
                            Cnt_obnul = "1"
                        Else
                            Cnt_obnul = "0"
                        End If
                    End If
                    TStatus.Text = "Ответ Таблица - ОК!"
                End If
            End If

            ' 126 characters are 42 bytes: the first byte, five bytes for each of eight posts, and
            ' one more.
            If numsik = "posts" And Len(Received2.Text) = 126 Then
                Razdelka_Postov()
                tls.Text = Received2.Text
                TStatus.Text = "Ответ Постов - ОК!"
            End If

            If numsik = "nastroiki" Then
                ' 12 bytes are expected. The second byte's text is shown as the address, and bytes
                ' 3 to 11 start at characters 7, 10, ... 31.
                If Len(Received2.Text) / 3 = 12 Then

                    tls.Text = Received2.Text
                    TStatus.Text = "Данные приняты"
                    otv = otv + 1
                    lbl_zapr.Text = zap & "/" & otv
                    Txt_adres.Text = Split(Received2.Text, " ")(1)
                    Cmb_zaezd.Text = Convert.ToInt32(Mid(Received2.Text, 7, 2), 16)
                    Cmb_siezd.Text = Convert.ToInt32(Mid(Received2.Text, 10, 2), 16)
                    Cmb_max_post.Text = Convert.ToInt32(Mid(Received2.Text, 13, 2), 16)
                    Cmb_num_post2.Text = Convert.ToInt32(Mid(Received2.Text, 16, 2), 16)
                    Cmb_povtkom.Text = Convert.ToInt32(Mid(Received2.Text, 19, 2), 16)
                    Cmb_timer1.Text = Convert.ToInt32(Mid(Received2.Text, 22, 2), 16)
                    Cmb_timer2.Text = Convert.ToInt32(Mid(Received2.Text, 25, 2), 16)
                    ' The reply numbers the colours from 1, and the lists count from 0, so colour
                    ' 1 selects the first item.
                    Cmb_color_post1.SelectedIndex = Convert.ToInt32(Mid(Received2.Text, 28, 2), 16) - 1
                    Cmb_color_post2.SelectedIndex = Convert.ToInt32(Mid(Received2.Text, 31, 2), 16) - 1
                    Max_Post = Cmb_max_post.Text

                    Nast_vid()
                    b_rx.BackColor = Color.Gainsboro
                End If
            End If
            If numsik = "4" Then
                tls.Text = Received2.Text
                ' Only the exact two-byte text matches; any extra byte leaves the status
                ' unchanged.
                If Received2.Text = "FE FD " Then
                    TStatus.Text = "Данные записаны"
                End If
            End If
            If numsik = "3" Then
                tls.Text = Received2.Text
                If Received2.Text = "FE FD " Then
                    TStatus.Text = "ОК!"
                End If
            End If
            If numsik = "8" Then
                tls.Text = Received2.Text
                If Received2.Text = "FE FD " Then
                    TStatus.Text = "ОК!"
                End If
            End If
            If numsik = "2" Then
                tls.Text = Received2.Text
                If Received2.Text = "FE FD " Then
                    TStatus.Text = "ОК!"
                End If
            End If

        Catch ex As Exception
            TStatus.Text = "Ошибка приёма данных"
        End Try
    End Sub

    ''' <summary>
    ''' Reads five bytes per post, starting after the first byte: whether a car is there, hours,
    ''' minutes, water state and paid flag. These set the post's picture, time label and buttons.
    ''' </summary>
    Sub Razdelka_Postov()
        otv = otv + 1                                                           'увеличиваем счётчик ответов
        lbl_zapr.Text = zap & "/" & otv
        Cnt_d = 4
        For FF = 1 To Max_Post
            ' For the first post the fields are characters 4–5, 7–8, 10–11, 13–14 and 16–17.
            If Convert.ToInt32(Mid(Received2.Text, Cnt_d, 2), 16) = 0 Then      'если на посту нет машины всё очищаем
                Pict(FF).Image = My.Resources.null
                Pict(FF).Visible = False
                Posts(FF).Visible = False
                Post_Time(FF).Visible = False
                Empty(FF).Visible = True
                Lab_Pay(FF).Text = "0"
                Lab_Oplata(FF).Text = "0"
                Count_post(FF) = 0
            Else                                                                'если машина на посту, то заполняем переменные
                Pict(FF).Image = My.Resources._auto
                Pict(FF).Visible = True
                Posts(FF).Visible = True
                Empty(FF).Visible = False
                Post_Time(FF).Visible = True
                ' An hours byte of 0E becomes "14" and a minutes byte of 05 becomes "05", so the
                ' label reads "14:05".
                Wells1 = Format(Convert.ToInt32(Mid(Received2.Text, Cnt_d + 3, 2), 16), "00") 'часы
                Wells2 = Format(Convert.ToInt32(Mid(Received2.Text, Cnt_d + 6, 2), 16), "00") 'минуты
                Post_Time(FF).Text = Wells1 & ":" & Wells2
                Count_post(FF) = 1
            End If
            If Convert.ToInt32(Mid(Received2.Text, Cnt_d + 9, 2), 16) = 1 Then  'если вода включена
                But_Stop(FF).Text = "Вода включена"
            Else                                                                'если выключена
                But_Stop(FF).Text = "Вода выключена"
            End If
            But_Stop(FF).Enabled = True
            If Convert.ToInt32(Mid(Received2.Text, Cnt_d + 12, 2), 16) = 1 Then 'если проплачено
                But_Pay(FF).Enabled = False
            Else
                But_Pay(FF).Enabled = True
            End If
            ' Moves ahead 15 characters, which is five bytes, to the next post's block.
            Cnt_d = Cnt_d + 15
        Next
    End Sub

End Class
