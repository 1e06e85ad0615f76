' Every test that drives the window shares the one display, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
''' <summary>
''' The built program started as a process in a folder of its own, driven from outside with
''' xdotool and read with xwininfo, as a user at the display would.
''' </summary>
Public Class ProgramRun
    Implements IDisposable

    Public ReadOnly Folder As String
    Private program As Process

    ''' <summary>
    ''' Makes the folder; the program starts only with Start.
    ''' </summary>
    Public Sub New()
        Folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Sub

    ''' <summary>
    ''' Writes the event's .dlm (when given) and WEBdata files under BOS = Folder and returns the
    ''' command line for it.
    ''' </summary>
    Public Function MakeBos(sEvent As String, sSession As String, sDlm As String, sWeb As String) As String
        Dim sStem = sEvent & "#" & sSession
        Directory.CreateDirectory(Path.Combine(Folder, sEvent, "data"))
        Directory.CreateDirectory(Path.Combine(Folder, sEvent, "dump"))
        If sDlm IsNot Nothing Then File.WriteAllText(Path.Combine(Folder, sEvent, "data", sStem & ".dlm"), sDlm)
        File.WriteAllText(Path.Combine(Folder, sEvent, "dump", sStem & "_WEBdata.txt"), sWeb)
        Return "Option=Standard Event=" & sEvent & " Session=" & sSession & " BOS=" & Folder
    End Function

    Public Sub Start(sArgs As String)
        Dim info As New ProcessStartInfo("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PreScoredForm.exe") & " " & sArgs)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        info.EnvironmentVariables("TMPDIR") = Folder
        program = Process.Start(info)
    End Sub

    ''' <summary>
    ''' Waits for a shown window whose name fits the pattern.
    ''' </summary>
    Public Sub WaitWindow(sPattern As String, Optional iSeconds As Integer = 40)
        Dim until = DateTime.Now.AddSeconds(iSeconds)
        Do
            If HasWindow(sPattern) Then Return
            If program.HasExited Then Assert.Fail("the program ended while waiting for " & sPattern & ": " & program.StandardOutput.ReadToEnd() & program.StandardError.ReadToEnd())
            Assert.True(DateTime.Now < until, "no window " & sPattern)
            Thread.Sleep(200)
        Loop
    End Sub

    Public Function HasWindow(sPattern As String) As Boolean
        Return ShownWindow(sPattern) <> ""
    End Function

    ''' <summary>
    ''' The id of the first shown window whose name fits the pattern, or "".
    ''' </summary>
    Private Shared Function ShownWindow(sPattern As String) As String
        Return Tool("xdotool", "search --onlyvisible --name """ & sPattern & """").Split(CChar(vbLf))(0).Trim()
    End Function

    ''' <summary>
    ''' Clicks the control found by its own name inside the named controls around it, such as
    ''' Click("Change Partners", "No").
    ''' </summary>
    Public Sub Click(ParamArray sPath() As String)
        Dim line = New Regex("^( *)0x[0-9a-f]+ ""(.*)"": \(.*\) +(\d+)x(\d+)\+-?\d+\+-?\d+ +\+(-?\d+)\+(-?\d+)")
        Dim iDepth = -1, iStep = 0
        For Each sLine In Tool("xwininfo", "-root -tree").Split(CChar(vbLf))
            Dim m = line.Match(sLine)
            If Not m.Success Then Continue For
            Dim iIndent = m.Groups(1).Length
            If iStep > 0 AndAlso iIndent <= iDepth Then Exit For
            If m.Groups(2).Value = sPath(iStep) Then
                If iStep = sPath.Length - 1 Then
                    Tool("xdotool", "mousemove " & (CInt(m.Groups(5).Value) + CInt(m.Groups(3).Value) \ 2) & " " &
                         (CInt(m.Groups(6).Value) + CInt(m.Groups(4).Value) \ 2) & " click 1")
                    Thread.Sleep(300)
                    Return
                End If
                iDepth = iIndent
                iStep += 1
            End If
        Next
        Assert.Fail("no control " & String.Join("/", sPath))
    End Sub

    ''' <summary>
    ''' Sends keys to the window with the given name, as xdotool key or type takes them.
    ''' </summary>
    Public Sub Keys(sWindow As String, sCommand As String)
        Tool("xdotool", "windowfocus --sync " & ShownWindow(sWindow))
        Tool("xdotool", sCommand)
        Thread.Sleep(300)
    End Sub

    ''' <summary>
    ''' Presses Start and waits until the window says the outprint is ready.
    ''' </summary>
    Public Sub PressStart()
        Click("Start")
        WaitWindow("^Outprint ready$", 60)
    End Sub

    ''' <summary>
    ''' Does the work while a thread of its own answers with Return each shown window whose name
    ''' fits the pattern: the message boxes of the program's functions that a test calls itself.
    ''' </summary>
    Public Shared Function Answering(Of T)(sPattern As String, work As Func(Of T)) As T
        Dim bDone = False
        Dim answerer As New Thread(Sub()
                                        Do Until bDone
                                            Dim sId = ShownWindow(sPattern)
                                            If sId <> "" Then Tool("xdotool", "windowfocus --sync " & sId & " key Return")
                                            Thread.Sleep(200)
                                        Loop
                                    End Sub)
        answerer.Start()
        Try
            Return work()
        Finally
            bDone = True
            answerer.Join()
        End Try
    End Function

    Private Shared Function Tool(sName As String, sArgs As String) As String
        Dim info As New ProcessStartInfo(sName, sArgs)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Using p = Process.Start(info)
            Dim sOut = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return sOut
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If program IsNot Nothing AndAlso Not program.HasExited Then program.Kill()
        program?.WaitForExit()
        Directory.Delete(Folder, True)
    End Sub
End Class
