' Builds a one-page PostScript score sheet for a chosen number of bridge boards and converts it to
' a PDF that the user can then open. At load, fLoadForm works out input and output paths from the
' command line or a file dialog, reads the top score and an optional board range, and fills the
' combo boxes. The option and text handlers keep the date, header, deal count and row height in
' shared VB32DE_POS fields. Start writes header, page body, showpage and footer through one file
' handle and then converts the file; Print opens the PDF and brings Start back.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Most state lives in VB32DE_POS fields and in the shared myHdl and myOK, which every page writer
''' uses; myOK only collects helper return values and is never read here.
''' </summary>
Public Class postscript_32_deals
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' fLoadForm has a single Return True and no error handler, so bok is True after any load that
    ''' does not throw.
    ''' </summary>
    Private Sub postscript_32_deals_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        VB32DE_POS.bok = fLoadForm()

        ' Set only after fLoadForm returns, so fSetSizes, which tests this flag, leaves
        ' lblStopDeal alone for every call made before then.
        VB32DE_POS.bLoadedOKlocal = True

    End Sub
    ''' <summary>
    ''' Puts the form into its 24-deal default: watermark off, Print hidden and the header list
    ''' shown, then the score-keeper, the deal-count flags and the row heights.
    ''' </summary>
    Private Sub Form_Initialize()
        ' -- obs: Samma som uppstart utom DIM
        On Error GoTo 0
        VB32DE_POS.HideRaster = True

        ' Print only appears once fStart has produced a PDF.
        cmdPrint.Visible = False

        ' When this changes the value it raises optAutoTextYes_CheckedChanged, which shows
        ' cboHeader and rebuilds txtHeader through fSetHeader.
        optAutoTextYes.Checked = True

        VB32DE_POS.ScoreKeeper = "VELTAZO"

        ' As with any change of txtScoreKeeper.Text, this passes through
        ' txtScoreKeeper_TextChanged, which keeps at most three characters in ScoreKeeper.
        txtScoreKeeper.Text = VB32DE_POS.ScoreKeeper

        myOK = myChkDelimiter(0)

        VB32DE_POS.Deals_24Form = True

        VB32DE_POS.Deals_28Form = False
        VB32DE_POS.Deals_32Form = False
        VB32DE_POS.Deals_36Form = False

        lblTopScore.Visible = True
        txtTopScore.Visible = True


        ' myAmount must match the single Deals_ flag set above, because fGeneratePSData takes its
        ' row count from myAmount but its closing shading block from the flags.
        VB32DE_POS.myAmount = 24

        ' Derives Ys and Ysg, by which every row position in fGeneratePSData is scaled.
        VB32DE_POS.bok = fSetSizes(VB32DE_POS.myAmount)

    End Sub
    ''' <summary>
    ''' Runs one complete outprint and returns whether both the page body and the PDF conversion
    ''' succeeded. The PostScript file is written in a fixed order through myHdl: myHeader, the page
    ''' from fGeneratePSData, showpage from MyReInit, then myFooter; it is closed before ConvertFile
    ''' reads it.
    ''' </summary>
    Private Function fStart() As Boolean

        bPortrait = True

        ' Rebuilds the header from sHeaderTextWithOutDate and lblDate, replacing anything typed
        ' into txtHeader; fGeneratePSData later prints txtHeader.Text.
        txtHeader.Text = fSetHeader()

        ' fStart sets CalcNow to -1 for its run and back to 0 after conversion; a nonzero value
        ' skips the whole run, and fStart keeps its default result False.
        If VB32DE_POS.CalcNow <> 0 Then

        Else

            ' Removing both outputs first means a failed conversion leaves no PDF from an earlier
            ' run. A PDF still open in a viewer cannot be removed; Start then changes nothing and
            ' can be pressed again once the viewer is closed.
            Try
                If System.IO.File.Exists(VB32DE_POS.sFilePS) Then Kill(VB32DE_POS.sFilePS)
                If System.IO.File.Exists(VB32DE_POS.sFilePDF) Then Kill(VB32DE_POS.sFilePDF)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Close the old outprint")
                Return False
            End Try

            VB32DE_POS.My_first_time = True

            VB32DE_POS.Startad = True
            VB32DE_POS.Printa_ut = True

            VB32DE_POS.CalcNow = -1
            lblWritingNow.Visible = True
            lblWritingNow.Enabled = False
            lblWritingNow.Enabled = True
            lblWritingNow.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
            lblWritingNow.Text = "Now we are printing"
            ' fGeneratePSData writes this into the %%Page comment, so the single page is numbered
            ' 1 1.
            mypageN = 1

            ' myHdl is shared: MyReInit writes through it without taking it as an argument, so it
            ' must stay open until MyReInit and myFooter have run.
            myHdl = FreeFile()


            ' Output mode creates sFilePS or overwrites it.
            FileOpen(myHdl, VB32DE_POS.sFilePS, OpenMode.Output)
            myOK = myHeader(myHdl, False, "")

            ' On any runtime error inside it fGeneratePSData returns False with a partial page in
            ' the file; the steps below still run, so the file is always closed.
            VB32DE_POS.bok = fGeneratePSData(1)
            myOK = MyReInit()

            myOK = myFooter(myHdl, False)

            FileClose(myHdl)

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' A page body that failed part-way is not converted, so no PDF is offered to Print.
            VB32DE_POS.bok = VB32DE_POS.bok AndAlso veltazo_gsapi_vbnet.ConvertFile(VB32DE_POS.sFilePS, VB32DE_POS.sFilePDF, False)
            ' Reset only after conversion, so the guard at the top covers the whole run.
            VB32DE_POS.CalcNow = 0
            Me.Cursor = System.Windows.Forms.Cursors.Default

            lblWritingNow.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
            lblWritingNow.Text = IIf(VB32DE_POS.bok, "Outprint ready", "Outprint failed")
            lblWritingNow.Visible = True
            lblWritingNow.Enabled = True

            ' Start stays hidden until Print is pressed; cmdPrint_Click shows it again. After a
            ' failed outprint Print stays hidden and Start stays.
            cmdPrint.Visible = VB32DE_POS.bok
            cmdStart.Visible = Not VB32DE_POS.bok

            fStart = VB32DE_POS.bok

        End If

    End Function
    ''' <summary>
    ''' Prepares the form once at load. It first fixes the date, then chooses paths: a command line
    ''' longer than five characters goes through splitBOScommandParameters, and a nonempty Params(3)
    ''' selects the folder layout built below; otherwise a file dialog asks for the web data file,
    ''' and cancelling sends output to the temp folder. It then reads the top score, fills
    ''' cboStartDeal, cboHeader and plNames, and sets the option buttons whose handlers finish the
    ''' date and header.
    ''' </summary>
    Private Function fLoadForm() As Boolean

        Dim nextstop As Integer
        Dim WEB_score As String
        Dim k As Integer

        Dim resulT As String

        Dim myLen As Int32
        Dim sCommand As String
        Dim sFileDLM As String

        On Error GoTo 0

        ' With True, fGetDateInfo ignores sldWeekOff; it fills lblDate, which the header code
        ' below reads.
        myOK = fGetDateInfo(True)

        lblDate.Visible = True
        lblSlide.Visible = True

        VB32DE_POS.Loaded = True
        VB32DE_POS.unLoaded = False


        VB32DE_POS.DateSelected = False
        ' UP lifts each row label's baseline 0.15 above the lower line of its row; OffFactor is
        ' set again to 0.45 inside fGeneratePSData before it positions board numbers.
        VB32DE_POS.UP = 0.15

        VB32DE_POS.OffFactor = 0.3
        txtHeader.Text = VB32DE_POS.sHeaderTextWithOutDate & "zzzz-zz-zz"

        ' bIsBos and iFirstDLM start from the plain case, so the dialog path keeps board 1 as the
        ' first board.
        VB32DE_POS.bIsBos = False
        VB32DE_POS.iFirstDLM = 1
        If Len(Command()) > 5 Then
            sCommand = Command()
            VB32DE_POS.bok = VB32DE_POS.splitBOScommandParameters(sCommand)
            If Params(3) <> "" Then

                VB32DE_POS.bIsBos = True

                VB32DE_POS.sFileBody = Params(1)

                ' With Params(1) = ev, Params(2) = 3 and Params(3) = C:\t this builds
                ' C:\t\ev\data\ev#3.dlm; the three outputs below go to C:\t\ev\dump under the same
                ' ev#3 stem.
                sCommand = Params(3) & "\" & Params(1) & "\data\" &
                            Params(1) & "#" & Params(2) & ".dlm"
                sFileDLM = myDelDouble(sCommand)

                sCommand = Params(3) & "\" & Params(1) & "\dump\" &
                            Params(1) & "#" & Params(2) & "_WEBdata.txt"
                VB32DE_POS.sFileWEB = myDelDouble(sCommand)

                sCommand = Params(3) & "\" & Params(1) & "\dump\" &
                            Params(1) & "#" & Params(2) & "_ScoreSheet.pdf"
                VB32DE_POS.sFilePDF = myDelDouble(sCommand)

                sCommand = Params(3) & "\" & Params(1) & "\dump\" &
                            Params(1) & "#" & Params(2) & "_ScoreSheet.ps"
                VB32DE_POS.sFilePS = myDelDouble(sCommand)


                If System.IO.File.Exists(sFileDLM) Then

                    ' Reads the whole file into a string sized to its length with Space, in the
                    ' same way as the web data file below.
                    myLen = FileLen(sFileDLM)
                    resulT = Space(myLen)
                    myHdl = FreeFile()
                    FileOpen(myHdl, sFileDLM, OpenMode.Binary)
                    FileGet(myHdl, resulT, -1, False)
                    FileClose(myHdl)
                    ' Ends a last line without CrLf, so that myGetDataToEnd finds its end too.
                    resulT = resulT & vbCrLf
                    ' The first and last boards come from myGetDataToEnd, once with sFR and once
                    ' with sTo.
                    VB32DE_POS.iFirstDLM = myGetDataToEnd(resulT, VB32DE_POS.sFR, vbCrLf, False)

                    VB32DE_POS.iLastDLM = myGetDataToEnd(resulT, VB32DE_POS.sTo, vbCrLf, False)
                    ' Normalises the order, so 32 and 17 become first 17 and last 32, and
                    ' iFirstDLM is never above iLastDLM.
                    If VB32DE_POS.iFirstDLM > VB32DE_POS.iLastDLM Then
                        myLen = VB32DE_POS.iFirstDLM
                        VB32DE_POS.iFirstDLM = VB32DE_POS.iLastDLM
                        VB32DE_POS.iLastDLM = myLen
                    End If
                    VB32DE_POS.bHaveDLM = True


                Else
                    ' Without the range file, boards run from 1 to 99 and cboStartDeal later
                    ' offers start boards 1 to 65 instead of just 1.
                    VB32DE_POS.bHaveDLM = False

                    VB32DE_POS.iFirstDLM = 1
                    VB32DE_POS.iLastDLM = 99

                End If
            End If


        Else
            ' The chosen file's folder and stem also decide where the PDF and PS files go.
            MyDlgOpen.Title = "Find 'anyevent_WEBdata.txt' manually"
            MyDlgOpen.DefaultExt = "txt"
            MyDlgOpen.FileName = "You_should_select_anyevent_WEBdata.txt"


            VB32DE_POS.sFileWEB = ""

            If MyDlgOpen.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                VB32DE_POS.sFileWEB = MyDlgOpen.FileName

                ' An empty name after OK disables the top score in the same way as a missing file
                ' does below.
                If (VB32DE_POS.sFileWEB = "") Then
                    MsgBox("cannot get topscore")
                    txtTopScore.Text = "000"
                    lblTopScore.Visible = False
                    txtTopScore.Visible = False
                    VB32DE_POS.bNoWebData = True

                Else
                    ' Everything before the last "_" becomes the stem. For example,
                    ' C:\x\ev_WEBdata.txt gives C:\x\ev_ScoreSheet.pdf and C:\x\ev_ScoreSheet.ps.
                    ' A name with no underscore keeps all but its extension: C:\x\ev.txt gives
                    ' C:\x\ev_ScoreSheet.pdf.
                    nextstop = InStrRev(VB32DE_POS.sFileWEB, "_")
                    If nextstop = 0 Then nextstop = Len(VB32DE_POS.sFileWEB) - Len(System.IO.Path.GetExtension(VB32DE_POS.sFileWEB)) + 1
                    VB32DE_POS.sFilePDF = VB32DE_POS.sFileWEB.Substring(0, (nextstop - 1)) & "_ScoreSheet.pdf"
                    VB32DE_POS.sFilePS = VB32DE_POS.sFileWEB.Substring(0, (nextstop - 1)) & "_ScoreSheet.ps"
                    VB32DE_POS.sFileBody = VB32DE_POS.sFileWEB.Substring(0, (nextstop - 1))

                    ' sFileBody keeps only the part after the last backslash: for C:\x\ev,
                    ' InStrRev returns the 1-based position 5, which as a 0-based Substring start
                    ' is the character after it, giving ev.
                    nextstop = InStrRev(VB32DE_POS.sFileBody, "\")
                    VB32DE_POS.sFileBody = VB32DE_POS.sFileBody.Substring(nextstop, Len(VB32DE_POS.sFileBody) - nextstop)

                End If

            Else

                ' Cancelling leaves sFileWEB empty, so the top-score block below treats it as a
                ' missing file, and output goes to fixed names in the temp folder.
                Dim tempDir As String = System.IO.Path.GetTempPath

                VB32DE_POS.sFilePDF = myDelDouble(tempDir & "\TemporaryFile_ScoreSheet.pdf")

                VB32DE_POS.sFilePS = myDelDouble(tempDir & "\TemporaryFile_ScoreSheet.ps")

                VB32DE_POS.sFileBody = "No original file"

            End If


        End If
        ' Runs for every path; an empty or missing sFileWEB sets bNoWebData and hides the top
        ' score with 000.
        If System.IO.File.Exists(VB32DE_POS.sFileWEB) Then
            myLen = FileLen(VB32DE_POS.sFileWEB)
            resulT = Space(myLen)
            myHdl = FreeFile()
            FileOpen(myHdl, VB32DE_POS.sFileWEB, OpenMode.Binary)
            FileGet(myHdl, resulT, -1, False)
            FileClose(myHdl)
            ' Ends a last line without CrLf, as for the DLM file above.
            resulT = resulT & vbCrLf
            ' [IMP] is looked for first, so a file holding both tags shows IMP.
            nextstop = InStr(resulT, "[IMP]")
            If nextstop > 0 Then
                txtTopScore.Text = "IMP"
            Else
                ' With neither [IMP] nor [TOP] in the file the topscore is "000", as without the
                ' file, and stays visible so that it can be typed.
                WEB_score = "000"
                nextstop = InStr(resulT, "[TOP]")
                If nextstop > 0 Then
                    k = InStr(nextstop, resulT, vbCrLf)
                    ' "[TOP]" is five characters, so Mid starts just after the tag and stops at
                    ' the next CrLf; for example, "[TOP] 22" & vbCrLf gives "22".
                    WEB_score = Trim(Mid(resulT, nextstop + 5, k - nextstop - 5))
                End If
                txtTopScore.Text = WEB_score
            End If

        Else
            VB32DE_POS.bNoWebData = True

            txtTopScore.Text = "000"
            lblTopScore.Visible = False
            txtTopScore.Visible = False
        End If

        If VB32DE_POS.bHaveDLM Then

            ' iMaxSD is the last combo index: 0 with a range file, where only 1 is offered, and 16
            ' without one, giving 17 entries.
            VB32DE_POS.iMaxSD = 0

            cboStartDeal.Items.Insert(0, "1")
            ' The printed dealer and vulnerability columns always follow boards 1 onward, because
            ' fGeneratePSData numbers rows from 1. Dealer repeats every 4 boards and vulnerability
            ' every 16, so the columns only match real boards when the first board is 16n+1; 1 to
            ' 81 are the values accepted.
            If Not (VB32DE_POS.iFirstDLM = 1 Or VB32DE_POS.iFirstDLM = 17 Or VB32DE_POS.iFirstDLM =
                33 Or
               VB32DE_POS.iFirstDLM = 49 Or VB32DE_POS.iFirstDLM = 65 Or VB32DE_POS.iFirstDLM = 81) Then

                MsgBox("Your deals must start with 1, 17, 33, 49," & vbCrLf &
                   "65 of 81 in order to have correct vulnerability",
                       MsgBoxStyle.Critical,
                          "Serious problem)")
            End If
        Else

            VB32DE_POS.iMaxSD = 16
            ' Offers 1, 5, 9 up to 1 + 16*4 = 65, each the first board of a 4-board group.
            For k = 0 To VB32DE_POS.iMaxSD
                cboStartDeal.Items.Insert(k, CStr(1 + k * 4))
            Next k

        End If

        ' Raises cbostartdeal_SelectedIndexChanged, which rewrites both deal labels from the combo
        ' text; both are then set again from iFirstDLM, the first board of the DLM file.
        cboStartDeal.SelectedIndex = 0


        ' Shows the range from iFirstDLM: with 24 deals and iFirstDLM 17 the labels read 17 and
        ' 40.
        lblStartDeal.Text = "First board # " & VB32DE_POS.iFirstDLM
        lblStopDeal.Text = "Last board # " & VB32DE_POS.myAmount - 1 + VB32DE_POS.iFirstDLM


        lblFileNamePS.Text = VB32DE_POS.sFilePS
        lblFileNamePDF.Text = VB32DE_POS.sFilePDF

        ' Inserting at 6 and then again at 6 and 7 moves the earlier entry 6 to index 8, so the
        ' later inserts at 9 and 10 land at the end of the list.
        cboHeader.Items.Insert(0, "Exempelgatan")
        cboHeader.Items.Insert(1, "Pre-scored bridge with VELTAZO")
        cboHeader.Items.Insert(2, "Pre-scored bridge with Anna & Per")
        cboHeader.Items.Insert(3, "Bridge with Anna & Per")
        cboHeader.Items.Insert(4, "Hemmabridge")
        cboHeader.Items.Insert(5, "Husarbridge")
        cboHeader.Items.Insert(6, "Långholmsbridge")

        cboHeader.Items.Insert(6, "Bridge with Eva & Lars")
        cboHeader.Items.Insert(7, "Bridge with Karin & Per")

        cboHeader.Items.Insert(9, "Bridge with Maria & Olle")
        cboHeader.Items.Insert(10, "Bridge with Lisa & Nils")

        ' Raises cboHeader_SelectedIndexChanged, which sets sHeaderTextWithOutDate from the first
        ' entry and rebuilds txtHeader.
        cboHeader.SelectedIndex = 0 ' Default-värde

        ' Entry 0 is the heading row of the name list printed under btnShowArrowYes and is drawn
        ' without the boxes that entries 1 to 8 get.
        VB32DE_POS.plNames(0) = "            Yes No"
        VB32DE_POS.plNames(1) = "Olle"
        VB32DE_POS.plNames(2) = "Sven"
        VB32DE_POS.plNames(3) = "Göran"
        VB32DE_POS.plNames(4) = "Nils"
        VB32DE_POS.plNames(5) = "Lars"
        VB32DE_POS.plNames(6) = "Erik"
        VB32DE_POS.plNames(7) = "Per W"
        VB32DE_POS.plNames(8) = "______"

        ' All nine entries are converted once here, so fGeneratePSData prints them without
        ' converting again.
        For k = 0 To 8
            resulT = cvAsciiToPsNotation(VB32DE_POS.plNames(k))
            VB32DE_POS.plNames(k) = resulT
        Next k

        VB32DE_POS.Startad = False
        VB32DE_POS.Printa_ut = False
        VB32DE_POS.My_first_time = True

        ' When this changes the value its handler zeroes the week offset and recomputes the date.
        optAutomaticDateYes.Checked = True


        ' Its handler sets myDoW to 1, which fGetDateInfo turns into AnyDay 2, a Monday when
        ' Sunday counts as day 1.
        optPlayDay(0).Checked = True


        Return True
    End Function
    ''' <summary>
    ''' Finds the play date: today, plus sldWeekOff.Value weeks unless bInitialize, moved forward 0
    ''' to 6 days to the next weekday numbered AnyDay. It writes the date to lblDate and the header
    ''' and always returns True.
    ''' </summary>
    Private Function fGetDateInfo(ByVal bInitialize As Boolean) As Boolean


        On Error GoTo 0

        VB32DE_POS.AnyDay = VB32DE_POS.myDoW + 1
        VB32DE_POS.MyYearNow = Year(Now)
        VB32DE_POS.MyMonthNow = Month(Now)
        VB32DE_POS.MyDayNow = Day(Now)

        If bInitialize Then
            ' ToOADate of a midnight date is a whole day count, so CInt loses nothing.
            VB32DE_POS.MyJulian = CInt(DateSerial(VB32DE_POS.MyYearNow, VB32DE_POS.MyMonthNow, VB32DE_POS.MyDayNow).ToOADate)
        Else
            VB32DE_POS.MyJulian = CInt(DateSerial(VB32DE_POS.MyYearNow, VB32DE_POS.MyMonthNow, VB32DE_POS.MyDayNow).ToOADate + (sldWeekOff.Value * 7))

        End If


        VB32DE_POS.MyWeekDay = Weekday(Date.FromOADate(VB32DE_POS.MyJulian), FirstDayOfWeek.Sunday)
        ' For a Wednesday (Weekday 4) and AnyDay 2, (7 + 2 - 4) Mod 7 = 5 days later is the
        ' following Monday; on a Monday itself the step is 0. Adding 7 keeps the sum nonnegative
        ' for any AnyDay from 1.
        VB32DE_POS.MyJulian = VB32DE_POS.MyJulian + ((7 + VB32DE_POS.AnyDay - VB32DE_POS.MyWeekDay) Mod 7)
        VB32DE_POS.MyYearOffSet = Year(Date.FromOADate(VB32DE_POS.MyJulian))
        VB32DE_POS.MyMonthOffSet = Month(Date.FromOADate(VB32DE_POS.MyJulian))
        VB32DE_POS.MyDayOffSet = Day(Date.FromOADate(VB32DE_POS.MyJulian))

        ' Format "00" pads month 3 and day 5 to 03 and 05, giving a year-month-day text.
        lblDate.Text = VB6.Format(VB32DE_POS.MyYearOffSet, "####") & "-" & VB6.Format(VB32DE_POS.MyMonthOffSet, "00") & "-" & VB6.Format(
                   VB32DE_POS.MyDayOffSet, "00")


        txtHeader.Text = VB32DE_POS.sHeaderTextWithOutDate & " " & lblDate.Text
        Return True
    End Function
    ''' <summary>
    ''' Writes the body of one page to myHdl: watermark, grid, shading, headings, board rows with
    ''' dealer and vulnerability, 4-board group boxes with the seating letters, optionally a name
    ''' list and compass arrow, and a closing trailer. Positions are given in the same units as Ys
    ''' and the column offsets and are passed with myHdl to the drawing helpers. Returns True, or
    ''' False through ErrorHandler.
    ''' </summary>
    Private Function fGeneratePSData(
                                Optional ByRef mypageNu As Integer = 0) As Boolean



        ' Static arrays keep their contents between calls, but each call assigns all four entries
        ' of each before reading them, so nothing carries over from an earlier outprint.
        Static myFaceTopText(3) As String

        Static myChangeTopText(3) As String

        Static myDealTeamTopText(3) As String


        Dim mystr As String
        Dim myHeaderPS As String
        Dim myDealerS As String
        Dim myVulnS As String

        Dim strFirstInH As Int32, strLastInH As Int32
        Dim iDealNo As Int32

        Dim xToPoint_1 As Double
        Dim xToPoint_2 As Double

        Dim iTopOnPage As Int32
        Dim x_tick As Double
        Dim myRef As Double
        Dim myAvt As Double
        Dim myTopOff As Double
        Dim yRef As Double
        Dim yTop As Double
        Dim yBottom As Double
        Dim y_off As Double
        Dim y_list_off As Double

        Dim current_y As Double
        Dim loc_date_left_x As Double
        Dim loc_vuln_left_x As Double

        Dim loc_NS_left_x As Double
        Dim loc_EW_left_x As Double
        Dim loc_by_left_x As Double
        Dim loc_lead_left_x As Double
        Dim loc_All_left_x As Double
        Dim loc_result_x As Double
        Dim loc_Placing_x As Double

        Dim loc_y_start As Double
        Dim loc_y_add As Double
        Dim loc_y_center As Double

        Dim x_abcd As Double
        Dim x_abcd_off As Double

        Dim k_pno As Int32
        Dim k As Int32
        Dim k_tick As Int32

        Dim myOff As Double
        Dim loc_top_y As Double
        Dim loc_left_x_2 As Double
        Dim loc_left_x_3 As Double
        Dim loc_left_x_4 As Double
        Dim loc_left_x_5 As Double
        Dim x_all_1 As Double
        Dim x_all_2 As Double
        Dim x_all_3 As Double
        Dim x_all_4 As Double
        Dim x_all_5 As Double
        Dim x_all_6 As Double
        Dim i_add As Double
        Dim i_add_2 As Double
        Dim x_all_add_1 As Double

        Dim myS As String
        Dim myMidS As String
        Dim myThinS As String

        Dim x_all As Double

        On Error GoTo ErrorHandler
        iTopOnPage = 1

        If mypageN > 0 Then


            PrintLine(myHdl, "%%Page: " & mypageN & " " & mypageN)
        End If

        ' Skipped while HideRaster is True, which Form_Initialize sets. Otherwise it draws
        ' the phrase in 0.90 gray, rotated 60 degrees around 340 421.37. gsave and grestore keep
        ' the rotation and gray out of the rest of the page.
        If VB32DE_POS.HideRaster Then
            ' no hiding of rapport when printing
        Else
            PrintLine(myHdl, "gsave")
            mystr = "/phrase {(VELTAZO)} def "
            mystr = mystr & "/strsize 320 def "
            mystr = mystr & "340 421.37 translate "
            mystr = mystr & "60 rotate /Helvetica-Bold findfont strsize scalefont setfont "

            mystr = mystr & "0.90 setgray "
            mystr = mystr & "phrase dup stringwidth pop 2 div neg strsize "
            mystr = mystr & "0.25 mul neg moveto show"
            PrintLine(myHdl, mystr)
            PrintLine(myHdl, "grestore")

        End If


        ' The header goes through cvAsciiToPsNotation before it is placed between parentheses and
        ' shown in the 22-point Kgbnew font.
        myHeaderPS = cvAsciiToPsNotation(txtHeader.Text)


        myOK = mkDiacriticPostCode(myHdl)

        mystr = "/Helvetica-Bold findfont "
        mystr = mystr & "29 scalefont "
        mystr = mystr & "setfont" & vbCrLf

        PrintLine(myHdl, mystr)


        ' myOff is the tick spacing; NS-MP and the columns A to D are each three ticks, 1.38,
        ' wide.
        myOff = 0.46
        x_all_1 = 0.5

        myRef = -0.27
        current_y = -2.3
        loc_left_x_5 = 2.797
        loc_left_x_4 = loc_left_x_5 - 4 * x_all_1
        ' With 24 deals, Ys 0.8 gives loc_top_y 7.7; loc_left_x_4 is 2.797 - 2 = 0.797.
        loc_top_y = 4.5 + 4 * VB32DE_POS.Ys

        myAvt = 0.3
        myOK = mkDiacriticPostCode(myHdl)

        mystr = "% FONTS generation" & vbCrLf
        mystr = mystr & "/Helvetica-BoldOblique /Kgbnew newcodes ReEncode " & vbCrLf
        mystr = mystr & "/Kgbnew findfont 22 scalefont setfont " & vbCrLf
        PrintLine(myHdl, mystr)

        current_y = -3.0
        ' The header starts at x 0.797 - 0.27 + 0.3 = 0.827, 3 above the grid top.
        myOK = MyMoveToPoint(loc_left_x_4 + myRef + myAvt, loc_top_y + current_y, myHdl)

        mystr = "(" & myHeaderPS & ") show" & vbCrLf

        PrintLine(myHdl, mystr)


        myAvt = 0.1
        mystr = "/Helvetica-Bold findfont 12 scalefont setfont" & vbCrLf
        PrintLine(myHdl, mystr)


        ' Column edges are running sums from 2.797: 3.497, 4.497, 5.697, 7.497, 8.697, 9.397,
        ' 10.497, then loc_result_x 11.897 and loc_Placing_x 13.297.
        loc_date_left_x = 0.7 + loc_left_x_5
        loc_vuln_left_x = 1 + loc_date_left_x
        loc_NS_left_x = 1.2 + loc_vuln_left_x
        loc_EW_left_x = 1.8 + loc_NS_left_x
        loc_by_left_x = 1.2 + loc_EW_left_x
        loc_lead_left_x = 0.7 + loc_by_left_x
        loc_All_left_x = 1.1 + loc_lead_left_x
        loc_result_x = 1.4 + loc_All_left_x
        loc_Placing_x = 1.4 + loc_result_x


        ' x_all_2 to x_all_6 step by 1.38: 14.677, 16.057, 17.437, 18.817 and 20.197, so NS-MP
        ' lies left of x_all_2 and A, B, C and D follow.
        x_all_2 = 3 * myOff + loc_Placing_x
        x_all_3 = 3 * myOff + x_all_2
        x_all_4 = 3 * myOff + x_all_3
        x_all_5 = 3 * myOff + x_all_4
        x_all_6 = 3 * myOff + x_all_5

        PrintLine(myHdl, "%filled rectangles facit")

        ' Each 4-board group shades the score columns of the pair printed left and right of that
        ' group's box: rows 1–4 A and C, rows 5–8 C and B, rows 9–12 B and A, then repeating.
        ' Board n occupies loc_top_y + n*Ys to (n+1)*Ys. An 8*Ys block covers two consecutive
        ' groups in the same column. Each deal amount closes its last group with a 4*Ys block, so
        ' no shading runs past board myAmount.
        If optChangePartnersYes.Checked Then
            PrintLine(myHdl, "%filled rectangles change partners")
            myOK = MyFillRectangle(x_all_2, loc_top_y + VB32DE_POS.Ys, 3 * myOff, 4 * VB32DE_POS.Ys, myHdl)            'charge
            myOK = MyFillRectangle(x_all_4, loc_top_y + VB32DE_POS.Ys, 3 * myOff, 8 * VB32DE_POS.Ys, myHdl)
            myOK = MyFillRectangle(x_all_3, loc_top_y + 5 * VB32DE_POS.Ys, 3 * myOff, 8 * VB32DE_POS.Ys, myHdl)
            myOK = MyFillRectangle(x_all_2, loc_top_y + 9 * VB32DE_POS.Ys, 3 * myOff, 8 * VB32DE_POS.Ys, myHdl)
            myOK = MyFillRectangle(x_all_4, loc_top_y + 13 * VB32DE_POS.Ys, 3 * myOff, 8 * VB32DE_POS.Ys, myHdl)
            myOK = MyFillRectangle(x_all_3, loc_top_y + 17 * VB32DE_POS.Ys, 3 * myOff, 8 * VB32DE_POS.Ys, myHdl)

            If VB32DE_POS.Deals_24Form Then
                myOK = MyFillRectangle(x_all_2, loc_top_y + 21 * VB32DE_POS.Ys, 3 * myOff,
                                       4 * VB32DE_POS.Ys, myHdl)
            ElseIf VB32DE_POS.Deals_28Form Then
                myOK = MyFillRectangle(x_all_2, loc_top_y + 21 * VB32DE_POS.Ys, 3 * myOff,
                                       8 * VB32DE_POS.Ys, myHdl)
                myOK = MyFillRectangle(x_all_4, loc_top_y + 25 * VB32DE_POS.Ys, 3 * myOff,
                                       4 * VB32DE_POS.Ys, myHdl)

            ElseIf VB32DE_POS.Deals_32Form Then
                myOK = MyFillRectangle(x_all_2, loc_top_y + 21 * VB32DE_POS.Ys, 3 * myOff,
                                       8 * VB32DE_POS.Ys, myHdl)
                myOK = MyFillRectangle(x_all_4, loc_top_y + 25 * VB32DE_POS.Ys, 3 * myOff,
                                       8 * VB32DE_POS.Ys, myHdl)
                myOK = MyFillRectangle(x_all_3, loc_top_y + 29 * VB32DE_POS.Ys, 3 * myOff,
                                       4 * VB32DE_POS.Ys, myHdl)

            ElseIf VB32DE_POS.Deals_36Form Then
                myOK = MyFillRectangle(x_all_2, loc_top_y + 21 * VB32DE_POS.Ys, 3 * myOff,
                                       8 * VB32DE_POS.Ys, myHdl)
                myOK = MyFillRectangle(x_all_4, loc_top_y + 25 * VB32DE_POS.Ys, 3 * myOff,
                                       8 * VB32DE_POS.Ys, myHdl)
                myOK = MyFillRectangle(x_all_3, loc_top_y + 29 * VB32DE_POS.Ys, 3 * myOff,
                                       8 * VB32DE_POS.Ys, myHdl)
                myOK = MyFillRectangle(x_all_2, loc_top_y + 33 * VB32DE_POS.Ys, 3 * myOff,
                                       4 * VB32DE_POS.Ys, myHdl)
            End If
        Else

            ' Without partner changes the A and C columns are shaded over all myAmount rows from
            ' row 1.
            myOK = MyFillRectangle(x_all_2, loc_top_y + VB32DE_POS.Ys, 3 * myOff,
                                   VB32DE_POS.myAmount * VB32DE_POS.Ys, myHdl)            'charge

            myOK = MyFillRectangle(x_all_4, loc_top_y + VB32DE_POS.Ys, 3 * myOff,
                                   VB32DE_POS.myAmount * VB32DE_POS.Ys, myHdl)

        End If

        ' PostScript line widths of 0.065, 0.045 and 0.02 cm in points, which cmTostring gives as
        ' 1.8, 1.3 and 0.6 with a period whatever the culture. myS is used for wide lines and
        ' myThinS for thin ones; myMidS goes to the group boxes below.
        myS = cmTostring(0.065, True)
        myMidS = cmTostring(0.045, True)
        myThinS = cmTostring(0.02, True)

        PrintLine(myHdl, "%wide lines horisontally")


        ' The top line spans the full width from loc_left_x_4; the extra rows drawn next span only
        ' the A to D columns.
        myOK = MyDrawLine(loc_left_x_4, loc_top_y + 0 * VB32DE_POS.Ys,
                              x_all_6, loc_top_y + 0 * VB32DE_POS.Ys, myHdl, myS)


        ' k runs 1, 5, 9 and so on, so for 24 deals the last wide line is at 25*Ys, the lower edge
        ' of board 24; each one closes a 4-board group.
        For k = 1 To VB32DE_POS.myAmount + 1 Step 4
            yRef = k * VB32DE_POS.Ys
            myOK = MyDrawLine(loc_left_x_4, loc_top_y + yRef,
                              x_all_6, loc_top_y + yRef, myHdl, myS)

        Next k


        ' Adds one row above the grid for the A to D letters and one below the last board, both
        ' across x_all_2 to x_all_6 only.
        yRef = -VB32DE_POS.Ys
        myOK = MyDrawLine(x_all_2, loc_top_y + yRef,
                          x_all_6, loc_top_y + yRef, myHdl, myS)
        yRef = (VB32DE_POS.myAmount + 2) * VB32DE_POS.Ys
        myOK = MyDrawLine(x_all_2, loc_top_y + yRef,
                          x_all_6, loc_top_y + yRef, myHdl, myS)

        PrintLine(myHdl, "%thin lines horisontally")

        ' Thin lines at each row edge from 0 to myAmount start at loc_left_x_5, so the group-box
        ' column to the left has no row lines.
        For k_pno = 0 To VB32DE_POS.myAmount
            yRef = k_pno * VB32DE_POS.Ys
            myRef = 0

            myOK = MyDrawLine(loc_left_x_5, loc_top_y + yRef,
                              x_all_6 + myRef, loc_top_y + yRef, myHdl, myThinS)

        Next k_pno

        PrintLine(myHdl, "%wide lines vertically")

        ' The left columns run from 0 to (myAmount + 1)*Ys; the A to D separators also cover both
        ' extra rows, from -Ys to (myAmount + 2)*Ys.
        myOK = MyDrawLine(loc_left_x_4, loc_top_y,
                          loc_left_x_4, loc_top_y + (VB32DE_POS.myAmount + 1) * VB32DE_POS.Ys, myHdl, myS)
        myOK = MyDrawLine(loc_left_x_5, loc_top_y,
                          loc_left_x_5, loc_top_y + (VB32DE_POS.myAmount + 1) * VB32DE_POS.Ys, myHdl, myS)
        myOK = MyDrawLine(loc_result_x, loc_top_y,
                          loc_result_x, loc_top_y + (VB32DE_POS.myAmount + 1) * VB32DE_POS.Ys, myHdl, myS)
        myOK = MyDrawLine(loc_Placing_x, loc_top_y,
                          loc_Placing_x, loc_top_y + (VB32DE_POS.myAmount + 1) * VB32DE_POS.Ys, myHdl, myS)

        myOK = MyDrawLine(x_all_2, loc_top_y - VB32DE_POS.Ys,
                          x_all_2, loc_top_y + (VB32DE_POS.myAmount + 2) * VB32DE_POS.Ys, myHdl, myS)
        myOK = MyDrawLine(x_all_3, loc_top_y - VB32DE_POS.Ys,
                          x_all_3, loc_top_y + (VB32DE_POS.myAmount + 2) * VB32DE_POS.Ys, myHdl, myS)
        myOK = MyDrawLine(x_all_4, loc_top_y - VB32DE_POS.Ys,
                          x_all_4, loc_top_y + (VB32DE_POS.myAmount + 2) * VB32DE_POS.Ys, myHdl, myS)
        myOK = MyDrawLine(x_all_5, loc_top_y - VB32DE_POS.Ys,
                          x_all_5, loc_top_y + (VB32DE_POS.myAmount + 2) * VB32DE_POS.Ys, myHdl, myS)
        myOK = MyDrawLine(x_all_6, loc_top_y - VB32DE_POS.Ys,
                          x_all_6, loc_top_y + (VB32DE_POS.myAmount + 2) * VB32DE_POS.Ys, myHdl, myS)

        JANlogo.x_left = 10.5
        JANlogo.y_bott = 14.85
        JANlogo.center = True
        JANlogo.He = 11.5
        JANlogo.rot = 22
        JANlogo.RGB.fillBlue = 0.95
        JANlogo.RGB.fillGreen = 1.0
        JANlogo.RGB.fillRed = 0.95

        ' Five logos along y 27.5 at x 1.2, 3.9, 6.6, 9.3 and 12.0, odd k with KGBlogoToLineCenter
        ' and even k with the White variant.
        For k = 1 To 5
            If k Mod 2 = 1 Then
                myOK = KGBlogoToLineCenter(1.2 + (k - 1) * 2.7, 27.5, 1.6, 0.15, myHdl)
            Else
                myOK = KGBlogoToLineCenterWhite(1.2 + (k - 1) * 2.7, 27.5, 1.6, 0.15, myHdl)
            End If

        Next k

        PrintLine(myHdl, "%thin lines vertically")

        yTop = 0
        yBottom = (VB32DE_POS.myAmount + 1) * VB32DE_POS.Ys

        myOK = MyDrawLine(loc_date_left_x, loc_top_y + yTop,
                          loc_date_left_x, loc_top_y + yBottom, myHdl, myThinS)
        myOK = MyDrawLine(loc_vuln_left_x, loc_top_y + yTop,
                          loc_vuln_left_x, loc_top_y + yBottom, myHdl, myThinS)
        myOK = MyDrawLine(loc_NS_left_x, loc_top_y + yTop,
                          loc_NS_left_x, loc_top_y + yBottom, myHdl, myThinS)
        myOK = MyDrawLine(loc_EW_left_x, loc_top_y + yTop,
                          loc_EW_left_x, loc_top_y + yBottom, myHdl, myThinS)
        myOK = MyDrawLine(loc_by_left_x, loc_top_y + yTop,
                          loc_by_left_x, loc_top_y + yBottom, myHdl, myThinS)
        myOK = MyDrawLine(loc_lead_left_x, loc_top_y + yTop,
                          loc_lead_left_x, loc_top_y + yBottom, myHdl, myThinS)
        myOK = MyDrawLine(loc_All_left_x, loc_top_y + yTop,
                          loc_All_left_x, loc_top_y + yBottom, myHdl, myThinS)


        PrintLine(myHdl, "%short ticks lines vertically")

        ' For each k from 2 to myAmount + 2 a tick rises Ys/3 from line k*Ys at every myOff step;
        ' 16 ticks from loc_Placing_x reach x_all_6, since 15 * 0.46 = 6.9.
        For k_pno = 2 To VB32DE_POS.myAmount + 2
            yTop = k_pno * VB32DE_POS.Ys
            yBottom = yTop - (VB32DE_POS.Ys / 3)
            For k_tick = 0 To 15
                x_tick = k_tick * myOff + loc_Placing_x
                ' In the extra lower row, ticks 0 to 3 fall at or left of x_all_2, where that row
                ' has no cell, so they are skipped.
                If k_tick <= 3 And k_pno = VB32DE_POS.myAmount + 2 Then
                Else
                    myOK = MyDrawLine(x_tick, loc_top_y + yTop,
                                      x_tick, loc_top_y + yBottom, myHdl, myThinS)

                End If
            Next k_tick
        Next k_pno

        myOK = mkDiacriticPostCode(myHdl)

        mystr = "% FONTS generation" & vbCrLf
        mystr = mystr & "/Helvetica-BoldOblique /Kgbnew newcodes ReEncode " & vbCrLf
        mystr = mystr & "/Kgbnew findfont 12 scalefont setfont " & vbCrLf
        PrintLine(myHdl, mystr)
        mystr = "/Helvetica findfont 4.5 scalefont setfont" & vbCrLf
        PrintLine(myHdl, mystr)

        myRef = -2
        ' Three quote lines follow the extra lower row at offsets 0, 0.23 and 0.46, starting 2
        ' left of loc_left_x_5.
        current_y = VB32DE_POS.Ys * (1.5 + VB32DE_POS.myAmount)

        myOK = MyMoveToPoint(loc_left_x_5 + myRef, loc_top_y + current_y, myHdl)

        mystr = "(Bridge is like sex: When it's good, it's excellent; when it's bad, it's still swell!) " & " show" & vbCrLf
        PrintLine(myHdl, mystr)

        current_y = VB32DE_POS.Ys * (1.5 + VB32DE_POS.myAmount) + 0.23
        myOK = MyMoveToPoint(loc_left_x_5 + myRef, loc_top_y + current_y, myHdl)
        mystr = "(The ultimate in bridge is learning to play with your wife. Per L Lundberg (Home Champion)) show" & vbCrLf
        PrintLine(myHdl, mystr)

        current_y = VB32DE_POS.Ys * (1.5 + VB32DE_POS.myAmount) + 0.46
        myOK = MyMoveToPoint(loc_left_x_5 + myRef, loc_top_y + current_y, myHdl)
        mystr = "(The similarity between sex and bridge is: Either you must have a good partner or an excellent hand!) show" & vbCrLf
        PrintLine(myHdl, mystr)

        current_y = VB32DE_POS.Ys * (1.5 + VB32DE_POS.myAmount) + 0.805
        myOK = MyMoveToPoint(loc_left_x_5 + myRef, loc_top_y + current_y, myHdl)


        ' A fourth line at offset 0.805 is written only for 28 and 32 deals.
        If VB32DE_POS.Deals_28Form Then
            PrintLine(myHdl, "(A+C and B+D play one round more together than for 24 or 36 deals.) show" & vbCrLf)
        ElseIf VB32DE_POS.Deals_32Form Then
            PrintLine(myHdl, "(A+B and C+D play one round less together than for 24 or 36 deals.) show" & vbCrLf)
        End If

        VB32DE_POS.OffFactor = 0.45

        myTopOff = 0.13

        mystr = "/Helvetica-Bold findfont 11 scalefont setfont" & vbCrLf
        PrintLine(myHdl, mystr)

        current_y = -2.05

        myRef = 0.1
        myOK = MyMoveToPoint(loc_left_x_4 + myRef,
                                 loc_top_y - VB32DE_POS.Ys - 0.15, myHdl)
        ' With bIsBos the line names the deal file from Params(1); in both cases the top score is
        ' txtTopScore as shown, which may be IMP or a typed value.
        If VB32DE_POS.bIsBos Then
            mystr = "VELTAZO's converted deal file " & VB32DE_POS.sFileBody &
                    " is used with a topscore of " &
                    txtTopScore.Text & "."

        Else
            mystr = "Topscore is " & txtTopScore.Text & "."
        End If

        mystr = cvAsciiToPsNotation(mystr)

        mystr = "(" & mystr & ") show" & vbCrLf
        PrintLine(myHdl, mystr)

        ' With OffFactor 0.45, myRef = 0.46 * 0.45 + 0.13 = 0.337, which puts # and the board
        ' numbers near the middle of the column from 2.797 to 3.497, whose centre is 3.147.
        myRef = myOff * VB32DE_POS.OffFactor + myTopOff

        myOK = MyMoveToPoint(loc_left_x_5 + myRef,
                          loc_top_y + VB32DE_POS.Ys - VB32DE_POS.UP, myHdl)


        mystr = "(#)"
        ' Centres text on the current point: the string stays on the stack, x becomes x minus half
        ' its stringwidth, y is kept, moveto, then show. A string 20 wide at x 100 starts at 90.
        ' All centred labels below use the same idiom.
        mystr = "/phrase {" & mystr & "} def phrase currentpoint pop phrase stringwidth pop" &
                                                " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
        PrintLine(myHdl, mystr)


        myOK = MyMoveToPoint((loc_result_x + loc_Placing_x) / 2.0, loc_top_y - VB32DE_POS.UP + VB32DE_POS.Ys, myHdl)

        mystr = "/phrase {(Score)} def phrase currentpoint pop phrase stringwidth pop" &
                                                " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
        PrintLine(myHdl, mystr)

        myOK = MyMoveToPoint((loc_Placing_x + x_all_2) / 2.0, loc_top_y - VB32DE_POS.UP + VB32DE_POS.Ys, myHdl)

        mystr = "/phrase {(NS-MP)} def phrase currentpoint pop phrase stringwidth pop" &
                                                " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
        PrintLine(myHdl, mystr)

        myOK = MyMoveToPoint((x_all_2 + x_all_3) / 2.0, loc_top_y - VB32DE_POS.UP, myHdl)

        mystr = "/phrase {(A)} def phrase currentpoint pop phrase stringwidth pop" &
                                                " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
        PrintLine(myHdl, mystr)

        myOK = MyMoveToPoint((x_all_3 + x_all_4) / 2.0, loc_top_y - VB32DE_POS.UP, myHdl)

        mystr = "/phrase {(B)} def phrase currentpoint pop phrase stringwidth pop" &
                                                " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
        PrintLine(myHdl, mystr)

        myOK = MyMoveToPoint((x_all_4 + x_all_5) / 2.0, loc_top_y - VB32DE_POS.UP, myHdl)

        mystr = "/phrase {(C)} def phrase currentpoint pop phrase stringwidth pop" &
                                                " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
        PrintLine(myHdl, mystr)

        myOK = MyMoveToPoint((x_all_5 + x_all_6) / 2.0, loc_top_y - VB32DE_POS.UP, myHdl)

        mystr = "/phrase {(D)} def phrase currentpoint pop phrase stringwidth pop" &
                                                " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
        PrintLine(myHdl, mystr)

        ' The score-keeper, at most three characters, is centred in the heading row over column D.
        myOK = MyMoveToPoint((x_all_5 + x_all_6) / 2.0, loc_top_y - VB32DE_POS.UP + VB32DE_POS.Ys, myHdl)

        mystr = "/phrase {(" & cvAsciiToPsNotation(VB32DE_POS.ScoreKeeper) & ")} def phrase currentpoint " &
                          "pop phrase stringwidth pop" &
                                                " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
        PrintLine(myHdl, mystr)


        current_y = VB32DE_POS.Ys

        ' Row labels always run from 1 to myAmount whatever the start board; current_y grows
        ' before each use, so board 1 sits in the row from Ys to 2Ys.
        For k_pno = iTopOnPage To VB32DE_POS.myAmount - 1 + iTopOnPage
            myRef = myOff * VB32DE_POS.OffFactor + myTopOff
            current_y = current_y + VB32DE_POS.Ys


            myOK = MyMoveToPoint(loc_left_x_5 + myRef,
                                 loc_top_y + current_y - VB32DE_POS.UP, myHdl)

            mystr = "(" & VB6.Format(k_pno, "##") & ")"
            mystr = "/phrase {" & mystr & "} def phrase currentpoint pop phrase stringwidth pop" &
            " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
            PrintLine(myHdl, mystr)

        Next k_pno


        myOK = mkDiacriticPostCode(myHdl)
        mystr = "% FONTS generation" & vbCrLf
        mystr = mystr & "/Helvetica-Bold " &
              "/Kgbnew newcodes ReEncode " & vbCrLf
        mystr = mystr & "/Kgbnew findfont 11 scalefont setfont " & vbCrLf

        PrintLine(myHdl, mystr)


        x_all = (loc_date_left_x + loc_vuln_left_x) / 2.0
        myOK = MyMoveToPoint(x_all,
                                 loc_top_y + VB32DE_POS.Ys - VB32DE_POS.UP, myHdl)
        mystr = "(Deal)"
        mystr = "/phrase {" & mystr & "} def phrase currentpoint pop phrase stringwidth pop" &
        " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
        PrintLine(myHdl, mystr)


        x_all = (loc_vuln_left_x + loc_NS_left_x) / 2.0
        myOK = MyMoveToPoint(x_all,
                                 loc_top_y + VB32DE_POS.Ys - VB32DE_POS.UP, myHdl)
        mystr = "(Vuln.)"
        mystr = "/phrase {" & mystr & "} def phrase currentpoint pop phrase stringwidth pop" &
        " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
        PrintLine(myHdl, mystr)

        x_all = (loc_NS_left_x + loc_EW_left_x) / 2.0
        myOK = MyMoveToPoint(x_all,
                                 loc_top_y + VB32DE_POS.Ys - VB32DE_POS.UP, myHdl)

        mystr = "(Contract)"
        mystr = "/phrase {" & mystr & "} def phrase currentpoint pop phrase stringwidth pop" &
        " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
        PrintLine(myHdl, mystr)

        x_all = (loc_EW_left_x + loc_by_left_x) / 2.0
        myOK = MyMoveToPoint(x_all,
                                 loc_top_y + VB32DE_POS.Ys - VB32DE_POS.UP, myHdl)

        mystr = "(X   XX)"
        mystr = "/phrase {" & mystr & "} def phrase currentpoint pop phrase stringwidth pop" &
        " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
        PrintLine(myHdl, mystr)

        x_all = (loc_by_left_x + loc_lead_left_x) / 2.0
        myOK = MyMoveToPoint(x_all,
                                 loc_top_y + VB32DE_POS.Ys - VB32DE_POS.UP, myHdl)

        mystr = "(By)"
        mystr = "/phrase {" & mystr & "} def phrase currentpoint pop phrase stringwidth pop" &
        " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
        PrintLine(myHdl, mystr)

        x_all = (loc_lead_left_x + loc_All_left_x) / 2.0
        myOK = MyMoveToPoint(x_all,
                                 loc_top_y + VB32DE_POS.Ys - VB32DE_POS.UP, myHdl)

        mystr = "(Lead)"
        mystr = "/phrase {" & mystr & "} def phrase currentpoint pop phrase stringwidth pop" &
        " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
        PrintLine(myHdl, mystr)

        x_all = (loc_All_left_x + loc_result_x) / 2.0
        myOK = MyMoveToPoint(x_all,
                                 loc_top_y + VB32DE_POS.Ys - VB32DE_POS.UP, myHdl)

        mystr = "(Result)"
        mystr = "/phrase {" & mystr & "} def phrase currentpoint pop phrase stringwidth pop" &
        " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
        PrintLine(myHdl, mystr)

        x_all = (loc_left_x_5 + loc_left_x_4) / 2.0
        myOK = MyMoveToPoint(x_all,
                                 loc_top_y + VB32DE_POS.Ys - VB32DE_POS.UP, myHdl)

        mystr = "(Placing)"
        mystr = "/phrase {" & mystr & "} def phrase currentpoint pop phrase stringwidth pop" &
        " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
        PrintLine(myHdl, mystr)

        myDealTeamTopText(0) = "(None)"
        myDealTeamTopText(1) = "(NS)"
        myDealTeamTopText(2) = "(EW)"
        myDealTeamTopText(3) = "(All)"

        myFaceTopText(0) = "(N)"
        myFaceTopText(1) = "(E)"
        myFaceTopText(2) = "(S)"
        myFaceTopText(3) = "(W)"


        PrintLine(myHdl, "%initializing of dealer and vulnerable")

        current_y = VB32DE_POS.Ys

        For k_pno = iTopOnPage To VB32DE_POS.myAmount - 1 + iTopOnPage
            ' Dealer cycles N, E, S, W through (k_pno - 1) Mod 4; board 5 gives index 0, N.
            myDealerS = myFaceTopText((k_pno - 1) Mod 4)

            ' The index is group of four plus position within 16, Mod 4. Board 5: (1 + 4) Mod 4 =
            ' 1, NS; board 9: (2 + 8) Mod 4 = 2, EW; board 17: (4 + 0) Mod 4 = 0, None, repeating
            ' every 16 boards.
            myVulnS = myDealTeamTopText((((k_pno - 1) \ 4) + (k_pno - 1) Mod 16) Mod 4)

            xToPoint_1 = (loc_date_left_x + loc_vuln_left_x) / 2.0
            xToPoint_2 = (loc_vuln_left_x + loc_NS_left_x) / 2.0


            current_y = current_y + VB32DE_POS.Ys

            myOK = MyMoveToPoint(xToPoint_1,
                                 loc_top_y + current_y - VB32DE_POS.UP, myHdl)

            mystr = "/phrase {" & myDealerS & "} def phrase currentpoint pop phrase stringwidth pop" &
            " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
            PrintLine(myHdl, mystr)

            myOK = MyMoveToPoint(xToPoint_2,
                                 loc_top_y + current_y - VB32DE_POS.UP, myHdl)
            mystr = "/phrase {" & myVulnS & "} def phrase currentpoint pop phrase stringwidth pop" &
            " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
            PrintLine(myHdl, mystr)

        Next k_pno

        PrintLine(myHdl, "%boxes should come next")

        x_all_add_1 = 0.1

        loc_left_x_3 = loc_left_x_5 - 3 * x_all_1
        loc_left_x_2 = loc_left_x_5 - 2 * x_all_1


        ' Each group box starts 0.1 below line (2 + 4k)*Ys and is 2*Ysg high; the top letter sits
        ' at loc_y_start, the bottom one at loc_y_add, and the range and side letters midway.
        loc_y_start = loc_top_y + 2 * (VB32DE_POS.Ys) - 0.05
        loc_y_add = loc_y_start + 2 * VB32DE_POS.Ys + 0.35

        loc_y_center = (loc_y_start + loc_y_add) / 2.0

        ' Starts 5 below the chosen board, so the first +4 gives start - 1; with start 5 the
        ' ranges read 5-8, 9-12 and so on. A non-numeric combo text throws here and ends in
        ' ErrorHandler.
        iDealNo = -5 + CShort(cboStartDeal.Text)

        ' myAmount is a multiple of 4, so this runs 6, 7, 8 or 9 times.
        For k_pno = 0 To VB32DE_POS.myAmount / 4 - 1

            current_y = loc_top_y + (2 + 4 * k_pno) * VB32DE_POS.Ys + x_all_add_1

            myOK = MyEmptyRectangle(loc_left_x_3, current_y,
                             2 * x_all_1, 2 * VB32DE_POS.Ysg, myHdl, myMidS)


            iDealNo = iDealNo + 4
            y_off = k_pno * 4 * VB32DE_POS.Ys

            myOK = MyMoveToPoint(loc_left_x_2, loc_y_center + y_off, myHdl)
            ' Ranges wrap at 32: with start 29 the second group has iDealNo 32 and reads 1-4, and
            ' start 33 already reads 1-4. As every start is 4n+1, no range is split by the wrap.
            strFirstInH = 1 + ((iDealNo + 32) Mod 32)
            strLastInH = 1 + ((iDealNo + 35) Mod 32)

            mystr = "(" & strFirstInH & "-" & strLastInH & ")"
            mystr = "/phrase {" & mystr & "} def phrase currentpoint pop phrase stringwidth pop" &
       " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
            PrintLine(myHdl, mystr)

        Next k_pno

        ' Reset to A, B, C, D on each call, since the swaps below leave the order changed.
        myChangeTopText(0) = "(A)"
        myChangeTopText(1) = "(B)"
        myChangeTopText(2) = "(C)"
        myChangeTopText(3) = "(D)"

        mystr = "/Helvetica-Bold findfont 10 scalefont setfont" & vbCrLf
        PrintLine(myHdl, mystr)

        ' Letters sit around x_abcd, the box centre 1 left of loc_left_x_5: entry 1 above, entries
        ' 0 and 2 at 0.75 left and right, entry 3 below.
        x_abcd = loc_left_x_5 - x_all_1 * 2
        x_abcd_off = 1.5 * x_all_1

        loc_y_start = loc_top_y + 2 * (VB32DE_POS.Ys) - 0.05
        loc_y_add = loc_y_start + 2 * VB32DE_POS.Ys + 0.35

        loc_y_center = (loc_y_start + loc_y_add) / 2.0

        For k_pno = 0 To VB32DE_POS.myAmount / 4 - 1
            y_off = k_pno * 4 * VB32DE_POS.Ys

            myOK = MyMoveToPoint(x_abcd,
                                      loc_y_start + y_off, myHdl)
            mystr = myChangeTopText(1)
            mystr = "/phrase {" & mystr & "} def phrase currentpoint pop phrase stringwidth pop" &
                    " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
            PrintLine(myHdl, mystr)

            myOK = MyMoveToPoint(x_abcd - x_abcd_off,
                                      loc_y_center + y_off, myHdl)

            mystr = myChangeTopText(0)
            mystr = "/phrase {" & mystr & "} def phrase currentpoint pop phrase stringwidth pop" &
                                               " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
            PrintLine(myHdl, mystr)

            myOK = MyMoveToPoint(x_abcd + x_abcd_off,
                                      loc_y_center + y_off, myHdl)

            mystr = myChangeTopText(2)
            mystr = "/phrase {" & mystr & "} def phrase currentpoint pop phrase stringwidth pop" &
                                               " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
            PrintLine(myHdl, mystr)

            myOK = MyMoveToPoint(x_abcd,
                                      loc_y_add + y_off, myHdl)

            mystr = myChangeTopText(3)
            mystr = "/phrase {" & mystr & "} def phrase currentpoint pop phrase stringwidth pop" &
                    " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
            PrintLine(myHdl, mystr)

            ' Alternating swaps of entries 0-1 and 1-2 rotate three letters: the left-right pairs
            ' run A-C, B-C, B-A, C-A, C-B, A-B and return to A-C after six groups, while D always
            ' stays at the bottom.
            If k_pno Mod 2 = 0 Then
                MySwap(myChangeTopText(0), myChangeTopText(1))
            Else
                MySwap(myChangeTopText(1), myChangeTopText(2))
            End If


        Next k_pno

        mystr = "% FONTS generation" & vbCrLf
        mystr = mystr & "/Helvetica-Bold " & "/Kgbnewx newcodes ReEncode " & vbCrLf
        mystr = mystr & "/Kgbnewx findfont 11 scalefont setfont " & vbCrLf

        PrintLine(myHdl, mystr)
        If Me.btnShowArrowYes.Checked Then
            y_list_off = -6
            i_add = 0.4
            i_add_2 = 0.8

            For k_pno = 0 To 8
                myOK = MyMoveToPoint(i_add_2 + (x_all_3 + x_all_4) / 2.0, y_list_off + loc_top_y + k_pno * 0.6, myHdl)
                mystr = "(" & VB32DE_POS.plNames(k_pno) & ") show" & vbCrLf
                PrintLine(myHdl, mystr)
                If k_pno <> 0 Then
                    myOK = MyEmptyRectangle(i_add + x_all_5, y_list_off + loc_top_y + k_pno * 0.6,
                                            x_all_1 * 0.8, -x_all_1 * 0.8, myHdl)

                    myOK = MyEmptyRectangle(x_all_6, y_list_off + loc_top_y + k_pno * 0.6,
                                            -x_all_1 * 0.8, -x_all_1 * 0.8, myHdl)


                End If
            Next k_pno
        End If
        PrintLine(myHdl, "%before compass arrow")
        ' The arrow is drawn at x_all_3, y 3.5, with N written at y 4.7 and S at 2.3.
        If Me.btnShowArrowYes.Checked Then
            myOK = myCompassArrow(x_all_3,
                          3.5,
                          0.8,
                          4, myHdl, 2.0)
            myOK = MyMoveToPoint(x_all_3, 4.7, myHdl)
            mystr = "/phrase {(N)} def phrase currentpoint pop phrase stringwidth pop" &
                " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
            PrintLine(myHdl, mystr)
            myOK = MyMoveToPoint(x_all_3, 2.3, myHdl)
            mystr = "/phrase {(S)} def phrase currentpoint pop phrase stringwidth pop" &
                " 2 div neg add currentpoint exch pop moveto show" & vbCrLf
            PrintLine(myHdl, mystr)
        End If
        PrintLine(myHdl, "%after compass arrow")

        ' Ends the PostScript with %%EOF, followed by escape-prefixed PJL lines and a Chr(4);
        ' fStart still writes showpage and the footer after this.
        mystr = "%%EOF" & Chr(27) & "%-12345X@PJL RDYMSG DISPLAY=" & Chr(34) & Chr(34) & vbCrLf
        mystr = mystr & Chr(27) & "%-12345X@PJL EOJ " & vbCrLf
        mystr = mystr & Chr(27) & "%-12345X" & Chr(4)
        PrintLine(myHdl, mystr)


        Return True
    ' Reached from any runtime error after On Error GoTo ErrorHandler; nothing is undone, so the
    ' PS file keeps what was written so far.
    ErrorHandler:
        fGeneratePSData = False

    End Function
    ''' <summary>
    ''' Ends the page with showpage through the shared myHdl; fStart calls it after fGeneratePSData
    ''' whatever that returned and does not read the result.
    ''' </summary>
    Private Function MyReInit() As Int32
        PrintLine(myHdl, "showpage")
        MyReInit = 1

    End Function

    ''' <summary>
    ''' Also sets the form caption, so the window title matches the last header built.
    ''' </summary>
    Private Function fSetHeader() As String
        Dim myText As String
        myText = Trim(VB32DE_POS.sHeaderTextWithOutDate) & " " & Trim(lblDate.Text)
        Me.Text = myText
        fSetHeader = myText
    End Function
    Private Sub MySwap(ByRef a As String, ByRef b As String)
        Dim temp As String
        temp = a
        a = b
        b = temp
    End Sub

    ''' <summary>
    ''' Only the button becoming checked acts; its control-array index 0, 1 and so on becomes myDoW
    ''' 1, 2 and so on, and the date is recomputed with the current week offset.
    ''' </summary>
    Private Sub optPlayDay_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles optPlayDay.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Integer = optPlayDay.GetIndex(eventSender)
            VB32DE_POS.myDoW = Index + 1
            myOK = fGetDateInfo(False)
        End If

    End Sub
    ''' <summary>
    ''' Setting Value does not raise Scroll, so the date and header keep the values computed last.
    ''' </summary>
    Private Sub optAutomaticDateNo_CheckedChanged(sender As Object, e As EventArgs) Handles optAutomaticDateNo.CheckedChanged
        VB32DE_POS.DateSelected = True
        sldWeekOff.Value = 0
        frAskDays.Visible = False
        sldWeekOff.Visible = False
        lblDate.Visible = False
        lblSlide.Visible = False
    End Sub
    ''' <summary>
    ''' fGetDateInfo is called directly because setting sldWeekOff.Value does not raise Scroll.
    ''' </summary>
    Private Sub optAutomaticDateYes_CheckedChanged(sender As Object, e As EventArgs) Handles optAutomaticDateYes.CheckedChanged
        VB32DE_POS.DateSelected = True
        sldWeekOff.Value = 0
        myOK = fGetDateInfo(False)
        frAskDays.Visible = True
        sldWeekOff.Visible = True
        lblDate.Visible = True
        lblSlide.Visible = True
        txtHeader.Text = fSetHeader()
    End Sub
    ''' <summary>
    ''' The header is rebuilt from sHeaderTextWithOutDate, which keeps the last entry chosen in
    ''' cboHeader while the list is hidden.
    ''' </summary>
    Private Sub optAutoTextNo_CheckedChanged(sender As Object, e As EventArgs) Handles optAutoTextNo.CheckedChanged
        cboHeader.Visible = False
        cboHeader.Enabled = False
        lblDate.Visible = True
        txtHeader.Visible = True
        txtHeader.Text = fSetHeader()
    End Sub
    ''' <summary>
    ''' Shows the header list and hides lblDate; the date is still part of the header text.
    ''' </summary>
    Private Sub optAutoTextYes_CheckedChanged(sender As Object, e As EventArgs) Handles optAutoTextYes.CheckedChanged
        cboHeader.Visible = True
        cboHeader.Enabled = True
        txtHeader.Visible = True
        lblDate.Visible = False
        txtHeader.Text = fSetHeader()
    End Sub
    ''' <summary>
    ''' Each deal-count handler sets exactly one Deals_ flag together with myAmount, which
    ''' fGeneratePSData needs to agree, and fSetSizes rescales Ys and updates lblStopDeal.
    ''' </summary>
    Private Sub optDealAmount24_CheckedChanged(sender As Object, e As EventArgs) Handles optDealAmount24.CheckedChanged

        VB32DE_POS.Deals_24Form = True
        VB32DE_POS.Deals_28Form = False
        VB32DE_POS.Deals_32Form = False
        VB32DE_POS.Deals_36Form = False

        VB32DE_POS.myAmount = 24
        VB32DE_POS.bok = fSetSizes(VB32DE_POS.myAmount)

    End Sub
    Private Sub optDealAmount28_CheckedChanged(sender As Object, e As EventArgs) Handles optDealAmount28.CheckedChanged
        VB32DE_POS.Deals_24Form = False
        VB32DE_POS.Deals_28Form = True
        VB32DE_POS.Deals_32Form = False
        VB32DE_POS.Deals_36Form = False

        VB32DE_POS.myAmount = 28
        VB32DE_POS.bok = fSetSizes(VB32DE_POS.myAmount)

    End Sub
    Private Sub optDealAmount32_CheckedChanged(sender As Object, e As EventArgs) Handles optDealAmount32.CheckedChanged
        VB32DE_POS.Deals_24Form = False
        VB32DE_POS.Deals_28Form = False
        VB32DE_POS.Deals_32Form = True
        VB32DE_POS.Deals_36Form = False

        VB32DE_POS.myAmount = 32
        VB32DE_POS.bok = fSetSizes(VB32DE_POS.myAmount)

    End Sub
    Private Sub optDealAmount36_CheckedChanged(sender As Object, e As EventArgs) Handles optDealAmount36.CheckedChanged

        VB32DE_POS.Deals_24Form = False
        VB32DE_POS.Deals_28Form = False
        VB32DE_POS.Deals_32Form = False
        VB32DE_POS.Deals_36Form = True

        VB32DE_POS.myAmount = 36
        VB32DE_POS.bok = fSetSizes(VB32DE_POS.myAmount)

    End Sub
    ''' <summary>
    ''' Start 5 with 24 deals gives boards 5 to 28. CInt needs the combo text to be a number, which
    ''' holds for every entry fLoadForm adds.
    ''' </summary>
    Private Sub cbostartdeal_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cboStartDeal.SelectedIndexChanged

        lblStartDeal.Text = "First board # " & cboStartDeal.Text
        lblStartDeal.Refresh()

        lblStopDeal.Text = "Last board # " & VB32DE_POS.myAmount - 1 + CInt(cboStartDeal.Text)

    End Sub
    Private Sub cboOutFileName_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' Stores the trimmed choice without a date; fSetHeader adds lblDate, and Refresh repaints the
    ''' form and its caption at once.
    ''' </summary>
    Private Sub cboHeader_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboHeader.SelectedIndexChanged

        VB32DE_POS.sHeaderTextWithOutDate = cboHeader.Text.Trim()


        txtHeader.Text = fSetHeader()
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Each user move of the week slider recomputes the date with sldWeekOff.Value weeks added
    ''' before moving to the play weekday.
    ''' </summary>
    Private Sub sldWeekOff_Scroll(sender As Object, e As ScrollEventArgs) Handles sldWeekOff.Scroll
        myOK = fGetDateInfo(False)
    End Sub
    ''' <summary>
    ''' bok ends up False when a run is already marked in CalcNow or when the page or the conversion
    ''' failed.
    ''' </summary>
    Private Sub cmdStart_Click(sender As Object, e As EventArgs) Handles cmdStart.Click
        VB32DE_POS.bok = fStart()
    End Sub
    ''' <summary>
    ''' Opens the PDF through fLaunchAssociatedFile, then swaps back to Start and clears the status
    ''' label for the next run.
    ''' </summary>
    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        VB32DE_POS.bok = fLaunchAssociatedFile(VB32DE_POS.sFilePDF, False, False)
        cmdStart.Visible = True
        cmdStart.Select()
        cmdPrint.Visible = False
        lblWritingNow.Text = ""
    End Sub
    ''' <summary>
    ''' iAm is passed ByRef but only read. Ys and Ysg are shared, so each later fGeneratePSData call
    ''' uses the sizes from the most recent deal-count choice.
    ''' </summary>
    Private Function fSetSizes(ByRef iAm As Int32) As Boolean


        ' Board rows always share 19.2 units of height. Ys is 0.8 for 24 deals, about 0.6857 for
        ' 28, 0.6 for 32 and about 0.5333 for 36, equal to YsC32 at 32 deals. Ysg scales the same
        ' way and equals YsgC32 at 32 deals. iAm must not be 0.
        VB32DE_POS.Ys = 32 * VB32DE_POS.YsC32 / iAm
        VB32DE_POS.Ysg = 32 * VB32DE_POS.YsgC32 / iAm

        ' Form_Initialize reaches here before Load has filled cboStartDeal, and CInt of an
        ' empty Text throws. The label is therefore updated only once Load has set bLoadedOKlocal.
        ' With a DLM file the list holds only "1" and the boards start at iFirstDLM.
        If VB32DE_POS.bLoadedOKlocal Then
            lblStopDeal.Text = "Last board # " & iAm - 1 + IIf(VB32DE_POS.bHaveDLM, VB32DE_POS.iFirstDLM, CInt(cboStartDeal.Text))
        End If

        fSetSizes = True
    End Function

    ''' <summary>
    ''' Keeps at most three characters of the trimmed text in ScoreKeeper: typing " abcd " stores
    ''' abc, while the box still shows what was typed until it loses focus.
    ''' </summary>
    Private Sub txtScoreKeeper_TextChanged(sender As Object, e As EventArgs) Handles txtScoreKeeper.TextChanged
        If Len(txtScoreKeeper.Text.Trim()) > 3 Then
            VB32DE_POS.ScoreKeeper = txtScoreKeeper.Text.Trim().Substring(0, 3)
        Else
            VB32DE_POS.ScoreKeeper = txtScoreKeeper.Text.Trim()
        End If
    End Sub

    ''' <summary>
    ''' Writes the stored value back, so the user sees the cut text; this assignment raises
    ''' TextChanged again, which stores the same value.
    ''' </summary>
    Private Sub txtScoreKeeper_LostFocus(sender As Object, e As EventArgs) Handles txtScoreKeeper.LostFocus
        txtScoreKeeper.Text = VB32DE_POS.ScoreKeeper
    End Sub
End Class
