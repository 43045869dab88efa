' Stand-in for the wash controller, a device on the serial line (19200 baud). It opens its end of a
' pty pair (made by socat; the program's end is /dev/ttyUSB0), keeps its own state and answers the
' program's frames "FF A0 <command> ..." from that state. Cars are made to arrive at a bay and to leave
' it by lines on its standard input:
'   arrive N [S]   a car arrives at bay N (1 to 8), S seconds ago (0 when left out)
'   leave N        the car leaves bay N, which adds its record to the table
' Run: "mono Controller.exe <path of its pty end>".
Imports System.IO
Imports System.Threading

Public Module Controller

    Private Const Address As Byte = &HA0
    ' Zaezd, Siezd, MaxPost, NumPost, Povtor, TimerVorota1, TimerVorota2, as C3 sets them.
    Private ReadOnly Settings As Byte() = {5, 5, 4, 1, 3, 10, 10}
    Private Colour1 As Byte = 1, Colour2 As Byte = 1, Brightness As Byte = 200
    Private ReadOnly BayStates As Byte() = {2, 2, 2, 2, 2, 2, 2, 2}
    ' The controller's clock runs this far from the PC's until C4 sets it.
    Private ClockOffset As TimeSpan = TimeSpan.Zero
    Private ReadOnly Arrival(8) As Date, Present(8) As Boolean, Water(8) As Boolean
    Private ReadOnly PaidTime(8) As TimeSpan?
    Private ReadOnly Table As New List(Of Byte)
    Private ReadOnly Gate As New Object

    Public Sub Main(ByVal args As String())
        Dim Line As New FileStream(args(0), FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
        Dim Reader As New Thread(Sub() Serve(Line)) With {.IsBackground = True}
        Reader.Start()
        Do
            Dim Command As String = Console.ReadLine()
            If Command Is Nothing Then Exit Do
            Console.WriteLine(Drive(Command.Trim()))
        Loop
    End Sub

    Private Function Clock() As Date
        Return Date.Now + ClockOffset
    End Function

    ''' <summary>Carries out one line of the standard input and says what it did.</summary>
    Public Function Drive(ByVal Command As String) As String
        Dim Words As String() = Command.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim Bay As Integer
        If Words.Length < 2 OrElse Not Integer.TryParse(Words(1), Bay) OrElse Bay < 1 OrElse Bay > 8 Then Return "? arrive N [S] | leave N (N from 1 to 8)"
        SyncLock Gate
            Select Case Words(0)
                Case "arrive"
                    If Present(Bay) Then Return "bay " & Bay & " is busy"
                    Present(Bay) = True
                    PaidTime(Bay) = Nothing
                    Arrival(Bay) = Clock().AddSeconds(-If(Words.Length > 2, CInt(Words(2)), 0))
                    Return "bay " & Bay & ": a car arrived at " & Arrival(Bay).ToString("HH:mm:ss")
                Case "leave"
                    If Not Present(Bay) Then Return "bay " & Bay & " is free"
                    Dim Wash As TimeSpan = Clock() - Arrival(Bay)
                    Dim Paid As TimeSpan = If(PaidTime(Bay), Wash)
                    Table.AddRange(New Byte() {&HF0 + Bay, Arrival(Bay).Day, Arrival(Bay).Month, Arrival(Bay).Hour, Arrival(Bay).Minute, 0,
                                               Minutes(Wash), Wash.Seconds, Minutes(Paid), Paid.Seconds})
                    Present(Bay) = False
                    Water(Bay) = False
                    Return "bay " & Bay & ": the car left after " & Minutes(Wash) & ":" & Wash.Seconds.ToString("00") & ", paid " & Minutes(Paid) & ":" & Paid.Seconds.ToString("00")
            End Select
        End SyncLock
        Return "? arrive N [S] | leave N"
    End Function

    Private Function Minutes(ByVal Time As TimeSpan) As Byte
        Return Math.Min(255, Math.Floor(Time.TotalMinutes))
    End Function

    ''' <summary>Reads frames from the line and answers each whole one.</summary>
    Private Sub Serve(ByVal Line As FileStream)
        Dim Frame As New List(Of Byte)
        Dim Chunk(255) As Byte
        Do
            Dim Count As Integer = Line.Read(Chunk, 0, Chunk.Length)
            If Count <= 0 Then Thread.Sleep(20) : Continue Do
            Frame.AddRange(Chunk.Take(Count))
            Do
                Dim Start As Integer = Frame.IndexOf(&HFF)
                If Start < 0 Then Frame.Clear() : Exit Do
                Frame.RemoveRange(0, Start)
                If Frame.Count < 3 Then Exit Do
                Dim Length As Integer = FrameLength(Frame(2))
                If Length = 0 Then Frame.RemoveAt(0) : Continue Do
                If Frame.Count < Length Then Exit Do
                Dim Whole As Byte() = Frame.Take(Length).ToArray()
                Frame.RemoveRange(0, Length)
                If Whole(1) <> Address Then Continue Do
                Dim Answer As Byte()
                SyncLock Gate
                    Answer = Reply(Whole)
                End SyncLock
                Line.Write(Answer, 0, Answer.Length)
                Line.Flush()
            Loop
        Loop
    End Sub

    ''' <summary>The whole frame's length in bytes for each command; 0 for a command it does not know.</summary>
    Private Function FrameLength(ByVal Command As Byte) As Integer
        Select Case Command
            Case &HC0, &HC1, &HC7, &HC9 : Return 3
            Case &HCA : Return 4
            Case &HC2 : Return 5
            Case &HC4 : Return 8
            Case &HC3 : Return 10
            Case &HC6 : Return 16
        End Select
        Return 0
    End Function

    Private Function Reply(ByVal Frame As Byte()) As Byte()
        Dim Done As Byte() = {&HFE, &HFD}
        Select Case Frame(2)
            Case &HC0
                Return New Byte() {&HFE, Address}.Concat(Settings).Concat(New Byte() {Colour1, Colour2, &HFD}).ToArray()
            Case &HC1
                Dim Answer As New List(Of Byte) From {&HFE}
                For Bay = 1 To 8
                    Dim Time As TimeSpan = If(Present(Bay), If(PaidTime(Bay), Clock() - Arrival(Bay)), TimeSpan.Zero)
                    Answer.AddRange(New Byte() {If(Present(Bay), 1, 0), Minutes(Time), Time.Seconds, If(Water(Bay), 1, 0), If(PaidTime(Bay).HasValue, 1, 0)})
                Next
                Answer.Add(&HFD)
                Return Answer.ToArray()
            Case &HC7
                Return New Byte() {&HFE, Table.Count \ 256, Table.Count Mod 256}.Concat(Table).ToArray()
            Case &HC2
                Water(Frame(3) + 1) = Frame(4) = 1
            Case &HC3
                Array.Copy(Frame, 3, Settings, 0, Settings.Length)
            Case &HC4
                ClockOffset = New Date(2000 + Frame(3), Frame(4), Frame(5), Frame(6), Frame(7), Date.Now.Second) - Date.Now
            Case &HC6
                Array.Copy(Frame, 3, BayStates, 0, BayStates.Length)
                Colour1 = Frame(11) : Colour2 = Frame(12) : Brightness = Frame(14)
            Case &HC9
                Table.Clear()
            Case &HCA
                If Present(Frame(3) + 1) And Not PaidTime(Frame(3) + 1).HasValue Then PaidTime(Frame(3) + 1) = Clock() - Arrival(Frame(3) + 1)
        End Select
        Return Done
    End Function

End Module
