Imports System.IO

''' <summary>What the program does over the serial line, against the controller stand-in.</summary>
Public Class SerialTests
    Implements IDisposable

    ''' <summary>
    ''' Saves the line's port with SAVEPORT=True, so the program opens it at start. The section is
    ''' left open for extra FORM keys.
    ''' </summary>
    Private Const Saved As String = "[FORM]" & vbCrLf & "PORT=" & Line.Port & vbCrLf & "SAVEPORT=True" & vbCrLf

    ''' <summary>
    ''' Runs after every test. The program is closed before the line is torn down.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        App.Close()
        Line.Stop()
    End Sub

    ''' <summary>Starts the program with the saved port connected at start, and the given settings.</summary>
    Private Shared Sub StartConnected(Optional ByVal Settings As String = "")
        ' Settings land in the same [FORM] section, because Saved ends inside it. For example,
        ' "Timer=0" sets the poll timer choice.
        App.Clean(Saved & Settings)
        App.Start()
        Assert.True(App.WaitFor(Function(F) F.TlSS1.Text = "Конвертер подключен"), "the saved port was not connected at start")
    End Sub

    ''' <summary>
    ''' Clicks on the UI thread, then waits for the given status. On failure it reports the status
    ''' actually shown.
    ''' </summary>
    Private Shared Sub Click(ByVal Button As Func(Of Form1, Button), ByVal Status As String)
        App.Run(Sub(F) Button(F).PerformClick())
        Assert.True(App.WaitFor(Function(F) F.TStatus.Text = Status), "status " & App.Run(Function(F) F.TStatus.Text) & ", not " & Status)
    End Sub

    <Fact>
    Public Sub PortListRefreshesAndButton3ConnectsAndDisconnects()
        ' With the line stopped, /dev/ttyUSB0 must be missing from the first port list. Button2
        ' then rebuilds the list once the line exists.
        Line.Stop()
        App.Clean()
        App.Start()
        Assert.DoesNotContain(Line.Port, App.Run(Function(F) F.COMPortsBox.Items.Cast(Of String).ToList()))
        Line.Start()
        App.Run(Sub(F) F.Button2.PerformClick())
        Assert.Contains(Line.Port, App.Run(Function(F) F.COMPortsBox.Items.Cast(Of String).ToList()))
        App.Run(Sub(F) F.COMPortsBox.SelectedItem = Line.Port)
        App.Run(Sub(F) F.Button3.PerformClick())
        ' Connected means the label reads "converter connected", Button3 offers to disconnect, and
        ' the RTS lamp is light green. The port is also saved.
        Assert.Equal("Конвертер подключен|Отключить|" & Color.LightGreen.ToString(), App.Run(Function(F) F.TlSS1.Text & "|" & F.Button3.Text & "|" & F.RTSLamp.BackColor.ToString()))
        Assert.Equal(Line.Port, App.Config("FORM", "PORT"))
        App.Run(Sub(F) F.Button3.PerformClick())
        Assert.Equal("Конвертер отключен|Подключить", App.Run(Function(F) F.TlSS1.Text & "|" & F.Button3.Text))
        ' Disconnecting clears the saved PORT.
        Assert.Equal("", App.Config("FORM", "PORT"))
        ' A port that is gone by the time it is opened says so and stays unsaved.
        Line.Stop()
        ' The port is still selected but gone, so opening it fails with "COM port open error". The
        ' state stays disconnected and the port stays unsaved.
        App.Run(Sub(F) F.Button3.PerformClick())
        Assert.Equal("Конвертер отключен|Подключить|Ошибка открытия COM порта", App.Run(Function(F) F.TlSS1.Text & "|" & F.Button3.Text & "|" & F.TStatus.Text))
        Assert.Equal("", App.Config("FORM", "PORT"))
    End Sub

    <Fact>
    Public Sub SavedPortIsFoundAgainAfterASendOnAClosedPort()
        Line.Start()
        StartConnected()
        App.Login(Ustanovki.Passwords)
        App.Run(Sub(F) F.Button3.PerformClick())
        ' Sending with the port closed sets the status "COM port closed". Tmr_Poisk_Com then
        ' reopens the saved port.
        App.Run(Sub(F) F.Button5.PerformClick())
        Assert.Equal("COM порт закрыт", App.Run(Function(F) F.TStatus.Text))
        Assert.True(App.WaitFor(Function(F) F.TlSS1.Text = "Конвертер подключен"), "Tmr_Poisk_Com did not connect the saved port again")
        ' Without auto-connect the search runs on; a port then opened by hand stays open past its next tick.
        App.Run(Sub(F) F.CheckBox2.Checked = False)
        App.Run(Sub(F) F.Button3.PerformClick())
        App.Run(Sub(F) F.Button5.PerformClick())
        App.Run(Sub(F) F.Button3.PerformClick())
        ' Gives the search timer time to tick. A ThreadExceptionDialog would mean an exception on
        ' the UI thread went unhandled.
        Threading.Thread.Sleep(4000)
        Assert.Null(App.FindForm(GetType(ThreadExceptionDialog)))
        Assert.Equal("Конвертер подключен", App.Run(Function(F) F.TlSS1.Text))
    End Sub

    <Fact>
    Public Sub PollingShowsTheSettingsAndTheBaysAndCountsTheBill()
        Line.Start()
        ' The controller holds bay 1 at 125 seconds and bay 3 at 10 before the program starts.
        Line.Send("arrive 1 125")
        Line.Send("arrive 3 10")
        ' The config says MaxPost=8, but the controller's settings answer sets 4 bays. The form
        ' width 484 matches 4 bays.
        StartConnected("MaxPost=8" & vbCrLf & "Timer=0")
        Assert.True(App.WaitFor(Function(F) F.Txt_adres.Text = "A0"), "no settings answer")
        Assert.Equal("4|5|484", App.Run(Function(F) F.Cmb_max_post.Text & "|" & F.Cmb_zaezd.Text & "|" & F.Width))
        Assert.True(App.WaitFor(Function(F) Pict(1).Visible AndAlso Pict(3).Visible), "no bay poll")
        ' Bay 2 shows as empty, while bay 1's pay button is live and its water button reads "water
        ' off".
        Assert.True(App.Run(Function(F) Empty(2).Visible AndAlso Not Pict(2).Visible AndAlso But_Pay(1).Enabled))
        Assert.Equal("Вода выключена", App.Run(Function(F) But_Stop(1).Text))
        ' Between polls each busy unpaid bay counts up a second a tick, and bills what is past the free time.
        Dim Before As String = App.Run(Function(F) Post_Time(1).Text)
        Assert.True(App.WaitFor(Function(F) Post_Time(1).Text <> Before, 3), "the bay clock stands still")
        Dim Shown As String() = App.Run(Function(F) {Post_Time(1).Text, Lab_Oplata(1).Text, Lab_Pay(1).Text, Lab_Oplata(3).Text})
        ' Turns mm:ss into seconds; for example, "02:07" becomes 127.
        Dim Seconds As Integer = CInt(Shown(0).Split(":"c)(0)) * 60 + CInt(Shown(0).Split(":"c)(1))
        Assert.InRange(Seconds, 125, 135)
        ' With the default free time of 60 and tariff 0,5, 127 seconds shows 67 paid seconds and
        ' 33,5 р. Bay 3, at 10 seconds, is still free and shows 0.
        Assert.Equal({CStr(Seconds - 60), (Seconds - 60) * 0.5 & " р.", "0"}, Shown.Skip(1).ToArray())
    End Sub

    <Fact>
    Public Sub TablesOfSeveralBaysAreLoggedListedAndReported()
        Line.Start()
        ' Bay 1 washes for 200 and then 130 seconds, and bay 2 for 90, giving three cars in the
        ' table.
        For Each Command As String In {"arrive 1 200", "arrive 2 90", "leave 1", "leave 2", "arrive 1 130", "leave 1"}
            Line.Send(Command)
        Next
        StartConnected("Timer=0")
        Assert.True(App.WaitFor(Function(F) F.Pan_oj.Visible), "Pan_oj is not shown before the first table")
        Assert.True(App.WaitFor(Function(F) All_Col_Mash.Text = "ОБЩЕЕ КОЛИЧЕСТВО МАШИН: 3", 20), "no table")
        ' Bay 1's 330 seconds show as 6 minutes and bay 2's 90 as 2, for a total of 8.
        Assert.Equal("2|1|Всего минут: 6|Всего минут: 2|ОБЩЕЕ КОЛИЧЕСТВО МИНУТ: 8", App.Run(Function(F) Lbl_Post(1).Text & "|" & Lbl_Post(2).Text & "|" & Lbl_All_Time(1).Text & "|" & Lbl_All_Time(2).Text & "|" & All_Col_Min.Text))
        ' The second field of bay 1's first list entry is its first wash time, 200 seconds as
        ' 03:20.
        Assert.Equal("03:20", Split(App.Run(Function(F) Al_List(1).Items(0)), " ")(1))
        Dim Day As String = Path.Combine(App.Folder, "LOG", Date.Now.ToString("yyyy"), Date.Now.ToString("MMMM"), Date.Now.ToString("dd"))
        Dim Lines As String() = File.ReadAllLines(Path.Combine(Day, "Пост 1.ini"))
        ' Each wash gets its own start-time section plus one key line, so two washes make four
        ' lines.
        Assert.Equal(4, Lines.Length)
        ' 200 − 60 free = 140, times 0,5 gives 70. Bay 2: 90 − 60 = 30, times 0,5 gives 15.
        Assert.EndsWith("=03:20=03:20=70", Lines(1))
        Assert.EndsWith("=01:30=01:30=15", File.ReadAllLines(Path.Combine(Day, "Пост 2.ini"))(1))
        Assert.True(App.WaitFor(Function(F) Not F.Pan_oj.Visible, 3), "Pan_oj stays after a table of today")
        ' The day's report follows on the next tick: start, end (start plus wash time), wash time, paid time, sum.
        Dim Report As String = Path.Combine(App.Folder, "LOG", "HTML", Date.Now.ToString("dd.MM.yyyy") & ".html")
        Assert.True(App.WaitFor(Function() File.Exists(Report), 5, False), "no day report")
        ' The first section header gives the start time. The expected end is that start plus 3:20,
        ' so the record's start seconds are taken as 00.
        Dim Start As Date = Date.ParseExact(Lines(0).Trim("["c, "]"c), "HH:mm", Nothing)
        Dim Row As String = String.Join("|", {Start.ToString("HH:mm"), Start.AddMinutes(3).ToString("HH:mm") & ":20", "03:20", "03:20", "70"}.Select(Function(Cell) Cell & "</td>"))
        ' Drops everything up to each report line's first '>', so a line like "<td>03:20</td>"
        ' compares as "03:20</td>". This assumes each cell sits on its own line.
        Assert.Contains(Row, String.Join("|", File.ReadAllLines(Report).Select(Function(Html) Html.Substring(Html.IndexOf(">") + 1))))
    End Sub

    <Fact>
    Public Sub BayButtonsPaySwitchTheWaterAndCloseTheBay()
        Line.Start()
        Line.Send("arrive 2 30")
        ' Timer=6 sets the poll timer choice. Timer1 is stopped once bay 2 shows, so later polls
        ' cannot redraw the buttons under test.
        StartConnected("Timer=6")
        Assert.True(App.WaitFor(Function(F) Pict(2).Visible), "no bay poll")
        App.Run(Sub(F) F.Timer1.Enabled = False)
        ' The water and pay clicks only stage a change; Button5 sends them to the bays.
        App.Run(Sub(F) But_Stop(2).PerformClick())
        App.Run(Sub(F) But_Pay(2).PerformClick())
        App.Login(Ustanovki.Passwords)
        Click(Function(F) F.Button5, "Ответ Постов - ОК!")
        App.Run(Sub(F) F.Button1.PerformClick())
        ' After Button1 closes the admin panel, bay 2 shows "water on", its stop button is
        ' enabled, and pay is disabled.
        Assert.Equal("Вода включена|True|False", App.Run(Function(F) But_Stop(2).Text & "|" & But_Stop(2).Enabled & "|" & But_Pay(2).Enabled))
        Click(Function(F) But_Close(3), "ОК!")
        ' Closing bay 3 relabels its button "bay CLOSED" and stores POST3 Value "03". A second
        ' click reopens it and stores "02".
        Assert.Equal("Пост ЗАКРЫТ|03", App.Run(Function(F) But_Close(3).Text) & "|" & App.Config("POST3", "Value"))
        ' The status already reads "ОК!", so it is cleared first; otherwise Click would pass
        ' before the second answer arrives.
        App.Run(Sub(F) F.TStatus.Text = "")
        Click(Function(F) But_Close(3), "ОК!")
        Assert.Equal("Закрыть пост|02", App.Run(Function(F) But_Close(3).Text) & "|" & App.Config("POST3", "Value"))
    End Sub

    <Fact>
    Public Sub AdminCommandsReachTheController()
        Line.Start()
        Line.Send("arrive 1 100")
        Line.Send("leave 1")
        StartConnected()
        Assert.True(App.WaitFor(Function(F) F.Txt_adres.Text = "A0"), "no settings answer")
        App.Run(Sub(F) F.Timer1.Enabled = False)
        App.Login(Ustanovki.Passwords)
        Click(Function(F) F.Button6, "Ответ Таблица - ОК!")
        ' One recorded wash makes a table of 10, and ten washes later make 100.
        Assert.Equal("10", App.Run(Function(F) F.TextBox1.Text))
        ' After Btn_obnull, reading the table again gives 0.
        Click(Function(F) F.Btn_obnull, "ОК!")
        Click(Function(F) F.Button6, "Ответ Таблица - ОК!")
        Assert.Equal("0", App.Run(Function(F) F.TextBox1.Text))
        App.Run(Sub(F)
                    F.Cmb_max_post.Text = "6"
                    F.Cmb_zaezd.Text = "12"
                    F.Cmb_color_post1.SelectedIndex = 3
                End Sub)
        Click(Function(F) F.Btn_save1, "Данные записаны")
        ' Six bays widen the form to 712, against 484 for four.
        Assert.Equal(690 + 22, App.Run(Function(F) F.Width))
        Click(Function(F) F.Btn_save2, "ОК!")
        App.Run(Sub(F)
                    F.Cmb_zaezd.Text = "0"
                    F.Cmb_color_post1.SelectedIndex = 0
                End Sub)
        ' The local fields are changed after Btn_save2 wrote 6, 12 and colour 3. Btn_opros reads
        ' the controller's values back over them.
        Click(Function(F) F.Btn_opros, "Данные приняты")
        Assert.Equal("6|12|3", App.Run(Function(F) F.Cmb_max_post.Text & "|" & F.Cmb_zaezd.Text & "|" & F.Cmb_color_post1.SelectedIndex))
        Click(Function(F) F.Btn_synhr, "ОК!")
        Click(Function(F) F.Button5, "Ответ Постов - ОК!")
        App.Run(Sub(F) F.Button4.PerformClick())
        ' Button4 puts the tls text on the clipboard.
        Assert.Equal(App.Run(Function(F) F.tls.Text), App.Run(Function(F) Clipboard.GetText()))
        App.Run(Sub(F) F.Cmb_obnul.SelectedIndex = 2)
        ' A change to Cmb_obnul is written to OBNUL at once, without a save button.
        Assert.Equal("2", App.Config("FORM", "OBNUL"))
    End Sub

    <Fact>
    Public Sub ATableAtTheResetLengthIsClearedAfterThePoll()
        Line.Start()
        ' Ten washes of bay 1, each adding ten bytes to the controller's table, for 100 in all.
        For Bay = 1 To 10
            Line.Send("arrive 1 70")
            Line.Send("leave 1")
        Next
        ' OBNUL=1 makes the program reset the table after the poll that reads it at 100.
        StartConnected("OBNUL=1")
        Assert.True(App.WaitFor(Function(F) F.TextBox1.Text = "100", 20), "no table")
        ' numsik reads "2" once the reset has been sent.
        Assert.True(App.WaitFor(Function(F) numsik = "2", 10), "no reset")
        App.Run(Sub(F) F.Timer1.Enabled = False)
        App.Login(Ustanovki.Passwords)
        Click(Function(F) F.Button6, "Ответ Таблица - ОК!")
        Assert.Equal("0", App.Run(Function(F) F.TextBox1.Text))
    End Sub

    <Fact>
    Public Sub ClosingSavesThePlaceAndTheSettingsForTheNextStart()
        ' MaxPost=5 is the saved value that the typed 6 must replace on close.
        App.Clean("[FORM]" & vbCrLf & "MaxPost=5")
        App.Start()
        App.Run(Sub(F)
                    F.Left = 150
                    F.Top = 120
                    F.Cmb_tmr_opros.SelectedIndex = 3
                    F.Cmb_siezd.SelectedIndex = 9
                    ' Typed, as Mono's box takes a key: its text box's KeyPress sets SelectedIndex to -1, then the text changes.
                    Dim Typed As TextBox = GetType(ComboBox).GetField("textbox_ctrl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F.Cmb_max_post)
                    ' The key press runs the inner text box's handlers before its text changes, as
                    ' a real keystroke would.
                    GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Typed, {New KeyPressEventArgs("6"c)})
                    Typed.Text = "6"
                End Sub)
        App.Close()
        ' Closing writes the position, the poll timer and siezd indices, and the typed bay count.
        Assert.Equal("150|120|3|9|6", String.Join("|", {"Left", "Top", "Timer", "Siezd", "MaxPost"}.Select(Function(Key) App.Config("FORM", Key))))
        App.Start()
        ' The next start restores all of them, and Max_Post follows the bay count.
        Assert.Equal("150|120|3|9|6|6", App.Run(Function(F) F.Left & "|" & F.Top & "|" & F.Cmb_tmr_opros.SelectedIndex & "|" & F.Cmb_siezd.Text & "|" & F.Cmb_max_post.Text & "|" & Max_Post))
    End Sub

    <Fact>
    Public Sub PartialAnswersWaitForTheRest()
        App.Clean()
        App.Start()
        App.Run(Sub(F)
                    ' The settings parser is selected with an empty buffer, as ReceiveTable does
                    ' for tables.
                    numsik = "nastroiki"
                    Received2.Text = ""
                    App.Receive(F, "FE A0 07 08 05 ")
                End Sub)
        ' Part of an answer changes nothing shown; the bytes wait in the buffer.
        Assert.Equal("", App.Run(Function(F) F.Txt_adres.Text))
        App.Run(Sub(F) App.Receive(F, "01 03 0A 0A 02 02 FD "))
        ' The second chunk completes the answer, and all four fields are filled from it at once.
        Assert.Equal("A0|7|5|1", App.Run(Function(F) F.Txt_adres.Text & "|" & F.Cmb_zaezd.Text & "|" & F.Cmb_max_post.Text & "|" & F.Cmb_color_post1.SelectedIndex))
        App.Run(Sub(F)
                    numsik = "tablica"
                    Received2.Text = ""
                    ' The length byte promises ten bytes, but only four follow.
                    App.Receive(F, "FE 00 0A F3 10 0C 09 ")
                End Sub)
        ' Bay 3's count stays 0 while the incomplete record waits. TextBox1 already shows the
        ' declared length of 10.
        Assert.Equal("0|10", App.Run(Function(F) Lbl_Post(3).Text & "|" & F.TextBox1.Text))
    End Sub

End Class
