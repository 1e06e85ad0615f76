''' <summary>
''' The start without a command line, which asks for the WEBdata file, and Print.
''' </summary>
Public Class NoCommandLineTests
    ''' <summary>
    ''' Anchored at both ends, so only the dialog with exactly this title matches.
    ''' </summary>
    Private Const sDialog As String = "^Find 'anyevent_WEBdata.txt' manually$"

    ''' <summary>
    ''' Starts without a command line, chooses a WEBdata file of that name with a topscore of 18 in
    ''' the dialog, and waits for the window.
    ''' </summary>
    Private Shared Sub StartWithChosenFile(run As ProgramRun, sName As String)
        Dim sWeb = Path.Combine(run.Folder, sName)
        ' The [TOP] line sets the topscore that the sheet later shows.
        File.WriteAllText(sWeb, "[TOP] 18" & vbCrLf)
        ' An empty argument string means no command line, which makes the program open the dialog.
        run.Start("")
        run.WaitWindow(sDialog)
        ' The full path is typed into the dialog with 20 ms between keystrokes.
        run.Keys(sDialog, "type --delay 20 " & sWeb)
        run.Keys(sDialog, "key Return")
        run.WaitWindow("^Exempelgatan")
    End Sub

    <Fact>
    Public Sub ChosenWebDataFileGivesTheSheetBesideIt()
        Using run As New ProgramRun()
            StartWithChosenFile(run, "club_WEBdata.txt")
            ' The window title is the PDF's full path: the chosen file's folder, its stem "club"
            ' and then "_ScoreSheet.pdf".
            Assert.True(run.HasWindow("^" & Path.Combine(run.Folder, "club_ScoreSheet.pdf") & "$"))
            run.PressStart()
            Assert.Contains("(Topscore is 18.) show", File.ReadAllText(Path.Combine(run.Folder, "club_ScoreSheet.ps")))
            Assert.StartsWith("%PDF", File.ReadAllText(Path.Combine(run.Folder, "club_ScoreSheet.pdf")))
        End Using
    End Sub

    <Fact>
    Public Sub ChosenFileWithoutUnderscoreGivesTheSheetBesideIt()
        Using run As New ProgramRun()
            ' A name with no underscore still gives the stem "club", losing only its extension.
            StartWithChosenFile(run, "club.txt")
            Assert.True(run.HasWindow("^" & Path.Combine(run.Folder, "club_ScoreSheet.pdf") & "$"))
        End Using
    End Sub

    <Fact>
    Public Sub CancelWritesTemporaryFilesWithoutTopScore()
        Using run As New ProgramRun()
            run.Start("")
            run.WaitWindow(sDialog)
            ' Escape cancels the dialog, so no WEBdata file is read.
            run.Keys(sDialog, "key Escape")
            run.WaitWindow("^Exempelgatan")
            ' Without a topscore no TopScore window is shown.
            Assert.False(run.HasWindow("^TopScore$"))
            run.PressStart()
            ' With no chosen file the stem is TemporaryFile.
            Assert.True(File.Exists(Path.Combine(run.Folder, "TemporaryFile_ScoreSheet.ps")))
            Assert.StartsWith("%PDF", File.ReadAllText(Path.Combine(run.Folder, "TemporaryFile_ScoreSheet.pdf")))
        End Using
    End Sub

    <Fact>
    Public Sub AfterPrintStartWritesTheSheetAnew()
        Using run As New ProgramRun()
            run.Start(run.MakeBos("Club", "1", Nothing, "[TOP] 22" & vbCrLf))
            run.WaitWindow("^Exempelgatan")
            run.PressStart()
            run.Click("Print")
            run.WaitWindow("^Start$")
            Assert.False(run.HasWindow("^Print$"))
            ' A PDF that cannot be removed, as one open in a viewer, stops Start with a message.
            Dim sPdf = Path.Combine(run.Folder, "Club", "dump", "Club#1_ScoreSheet.pdf")
            Process.Start("chattr", "+i " & sPdf).WaitForExit()
            Try
                run.Click("Start")
                run.WaitWindow("^Close the old outprint$")
                run.Keys("^Close the old outprint$", "key Return")
            Finally
                ' The attribute is cleared in Finally so that Dispose can delete the folder even
                ' when an assertion fails.
                Process.Start("chattr", "-i " & sPdf).WaitForExit()
            End Try
            Dim sPs = Path.Combine(run.Folder, "Club", "dump", "Club#1_ScoreSheet.ps")
            ' Deleting the PS file first shows that the next Start really writes it anew rather
            ' than leaving an old copy.
            File.Delete(sPs)
            run.PressStart()
            Assert.True(File.Exists(sPs))
        End Using
    End Sub
End Class
