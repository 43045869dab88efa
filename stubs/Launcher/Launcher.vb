' Stand-in for what Windows gives the program and Mono 6.8 does not: Mono's SerialPort never raises
' DataReceived. This launcher starts the program's own entry point and, while bytes wait on an open
' SerialPort of an open form, raises that port's DataReceived (on the form's thread) through
' SerialPort's internal OnDataReceived, so the program's handlers run as on Windows. Run it from the
' program's output folder: "mono Launcher.exe [WashTime2021.exe]".
Imports System.IO
Imports System.IO.Ports
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

Public Module Launcher

    Public Sub Main(ByVal args As String())
        Dim Program As String = Path.Combine(Directory.GetCurrentDirectory(), If(args.Length > 0, args(0), "WashTime2021.exe"))
        Start(Assembly.LoadFrom(Program)).Join()
    End Sub

    ''' <summary>
    ''' Runs the program's entry point on its own thread, and the DataReceived pump beside it while
    ''' that thread lives.
    ''' </summary>
    Public Function Start(ByVal Program As Assembly) As Thread
        Dim Ui As New Thread(Sub() Program.EntryPoint.Invoke(Nothing, New Object() {New String() {}}))
        Ui.SetApartmentState(ApartmentState.STA)
        Ui.Start()
        Dim Pump As New Thread(Sub() RaiseDataReceived(Ui)) With {.IsBackground = True}
        Pump.Start()
        Return Ui
    End Function

    Private Sub RaiseDataReceived(ByVal Ui As Thread)
        Dim Raise As MethodInfo = GetType(SerialPort).GetMethod("OnDataReceived", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(SerialDataReceivedEventArgs)}, Nothing)
        Dim NewArgs As ConstructorInfo = GetType(SerialDataReceivedEventArgs).GetConstructor(BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(SerialData)}, Nothing)
        Do While Ui.IsAlive
            For Each Open As KeyValuePair(Of Form, SerialPort) In OpenPorts()
                Dim Port As SerialPort = Open.Value
                Try
                    ' Raised on the form's own thread: Mono's drawing is not safe from another one.
                    If Port.IsOpen AndAlso Port.BytesToRead > 0 Then Open.Key.Invoke(New MethodInvoker(Sub() Raise.Invoke(Port, New Object() {NewArgs.Invoke(New Object() {SerialData.Chars})})))
                Catch ex As Exception
                    ' The port or the form closed between the check and the read: the next round looks again.
                End Try
            Next
            Thread.Sleep(20)
        Loop
    End Sub

    Private Function OpenPorts() As List(Of KeyValuePair(Of Form, SerialPort))
        Dim Ports As New List(Of KeyValuePair(Of Form, SerialPort))
        Try
            For Each Form As Form In Application.OpenForms
                For Each Field As FieldInfo In Form.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
                    If Field.FieldType Is GetType(SerialPort) AndAlso Field.GetValue(Form) IsNot Nothing Then Ports.Add(New KeyValuePair(Of Form, SerialPort)(Form, Field.GetValue(Form)))
                Next
            Next
        Catch ex As InvalidOperationException
            ' A form opened or closed during the walk: the next round walks again.
        End Try
        Return Ports
    End Function

End Module
