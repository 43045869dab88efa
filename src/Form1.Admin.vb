' Drives the polling of a controller reached through a converter, and holds the admin-panel
' handlers. Each tick of Timer1 advances Tmp_zap. When it reaches the poll interval, Opros_postov
' runs. After every third poll, tables are requested and New_Html follows on the next tick. At
' 0:00:05 the clock is synced and counters may be zeroed. Every command is a space-separated hex
' string put in Transmitted.Text after numsik, Tmp_zap and TStatus are set, then sent by A_sands;
' resetting Tmp_zap there delays the next poll by a full interval.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Ttime.Text = Date.Now
        ' Hour, minute and second come from the string form of TimeOfDay, and Sinronica reuses
        ' them later. The midnight check compares the hour to "0" and the minutes to "00", so it
        ' relies on that string form.
        Chas = Split(TimeOfDay, ":")(0)
        Mins = Split(TimeOfDay, ":")(1)
        Secs = Split(TimeOfDay, ":")(2)

        ' Today as "dd.MM", for example "05.03", whatever the machine's date format.
        Text1.Text = Format(Date.Now, "dd.MM")
        ' The comparisons group left to right as (Lbl_Now_Day = Text1) = False. The warning panel
        ' shows only when the displayed day is not today and the admin panel is hidden.
        If Lbl_Now_Day.Text = Text1.Text = False And Pan_Admin.Visible = False Then
            Pan_oj.Visible = True
        Else
            Pan_oj.Visible = False
        End If

        ' Keeps zap from growing without bound; otv is cleared at the same moment.
        If zap > 10000 Then
            zap = 0
            otv = 0
        End If

        ' All polling, syncing and per-post billing is skipped unless the status label reports the
        ' converter as connected.
        If TlSS1.Text = "Конвертер подключен" Then

            ' A pending reset flagged in Cnt_obnul waits until the fourth tick after a poll, so it
            ' does not collide with one.
            If Cnt_obnul = "1" And Tmp_zap = 4 Then
                Cnt_obnul = "0"
                Obnulenie()
                TStatus.Text = "Обнуление счётчиков"
            End If

            ' Cmb_tmr_opros.Text is converted to a number here; the status text is cleared two
            ' ticks before the next poll.
            If Tmp_zap = Cmb_tmr_opros.Text - 2 Then : TStatus.Text = "" : End If

            If Oprosnik = 1 Then
                Tmp_zap = Tmp_zap + 1
                lbl_c_timer.Text = Tmp_zap
            End If

            ' With an interval of 10, Tmp_zap counts 1 to 10, then drops to 0 while a poll is sent
            ' and Cnt_Tmr_opr goes up by one.
            If Cmb_tmr_opros.Text = Tmp_zap And Oprosnik = 1 Then

                Tmp_zap = 0
                Cnt_Tmr_opr = Cnt_Tmr_opr + 1

                Opros_postov()


            End If

            ' Tmr_opr is set when tables are requested below, so New_Html runs one tick after
            ' Zapros_Tablic.
            If Tmr_opr = 1 Then
                Tmr_opr = 0
                New_Html()
            End If

            ' After the third poll, three ticks later, the tables are requested and the poll count
            ' restarts from 0.
            If Cnt_Tmr_opr = 3 And Tmp_zap = 3 Then

                Received2.Text = ""
                Cnt_Tmr_opr = 0
                Tmr_opr = 1
                Zapros_Tablic()

            End If

            If Cnt_Tmr_opr > 3 Then : Cnt_Tmr_opr = 1 : End If

            ' First connected tick only, because the increment above ran before Oprosnik became 1.
            ' Cnt_Tmr_opr = 2 makes the first poll count as the third, and Tmp_zap = interval - 2
            ' brings that poll two ticks later. Interval 10: 8, 9, then 10 polls.
            If Oprosnik = 0 Then
                Oprosnik = 1

                Cnt_Tmr_opr = 2

                Zapros_Nastroek()
                Tmp_zap = Cmb_tmr_opros.Text - 2

            End If

            ' Runs only if a tick falls within that exact second. Cmb_obnul "0" adds a counter
            ' reset after the sync.
            If Chas = "0" And Mins = "00" And Secs = "05" Then
                Sinronica()
                If Cmb_obnul.Text = "0" Then
                    Obnulenie()
                End If

            End If

            For FF = 1 To Max_Post
                ' Only posts that are counting and whose pay button is enabled advance. Their
                ' "a:b" time gains one in b, carrying at 60, so "01:59" becomes "02:00".
                If Count_post(FF) = 1 And But_Pay(FF).Enabled = True Then

                    R_temp1 = Split(Post_Time(FF).Text, ":")(0)
                    R_temp2 = Split(Post_Time(FF).Text, ":")(1)
                    R_temp2 = R_temp2 + 1
                    If R_temp2 = 60 Then
                        R_temp2 = 0
                        R_temp1 = R_temp1 + 1
                    End If
                    Post_Time(FF).Text = Format(R_temp1, "00") & ":" & Format(R_temp2, "00")

                    ' Total is a*60+b, minus the free allowance in Lbl_free. For "02:30" with free
                    ' 60 and tariff 2, 150 - 60 = 90 gives "180 р.". A non-positive result shows
                    ' 0.
                    R_temp3 = (Split(Post_Time(FF).Text, ":")(0)) * 60
                    R_temp4 = Split(Post_Time(FF).Text, ":")(1)

                    If R_temp3 + R_temp4 - Lbl_free.Text > 0 Then
                        Lab_Oplata(FF).Text = R_temp3 + R_temp4 - Lbl_free.Text

                        ' A tariff text that does not convert to a number throws here and is
                        ' ignored, leaving the previous amount shown.
                        Try
                            Lab_Pay(FF).Text = Lab_Oplata(FF).Text * Lbl_tarif.Text & " р."

                        Catch ex As Exception

                        End Try

                    Else
                        Lab_Oplata(FF).Text = "0"
                    End If


                End If
            Next
        End If
    End Sub
    Private Sub АдминистрированиеToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles АдминистрированиеToolStripMenuItem.Click
        frm_pass.ShowDialog()
    End Sub
    Private Sub Btn_serial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_serial.Click
        If Txt_serial.Text = "" Then
            Exit Sub
        End If
        Try
            ' The serial is accepted only if test.txt can be downloaded from that serial's folder.
            ' Any failure, including an empty or wrong serial path, lands in the Catch with an
            ' error box.
            My.Computer.Network.DownloadFile("http://www.parkhost.example/wash/" & Txt_serial.Text & "/test.txt", Application.StartupPath & "\test.txt")
            prov_b = 1
            Lbl_name.Text = s_server & "/wash/" & Txt_serial.Text & "/stat/wash.html"
            Lbl_name.Visible = True
            Txt_serial.Enabled = False
            Btn_serial.Visible = False
            MsgBox("Серийный номер принят", MsgBoxStyle.Information, "Регистрация паркинга")
            objIniFile.WriteString("Wash", "Serial", Txt_serial.Text)

            ' The downloaded file served only as a check and is removed after the serial is stored
            ' in the ini file.
            FileToDelete = Application.StartupPath & "\test.txt"
            System.IO.File.Delete(FileToDelete)

        Catch ex As Exception
            MsgBox("Нет доступа к серверу или неверный серийный номер", MsgBoxStyle.Critical, "Регистрация паркинга")
        End Try
    End Sub
    Private Sub АналитикаToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles АналитикаToolStripMenuItem.Click
        Form2.Show()
    End Sub
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' The free time and the tariff are saved to HKCU and shown only when the tariff box is not
        ' empty. An empty box leaves both unchanged.
        If TextBox7.Text <> "" Then

            My.Computer.Registry.CurrentUser.CreateSubKey("Software\ParkWash").SetValue("free", Cmb_free.Text)
            Lbl_free.Text = Cmb_free.Text

            My.Computer.Registry.CurrentUser.CreateSubKey("Software\ParkWash").SetValue("pay", TextBox7.Text)
            Lbl_tarif.Text = TextBox7.Text


        End If
    End Sub
    Private Sub Btn_save1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_save1.Click
        numsik = "4"


        Tmp_zap = 0
        ' Each value is sent as two hex digits, so 12 becomes "0C". Dnn3 and Dnn4 always get a
        ' leading "0", which gives two digits only for values 0 to 15.
        If Len(Hex(Cmb_zaezd.Text)) = 1 Then : Dnn1 = "0" & Hex(Cmb_zaezd.Text) : Else : Dnn1 = Hex(Cmb_zaezd.Text) : End If
        If Len(Hex(Cmb_siezd.Text)) = 1 Then : Dnn2 = "0" & Hex(Cmb_siezd.Text) : Else : Dnn2 = Hex(Cmb_siezd.Text) : End If
        Dnn3 = "0" & Hex(Cmb_max_post.Text)
        Dnn4 = "0" & Hex(Cmb_num_post2.Text)
        If Len(Hex(Cmb_povtkom.Text)) = 1 Then : Dnn5 = "0" & Hex(Cmb_povtkom.Text) : Else : Dnn5 = Hex(Cmb_povtkom.Text) : End If
        If Len(Hex(Cmb_timer1.Text)) = 1 Then : Dnn6 = "0" & Hex(Cmb_timer1.Text) : Else : Dnn6 = Hex(Cmb_timer1.Text) : End If
        If Len(Hex(Cmb_timer2.Text)) = 1 Then : Dnn7 = "0" & Hex(Cmb_timer2.Text) : Else : Dnn7 = Hex(Cmb_timer2.Text) : End If

        Transmitted.Text = "FF A0 C3 " & Dnn1 & " " & Dnn2 & " " & Dnn3 & " " & Dnn4 & " " & Dnn5 & " " & Dnn6 & " " & Dnn7

        TStatus.Text = "Установка значений"

        A_sands()

        ' Max_Post, which bounds the per-post loop in the timer, changes only after the command is
        ' sent, and then the view is rebuilt by Nast_vid.
        Max_Post = Cmb_max_post.Text

        Nast_vid()


    End Sub
    Private Sub Btn_save2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_save2.Click
        ' The frame goes to the address in Txt_adres with command C6. It carries eight post
        ' values, the two colour codes, a fixed 00, the brightness byte and a trailing FD.
        Transmitted.Text = "FF " & Txt_adres.Text & " C6" & " " & Post_value(1) & " " & Post_value(2) & " " & Post_value(3) & " " & Post_value(4) & " " & Post_value(5) & " " & Post_value(6) & " " & Post_value(7) & " " & Post_value(8) & " " & name_color & " " & post_color & " 00 " & mf_yark & " FD"
        Tmp_zap = 0
        numsik = "8"

        TStatus.Text = "Отправка настроек"
        A_sands()


    End Sub
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panno.Visible = True
        Pan_Admin.Visible = False
        АдминистрированиеToolStripMenuItem.Enabled = True

        ' Restores the normal window width and re-lays out the panels for the main view.
        Me.Width = S_Width
        Panel1.Width = Panno.Width + 8
        Panel3.Left = Panel1.Width - Panel3.Width - 6
    End Sub
    Private Sub Cmb_color_post1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmb_color_post1.SelectedIndexChanged
        ' & binds looser than +, so this is "0" & (index + 1): index 0 gives "01".
        name_color = "0" & Cmb_color_post1.SelectedIndex + 1

        objIniFile.WriteString("FORM", "Color1", Cmb_color_post1.SelectedIndex)
    End Sub
    Private Sub Cmb_color_post2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmb_color_post2.SelectedIndexChanged
        post_color = "0" & Cmb_color_post2.SelectedIndex + 1
        objIniFile.WriteString("FORM", "Color2", Cmb_color_post2.SelectedIndex)
    End Sub
    Private Sub Cmb_bright_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmb_bright.SelectedIndexChanged
        ' Brightness as two hex digits: 200 gives "C8", 5 gives "05".
        If Len(Hex(Cmb_bright.Text)) = 2 Then : mf_yark = Hex(Cmb_bright.Text) : Else : mf_yark = "0" & Hex(Cmb_bright.Text) : End If
        objIniFile.WriteString("FORM", "bright", Cmb_bright.SelectedIndex)

    End Sub


    Sub Sinronica()

        ' numsik is set to a different value for each command sent through A_sands: 2 for reset, 3
        ' for sync, 4 and 8 for settings.
        numsik = "3"
        Tmp_zap = 0
        TStatus.Text = "Синхронизация"

        ' The date sent is YY MM DD hh mm in hex, and seconds are not sent.
        Days = Format(Date.Now, "dd")
        Mes = Format(Date.Now, "MM")
        Gods = Format(Date.Now, "yy")
        ' The hour and minute come from Chas and Mins as last parsed by the timer tick, not read
        ' afresh. At 23:45, hour gives "17" and minute gives "2D".
        If Len(Hex(Gods)) = 1 Then : Dr1 = "0" & Hex(Gods) : Else : Dr1 = Hex(Gods) : End If
        If Len(Hex(Mes)) = 1 Then : Dr2 = "0" & Hex(Mes) : Else : Dr2 = Hex(Mes) : End If
        If Len(Hex(Days)) = 1 Then : Dr3 = "0" & Hex(Days) : Else : Dr3 = Hex(Days) : End If
        If Len(Hex(Chas)) = 1 Then : Dr4 = "0" & Hex(Chas) : Else : Dr4 = Hex(Chas) : End If
        If Len(Hex(Mins)) = 1 Then : Dr5 = "0" & Hex(Mins) : Else : Dr5 = Hex(Mins) : End If

        Transmitted.Text = "FF A0 C4 " & Dr1 & " " & Dr2 & " " & Dr3 & " " & Dr4 & " " & Dr5

        A_sands()

    End Sub

    Sub Obnulenie()
        Tmp_zap = 0
        numsik = "2"
        TStatus.Text = "Обнуление счётчиков"
        ' The counter-reset command carries no payload bytes.
        Transmitted.Text = "FF A0 C9"
        A_sands()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Clipboard.Clear()
        Clipboard.SetText(tls.Text)
    End Sub
    Private Sub Btn_opros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_opros.Click
        Zapros_Nastroek()
    End Sub
    Private Sub Btn_synhr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_synhr.Click
        Sinronica()
    End Sub
    Private Sub Btn_obnull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_obnull.Click
        Obnulenie()
    End Sub
    Private Sub Cmb_obnul_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmb_obnul.SelectedIndexChanged
        objIniFile.WriteString("FORM", "OBNUL", Cmb_obnul.SelectedIndex)
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Opros_postov()
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Zapros_Tablic()
    End Sub

    ' ЭКСПОРТ В СУПЕР html
    Sub Catalog_HTML()

        ' Both list boxes serve as scratch lists. The page text is rebuilt from empty each call.
        H_Box1.Items.Clear()
        H_Box2.Items.Clear()
        html_file2 = ""

        Adds_Super_html("<html><head><meta http-equiv=Content-Type content= text/html; charset=Windows-1251 /><title>WEB Сервер БСР-5 </title>")
        Adds_Super_html("<link rel='shortcut icon' href='http://" & s_server & "/_w/favicon.ico' type='; Image / X - Icon; '>")
        Adds_Super_html("<meta http-equiv=refresh content=15></head><body>")
        Adds_Super_html("<img alt='' height=120 src='http://" & s_server & "/_w/w_logos.png'>")
        Adds_Super_html("</br><table border='0' cellpadding='0' cellspacing='0' style='width: 200px'><tbody>")

        Dim dir As String = "<tr><td style='text-align: center;'><a href='http://" & s_server & "/wash/" & Txt_serial.Text & "/stat/" ' Текст записи <td в каталоге
        Dim kon As String = "</a></td></tr>" ' Конец записи <td
        ' One table row per file in di. The link points to the file name under the serial's stat
        ' folder, and the label is the name before ".html".
        Dim aryFi As IO.FileInfo() = di.GetFiles()
        Dim fi As IO.FileInfo
        For Each fi In aryFi
            H_Box1.Items.Add(fi.Name)
        Next

        For i = 0 To H_Box1.Items.Count - 1
            ' Items are read by selecting each index and taking the box's Text.
            H_Box1.SelectedIndex = i
            H_Box2.Items.Add(dir & H_Box1.Text & "'>" & Split(H_Box1.Text, ".html")(0) & kon)
        Next


        For i = 0 To H_Box2.Items.Count - 1
            H_Box2.SelectedIndex = i
            Adds_Super_html(H_Box2.Text)
        Next

        Adds_Super_html("</tbody></table>")
        Adds_Super_html("</body></html>")

        ' Written to the current working directory, which is also where UploadFile reads it from.
        My.Computer.FileSystem.WriteAllText("wash.html", html_file2, False)

        Try
            ' A failed upload only changes the status text, and the local file stays. The host's
            ' account is the one config.ini names under the host.
            My.Computer.Network.UploadFile("wash.html", "ftp://ftp.parkhost.example/wash/" & Txt_serial.Text & "/stat/wash.html", objIniFile.GetString("ftp.parkhost.example", "User", ""), objIniFile.GetString("ftp.parkhost.example", "Password", ""), False, 500)
            TStatus.Text = "wash Отправлен"
        Catch ex As Exception
            TStatus.Text = "wash.html"
        End Try

    End Sub

    ''' <summary>
    ''' Lines are joined with CRLF, with none before the first. html_file is never cleared here, so
    ''' callers must empty it before starting a new page.
    ''' </summary>
    Sub Adds_html(ByVal data As String)

        If html_file = "" Then
            html_file = data
        Else
            html_file = html_file & vbCrLf & data
        End If

    End Sub
    Sub Adds_Super_html(ByVal data As String)

        If html_file2 = "" Then
            html_file2 = data
        Else
            html_file2 = html_file2 & vbCrLf & data
        End If

    End Sub
    ''' <summary>
    ''' The header row defines six columns. Export_resume must emit its cells in the same order.
    ''' </summary>
    Sub Export_start2()


        Adds_html("<tr>")
        Adds_html("<td style='text-align: center; width: 50px;'>№ п/п</td>")
        Adds_html("<td style='text-align: center; width: 70px;'>Начало мойки</td>")
        Adds_html("<td style='text-align: center; width: 70px;'>Конец<br/> мойки</td>")
        Adds_html("<td style='text-align: center; width: 50px;'>Время мойки</td>")
        Adds_html("<td style='text-align: center; width: 50px;'>Оплаченное<br/> время</td>")
        Adds_html("<td style='text-align: center; width: 70px;'>Сумма</td>")
        Adds_html("</tr>")

    End Sub
    Sub Export_resume()

        Adds_html("<tr>")

        ' F + 1 gives a row number starting at 1. The cells are in the order start, end, wash
        ' time, paid time and sum, from Temp_dn1, Temp_dn5, Temp_dn2, Temp_dn3 and Temp_dn4.
        Adds_html("<td style='text-align: center; width: 50px;'>" & F + 1 & "</td>")
        Adds_html("<td style='text-align: center; width: 70px;'>" & Temp_dn1 & "</td>")
        Adds_html("<td style='text-align: center; width: 70px;'>" & Temp_dn5 & "</td>")
        Adds_html("<td style='text-align: center; width: 50px;'>" & Temp_dn2 & "</td>")
        Adds_html("<td style='text-align: center; width: 50px;'>" & Temp_dn3 & "</td>")
        Adds_html("<td style='text-align: center; width: 70px;'>" & Temp_dn4 & "</td>")

        Adds_html("</tr>")

    End Sub


End Class
