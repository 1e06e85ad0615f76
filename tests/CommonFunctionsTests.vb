''' <summary>
''' General-purpose functions of veltazo_realCommon.
''' </summary>
Public Class CommonFunctionsTests
    ''' <summary>
    ''' A title of the form "PreScoredForm" is the error box a failed write shows, and answering it
    ''' with Return lets write_log return instead of waiting.
    ''' </summary>
    <Fact>
    Public Sub WriteLogTakesAPathWithABlank()
        ' The random parent keeps runs apart, and the blank in the folder name is the case under
        ' test.
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "log folder")).FullName
        Dim sLog = Path.Combine(folder, "run log.txt")
        ' A failed write shows its error box; answered, write_log returns False.
        Assert.True(ProgramRun.Answering("PreScoredForm", Function() write_log(False, sLog, "first") And write_log(False, sLog, "second")))
        Assert.Equal({"first", "second"}, File.ReadAllLines(sLog))
        ' With True first and empty text, the call is expected to remove the log rather than
        ' append to it.
        Assert.True(write_log(True, sLog, ""))
        Assert.False(File.Exists(sLog))
        Directory.Delete(Path.GetDirectoryName(folder), True)
    End Sub

    <Fact>
    Public Sub MinPositiveButNotZeroPassesOverZero()
        ' 0 is passed over, so 3 wins.
        Assert.Equal(3, myMinPositiveButNotZero({5, 0, 3}))
    End Sub
End Class
