' Splits a keyword-style command string into a fixed eight-slot parameter array and sets the
' hand-print mode flags that the rest of the program reads from this module.
' splitBOScommandParameters clears the mode flags, finds the Option=, Event=, Session= and BOS=
' keywords, cuts the text between them, builds derived folder and file values, and validates them.
' It returns False after showing a message box on the first problem. The module also holds many
' public fields as shared program state. The Resources module creates its ResourceManager once, on
' first access, and reads icons through it.
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Public Module VB32DE_POS
    Public bNoWebData As Boolean = False
    Public bLoadedOKlocal As Boolean = False
    Public UsedGhostScriptDllRevision As Short
    ''' <summary>
    ''' In VB.NET each name in a multi-name declaration takes the trailing type, so all four flags
    ''' are Boolean; the same holds for the other comma lists here.
    ''' </summary>
    Public Deals_24Form, Deals_28Form, Deals_32Form, Deals_36Form As Boolean
    Public myAmount As Integer
    Public bHaveDLM As Boolean
    Public Ys As Double
    Public Const YsC32 As Double = 0.6
    Public YsgC32 As Double = 0.5
    Public Ysg As Double
    Public UP As Single
    Public OffFactor As Single
    Public MyYearNow, MyMonthNow, MyDayNow As Integer
    Public MyYearOffSet, MyMonthOffSet, MyDayOffSet As Integer
    Public MyJulian, AnyDay, MyWeekDay, myDoW As Integer
    Public iFirstDLM, iLastDLM, iMaxSD As Integer
    Public Startad As Boolean
    Public Printa_ut As Boolean
    Public MyFile As String
    Public MyFileOK As String
    Public sFileWEB As String
    Public sUsedFileName As String
    Public M_no As String
    Public M_ea As String
    Public M_so As String
    Public M_we As String
    Public ScoreKeeper As String
    Public M_fa As Integer
    Public M_bl As Integer
    Public M_nwyw As Integer
    Public CalcNow As Integer
    Public My_first_time As Boolean
    Public Loaded As Boolean
    Public unLoaded As Boolean
    Public DateSelected As Boolean
    Public Floppy As Boolean
    Public To_file As Boolean
    Public HideRaster As Boolean
    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds nine names, 0 through 8.
    ''' </summary>
    Public plNames(8) As String
    ''' <summary>
    ''' Returns True only when all eight slots of veltazo_realCommon.Params are non-empty and slot 0
    ''' is one of the four mode constants. The keywords are expected in the order Option, Event,
    ''' Session, BOS, because each value's length is the gap to the next keyword. Example:
    ''' "Option=Standard Event=Cup Session=Eve BOS=C:\Print\Out" gives "Standard", "Cup", "Eve",
    ''' "C:\Print\Out", slot 5 "Cup#Eve" and slot 7 "C:\Print".
    ''' </summary>
    Public Function splitBOScommandParameters(ByRef sCmd As String) As Boolean
        ' sample:
        ' "Option=Standard Event=Örebro Sports Hall 23/25 Oct 2015 Session=afternoon BOS=C:\FrontPrint\Data\handPrints"
        Dim iPof As Integer
        Dim iPevEn As Integer
        Dim iPeSess As Integer
        Dim iPeBOS As Integer
        Dim iLenevenTextConst, i As Integer
        Dim iLenSessTextConst As Integer
        Dim iLenBosTextConst As Integer
        Dim sWork, sTextPrint As String
        Dim iPeEn2 As Integer
        Dim bTheHandPrintTextOption As Boolean = False

        ' These lengths match "Event=", "Session=" and "BOS=", and are added to each keyword's
        ' start position to skip the keyword text.
        iLenevenTextConst = 6 ' Event=
        iLenSessTextConst = 8
        iLenBosTextConst = 4
        ' All mode flags are reset first, so "Standard" leaves every flag False and a failed parse
        ' leaves no stale mode behind.
        bHandPrintDefault = False
        bHandPrintUser = False
        bTheHandPrintTextOption = False
        bFrontKGBhandPrint = False
        sWork = String.Empty

        ' Turns off any active error handler, so a runtime error here goes to the caller instead
        ' of being handled in this routine.
        On Error GoTo 0

        ' Only a warning: parsing continues with the full string.
        If (Len(sCmd)) > 249 Then
            MsgBox("Probably too long command string" & vbCrLf & vbCrLf & "Command string = " & vbCrLf & sCmd, MsgBoxStyle.Exclamation, "Warning, please check outcome")
        End If

        sWork = Trim$(sCmd)

        ' Resizing without Preserve gives eight empty slots, so a slot that is never filled counts
        ' as empty in the check loop below.
        ReDim veltazo_realCommon.Params(7)

        ' The keyword search ignores case, but the values are cut from the original string, so
        ' they keep their case.
        iPof = InStr(LCase(sWork), LCase("Option="))
        iPevEn = InStr(LCase(sWork), LCase("Event="))
        iPeSess = InStr(LCase(sWork), LCase("Session="))
        iPeBOS = InStr(LCase(sWork), LCase("BOS="))

        ' A missing Option= is tolerated; any of the other three keywords missing stops the parse.
        If iPeBOS = 0 Or iPevEn = 0 Or iPeSess = 0 Then
            MsgBox("All needed parameter start points are not found." & vbCrLf & vbCrLf &
                   "Please check for correct FrontHandPrint program." & vbCrLf &
                   "Command string = " & vbCrLf & sCmd & vbCrLf &
                    "Routine= splitBoscommandParameters", MsgBoxStyle.Critical, "Error exiting")
            Return False
        End If

        If iPof = 0 And iPeBOS <> 0 And iPevEn <> 0 And iPeSess <> 0 Then
            bTheHandPrintTextOption = True
        End If

        If bTheHandPrintTextOption Then
            veltazo_realCommon.Params(0) = sFRT
        Else
            ' Example: with Option= at 1 and Event= at 17, the length is 17 - 1 - 7 = 9, giving
            ' "Standard " before trimming.
            veltazo_realCommon.Params(0) = Trim$(Mid(sWork, iPof + Len("Option="), iPevEn - iPof - Len("Option=")))
        End If

        veltazo_realCommon.Params(1) = Trim$(Mid(sWork, iPevEn + iLenevenTextConst, iPeSess - iPevEn - iLenevenTextConst))

        veltazo_realCommon.Params(2) = Trim$(Mid(sWork, iPeSess + iLenSessTextConst, iPeBOS - iPeSess - iLenSessTextConst))

        ' BOS is taken as the last keyword, so everything after it, spaces included, is the folder
        ' text.
        veltazo_realCommon.Params(3) = Trim$(Mid(sWork, iPeBOS + iLenBosTextConst))

        ' Slots 4 and 6 join the BOS folder and the event name with fixed subfolder names, and
        ' pass the result through myDelDouble.
        veltazo_realCommon.Params(4) = veltazo_realCommon.myDelDouble(veltazo_realCommon.Params(3) & "\" & veltazo_realCommon.Params(1) & "\data\")

        ' The event and session are joined with "#".
        veltazo_realCommon.Params(5) = veltazo_realCommon.Params(1) & "#" & veltazo_realCommon.Params(2)


        veltazo_realCommon.Params(6) = veltazo_realCommon.myDelDouble(veltazo_realCommon.Params(3) & "\" & veltazo_realCommon.Params(1) & "\dump\")

        veltazo_realCommon.Params(7) = veltazo_realCommon.Params(3)

        ' Slot 7 drops the last path segment, so "C:\Print\Out" becomes "C:\Print"; a value
        ' without a backslash is kept whole.
        iPeEn2 = InStrRev(veltazo_realCommon.Params(7), "\")
        If iPeEn2 > 0 Then
            veltazo_realCommon.Params(7) = Left$(veltazo_realCommon.Params(7), iPeEn2 - 1)
        End If

        ' Without Option= the mode ends as "User", which overwrites the sFRT value set above, so
        ' bHandPrintUser is the flag that gets set.
        If bTheHandPrintTextOption Then
            veltazo_realCommon.Params(0) = sUSR
        End If

        ' Only the first empty slot is reported, because the routine returns at once.
        For i = LBound(veltazo_realCommon.Params) To UBound(veltazo_realCommon.Params)
            If Len(veltazo_realCommon.Params(i)) = 0 Then
                If i = 0 Then
                    sTextPrint = "No option value"
                ElseIf i = 1 Then
                    sTextPrint = "No event name"
                ElseIf i = 2 Then
                    sTextPrint = "No session info"
                ElseIf i = 3 Then
                    sTextPrint = "No BOS folder name"
                ElseIf (i = 4) Then
                    sTextPrint = "Folder name"
                ElseIf (i = 5) Then
                    sTextPrint = "File body"
                ElseIf (i = 6) Then
                    sTextPrint = "dump directrory for selected event"
                ElseIf (i = 7) Then
                    sTextPrint = "Just bos and nothing more"
                Else
                    sTextPrint = "Perhaps a new parameter"
                End If
                MsgBox(sTextPrint & vbCrLf & " in command string " & vbCrLf & vbCrLf & "Command string = " & vbCrLf & sCmd & vbCrLf &
                       "Routine= splitBoscommandParameters", MsgBoxStyle.Critical, "Error exiting")
                Return False
            End If
        Next i

        ' Slot 0 is checked against the four mode constants; any other text, such as an unknown
        ' Option= value, is rejected.
        If Params(0) <> sSTD And Params(0) <> sHPdefault And Params(0) <> sFRT And Params(0) <> sUSR Then
            MsgBox("First command parameter is incorrect", MsgBoxStyle.Critical, "Error, exiting")
            Return False
        End If
        If (Params(0) = sHPdefault) Then
            bHandPrintDefault = True
        ElseIf Params(0) = sUSR Then
            bHandPrintUser = True
        ElseIf Params(0) = sFRT Then
            bFrontKGBhandPrint = True
        End If

        Return True
    End Function
    Public bDMPinProgram As Boolean
    Public bDMPinevent As Boolean
    Public blandscapefromini As Boolean
    Public bblddeal As Boolean
    Public bbldheader As Boolean
    Public baddevent As Boolean
    Public badddate As Boolean
    Public bmustusepbn As Boolean
    Public bloadedok As Boolean
    Public bexitprogram As Boolean
    Public bininotfound As Boolean
    Public binfotextonce As Boolean
    Public stxtheadarr(25) As String
    Public sFilePS, sFilePDF, sFileBody, sprintinifile, shandprintinifile, mybigdealinifile, morder As String
    Public bok As Boolean
    Public bIsBos As Boolean
    Public bWEBavailable As Boolean
    ''' <summary>
    ''' Fixed True at compile time, so any branch on it always takes the same path.
    ''' </summary>
    Public Const bIsOSnt4 As Boolean = True
    ''' <summary>
    ''' These four strings are the only Option= values that splitBOScommandParameters accepts.
    ''' </summary>
    Public Const sHPdefault As String = "Default"
    Public Const sUSR As String = "User"
    Public Const sSTD As String = "Standard"
    Public Const sFRT As String = "FrontKGBhandPrint"
    Public bHandPrintDefault As Boolean
    Public bHandPrintUser As Boolean
    Public bFrontKGBhandPrint As Boolean
    Public Const sFR As String = "From board="
    Public Const sTo As String = "To board="
    Public Const MODAL As Short = 1
    Public sHeaderTextWithOutDate As String
    ''' <summary>
    ''' The standard Win32 mouse_event flags: 32768 (&amp;H8000) makes dx and dy absolute,
    ''' normalized coordinates, and 1 requests a move.
    ''' </summary>
    Public Const MOUSEEVENTF_ABSOLUTE As Integer = 32768

    Public Const MOUSEEVENTF_MOVE As Integer = 1

    Public sJstenFrBo, sJstenToBo As String
    Public dscalefactorx, dscalefactory As Double

    ''' <summary>
    ''' Win32 entry point from user32. The flags above go in dwFlags; with the absolute flag,
    ''' coordinates span 0 to 65535 across the screen.
    ''' </summary>
    Public Declare Sub mouse_event Lib "user32" (ByVal dwFlags As Integer, ByVal dx As Integer, ByVal Dy As Integer, ByVal cButtons As Integer, ByVal dwExtraInfo As Integer)


    ''' <summary>
    ''' Win32 call that returns a system measurement, such as screen size, for the index passed in
    ''' nIndex.
    ''' </summary>
    Public Declare Function GetSystemMetrics Lib "user32" (ByVal nIndex As Integer) As Integer
End Module

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        ''' <summary>
        ''' Stays Nothing until the ResourceManager property is first read.
        ''' </summary>
        Private resourceMan As Global.System.Resources.ResourceManager

        ''' <summary>
        ''' While this stays Nothing, lookups use the thread's current UI culture.
        ''' </summary>
        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' The manager is created on first access only, and later reads reuse the cached
                ' instance.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    ' "PreScoredForm.Resources" is the base name of the resource set embedded in
                    ' this assembly.
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("PreScoredForm.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ico0_VELTAZO() As System.Drawing.Icon
            Get
                ' All four icon properties follow the same pattern: the lookup uses the Culture
                ' override, and a missing resource comes back as Nothing, which CType passes
                ' through unchanged.
                Dim objectValue As Object = ResourceManager.GetObject("ico0_VELTAZO", resourceCulture)
                Return CType(objectValue, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ico1_PBN() As System.Drawing.Icon
            Get
                Dim objectValue As Object = ResourceManager.GetObject("ico1_PBN", resourceCulture)
                Return CType(objectValue, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ico2_VELTAZO() As System.Drawing.Icon
            Get
                Dim objectValue As Object = ResourceManager.GetObject("ico2_VELTAZO", resourceCulture)
                Return CType(objectValue, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ico3_FENRIREL() As System.Drawing.Icon
            Get
                Dim objectValue As Object = ResourceManager.GetObject("ico3_FENRIREL", resourceCulture)
                Return CType(objectValue, System.Drawing.Icon)
            End Get
        End Property

    End Module
End Namespace
