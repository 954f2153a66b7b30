''' <summary>clsINI on files with blank lines, and on an empty file.</summary>
Public Class IniTests
    <Fact>
    Public Sub BlankLinesAndEmptyFilesLoadAndEdit()
        Dim file = IO.Path.GetTempFileName()
        ' A blank line sits inside section A, yet x must still be parameter 0 of A and B section
        ' 1.
        IO.File.WriteAllLines(file, {"[A]", "", "x=1", "[B]", "y=2"})
        Dim ini As New clsINI
        Assert.True(ini.LoadFile(file))
        Assert.Equal("B", ini.GetSectionName(1))
        Assert.Equal("x", ini.GetParmeterName("A", 0))
        Assert.Equal("1", ini.GetParameter("A", 0L))
        Assert.True(ini.DeleteSection("A"))
        Assert.Equal({"[B]", "y=2"}, {ini.GetLine(0), ini.GetLine(1)})
        ' An empty file must still load and accept a new section through SetParameter.
        IO.File.WriteAllText(file, "")
        Assert.True(ini.LoadFile(file))
        Assert.True(ini.SetParameter("S", "k", "v"))
        Assert.Equal("v", ini.GetParameter("S", "k"))
        IO.File.Delete(file)
    End Sub
End Class
