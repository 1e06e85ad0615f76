''' <summary>
''' The program started with a BOS command line on boards 1 to 24 and a topscore of 22, with
''' Start pressed once.
''' </summary>
Public Class StartedSheet
    Implements IDisposable

    Public ReadOnly Run As New ProgramRun()
    Public ReadOnly PostScript As String
    Public ReadOnly Pdf As String

    Public Sub New()
        ' The range of boards 1 to 24 gives the sheet six groups of four boards and 48 dealer and
        ' vulnerability phrases, which the tests below count exactly.
        Run.Start(Run.MakeBos("Club", "1", "From board=1" & vbCrLf & "To board=24" & vbCrLf, "[TOP] 22" & vbCrLf))
        Run.WaitWindow("^Exempelgatan")
        Run.PressStart()
        ' The files sit in the dump folder under the event name and are named event#session, so
        ' event "Club" with session "1" gives "Club#1_ScoreSheet".
        Dim sDump = Path.Combine(Run.Folder, "Club", "dump")
        PostScript = File.ReadAllText(Path.Combine(sDump, "Club#1_ScoreSheet.ps"))
        ' The PDF is read as text only so that a test can check that it begins with the "%PDF"
        ' header.
        Pdf = File.ReadAllText(Path.Combine(sDump, "Club#1_ScoreSheet.pdf"))
    End Sub

    ''' <summary>
    ''' The texts the sheet centres with its phrase idiom, in the order written, from the line
    ''' that starts with sFrom up to the one that starts with sTo.
    ''' </summary>
    Public Shared Function Phrases(sPs As String, sFrom As String, sTo As String) As List(Of String)
        ' Both markers must be in sPs, with sTo after sFrom; a missing sFrom gives -1 here and the
        ' Substring call throws.
        Dim iFrom = sPs.IndexOf(sFrom)
        Dim sPart = sPs.Substring(iFrom, sPs.IndexOf(sTo, iFrom) - iFrom)
        ' The lazy group stops at the first ")} def", so "/phrase {(NS)} def" yields just "NS".
        Return Regex.Matches(sPart, "/phrase \{\((.*?)\)\} def").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Run.Dispose()
    End Sub
End Class

Public Class StartSheetTests
    Implements IClassFixture(Of StartedSheet)

    ''' <summary>
    ''' xUnit builds one StartedSheet for the whole class and passes it to each test, so every test
    ''' reads the same run and its files.
    ''' </summary>
    Private ReadOnly sheet As StartedSheet

    Public Sub New(fixture As StartedSheet)
        sheet = fixture
    End Sub

    <Fact>
    Public Sub StartWritesTheSheetAndItsPdf()
        Assert.Contains("(VELTAZO's converted deal file Club is used with a topscore of 22.) show", sheet.PostScript)
        ' Board 24 is written and board 25 is not, so the sheet stops at the To board.
        Assert.Contains("/phrase {(24)} def", sheet.PostScript)
        Assert.DoesNotContain("/phrase {(25)} def", sheet.PostScript)
        Assert.StartsWith("%PDF", sheet.Pdf)
        Assert.True(sheet.Run.HasWindow("^Print$"))
        Assert.False(sheet.Run.HasWindow("^Start$"))
    End Sub

    <Fact>
    Public Sub DealerAndVulnerabilityFollowTheSixteenBoardCycle()
        Dim rows = StartedSheet.Phrases(sheet.PostScript, "%initializing of dealer", "%boxes should come next")
        ' The list holds a dealer and a vulnerability for each of the 24 boards. The dealer steps
        ' N, E, S, W every board, and the last 16 entries, boards 17 to 24, repeat the first 16,
        ' boards 1 to 8.
        Dim expected = {"N", "None", "E", "NS", "S", "EW", "W", "All",
                        "N", "NS", "E", "EW", "S", "All", "W", "None",
                        "N", "EW", "E", "All", "S", "None", "W", "NS",
                        "N", "All", "E", "None", "S", "NS", "W", "EW",
                        "N", "None", "E", "NS", "S", "EW", "W", "All",
                        "N", "NS", "E", "EW", "S", "All", "W", "None"}
        Assert.Equal(expected, rows)
    End Sub

    <Fact>
    Public Sub GroupLabelsCountFromTheFirstBoard()
        Dim labels = StartedSheet.Phrases(sheet.PostScript, "%boxes should come next", "/Helvetica-Bold findfont 10")
        ' The labels start at board 1 and step by four, ending at 24.
        Assert.Equal({"1-4", "5-8", "9-12", "13-16", "17-20", "21-24"}, labels)
    End Sub
End Class
