Imports System.IO
Imports System.Threading

''' <summary>
''' Starts the program as Windows does, through its entry point (by the launcher stand-in, which also
''' raises DataReceived), from this output folder, and runs each step on the program's UI thread.
''' </summary>
Friend Module App

    Private Ui As Thread
    Private Main As Form1
    Friend ReadOnly Folder As String = Application.StartupPath

    ''' <summary>Sets the saved state that a test rests on: config.ini, no LOG, tariff 0,5 and 60 s free.</summary>
    Friend Sub Clean(Optional ByVal Config As String = "")
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\ParkWash").SetValue("pay", "0,5")
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\ParkWash").SetValue("free", "60")
        File.WriteAllText(Path.Combine(Folder, "config.ini"), Config)
        If Directory.Exists(Path.Combine(Folder, "LOG")) Then Directory.Delete(Path.Combine(Folder, "LOG"), True)
    End Sub

    Private Snapshot As Dictionary(Of Reflection.FieldInfo, Object)

    ''' <summary>
    ''' Each start runs as in a new process: the module's numbers and texts are set back to what
    ''' they were before the first start.
    ''' </summary>
    Private Sub ResetModule()
        Dim Fields = GetType(Ustanovki).GetFields(Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).
            Where(Function(Field) Field.FieldType.IsValueType OrElse Field.FieldType Is GetType(String))
        If Snapshot Is Nothing Then Snapshot = Fields.ToDictionary(Function(Field) Field, Function(Field) Field.GetValue(Nothing))
        For Each Saved In Snapshot
            Saved.Key.SetValue(Nothing, Saved.Value)
        Next
        Received2.Text = ""
    End Sub

    Friend Function Config(ByVal Section As String, ByVal Key As String) As String
        Return New clsIni(Path.Combine(Folder, "config.ini")).GetString(Section, Key, "")
    End Function

    Friend Sub Start()
        Main = Nothing
        ResetModule()
        Ui = Launcher.Launcher.Start(GetType(Form1).Assembly)
        Assert.True(WaitFor(Function() FindForm(GetType(Form1)) IsNot Nothing, 30, False), "the main window did not open")
        Main = FindForm(GetType(Form1))
        ' Mono's Form marks Shown, which follows Form1_Load, in this field.
        Dim Shown = GetType(Form).GetField("shown_raised", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Assert.True(WaitFor(Function() Shown.GetValue(Main), 30, False), "the main window is not shown")
    End Sub

    ''' <summary>Администрирование, then the password typed into frm_pass.</summary>
    Friend Sub Login(ByVal Password As String)
        Post(Sub(F) F.АдминистрированиеToolStripMenuItem.PerformClick())
        Assert.True(WaitFor(Function(F) FindForm(GetType(frm_pass)) IsNot Nothing AndAlso FindForm(GetType(frm_pass)).Visible))
        Run(Sub(F) Wash_Time_2021.My.MyProject.Forms.frm_pass.txt_pass.Text = Password)
    End Sub

    Friend Sub Close()
        If Main IsNot Nothing AndAlso Ui.IsAlive Then
            ' A modal loop that is still ending would take the quit that closing the main window
            ' posts, and the program's own loop would run on: let it end first.
            WaitFor(Function() Not Application.OpenForms.Cast(Of Form).Any(Function(Open) Open.Modal), 10, False)
            Thread.Sleep(300)
            Run(Sub(F) F.Refresh())
            Post(Sub() Main.Close())
        End If
        Assert.True(Ui.Join(20000), "the program did not end")
        ' libgdiplus frees fonts through fontconfig, which is not safe beside a UI thread that makes
        ' them: the finalizers run here, while no program runs.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Friend Function FindForm(ByVal Kind As Type) As Form
        For Each Open As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Kind.IsInstanceOfType(Open) OrElse Open.GetType().Name = Kind.Name Then Return Open
        Next
        Return Nothing
    End Function

    ''' <summary>Runs a step on the UI thread and waits for it.</summary>
    Friend Function Run(Of T)(ByVal Part As Func(Of Form1, T)) As T
        Return Main.Invoke(Part, Main)
    End Function

    Friend Sub Run(ByVal Part As Action(Of Form1))
        Main.Invoke(Part, Main)
    End Sub

    ''' <summary>Starts a step that opens a modal window, and does not wait for it.</summary>
    Friend Sub Post(ByVal Part As Action(Of Form1))
        Main.BeginInvoke(Part, Main)
    End Sub

    Friend Function WaitFor(ByVal Condition As Func(Of Form1, Boolean), Optional ByVal Seconds As Integer = 10, Optional ByVal OnUi As Boolean = True) As Boolean
        Dim Until As Date = Date.Now.AddSeconds(Seconds)
        Do
            If If(OnUi, Run(Condition), Condition(Nothing)) Then Return True
            Thread.Sleep(50)
        Loop While Date.Now < Until
        Return False
    End Function

    ''' <summary>Hands Display bytes as Receiver leaves them, "XX " each, as if they came from the line.</summary>
    Friend Sub Receive(ByVal Main As Form1, ByVal Bytes As String)
        GetType(Form1).GetMethod("Display", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main, {Bytes})
    End Sub

    ''' <summary>Waits for the program's message box, closes it and hands back its text.</summary>
    Friend Function Message() As String
        Dim Box As Form = Nothing
        Assert.True(WaitFor(Function() FindBox(Box), 10, False), "no message box")
        Dim Text As String = Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box)
        Box.Invoke(New Action(AddressOf Box.Close))
        WaitFor(Function() FindBox(Nothing) = False, 10, False)
        Return Text
    End Function

    Private Function FindBox(ByRef Box As Form) As Boolean
        For Each Open As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Open.GetType().Name = "MessageBoxForm" Then Box = Open : Return True
        Next
        Return False
    End Function

End Module
