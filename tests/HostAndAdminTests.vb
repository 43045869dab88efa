Imports System.IO
Imports Microsoft.Win32

''' <summary>Registration and uploads to the web host, the admin settings kept in the registry, and the analytics window.</summary>
Public Class HostAndAdminTests
    Implements IDisposable

    ''' <summary>
    ''' Config text for tests that start already registered: the Wash serial plus a user and
    ''' password for each of two host names.
    ''' </summary>
    Private Const Registered As String = "[Wash]" & vbCrLf & "Serial=washtest" & vbCrLf &
        "[ftp.parkhost.example]" & vbCrLf & "User=ftp_user" & vbCrLf & "Password=FTP_PASSWORD" & vbCrLf &
        "[files.example]" & vbCrLf & "User=ftp_user" & vbCrLf & "Password=FTP_PASSWORD_PLACEHOLDER" & vbCrLf

    ''' <summary>
    ''' Runs after every test. The program is closed before the host, and Host.Stop returns at once
    ''' if the test never started the host.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        App.Close()
        Host.Stop()
    End Sub

    ''' <summary>
    ''' Reads a value under the current user's registry key and gives "" when that value is absent.
    ''' </summary>
    Private Shared Function Admin(ByVal Key As String) As String
        Return Registry.CurrentUser.OpenSubKey("Software\ParkWash").GetValue(Key, "")
    End Function

    ''' <summary>A table record: bay, day of this month (or of the month Back months ago), start hour and minute, wash time = paid time.</summary>
    Private Shared Function Record(ByVal Bay As Integer, ByVal Day As Integer, ByVal Hour As Integer, ByVal Minute As Integer, ByVal Minutes As Integer, ByVal Seconds As Integer, Optional ByVal Back As Integer = 0) As String
        ' Ten bytes as two-digit hex, each followed by a space, so records can be concatenated.
        ' Example: Record(1, 5, 9, 5, 4, 0) in December gives "F1 05 0C 09 05 00 04 00 04 00 ".
        Return String.Join(" ", {&HF0 + Bay, Day, Date.Now.AddMonths(-Back).Month, Hour, Minute, 0, Minutes, Seconds, Minutes, Seconds}.Select(Function(Value) Value.ToString("X2"))) & " "
    End Function

    Private Shared Sub ReceiveTable(ByVal ParamArray Records As String())
        ' Setting numsik to "tablica" and clearing Received2 puts the form into reading a table
        ' from empty. Without this, App.Receive would meet whatever state the last exchange left.
        App.Run(Sub(F)
                    numsik = "tablica"
                    Received2.Text = ""
                    ' The length byte counts ten bytes per record. For example, three records give
                    ' "1E" and one gives "0A".
                    App.Receive(F, "FE 00 " & (Records.Length * 10).ToString("X2") & " " & String.Concat(Records))
                End Sub)
    End Sub

    ''' <summary>
    ''' The serial is typed synchronously, then the click goes through App.Post, and the message it
    ''' raises is read back with App.Message.
    ''' </summary>
    Private Shared Function Register(ByVal Serial As String) As String
        App.Run(Sub(F) F.Txt_serial.Text = Serial)
        App.Post(Sub(F) F.Btn_serial.PerformClick())
        Return App.Message()
    End Function

    <Fact>
    Public Sub RegistrationAcceptsOnlyASerialThatTheHostHas()
        Host.Start()
        App.Clean()
        App.Start()
        App.Login(Ustanovki.Passwords)
        ' A click with the serial box still empty must leave no serial in config.ini.
        App.Run(Sub(F) F.Btn_serial.PerformClick())
        Assert.Equal("", App.Config("Wash", "Serial"))
        ' An unknown serial gets the "no access to server or wrong serial" message and nothing is
        ' saved.
        Assert.Equal("Нет доступа к серверу или неверный серийный номер", Register("nosuch"))
        Assert.Equal("", App.Config("Wash", "Serial"))
        Assert.Equal("Серийный номер принят", Register("washtest"))
        ' The accepted serial is looked for in config.ini for up to 5 seconds.
        Assert.True(App.WaitFor(Function() App.Config("Wash", "Serial") = "washtest", 5, False), "the serial is not saved")
        ' Once registered, the serial box is disabled, the button hidden, and the link label shows
        ' the stat page under the serial's folder on s_server.
        Assert.Equal("False|False|" & s_server & "/wash/washtest/stat/wash.html", App.Run(Function(F) F.Txt_serial.Enabled & "|" & F.Btn_serial.Visible & "|" & Lbl_name.Text))
    End Sub

    <Fact>
    Public Sub RegistrationWithoutTheHostSavesNothing()
        ' No host is running here, so even the valid serial gets the same failure message, and the
        ' serial controls stay usable.
        App.Clean()
        App.Start()
        App.Login(Ustanovki.Passwords)
        Assert.Equal("Нет доступа к серверу или неверный серийный номер", Register("washtest"))
        Assert.Equal("", App.Config("Wash", "Serial"))
        Assert.True(App.Run(Function(F) F.Txt_serial.Enabled AndAlso F.Btn_serial.Visible))
    End Sub

    <Fact>
    Public Sub TheLinkLabelHandsItsTextToTheShell()
        ' The Registered config makes the link label show the serial's stat page without going
        ' through registration.
        App.Clean(Registered)
        App.Start()
        Assert.Equal(s_server & "/wash/washtest/stat/wash.html", App.Run(Function(F) Lbl_name.Text))
        ' What the shell opens here is a script that leaves a mark.
        Dim Target As String = Path.Combine(Path.GetTempPath(), "washtime-link.sh")
        Dim Mark As String = Target & ".opened"
        ' Removes any mark left by an earlier run, so only this click can create it.
        File.Delete(Mark)
        File.WriteAllText(Target, "#!/bin/sh" & vbLf & "touch " & Mark & vbLf)
        ' The script must be executable for the shell to run it as the link target.
        Process.Start("chmod", "+x " & Target).WaitForExit()
        App.Run(Sub(F)
                    Lbl_name.Text = Target
                    ' OnClick is protected, so it is called through reflection; this raises the
                    ' label's Click as a user click would.
                    GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Lbl_name, {EventArgs.Empty})
                End Sub)
        Assert.True(App.WaitFor(Function() File.Exists(Mark), 5, False), "the shell was not handed the link")
    End Sub

    <Fact>
    Public Sub TheCatalogueListsTheDayReportsByNameAndGoesUpAtStart()
        Host.Start()
        App.Clean(Registered)
        ' Day reports sit in LOG/HTML under dd.MM.yyyy names, and the catalogue built at start
        ' links each one by that name.
        Directory.CreateDirectory(Path.Combine(App.Folder, "LOG", "HTML"))
        For Each Day As String In {"14.12.2026", "15.12.2026"}
            File.WriteAllText(Path.Combine(App.Folder, "LOG", "HTML", Day & ".html"), Day)
        Next
        App.Start()
        ' The status reads "wash sent" once the catalogue page has gone up during start.
        Assert.Equal("wash Отправлен", App.Run(Function(F) F.TStatus.Text))
        ' Host.Site is the folder the host serves, so the upload lands under wash/<serial>/stat
        ' there.
        Dim Page As String = File.ReadAllText(Path.Combine(Host.Site, "wash", "washtest", "stat", "wash.html"))
        Assert.Contains("/wash/washtest/stat/14.12.2026.html'>14.12.2026</a>", Page)
        Assert.Contains("/wash/washtest/stat/15.12.2026.html'>15.12.2026</a>", Page)
    End Sub

    <Fact>
    Public Sub TheDayReportGoesUpOrSaysItFailed()
        App.Clean(Registered)
        App.Start()
        ' One record for bay 1 today, starting 09:05 and lasting 4:00, so the report row's end
        ' time is 09:09:00.
        ReceiveTable(Record(1, Date.Now.Day, 9, 5, 4, 0))
        ' No host is running yet, so the upload reports "Error DAY html".
        App.Run(Sub(F) F.New_Html())
        Assert.Equal("Ошибка DAY html", App.Run(Function(F) F.TStatus.Text))
        Host.Start()
        App.Run(Sub(F) F.New_Html())
        Assert.Equal("День Отправлен", App.Run(Function(F) F.TStatus.Text))
        Dim Report As String = File.ReadAllText(Path.Combine(Host.Site, "wash", "washtest", "stat", Date.Now.ToString("dd.MM.yyyy") & ".html"))
        Assert.Contains(">09:09:00</td>", Report)
        Assert.Contains("<img alt='' height=120 src='http://" & s_server & "/_w/w_logos.png'>", Report)
        ' The account is the one config.ini names for the host.
        Call New clsIni(Path.Combine(App.Folder, "config.ini")).WriteString("files.example", "Password", "not it")
        App.Run(Sub(F) F.New_Html())
        Assert.Equal("Ошибка DAY html", App.Run(Function(F) F.TStatus.Text))
    End Sub

    <Fact>
    Public Sub PasswordChangeRefusesAWrongOldOneAndAnEmptyOrMismatchedNewOne()
        App.Clean()
        App.Start()
        App.Login(Ustanovki.Passwords)
        Dim Stored As String = Admin("Format")
        ' Three attempts: a wrong old password, an empty new pair, and a mismatched new pair. Each
        ' has its expected message.
        For Each Attempt In {({"not it", "a1", "a1"}, "Ошибка! Не правильный старый пароль"), ({Ustanovki.Passwords, "", ""}, "Пароли не совпадают"), ({Ustanovki.Passwords, "a1", "a2"}, "Пароли не совпадают")}
            App.Run(Sub(F)
                        F.txt_old_pass.Text = Attempt.Item1(0)
                        F.txt_n_p1.Text = Attempt.Item1(1)
                        F.txt_n_p2.Text = Attempt.Item1(2)
                    End Sub)
            App.Post(Sub(F) F.Button7.PerformClick())
            Assert.Equal(Attempt.Item2, App.Message())
            ' Button7 empties its fields after every refusal, and the registry value Format stays
            ' as it was.
            Assert.True(App.WaitFor(Function(F) F.txt_old_pass.Text = ""), "Button7 did not clear its fields")
            Assert.Equal(Stored, Admin("Format"))
            ' The admin panel stays open after a refused change.
            Assert.True(App.Run(Function(F) F.Pan_Admin.Visible))
        Next
    End Sub

    <Fact>
    Public Sub ANewPasswordAndTheCountersAreKeptAcrossARestart()
        App.Clean()
        App.Start()
        Dim Old As String = Ustanovki.Passwords
        App.Login(Old)
        ' Button5 is clicked before reading zap, and that value is what must survive the restart.
        App.Run(Sub(F) F.Button5.PerformClick())
        Dim Requests As String = App.Run(Function(F) zap)
        App.Run(Sub(F)
                    F.txt_old_pass.Text = Old
                    F.txt_n_p1.Text = "new pass"
                    F.txt_n_p2.Text = "new pass"
                End Sub)
        App.Post(Sub(F) F.Button7.PerformClick())
        Assert.Equal("Пароль изменён!", App.Message())
        ' A successful change closes the admin panel.
        Assert.True(App.WaitFor(Function(F) Not F.Pan_Admin.Visible))
        App.Close()
        ' Closing the program writes zap to the registry, and the next start reads it back.
        Assert.Equal(Requests, Admin("zap"))
        App.Start()
        Assert.Equal(Requests, App.Run(Function(F) zap))
        App.Login(Old)
        ' The old password no longer opens the admin panel.
        Assert.False(App.Run(Function(F) F.Pan_Admin.Visible))
        ' Typing the new password into frm_pass opens the panel without any button click.
        App.Run(Sub(F) Wash_Time_2021.My.MyProject.Forms.frm_pass.txt_pass.Text = "new pass")
        Assert.True(App.WaitFor(Function(F) F.Pan_Admin.Visible))
    End Sub

    <Fact>
    Public Sub TariffAndFreeTimeAreSavedShownAndBilled()
        App.Clean()
        App.Start()
        App.Login(Ustanovki.Passwords)
        App.Run(Sub(F)
                    F.TextBox7.Text = ""
                    F.Cmb_free.Text = "45"
                    F.Button9.PerformClick()
                End Sub)
        ' An empty tariff is stored as "0,5", and a free time of 45 is stored and shown as 60.
        Assert.Equal("0,5|60|60", Admin("pay") & "|" & Admin("free") & "|" & App.Run(Function(F) F.Lbl_free.Text))
        App.Run(Sub(F)
                    F.TextBox7.Text = "2"
                    F.Cmb_free.Text = "30"
                    F.Button9.PerformClick()
                End Sub)
        Assert.Equal("2|30|2|30", Admin("pay") & "|" & Admin("free") & "|" & App.Run(Function(F) F.Lbl_tarif.Text & "|" & F.Lbl_free.Text))
        ' A wash of 1:00 paid for 1:00 is billed (60 - 30) × 2.
        ReceiveTable(Record(2, Date.Now.Day, 11, 0, 1, 0))
        ' Today's bay 2 file gets a section for the start time and a key for the end time. The
        ' value holds wash time, paid time and sum: 60 seconds less 30 free, times tariff 2, gives
        ' 60.
        Assert.Equal("[11:00]|11:01:00=01:00=01:00=60", String.Join("|", File.ReadAllLines(Path.Combine(Day_folder, "Пост 2.ini"))))
        ' A wash within the free time costs nothing.
        ReceiveTable(Record(2, Date.Now.Day, 11, 5, 0, 20))
        ' 20 seconds is under the 30 free, so the sum is 0. EndsWith is used because the file
        ' already holds the earlier wash.
        Assert.EndsWith("|11:05:20=00:20=00:20=0", String.Join("|", File.ReadAllLines(Path.Combine(Day_folder, "Пост 2.ini"))))
    End Sub

    <Fact>
    Public Sub AnalyticsListsTheDaysAndTheWashesOfABay()
        App.Clean()
        App.Start()
        ' Bay 1 on day 1, then two washes on day 2, the last from 09:50 for 12:31, ending at
        ' 10:02:31.
        ReceiveTable(Record(1, 1, 8, 0, 2, 0), Record(1, 2, 8, 10, 3, 0), Record(1, 2, 9, 50, 12, 31))
        ' A record of last month, still in the table, goes to last month's folder; its day has no bay 1.
        ReceiveTable(Record(2, 3, 8, 0, 1, 0, 1))
        ' The labels show only the last table received: its single 1:00 wash of bay 2 gives bay 1
        ' zero minutes and a total of 1.
        Assert.Equal("Всего минут: 0|ОБЩЕЕ КОЛИЧЕСТВО МИНУТ: 1", App.Run(Function(F) Lbl_All_Time(1).Text & "|" & All_Col_Min.Text))
        App.Run(Sub(F) F.АналитикаToolStripMenuItem.PerformClick())
        ' Walks the analytics tree from the year node to the month-name node to that month's day
        ' nodes. Each day node's children are its bays.
        Dim Days = Function(Back As Integer) Wash_Time_2021.My.MyProject.Forms.Form2.tvTree.Nodes.Cast(Of TreeNode).Single(Function(Node) Node.Text = Date.Now.AddMonths(-Back).ToString("yyyy")).
            Nodes.Cast(Of TreeNode).Single(Function(Node) Node.Text = Date.Now.AddMonths(-Back).ToString("MMMM")).Nodes.Cast(Of TreeNode)
        ' Each day is listed as "day:bays" and sorted, so the tree's own order does not matter.
        Dim Listed = Function(Back As Integer) App.Run(Function(F) String.Join("|", Days(Back).Select(Function(Node) Node.Text & ":" & String.Join(",", Node.Nodes.Cast(Of TreeNode).Select(Function(Bay) Bay.Text))).OrderBy(Function(Text) Text)))
        Assert.Equal("01:Пост 1|02:Пост 1", Listed(0))
        Assert.Equal("03:Пост 2", Listed(1))
        Dim Rows As String = App.Run(Function(F)
                                         Dim Window = Wash_Time_2021.My.MyProject.Forms.Form2
                                         ' Selecting day 02's bay node fills ListView1 with its
                                         ' washes and Label6 with the total.
                                         Window.tvTree.SelectedNode = Days(0).Single(Function(Node) Node.Text = "02").Nodes(0)
                                         Return String.Join("|", Window.ListView1.Items.Cast(Of ListViewItem).Select(Function(Item) String.Join(" ", Item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(Cell) Cell.Text)))) & "|" & Window.Label6.Text
                                     End Function)
        ' With the defaults of tariff 0,5 and free time 60, billing goes by seconds. 180 − 60 =
        ' 120, times 0,5 gives 60. 751 − 60 = 691, times 0,5 gives 345,5. Together they make
        ' 405,5.
        Assert.Equal("1 08:10 08:13:00 03:00 03:00 60|2 09:50 10:02:31 12:31 12:31 345,5|Итого: 405,5", Rows)
    End Sub

End Class
