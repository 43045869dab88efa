' Turns a table reply from the controller into per-bay daily INI logs and on-screen totals, and
' builds and sends request packets over the serial port. Each query routine sets a tag in numsik,
' counts the request and calls A_sands, which converts the hex text in Transmitted into bytes.
' Razdelka_Tablic splits the hex text in Received2 into ten-byte records and writes each one to
' LOG\year\month\day\Пост N.ini. It then calls Load_Post, which reads the day files back into the
' bay lists and minute totals. The zap/otv label shows requests sent against replies parsed.
Imports System.IO
Imports System.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub Razdelka_Tablic()
        ' otv counts parsed replies, and zap counts requests, so the label reads requests/replies.
        otv = otv + 1
        lbl_zapr.Text = zap & "/" & otv

        For F = 1 To Max_Post
            Al_List(F).Items.Clear()
        Next

        Ddays = Format(Date.Now, "dd")
        MMes = Format(Date.Now, "MM")
        All_days = Ddays & "." & MMes

        ' Received2 holds hex as "XX " triplets, so Bb_byte1 bytes take three characters each, and
        ' the loop bound is a character position.
        Dim Bb_byte = Bb_byte1 * 3

        ' Records are ten bytes (30 characters) starting at character 10. The two characters at
        ' Slk are the bay marker F1–F4, and offsets +3 to +27 are bytes 1–4 and 6–9, with byte 5
        ' skipped. Each value becomes two decimal digits, so hex 1E becomes "30".
        Slk = 10
        Do While Slk <= Bb_byte
            Ddd(1) = Format(Convert.ToInt32(Mid(Received2.Text, Slk + 3, 2), 16), "00") 'день
            Ddd(2) = Format(Convert.ToInt32(Mid(Received2.Text, Slk + 6, 2), 16), "00") 'месяц
            Ddd(3) = Format(Convert.ToInt32(Mid(Received2.Text, Slk + 9, 2), 16), "00") 'часы
            Ddd(4) = Format(Convert.ToInt32(Mid(Received2.Text, Slk + 12, 2), 16), "00") 'минуты
            Ddd(5) = Format(Convert.ToInt32(Mid(Received2.Text, Slk + 18, 2), 16), "00") 'мин.сек
            Ddd(6) = Format(Convert.ToInt32(Mid(Received2.Text, Slk + 21, 2), 16), "00")
            Ddd(7) = Format(Convert.ToInt32(Mid(Received2.Text, Slk + 24, 2), 16), "00")
            Ddd(8) = Format(Convert.ToInt32(Mid(Received2.Text, Slk + 27, 2), 16), "00")
            ' Charge = (Ddd(7)*60 + Ddd(8) - free) * tariff, and 0 within the free time. For example,
            ' 05 and 30 with free 30 and tariff 0.1 give (330 - 30) * 0.1 = 30. Both labels must hold
            ' numbers, since empty text throws.
            Ddd(9) = Math.Max(0, ((CDbl(Ddd(7)) * 60 + CDbl(Ddd(8))) - Lbl_free.Text) * CDbl(Lbl_tarif.Text))
            Ddd(10) = Ddd(9) & " руб."
            Lbl_Now_Day.Text = Ddd(1) & "." & Ddd(2)
            Days = Format(Date.Now, "dd")
            Mes = Month(Now)
            ' Gods starts as the PC's year, so with the PC in January a December record is filed
            ' under the previous year.
            Gods = Format(Date.Now, "yyyy")
            ' The month folder is the record's month; a month later than the PC's is last year's.
            If CInt(Ddd(2)) > Month(Now) Then Gods = Gods - 1

            ' Mes2 is the full month name in the current culture and is used as a folder name; day
            ' 1 only serves to make a valid date.
            Mes2 = Format(DateSerial(Gods, Ddd(2), 1), "MMMM")

            ' Month and day folders come from the record, so each record goes under its own day.
            If Dir("LOG\" & Gods, FileAttribute.Normal) = "" Then
                ' Directory.CreateDirectory does nothing for a folder that already exists, so a
                ' repeated call leaves earlier day files in place.
                Directory.CreateDirectory(T_Kat & Gods)
            End If

            If Dir("LOG\" & Gods & "\" & Mes2, FileAttribute.Normal) = "" Then
                Directory.CreateDirectory(T_Kat & Gods & "\" & Mes2)
            End If

            If Dir("LOG\" & Gods & "\" & Mes2 & "\" & Ddd(1), FileAttribute.Normal) = "" Then
                Directory.CreateDirectory(T_Kat & Gods & "\" & Mes2 & "\" & Ddd(1))
            End If

            ' Day_folder keeps its value after the loop, and Load_Post reads from it. The screen
            ' therefore shows the day of the last record, or the earlier day if the reply held no
            ' records.
            Day_folder = Application.StartupPath & "\LOG\" & Gods & "\" & Mes2 & "\" & Ddd(1)

            Dim cFile1 = New clsIni(Day_folder & "\Пост 1.ini")
            Dim cFile2 = New clsIni(Day_folder & "\Пост 2.ini")
            Dim cFile3 = New clsIni(Day_folder & "\Пост 3.ini")
            Dim cFile4 = New clsIni(Day_folder & "\Пост 4.ini")

            Rss1 = Ddd(3)
            Rss2 = Ddd(4)
            Rss3 = Ddd(5)
            Rss4 = Ddd(6)

            ' End time is the start hour:minute plus Ddd(5) minutes with one carry, so 14:50 plus
            ' 15 gives 15:05, and 23:50 plus 15 gives 00:05.
            If Rss2 + Rss3 >= 60 Then
                Rss5 = Rss2 + Rss3 - 60
                Rss1 = (Rss1 + 1) Mod 24
            Else
                Rss5 = Rss2 + Rss3
            End If
            Temp_dn5 = Format(Rss1, "00") & ":" & Format(Rss5, "00") & ":" & Format(Rss4, "00")

            ' WriteString gets the start time Ddd(3):Ddd(4), the end time Temp_dn5, and the value
            ' "min:sec=mm:ss=charge". Load_Post reads fields 1–3 of each line split on "=", so
            ' this order must stay. A record whose marker is not F1–F4 is written nowhere but
            ' still advances Slk.
            If Mid(Received2.Text, Slk, 2) = "F1" Then cFile1.WriteString(Ddd(3) & ":" & Ddd(4), Temp_dn5, Ddd(5) & ":" & Ddd(6) & "=" & Ddd(7) & ":" & Ddd(8) & "=" & Ddd(9))
            If Mid(Received2.Text, Slk, 2) = "F2" Then cFile2.WriteString(Ddd(3) & ":" & Ddd(4), Temp_dn5, Ddd(5) & ":" & Ddd(6) & "=" & Ddd(7) & ":" & Ddd(8) & "=" & Ddd(9))
            If Mid(Received2.Text, Slk, 2) = "F3" Then cFile3.WriteString(Ddd(3) & ":" & Ddd(4), Temp_dn5, Ddd(5) & ":" & Ddd(6) & "=" & Ddd(7) & ":" & Ddd(8) & "=" & Ddd(9))
            If Mid(Received2.Text, Slk, 2) = "F4" Then cFile4.WriteString(Ddd(3) & ":" & Ddd(4), Temp_dn5, Ddd(5) & ":" & Ddd(6) & "=" & Ddd(7) & ":" & Ddd(8) & "=" & Ddd(9))

            Slk = Slk + 30
        Loop

        Call Load_Post()

        ' The totals add lists and Pp at indices 1 to 8, which Load_Post fills for bays 1 to
        ' Max_Post.
        Ob_mash = Al_List(1).Items.Count + Al_List(2).Items.Count + Al_List(3).Items.Count + Al_List(4).Items.Count + Al_List(5).Items.Count + Al_List(6).Items.Count + Al_List(7).Items.Count + Al_List(8).Items.Count

        all_min = Val(Pp(1)) + Val(Pp(2)) + Val(Pp(3)) + Val(Pp(4)) + Val(Pp(5)) + Val(Pp(6)) + Val(Pp(7)) + Val(Pp(8))

        All_Col_Min.Text = "ОБЩЕЕ КОЛИЧЕСТВО МИНУТ: " & all_min
        All_Col_Mash.Text = "ОБЩЕЕ КОЛИЧЕСТВО МАШИН: " & Ob_mash

        b_rx.BackColor = Color.Gainsboro
    End Sub

    Public Sub Load_Post()

        For FF = 1 To Max_Post

            Min_p = 0
            Sec_p = 0
            ' A bay with no records in the day file has no minutes.
            Pp(FF) = 0
            Lbl_All_Time(FF).Text = "Всего минут: 0"

            L_Box1(FF).Items.Clear()
            L_Box2(FF).Items.Clear()
            LB_HTML(FF).Items.Clear()
            Pokaz(FF).Items.Clear()

            ' If the day file is missing, the lists stay empty and the bay shows zero minutes and
            ' zero cars.
            If IO.File.Exists(Day_folder & "\" & "Пост " & FF & ".ini") Then Pokaz(FF).Items.AddRange(File.ReadAllLines(Day_folder & "\" & "Пост " & FF & ".ini", Encoding.Default))

            ' Selecting each item is how its text is read through Text. Lines starting with "["
            ' give the section name between the brackets; all other lines go to L_Box2.
            For d = 0 To Pokaz(FF).Items.Count - 1
                Pokaz(FF).SelectedIndex = d
                If Mid(Pokaz(FF).Text, 1, 1) = "[" Then
                    L_Box1(FF).Items.Add(Split(Split(Pokaz(FF).Text, "[")(1), "]")(0))
                Else
                    L_Box2(FF).Items.Add(Pokaz(FF).Text)
                End If
            Next

            ' Sections and value lines are paired by position, so each section must be followed by
            ' exactly one value line. Field 1 of that line is the "min:sec" duration, and fields 2
            ' and 3 are the later time and the charge.
            For g = 0 To L_Box1(FF).Items.Count - 1
                L_Box1(FF).SelectedIndex = g
                L_Box2(FF).SelectedIndex = g

                n_nums = L_Box1(FF).Text

                n_nums2 = Split(L_Box1(FF).Text, "=")(0)
                n_nums3 = Split(L_Box2(FF).Text, "=")(1)

                n_nums4 = Split(L_Box2(FF).Text, "=")(2)
                n_nums5 = Split(L_Box2(FF).Text, "=")(3)

                Al_List(FF).Items.Add(n_nums & " " & n_nums3)
                LB_HTML(FF).Items.Add(n_nums & " " & n_nums3 & " " & n_nums4 & " " & n_nums5)

                Min_p = Min_p + CDbl(Split(n_nums3, ":")(0))
                Sec_p = Sec_p + CDbl(Split(n_nums3, ":")(1))
                ' Whole minutes plus the rounded sum of seconds: 05:40 and 03:30 give 8 +
                ' Format(70/60, "0") = 8 + 1 = 9.
                Pp(FF) = Min_p + CDbl(Format(Sec_p / 60, "0"))
                Lbl_All_Time(FF).Text = "Всего минут: " & Pp(FF)

            Next

            Lbl_Post(FF).Text = Al_List(FF).Items.Count

        Next

    End Sub

    Public Sub A_sands()


        ' Received2 is emptied so that text from an earlier reply does not remain.
        Received2.Text = ""
        SpaceCount = 0

        b_tx.BackColor = Color.LimeGreen
        Dim TxBytes(2047) As Byte 'Максимальный размер пакета = 2 kb
        Dim TxBytePtr As Integer 'Указатель текущей позиции в буфере пакета
        Dim TxByte As Byte 'Код текущего символа при вводе hex
        Dim TxDigitPtr As Integer  'Счетчик количества цифр в пакете при вводе hex
        Dim TextMode As Boolean = False 'Режим ввода текста
        Dim NewBracket As Boolean = False 'Флаг того, что скобка только что встретилась
        Dim OldTextMode As Boolean 'Предыдущее состояние режима ввода текста
        Dim FirstDigit As Boolean 'Признак того, что это - первый символ числа при вводе hex
        Dim LowDigit As Byte 'Нижний байт при вводе hex
        ' Outside quotes, each pair of hex digits becomes one byte, and spaces and line breaks are
        ' ignored. Text inside double quotes is sent as raw characters.
        If COMPort.IsOpen Then
            TextString = Transmitted.Text
            'Преобразуем пакет в байты в соответствии с правилами
            For TxBytePtr = 0 To TextString.Length - 1
                TxByte = Asc(TextString.Chars(TxBytePtr))
                ' Trace of "A": the opening quote sets NewBracket and is dropped, and A switches
                ' TextMode on. The closing quote sets NewBracket again, and the next non-quote
                ' switches TextMode off. A second quote right after a quote inside text clears
                ' NewBracket, so one quote character is sent.
                If TxByte = 34 Then
                    OldTextMode = TextMode
                    TextMode = TextMode Or NewBracket
                    NewBracket = Not (OldTextMode And NewBracket)
                Else
                    TextMode = TextMode Xor NewBracket
                    NewBracket = False
                End If
                If Not NewBracket Then
                    If TextMode Then
                        TxBytes(TxDigitPtr) = TxByte
                        TxDigitPtr += 1
                    Else
                        If ((TxByte <> &H20) And (TxByte <> 10) And (TxByte <> 13)) Then
                            ' The digits '0' to '9' map to 0 to 9. Both 'A' and 'a' map to 17, and
                            ' the -7 turns that into 10, so hex digits are case-insensitive.
                            TxByte = (TxByte - &H30) And &H1F
                            If TxByte > 16 Then
                                TxByte -= 7
                            End If
                            ' The first digit of a pair is held shifted left four bits, and the
                            ' second is added before the byte is stored, so "C1" gives &HC1. An
                            ' unpaired last digit is never sent.
                            If FirstDigit Then
                                TxBytes(TxDigitPtr) = LowDigit + TxByte
                                FirstDigit = False
                                TxDigitPtr += 1
                            Else
                                LowDigit = TxByte << 4
                                FirstDigit = True
                            End If
                        End If
                    End If
                End If
            Next
            Try
                ' Only the TxDigitPtr bytes built are sent, so "FF A0 C1" sends three bytes.
                COMPort.Write(TxBytes, 0, TxDigitPtr) 'Передаем данные
            Catch ex As Exception
                TStatus.Text = "Ошибка "
            End Try
        Else
            ' With the port closed, nothing is sent, and Tmr_Poisk_Com is started.
            Call COM_Closed()
            TStatus.Text = "COM порт закрыт"
            Tmr_Poisk_Com.Enabled = True
        End If
        ttx.Focus()
    End Sub


    Public Sub Opros_postov()
        ' The three query routines differ only in the numsik tag, the status text and the last
        ' command byte.
        numsik = "posts"
        Tmr_otpravka = Tmr_otpravka + 1
        TStatus.Text = "Запрос постов"
        Transmitted.Text = "FF A0 C1"
        zap = zap + 1
        lbl_zapr.Text = zap & "/" & otv

        Call A_sands()

    End Sub

    'Запрос таблицы
    Public Sub Zapros_Tablic()
        numsik = "tablica"
        Tmr_otpravka = Tmr_otpravka + 1
        TStatus.Text = "Запрос таблицы"
        Transmitted.Text = "FF A0 C7"
        zap = zap + 1
        lbl_zapr.Text = zap & "/" & otv

        Call A_sands()

    End Sub

    'Запрос настроек
    Public Sub Zapros_Nastroek()
        numsik = "nastroiki"
        Tmr_otpravka = Tmr_otpravka + 1
        TStatus.Text = "Запрос настроек"
        Transmitted.Text = "FF A0 C0"
        zap = zap + 1
        lbl_zapr.Text = zap & "/" & otv

        Call A_sands()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Call Zapros_Tablic()
    End Sub

    Private Sub TmR_Rx_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TmR_Rx.Tick
        ' The timer disables itself, so each start resets the receive indicator once.
        TmR_Rx.Enabled = False
        b_rx.BackColor = Color.Gainsboro
    End Sub

End Class
