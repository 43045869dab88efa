Imports System.IO
Imports System.Text

''' <summary>
''' Reads and writes an INI file in managed code: a "[section]" line, then its "key=value" lines.
''' A new section goes in as "[section]" then "key=value", with no blank lines.
''' </summary>
Public Class clsIni

    Private ReadOnly strFilename As String

    Public Sub New(ByVal Filename As String)
        strFilename = Filename
    End Sub

    Private Function ReadLines() As List(Of String)
        If Not File.Exists(strFilename) Then Return New List(Of String)
        Return New List(Of String)(File.ReadAllLines(strFilename, Encoding.Default))
    End Function

    ''' <summary>
    ''' Finds the section's header line and the index of the line after its last line; the header
    ''' is -1 when the section is missing.
    ''' </summary>
    Private Sub FindSection(ByVal Lines As List(Of String), ByVal Section As String, ByRef Header As Integer, ByRef Ending As Integer)
        Header = -1
        Ending = Lines.Count
        For i = 0 To Lines.Count - 1
            Dim Line As String = Lines(i).Trim()
            If Line.StartsWith("[") And Line.EndsWith("]") Then
                If Header >= 0 Then Ending = i : Exit For
                If String.Equals(Line.Substring(1, Line.Length - 2), Section, StringComparison.OrdinalIgnoreCase) Then Header = i
            End If
        Next
    End Sub

    Private Function FindKey(ByVal Lines As List(Of String), ByVal Header As Integer, ByVal Ending As Integer, ByVal Key As String) As Integer
        For i = Header + 1 To Ending - 1
            Dim Pos As Integer = Lines(i).IndexOf("=")
            If Pos >= 0 AndAlso String.Equals(Lines(i).Substring(0, Pos).Trim(), Key, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    Public Function GetString(ByVal Section As String, ByVal Key As String, ByVal [Default] As String) As String
        Dim Lines = ReadLines()
        Dim Header, Ending As Integer
        FindSection(Lines, Section, Header, Ending)
        If Header < 0 Then Return [Default]
        Dim Found As Integer = FindKey(Lines, Header, Ending, Key)
        If Found < 0 Then Return [Default]
        Return Lines(Found).Substring(Lines(Found).IndexOf("=") + 1).Trim()
    End Function

    Public Sub WriteString(ByVal Section As String, ByVal Key As String, ByVal Value As String)
        Dim Lines = ReadLines()
        Dim Header, Ending As Integer
        FindSection(Lines, Section, Header, Ending)
        If Header < 0 Then
            Lines.Add("[" & Section & "]")
            Lines.Add(Key & "=" & Value)
        Else
            Dim Found As Integer = FindKey(Lines, Header, Ending, Key)
            If Found >= 0 Then
                Lines(Found) = Key & "=" & Value
            Else
                Lines.Insert(Ending, Key & "=" & Value)
            End If
        End If
        File.WriteAllLines(strFilename, Lines, Encoding.Default)
    End Sub

End Class
