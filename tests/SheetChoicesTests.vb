''' <summary>
''' The window's choices change the sheet that Start writes, and the sheet's own conversions.
''' </summary>
Public Class SheetChoicesTests
    ''' <summary>
    ''' Runs the program on a fresh BOS with topscore 22, makes the choices, presses Start and
    ''' returns the sheet that was written.
    ''' </summary>
    Private Shared Function StartWith(sDeals As String, Optional bOtherChoices As Boolean = False) As String
        Using run As New ProgramRun()
            run.Start(run.MakeBos("Club", "1", Nothing, "[TOP] 22" & vbCrLf))
            run.WaitWindow("^Exempelgatan")
            ' Controls are found by name, so the button clicked is the one named for the count
            ' inside Deal amount.
            run.Click("Deal amount", sDeals)
            If bOtherChoices Then
                run.Click("Change Partners", "No")
                run.Click("Show arrow?", "No")
                run.Click("Select Day", "Friday")
                run.Click("Exempelgatan")
                run.Keys("^Exempelgatan", "key Down")
                run.Click("VELTAZO")
                ' After End, seven BackSpaces erase the field's last characters before Karlsson is
                ' typed.
                run.Keys("^Pre-scored", "key End BackSpace BackSpace BackSpace BackSpace BackSpace BackSpace BackSpace type Karlsson")
            End If
            run.PressStart()
            Return File.ReadAllText(Path.Combine(run.Folder, "Club", "dump", "Club#1_ScoreSheet.ps"))
        End Using
    End Function

    <Fact>
    Public Sub ChoicesOf28DealsAndOthersReachTheSheet()
        Dim sPs = StartWith("28", True)
        Assert.Contains("/phrase {(28)} def", sPs)
        Assert.DoesNotContain("/phrase {(29)} def", sPs)
        Assert.Contains("(A+C and B+D play one round more together than for 24 or 36 deals.) show", sPs)
        ' Only the first three letters of the typed name reach the sheet.
        Assert.Contains("/phrase {(Kar)} def", sPs)
        ' With partners not changing, the filled rectangles and the partner name Olle are left
        ' out.
        Assert.DoesNotContain("%filled rectangles change partners", sPs)
        Assert.DoesNotContain("(Olle) show", sPs)
        ' "No" for the arrow leaves nothing between the compass-arrow markers.
        Assert.Empty(StartedSheet.Phrases(sPs, "%before compass arrow", "%after compass arrow"))
        Dim header = Regex.Match(sPs, "\(Pre-scored bridge with VELTAZO (\d{4}-\d\d-\d\d)\) show")
        Assert.True(header.Success)
        Assert.Equal(DayOfWeek.Friday, Date.Parse(header.Groups(1).Value).DayOfWeek)
    End Sub

    <Fact>
    Public Sub ThirtyTwoDealsHaveTheirOwnFootnote()
        Dim sPs = StartWith("32")
        Assert.Contains("/phrase {(32)} def", sPs)
        Assert.Contains("(A+B and C+D play one round less together than for 24 or 36 deals.) show", sPs)
        Assert.Contains("%filled rectangles change partners", sPs)
        Assert.Contains("(Olle) show", sPs)
        ' With the defaults, the arrow markers hold N and then S.
        Assert.Equal({"N", "S"}, StartedSheet.Phrases(sPs, "%before compass arrow", "%after compass arrow"))
    End Sub

    <Fact>
    Public Sub CvAsciiToPsNotationEscapesLettersAndBackslash()
        ' Letters become three-digit octal escapes, and the backslash becomes \134 so that it is
        ' not read as an escape.
        Assert.Equal("G\230ran \213\213 \211 \134 \205", cvAsciiToPsNotation("Göran åå ä \ Ö"))
        Assert.Equal("plain", cvAsciiToPsNotation("plain"))
    End Sub

    <Fact>
    Public Sub CmTostringGivesPointsFromTheTopOfThePage()
        veltazo_Postscript.bPortrait = True
        ' True gives a plain length, 1 cm being 28.3 points; False counts down from the page top,
        ' so bPortrait changes the result.
        Assert.Equal("28.3", cmTostring(1.0, True))
        Assert.Equal("786.1", cmTostring(2.0, False))
        veltazo_Postscript.bPortrait = False
        Assert.Equal("539.2", cmTostring(2.0, False))
    End Sub

    <Fact>
    Public Sub PathGoesOnFromTheEndOfACircleArc()
        veltazo_Postscript.bPortrait = True
        ' myLine starts from where the last arc ended, so the two calls must run in this order.
        myCircleArc(New circleModel With {.Xc = 1, .Yc = 1, .r = 2, .toAn = 90})
        ' The arc of radius 2 ends at (1, 3), so a step of 1 to the right ends at (2, 3).
        Assert.EndsWith(cmTostring(2.0, True) & " " & cmTostring(3.0, True) & " lineto ", myLine(New LineModel With {.x2r = 1}))
    End Sub
End Class
