Imports System.IO

Public Class ClsIniTests

    <Fact>
    Public Sub WritesSectionsAsPairedLinesAndReadsThemBack()
        Dim Path As String = IO.Path.GetTempFileName()
        ' GetTempFileName creates the file, so it is deleted here to let clsIni begin with no file
        ' on disk.
        File.Delete(Path)
        Dim Ini As New clsIni(Path)
        Ini.WriteString("14:20", "14:35:30", "15:30=15:00=630")
        Ini.WriteString("FORM", "MaxPost", "4")
        Ini.WriteString("FORM", "Timer", "2")
        ' Sections and keys match without regard to case, so this write replaces the FORM/MaxPost
        ' value. The file keeps the section header as first written but spells the key as written
        ' here, as the expected lines show.
        Ini.WriteString("form", "maxpost", "6")
        Assert.Equal("6", Ini.GetString("FORM", "MaxPost", "8"))
        Assert.Equal("15:30=15:00=630", Ini.GetString("14:20", "14:35:30", ""))
        Assert.Equal("8", Ini.GetString("FORM", "NumPost", "8"))
        Assert.Equal("x", Ini.GetString("POST1", "Value", "x"))
        ' Sections appear in the order of their first write, each followed by its key=value lines.
        ' A value may itself hold '=', as the first section's line shows, and it still reads back
        ' whole.
        Assert.Equal({"[14:20]", "14:35:30=15:30=15:00=630", "[FORM]", "maxpost=6", "Timer=2"}, File.ReadAllLines(Path))
        File.Delete(Path)
    End Sub

End Class
