''' <summary>
''' The start with a command line from the bridge-event program, and the rules it rests on.
''' </summary>
Public Class StartupTests
    Private Const sDlm As String = "From board=1" & vbCrLf & "To board=24" & vbCrLf
    Private Const sWeb As String = "[TOP] 22" & vbCrLf
    ''' <summary>
    ''' The title must end in a date written as four, two and two digits joined by hyphens.
    ''' </summary>
    Private Const sMainWindow As String = "^Exempelgatan [0-9]{4}-[0-9]{2}-[0-9]{2}$"

    <Fact>
    Public Sub BosCommandLineOpensTheWindowWithHeaderAndDate()
        Using run As New ProgramRun()
            run.Start(run.MakeBos("Club", "1", sDlm, sWeb))
            run.WaitWindow(sMainWindow)
            Assert.True(run.HasWindow("^Last board # 24$"))
        End Using
    End Sub

    <Fact>
    Public Sub CommandLineWithoutSessionShowsItsError()
        Using run As New ProgramRun()
            run.MakeBos("Club", "1", sDlm, sWeb)
            ' The command line is typed by hand without Session=, while MakeBos still writes the
            ' files under the folder. The error window must be answered with Return before the
            ' main window appears.
            run.Start("Option=Standard Event=Club BOS=" & run.Folder)
            run.WaitWindow("^Error exiting$")
            run.Keys("^Error exiting$", "key Return")
            run.WaitWindow(sMainWindow)
        End Using
    End Sub

    <Fact>
    Public Sub DlmStartingOffTheVulnerabilityCycleWarns()
        Using run As New ProgramRun()
            ' A range that starts at board 5 instead of 1 brings up the warning; the ")" at the
            ' end of its title is escaped in the pattern.
            run.Start(run.MakeBos("Club", "1", "From board=5" & vbCrLf & "To board=28" & vbCrLf, sWeb))
            run.WaitWindow("^Serious problem\)$")
        End Using
    End Sub

    <Fact>
    Public Sub DlmRangeGivenBackwardsIsSwapped()
        Using run As New ProgramRun()
            ' The last line has no CrLf.
            run.Start(run.MakeBos("Club", "1", "From board=40" & vbCrLf & "To board=17", sWeb))
            run.WaitWindow(sMainWindow)
            Assert.False(run.HasWindow("^Serious problem\)$"))
            Assert.True(run.HasWindow("^Last board # 40$"))
        End Using
    End Sub

    <Fact>
    Public Sub WebDataWithoutTopscoreTagOrLastLineEndGivesTheSheet()
        ' Neither [TOP] nor [IMP] gives the topscore 000; a [TOP] line that ends the file without
        ' CrLf is read to the end.
        For Each webData In New Dictionary(Of String, String) From {{"Scores only" & vbCrLf, "000"}, {"[TOP] 22", "22"}}
            Using run As New ProgramRun()
                run.Start(run.MakeBos("Club", "1", sDlm, webData.Key))
                run.WaitWindow(sMainWindow)
                run.PressStart()
                Assert.Contains("used with a topscore of " & webData.Value & ".) show",
                                File.ReadAllText(Path.Combine(run.Folder, "Club", "dump", "Club#1_ScoreSheet.ps")))
            End Using
        Next
    End Sub

    <Fact>
    Public Sub SplitBosCommandParametersModesAndPaths()
        Dim sCmd = "Option=Standard Event=Örebro Hall Session=afternoon BOS=C:\FrontPrint\Data\handPrints"
        Assert.True(VB32DE_POS.splitBOScommandParameters(sCmd))
        ' The eight Params are mode, event, session, BOS, BOS\event\data\, event#session,
        ' BOS\event\dump\ and the folder above BOS.
        Assert.Equal({"Standard", "Örebro Hall", "afternoon", "C:\FrontPrint\Data\handPrints",
                      "C:\FrontPrint\Data\handPrints\Örebro Hall\data\", "Örebro Hall#afternoon",
                      "C:\FrontPrint\Data\handPrints\Örebro Hall\dump\", "C:\FrontPrint\Data"}, Params)
        ' Option=Standard sets none of the three mode flags.
        Assert.False(VB32DE_POS.bHandPrintDefault Or VB32DE_POS.bHandPrintUser Or VB32DE_POS.bFrontKGBhandPrint)

        ' A trailing backslash is not doubled in the folders and is all that is cut from BOS.
        sCmd = "Option=Default Event=ev Session=1 BOS=C:\T\"
        Assert.True(VB32DE_POS.splitBOScommandParameters(sCmd))
        Assert.Equal("C:\T\ev\data\", Params(4))
        ' Params(7) is still the parent folder once the backslash is cut, so "C:\T\" gives "C:\T".
        Assert.Equal("C:\T", Params(7))
        Assert.True(VB32DE_POS.bHandPrintDefault)

        sCmd = "Option=FrontKGBhandPrint Event=ev Session=1 BOS=C:\T"
        Assert.True(VB32DE_POS.splitBOScommandParameters(sCmd))
        Assert.True(VB32DE_POS.bFrontKGBhandPrint)
        Assert.False(VB32DE_POS.bHandPrintDefault)

        ' Without Option= the mode is User.
        sCmd = "Event=ev Session=1 BOS=C:\T"
        Assert.True(VB32DE_POS.splitBOScommandParameters(sCmd))
        Assert.Equal("User", Params(0))
        Assert.True(VB32DE_POS.bHandPrintUser)
        Assert.False(VB32DE_POS.bFrontKGBhandPrint)
    End Sub

    <Fact>
    Public Sub SplitCommandParametersTakesFourParameters()
        ' The function first advises, once a run, to use the BOS version instead.
        Assert.True(ProgramRun.Answering("^VELTAZO", Function() SplitCommandParameters("a=1 b=2 c=3 d=4", " ")))
        ' Params(0) stays Nothing, the values of the four pairs fill 1 to 4 in order, and 5 to 7
        ' are empty strings.
        Assert.Equal({Nothing, "1", "2", "3", "4", "", "", ""}, Params)
    End Sub

    <Fact>
    Public Sub MyGetDataToEndFindsTheValueUpToItsEnd()
        Dim sDlmText = "Title=Club" & vbCrLf & "From board=17" & vbCrLf & "To board=32" & vbCrLf
        ' With False the key is matched without regard to case and the value comes back in lower
        ' case, as the "club" result shows.
        Assert.Equal("17", myGetDataToEnd(sDlmText, "FROM BOARD=", vbCrLf, False))
        Assert.Equal("club", myGetDataToEnd(sDlmText, "Title=", vbCrLf, False))
        Assert.Equal("Club", myGetDataToEnd(sDlmText, "Title=", vbCrLf, True))
        ' With True the case must match, so "title=" is not found and the result is empty.
        Assert.Equal("", myGetDataToEnd(sDlmText, "title=", vbCrLf, True))
        ' A value with no end marker after it is not returned, so the result is empty.
        Assert.Equal("", myGetDataToEnd("To board=32", "To board=", vbCrLf, False))
    End Sub
End Class
