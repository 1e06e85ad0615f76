' Writes a PostScript document as text lines to the file number in myHdl: myHeader starts it and
' defines, through mkDiacriticPostCode, the ReEncode procedure and newcodes table that every font
' selection from myMakeFonts needs, and myFooter ends it. In between, drawing and text routines
' each build one command string, mostly from centimetre values that cmTostring turns into points,
' optionally measured from the page top. They share module state: currentX and currentY as the pen
' for relative segments, the last line width cached inside setLineWidth, and mtOld, the last font,
' so setup text is written only on change. fMakePSfromJPG, fScaleLogo and fReadImageCode prepare
' and read an external logo file.
Imports System.Math, PreScoredForm.VB32DE_POS
Imports System.IO
Public Module veltazo_Postscript
    ''' <summary>
    ''' bgStr is a shared scratch buffer: mkDiacriticPostCode and the text writers rebuild it from
    ''' the start on each call and write it out, so its content only means something until the next
    ''' such call.
    ''' </summary>
    Public sJPGconv, bgStr As String
    Public Const bDebugPS As Boolean = False
    Public myDir As String
    Public myPrgInfo As String
    ''' <summary>
    ''' myHdl is the file number that almost every routine here passes to PrintLine, so it must be
    ''' open before myHeader runs and stay open while drawing and text calls are made.
    ''' </summary>
    Public myHdl, myHdlPS As Integer
    Public myFirst As Boolean
    ''' <summary>
    ''' Pen position in centimetres kept between calls: myBezier and myLine use it as the origin of
    ''' their relative offsets and move it to the segment end, and myCircleArc sets it to the arc
    ''' end, so the order of these calls decides where each segment starts.
    ''' </summary>
    Public currentX, currentY As Double
    Public Structure CMYKmodel
        Public fillCyan As Double
        Public fillMagenta As Double
        Public fillYellow As Double
        Public fillBlack As Double
    End Structure
    ''' <summary>
    ''' JANNElogo reads the three colour channels first and falls back to fillGrey only when their
    ''' sum is zero; it clamps each value it uses to the range 0 to 1.
    ''' </summary>
    Public Structure RGBmodel
        Public fillRed As Double
        Public fillGreen As Double
        Public fillBlue As Double
        Public fillGrey As Double
    End Structure

    ''' <summary>
    ''' x_left and y_bott anchor the logo in centimetres measured from the page bottom; He scales
    ''' the design units (by He/JaHE in JANNElogo, He/140 in the first version), rot is in degrees
    ''' and center picks the start point.
    ''' </summary>
    Public Structure JANmodel
        Public x_left As Double
        Public y_bott As Double
        Public He As Double
        Public LineW As Double
        Public RGB As RGBmodel
        Public rot As Integer
        Public center As Boolean
        Public iHdl As Integer
    End Structure
    ''' <summary>
    ''' mXX and mYY are centimetres; bFromBottom is passed to cmTostring as its x flag, so True
    ''' keeps mYY measured from the bottom and False measures it from the top. Size is the font
    ''' size, converted to points, and in myWrite also the line pitch in centimetres; Type 1 to 4
    ''' picks the family in myMakeFonts.
    ''' </summary>
    Public Structure TextModel
        Public mTxt As String
        Public mXX As Double
        Public mYY As Double
        Public lW As Double
        Public Size As Double
        Public rot As Integer
        Public bolD As Boolean
        Public center As Boolean
        Public iHdl, iExpand, iEqualLength, Type As Integer
        Public RGB_G As RGBmodel
        Public bFromBottom As Boolean
    End Structure
    ''' <summary>
    ''' X1 and Y1 are read only when newPath is True; the x2r/y2r, x3r/y3r and x4r/y4r pairs are the
    ''' two control points and the end point, each an offset from the pen position at the start of
    ''' the segment, not from each other.
    ''' </summary>
    Public Structure BezModel
        Public X1 As Double
        Public x2r As Double
        Public x3r As Double
        Public x4r As Double
        Public Y1 As Double
        Public y2r As Double
        Public y3r As Double
        Public y4r As Double
        Public lW As Double
        Public newPath As Boolean
        Public iHdl As Integer
    End Structure
    ''' <summary>
    ''' Centre and radius are centimetres, not flipped; frAn and toAn are degrees in the form
    ''' PostScript arc takes them, drawn counter-clockwise from frAn to toAn.
    ''' </summary>
    Public Structure circleModel
        Public Xc As Double
        Public Yc As Double
        Public r As Double
        Public lW As Double
        Public frAn As Double
        Public toAn As Double
        Public newPath As Boolean
        Public iHdl As Integer
    End Structure
    ''' <summary>
    ''' X1 and Y1 only count when newPath is True; otherwise the segment starts at the current pen
    ''' position and x2r, y2r give the end as an offset.
    ''' </summary>
    Public Structure LineModel
        Public X1 As Double
        Public x2r As Double
        Public Y1 As Double
        Public y2r As Double
        Public lW As Double
        Public newPath As Boolean
        Public iHdl As Integer
    End Structure

    Public bEz As BezModel
    Public lnP As LineModel
    Public ciP As circleModel
    Public myText As TextModel
    ''' <summary>
    ''' mtOld keeps the font fields of the last text written; all four text writers compare bolD,
    ''' Size and Type with it and skip myMakeFonts when the three match, so a font set by one writer
    ''' also counts for the others.
    ''' </summary>
    Public myTextWdata As TextModel, mtOld As TextModel
    ''' <summary>
    ''' The apex is at x_top, y_top and He is the height; top_up True puts the base He below the
    ''' apex, False puts it above. LineW goes to setlinewidth as it stands, in points, and equal
    ''' fillGrey and lineGrey mean the triangle is filled only.
    ''' </summary>
    Public Structure TRImodel
        Public x_top As Double
        Public y_top As Double
        Public He As Double
        Public LineW As Double
        Public fillGrey As Double
        Public lineGrey As Double
        Public top_up As Boolean
    End Structure
    Public TrI As TRImodel
    Public JANlogo As JANmodel
    ''' <summary>
    ''' JaHE is the design height for JANNElogo: every offset there is multiplied by He/JaHE, so
    ''' passing He = 230 draws the offsets at face value. JaBeX and JaBeY place the start point when
    ''' center is False.
    ''' </summary>
    Public Const JaHE As Double = 230
    Public Const JaBeX As Double = 62
    Public Const JaWI As Double = 203
    Public Const JaBeY As Double = 170
    ''' <summary>
    ''' Page size in centimetres; cmTostring subtracts a y value from the portrait height, or in
    ''' landscape from the portrait width, to measure it from the top edge.
    ''' </summary>
    Public Const A4HightPortrait As Double = 29.7301778#
    Public Const A4WidthPortrait As Double = 21.02241039#
    Public Const A4WidthLandscape As Double = A4HightPortrait
    Public Const A4HightLandscape As Double = A4WidthPortrait
    Public A4hight As Double
    ''' <summary>
    ''' Page size in points, used for the header's BoundingBox and PageSize and for placing the logo
    ''' in fScaleLogo.
    ''' </summary>
    Public Const pWidthPortrait As Integer = 595
    Public Const pHightPortrait As Integer = 842
    Public Const pWidthLandscape As Integer = 842
    Public Const pHightlandscape As Integer = 595
    ''' <summary>
    ''' bPortrait chooses the flip height in cmTostring and the page box in myHeader and fScaleLogo;
    ''' bHasJPG adds the extra document comments in myHeader.
    ''' </summary>
    Public bPortrait, bHasJPG, bJPG As Boolean
    Public mLeftM, mUpperM As Double
    Public Const InchInCm As Double = 2.54
    Public Const PointsInInch As Double = 72
    ''' <summary>
    ''' myDirPri makes myHeader and myFooter wrap the document in PJL job commands; mypageN is the
    ''' page count myFooter writes into the trailer.
    ''' </summary>
    Public myDirPri As Boolean
    Public mypageN As Integer
    ''' <summary>
    ''' sLogoFilePS names the logo PostScript file that fScaleLogo waits for and rewrites and
    ''' fReadImageCode reads.
    ''' </summary>
    Public sLogoFile, sLogoFilePS, sLogoFilePStemp, LineWidth As String
    ''' <summary>
    ''' Draws the logo in design units scaled by He/140 as one grey-filled path written to myHdl.
    ''' The first four Bezier segments put their control points at 0.5523 of each quarter span
    ''' (9.6649875 of 17.5 and 11.0457 of 20), the usual factor for arc-like curves, so they trace
    ''' an ellipse 35 wide and 40 high starting at its lowest point. The later segments continue the
    ''' same subpath from there, and their x offsets (−34.5+17−15+35+15+15+35+15−15+1+14−35−15−32.5)
    ''' and y offsets both add up to 0, so the outline returns to the start.
    ''' </summary>
    Public Function JANNElogoFirstversion(ByRef iNp As JANmodel, ByRef ihdlJA As Integer) As Integer
        Dim strC As String, iPos As Integer
        Dim sToPS As String = ""
        bEz.newPath = False : lnP.newPath = False
        lnP.lW = 0.0001 : bEz.lW = 0.0001
        ' fillGrey becomes text by implicit conversion in the current culture, so a comma decimal
        ' separator is swapped for the period PostScript needs; only the first comma is changed.
        strC = iNp.RGB.fillGrey
        If Len(strC) = 0 Then
            strC = 0.9
        End If
        iPos = InStr(strC, ",")
        If iPos > 0 Then Mid(strC, iPos, 1) = "."
        sToPS = "newpath " & vbCrLf
        bEz.X1 = iNp.x_left + 42.5 * iNp.He / 140
        bEz.Y1 = iNp.y_bott + 100 * iNp.He / 140
        lnP.X1 = bEz.X1 : lnP.Y1 = bEz.Y1
        bEz.x2r = 9.6649875 * iNp.He / 140 : bEz.y2r = 0
        bEz.x3r = 17.5 * iNp.He / 140 : bEz.y3r = 8.9543 * iNp.He / 140
        bEz.x4r = 17.5 * iNp.He / 140 : bEz.y4r = 20 * iNp.He / 140
        ' Only this first segment starts a new subpath with moveto; every later Bezier and line
        ' continues from where the previous one ended.
        bEz.newPath = True
        sToPS = sToPS & myBezier(bEz)
        bEz.newPath = False
        bEz.y2r = 11.0457 * iNp.He / 140 : bEz.x2r = 0
        bEz.y3r = 20 * iNp.He / 140 : bEz.x3r = (9.6649875 - 17.5) * iNp.He / 140
        bEz.x4r = -17.5 * iNp.He / 140 : bEz.y4r = 20 * iNp.He / 140
        sToPS = sToPS & myBezier(bEz) & vbCrLf
        bEz.x2r = -9.6649875 * iNp.He / 140 : bEz.y2r = 0
        bEz.x3r = -17.5 * iNp.He / 140 : bEz.y3r = -8.9543 * iNp.He / 140
        bEz.x4r = -17.5 * iNp.He / 140 : bEz.y4r = -20 * iNp.He / 140
        sToPS = sToPS & myBezier(bEz)
        bEz.y2r = -11.0457 * iNp.He / 140 : bEz.x2r = 0
        bEz.y3r = -20 * iNp.He / 140 : bEz.x3r = (17.5 - 9.6649875) * iNp.He / 140
        bEz.x4r = 17.5 * iNp.He / 140 : bEz.y4r = -20 * iNp.He / 140
        sToPS = sToPS & myBezier(bEz) & vbCrLf
        lnP.x2r = -34.5 * iNp.He / 140 : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP) : lnP.newPath = False
        lnP.y2r = -35 * iNp.He / 140 : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.x2r = 17 * iNp.He / 140 : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.y2r = -30 * iNp.He / 140 : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP) & vbCrLf
        lnP.x2r = -15 * iNp.He / 140 : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.y2r = -35 * iNp.He / 140 : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.x2r = 35 * iNp.He / 140 : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        bEz.x2r = 7.5 * iNp.He / 140 : bEz.y2r = 0
        bEz.x3r = 15 * iNp.He / 140 : bEz.y3r = 7.5 * iNp.He / 140
        bEz.x4r = 15 * iNp.He / 140 : bEz.y4r = 15 * iNp.He / 140
        sToPS = sToPS & myBezier(bEz)
        lnP.y2r = 50 * iNp.He / 140 : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.x2r = 15 * iNp.He / 140 : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.y2r = -65 * iNp.He / 140 : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.x2r = 35 * iNp.He / 140 : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.y2r = 65 * iNp.He / 140 : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP) & vbCrLf
        lnP.x2r = 15 * iNp.He / 140 : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.y2r = 35 * iNp.He / 140 : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.x2r = -15 * iNp.He / 140 : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.y2r = 4 * iNp.He / 140 : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP) & vbCrLf
        bEz.x2r = 0 : bEz.y2r = 0.5 * iNp.He / 140
        bEz.x3r = 0.5 * iNp.He / 140 : bEz.y3r = 1 * iNp.He / 140
        bEz.x4r = 1 * iNp.He / 140 : bEz.y4r = 1 * iNp.He / 140
        sToPS = sToPS & myBezier(bEz)
        lnP.x2r = 14 * iNp.He / 140 : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.y2r = 35 * iNp.He / 140 : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.x2r = -35 * iNp.He / 140 : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        bEz.x2r = -7.5 * iNp.He / 140 : bEz.y2r = 0
        bEz.x3r = -15 * iNp.He / 140 : bEz.y3r = -7.5 * iNp.He / 140
        bEz.x4r = -15 * iNp.He / 140 : bEz.y4r = -15 * iNp.He / 140
        sToPS = sToPS & myBezier(bEz)
        lnP.y2r = -25 * iNp.He / 140 : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.x2r = -32.5 * iNp.He / 140 : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        ' Fill and the grey level are written together with the path, then the colour goes back to
        ' black so later drawing doesn't inherit the logo grey.
        sToPS = sToPS & " closepath " & strC & _
            " setgray fill "
        sToPS = sToPS & "0.0 setgray"
        PrintLine(myHdl, sToPS)
        Return (-1)
    End Function
    ''' <summary>
    ''' Draws the logo as one filled path scaled by He/JaHE, writing the colour first and the path
    ''' second to myHdl. The first four Bezier segments use 16.56855 = 30 × 0.55228, the usual
    ''' factor for quarter-circle Bezier arcs, so they draw a circle of radius 30 design units from
    ''' its lowest point. The straight and curved segments that follow continue the same subpath
    ''' from that point because lnP.newPath stays False. Coordinates go through cmTostring with the
    ''' x flag, so y is measured from the page bottom.
    ''' </summary>
    Public Function JANNElogo(ByRef iNp As JANmodel, ByRef ihdlJA As Integer) As Integer
        Dim strC As String
        Dim bColor As Boolean
        Dim sToPS As String = ""
        bEz.newPath = False : lnP.newPath = False
        lnP.lW = 0.0001 : bEz.lW = 0.0001
        ' With a rotation, the coordinate system is moved to the centred start point and turned,
        ' and the path below then starts at 0,0; the pivot is that centred point whatever center
        ' says, and the grestore near the end undoes both.
        If iNp.rot <> 0 Then
            sToPS = "gsave " & cmTostring(iNp.x_left + (-39.5) * iNp.He / JaHE, True) & " "
            sToPS = sToPS & cmTostring(iNp.y_bott + 55 * iNp.He / JaHE, True) & " translate "
            sToPS = sToPS & CStr(iNp.rot) & " rotate " & vbCrLf
        End If
        ' A non-zero RGB sum selects setrgbcolor with each channel clamped to 0 to 1; iNp is
        ' ByRef, so the clamped values are written back into the caller's structure. Example: red
        ' 1.4, green 0, blue 0 becomes "1.0000 0.0000 0.0000 setrgbcolor".
        If iNp.RGB.fillBlue + iNp.RGB.fillGreen + iNp.RGB.fillRed <> 0 Then
            bColor = True
            If iNp.RGB.fillRed > 1 Then iNp.RGB.fillRed = 1
            If iNp.RGB.fillRed <= 0 Then iNp.RGB.fillRed = 0
            If iNp.RGB.fillGreen > 1 Then iNp.RGB.fillGreen = 1
            If iNp.RGB.fillGreen <= 0 Then iNp.RGB.fillGreen = 0
            If iNp.RGB.fillBlue > 1 Then iNp.RGB.fillBlue = 1
            If iNp.RGB.fillBlue <= 0 Then iNp.RGB.fillBlue = 0
            strC = MyNumTostring(iNp.RGB.fillRed, 4) & " " & _
                MyNumTostring(iNp.RGB.fillGreen, 4) & " " & _
                MyNumTostring(iNp.RGB.fillBlue, 4)

        Else
            ' Without colour the grey level is used, clamped the same way, and a zero grey falls
            ' back to 0.9, a light grey.
            If iNp.RGB.fillGrey <> 0 Then
                If iNp.RGB.fillGrey > 1 Then iNp.RGB.fillGrey = 1
                If iNp.RGB.fillGrey <= 0 Then iNp.RGB.fillGrey = 0
                bColor = False
                strC = MyNumTostring(iNp.RGB.fillGrey, 4)
            Else
                bColor = False
                strC = "0.9"
            End If
        End If
        If bColor Then
            sToPS = sToPS & strC & " setrgbcolor "
        Else
            sToPS = sToPS & strC & " setgray "
        End If
        ' The colour goes out on its own line before the path, and the fill at the end paints with
        ' it.
        PrintLine(myHdl, sToPS)
        sToPS = "newpath " & vbCrLf
        ' Start point: the origin when rotated, (−39.5, 55) design units from the anchor when
        ' centred, otherwise (JaBeX, JaBeY) = (62, 170). Example: He = 115 halves the units, so
        ' the uncentred start is x_left + 31, y_bott + 85.
        If iNp.rot <> 0 Then
            bEz.X1 = 0 : bEz.Y1 = 0
        Else
            If iNp.center Then
                bEz.X1 = iNp.x_left + (-39.5) * iNp.He / JaHE
                bEz.Y1 = iNp.y_bott + 55 * iNp.He / JaHE
            Else
                bEz.X1 = iNp.x_left + JaBeX * iNp.He / JaHE
                bEz.Y1 = iNp.y_bott + JaBeY * iNp.He / JaHE
            End If
        End If
        lnP.X1 = bEz.X1 : lnP.Y1 = bEz.Y1
        bEz.x2r = (30 - 13.43145) * iNp.He / JaHE : bEz.y2r = 0
        bEz.x3r = 30 * iNp.He / JaHE : bEz.y3r = 13.43145 * iNp.He / JaHE
        bEz.x4r = 30 * iNp.He / JaHE : bEz.y4r = 30 * iNp.He / JaHE
        bEz.newPath = True
        sToPS = sToPS & myBezier(bEz)
        bEz.newPath = False
        bEz.y2r = (30 - 13.43145) * iNp.He / JaHE : bEz.x2r = 0
        bEz.y3r = 30 * iNp.He / JaHE : bEz.x3r = -13.43145 * iNp.He / JaHE
        bEz.x4r = -30 * iNp.He / JaHE : bEz.y4r = 30 * iNp.He / JaHE
        sToPS = sToPS & myBezier(bEz) & vbCrLf
        bEz.x2r = -(30 - 13.43145) * iNp.He / JaHE : bEz.y2r = 0
        bEz.x3r = -30 * iNp.He / JaHE : bEz.y3r = -13.43145 * iNp.He / JaHE
        bEz.x4r = -30 * iNp.He / JaHE : bEz.y4r = -30 * iNp.He / JaHE
        sToPS = sToPS & myBezier(bEz)
        bEz.y2r = -(30 - 13.43145) * iNp.He / JaHE : bEz.x2r = 0
        bEz.y3r = -30 * iNp.He / JaHE : bEz.x3r = 13.43145 * iNp.He / JaHE
        bEz.x4r = 30 * iNp.He / JaHE : bEz.y4r = -30 * iNp.He / JaHE
        sToPS = sToPS & myBezier(bEz) & vbCrLf
        ' The first straight segment starts where the fourth arc ended, which is the circle's
        ' lowest point, because lnP.newPath is False.
        lnP.x2r = -62 * iNp.He / JaHE : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP) : lnP.newPath = False
        lnP.y2r = -60 * iNp.He / JaHE : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.x2r = 31 * iNp.He / JaHE : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.y2r = -47 * iNp.He / JaHE : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP) & vbCrLf
        lnP.x2r = -28 * iNp.He / JaHE : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.y2r = -63 * iNp.He / JaHE : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.x2r = 60 * iNp.He / JaHE : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        bEz.x2r = 15 * iNp.He / JaHE : bEz.y2r = 0
        bEz.x3r = 30 * iNp.He / JaHE : bEz.y3r = 12.5 * iNp.He / JaHE
        bEz.x4r = 30 * iNp.He / JaHE : bEz.y4r = 25 * iNp.He / JaHE
        sToPS = sToPS & myBezier(bEz)
        lnP.y2r = 85 * iNp.He / JaHE : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.x2r = 23 * iNp.He / JaHE : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.y2r = -110 * iNp.He / JaHE : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.x2r = 60 * iNp.He / JaHE : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.y2r = 110 * iNp.He / JaHE : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP) & vbCrLf
        lnP.x2r = 27 * iNp.He / JaHE : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.y2r = 60 * iNp.He / JaHE : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.x2r = -27 * iNp.He / JaHE : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.y2r = 6.5 * iNp.He / JaHE : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP) & vbCrLf
        bEz.x2r = 0 : bEz.y2r = 1 * iNp.He / JaHE
        bEz.x3r = 1 * iNp.He / JaHE : bEz.y3r = 2 * iNp.He / JaHE
        bEz.x4r = 2 * iNp.He / JaHE : bEz.y4r = 2 * iNp.He / JaHE
        sToPS = sToPS & myBezier(bEz)
        lnP.x2r = 24 * iNp.He / JaHE : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.y2r = 51.5 * iNp.He / JaHE : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.x2r = -53 * iNp.He / JaHE : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        bEz.x2r = -16.5 * iNp.He / JaHE : bEz.y2r = 0
        bEz.x3r = -33 * iNp.He / JaHE : bEz.y3r = -12.5 * iNp.He / JaHE
        bEz.x4r = -33 * iNp.He / JaHE : bEz.y4r = -25 * iNp.He / JaHE
        sToPS = sToPS & myBezier(bEz)
        lnP.y2r = -35 * iNp.He / JaHE : lnP.x2r = 0
        sToPS = sToPS & myLine(lnP)
        lnP.x2r = -54 * iNp.He / JaHE : lnP.y2r = 0
        sToPS = sToPS & myLine(lnP)
        ' The x offsets after the circle add up to 0 (−62+31−28+60+30+23+60+27−27+2+24−53−33−54)
        ' and so do the y offsets, so the outline ends at the circle's start; changing one offset
        ' moves the closing edge unless another is balanced.
        sToPS = sToPS & " closepath fill "
        If iNp.rot <> 0 Then
            sToPS = sToPS & " grestore "
        End If
        sToPS = sToPS & "0.0 setgray"
        PrintLine(myHdl, sToPS)
        Return (-1)
    End Function
    ''' <summary>
    ''' Builds one curveto from offsets relative to currentX/currentY and then moves the pen to the
    ''' end point, so successive calls chain into one outline. With newPath it first sets the pen to
    ''' X1/Y1 and prepends moveto; it never writes newpath, so the caller does. All coordinates pass
    ''' through cmTostring with the x flag, so y is not flipped. Example: pen at (2, 3) with x4r,
    ''' y4r = (2, 2) leaves the pen at (4, 5) for the next segment.
    ''' </summary>
    Public Function myBezier(ByRef posB As BezModel) As String
        Dim strX1, strX2, strX3, strX4 As String
        Dim strY1, strY2, strY3, strY4, sToPS As String
        If posB.newPath Then
            currentX = posB.X1 : currentY = posB.Y1
        End If
        strX1 = cmTostring(currentX, True) : strY1 = cmTostring(currentY, True)
        strX2 = cmTostring(currentX + posB.x2r, True) : strY2 = cmTostring(currentY + posB.y2r, True)
        strX3 = cmTostring(currentX + posB.x3r, True) : strY3 = cmTostring(currentY + posB.y3r, True)
        strX4 = cmTostring(currentX + posB.x4r, True) : strY4 = cmTostring(currentY + posB.y4r, True)
        currentX = currentX + posB.x4r : currentY = currentY + posB.y4r
        ' setLineWidth returns empty text when lW equals the width it wrote last, so a run of
        ' segments with the same lW writes setlinewidth only once.
        sToPS = setLineWidth(posB.lW)
        If posB.newPath Then sToPS = sToPS & strX1 & " " & strY1 & " moveto "
        sToPS = sToPS & strX2 & " " & strY2 & " " & _
            strX3 & " " & strY3 & " " & strX4 & " " & strY4
        sToPS = sToPS & " curveto "
        myBezier = sToPS
    End Function
    ''' <summary>
    ''' Straight-segment counterpart of myBezier: same pen handling, same newPath rule and same
    ''' unflipped coordinates, ending with one lineto.
    ''' </summary>
    Public Function myLine(ByRef posL As LineModel) As String

        Dim strX1, strX2, strY1, strY2 As String
        Dim sToPS As String
        If posL.newPath Then
            currentX = posL.X1 : currentY = posL.Y1
        End If
        sToPS = setLineWidth(posL.lW)
        strX1 = cmTostring(currentX, True) : strY1 = cmTostring(currentY, True)
        strX2 = cmTostring(currentX + posL.x2r, True) : strY2 = cmTostring(currentY + posL.y2r, True)
        currentX = posL.x2r + currentX : currentY = posL.y2r + currentY
        If posL.newPath Then sToPS = sToPS & strX1 & " " & strY1 & " moveto "
        sToPS = sToPS & strX2 & " " & strY2 & " lineto "
        myLine = sToPS
    End Function
    ''' <summary>
    ''' Writes one arc and sets the pen to the arc's end at angle toAn, the point where PostScript's
    ''' arc ends, so relative segments after it continue there. Unlike myBezier and myLine it writes
    ''' newpath itself when newPath is True. lW goes to setLineWidth without unit conversion, and
    ''' the angles are written with CStr.
    ''' </summary>
    Public Function myCircleArc(ByRef ciL As circleModel) As String
        Dim strX1, strXR As String
        Dim strY1, sToPS As String
        strX1 = cmTostring(ciL.Xc, True) : strY1 = cmTostring(ciL.Yc, True)
        strXR = cmTostring(ciL.r, True)
        currentX = ciL.Xc + ciL.r * Cos(mPiD180 * ciL.toAn)
        currentY = ciL.Yc + ciL.r * Sin(mPiD180 * ciL.toAn)
        sToPS = ""
        If ciL.newPath Then
            sToPS = " newpath "
        End If
        sToPS = sToPS & setLineWidth(ciL.lW)
        sToPS = sToPS & strX1 & " " & strY1 & " " & strXR & " "
        sToPS = sToPS & CStr(ciL.frAn) & " " & _
            CStr(ciL.toAn) & " arc "
        myCircleArc = sToPS
    End Function
    ''' <summary>
    ''' Draws four equilateral triangles through makeTRI: an upward black one with a 0.92 grey one
    ''' inside, then a downward black one with a 0.85 grey one inside. Each inner triangle is inset
    ''' by t on all sides; for an equilateral triangle that lowers the apex by 2t and shortens the
    ''' height by 3t, which is the change between each pair. All four share the module TrI, so
    ''' fields set once, such as x_top and LineW, carry over. Example H = 6, t = 0.2: the inner
    ''' upward triangle has apex yL + 5.6, height 5.4, base yL + 0.2.
    ''' </summary>
    Public Function KGBlogoToLineCenter(ByRef xL As Double, ByRef yL As Double, _
    ByRef H As Double, ByRef t As Double, ByRef ihdlLO As Integer) As Integer
        ' makeTRI spreads the base H/√3 to each side of x_top, so with the apex √3·H/2 right of xL
        ' the left base corner of the outer triangle lies at about xL + 0.289·H.
        TrI.x_top = xL + Sqrt(3) * H / 2 : TrI.y_top = yL + H
        TrI.He = H
        TrI.LineW = 0.001 : TrI.fillGrey = 0 : TrI.lineGrey = TrI.fillGrey
        TrI.top_up = True
        myOK = makeTRI(TrI, ihdlLO)
        TrI.y_top = yL + H - 2 * t
        TrI.He = H - 3 * t
        TrI.fillGrey = 0.92 : TrI.lineGrey = TrI.fillGrey
        myOK = makeTRI(TrI, ihdlLO)
        ' The downward pair starts 1.5t below yL; with H = 6 and t = 0.2 the black triangle spans
        ' yL − 0.3 to yL + 3.15 and the grey one yL + 0.1 to yL + 2.95.
        TrI.y_top = yL - t * 3 / 2
        TrI.He = H / 2 + 9 * t / 4
        TrI.fillGrey = 0 : TrI.lineGrey = TrI.fillGrey
        TrI.top_up = False
        myOK = makeTRI(TrI, ihdlLO)
        TrI.y_top = yL + t / 2
        TrI.He = H / 2 - 3 * t / 4
        TrI.fillGrey = 0.85 : TrI.lineGrey = TrI.fillGrey
        myOK = makeTRI(TrI, ihdlLO)
        KGBlogoToLineCenter = -1
    End Function
    ''' <summary>
    ''' Same geometry as KGBlogoToLineCenter with other shades: the inner upward triangle is 0.85
    ''' grey, the outer downward triangle is white with a black outline, and the inner downward
    ''' triangle is 0.92 grey. Because that white triangle's fill and line greys differ, makeTRI
    ''' fills it and then strokes its edge in a second path.
    ''' </summary>
    Public Function KGBlogoToLineCenterWhite(ByRef xL As Double, ByRef yL As Double, _
    ByRef H As Double, ByRef t As Double, ByRef ihdlLO As Integer) As Integer
        TrI.x_top = xL + Sqrt(3) * H / 2 : TrI.y_top = yL + H
        TrI.He = H
        TrI.LineW = 0.001 : TrI.fillGrey = 0 : TrI.lineGrey = TrI.fillGrey
        TrI.top_up = True
        myOK = makeTRI(TrI, ihdlLO)
        TrI.y_top = yL + H - 2 * t
        TrI.He = H - 3 * t
        TrI.fillGrey = 0.85 : TrI.lineGrey = TrI.fillGrey
        myOK = makeTRI(TrI, ihdlLO)
        TrI.y_top = yL - t * 3 / 2
        TrI.He = H / 2 + 9 * t / 4
        ' The 0.2-point width only reaches the stroked outline; it is set back to 0.001 before the
        ' last triangle because TrI keeps its value between calls.
        TrI.LineW = 0.2
        TrI.fillGrey = 1 : TrI.lineGrey = 0
        TrI.top_up = False
        myOK = makeTRI(TrI, ihdlLO)
        TrI.y_top = yL + t / 2
        TrI.He = H / 2 - 3 * t / 4
        TrI.LineW = 0.001
        TrI.fillGrey = 0.92 : TrI.lineGrey = TrI.fillGrey
        myOK = makeTRI(TrI, ihdlLO)
        KGBlogoToLineCenterWhite = -1
    End Function
    ''' <summary>
    ''' Upward pair as in KGBlogoToLineCenter; the downward pair is placed differently but is still
    ''' inset by t (apex 2t higher, height 3t less). Example H = 6, t = 0.2: the black downward
    ''' triangle spans yL − 0.2 to yL + 3.1 and the 0.85 grey one yL + 0.2 to yL + 2.9.
    ''' </summary>
    Public Function KGBlogoToInnerLine(ByRef xL As Double, ByRef yL As Double, _
    ByRef H As Double, ByRef t As Double, ByRef ihdlLO As Integer) As Integer
        TrI.x_top = xL + Sqrt(3) * H / 2 : TrI.y_top = yL + H
        TrI.He = H
        TrI.LineW = 0.001 : TrI.fillGrey = 0 : TrI.lineGrey = TrI.fillGrey
        TrI.top_up = True
        myOK = makeTRI(TrI, ihdlLO)
        TrI.y_top = yL + H - 2 * t
        TrI.He = H - 3 * t
        TrI.fillGrey = 0.92 : TrI.lineGrey = TrI.fillGrey
        myOK = makeTRI(TrI, ihdlLO)
        TrI.y_top = yL - t
        TrI.He = (H + 3 * t) / 2
        TrI.fillGrey = 0 : TrI.lineGrey = TrI.fillGrey
        TrI.top_up = False
        myOK = makeTRI(TrI, ihdlLO)
        TrI.y_top = yL + t
        TrI.He = (H - 3 * t) / 2
        TrI.fillGrey = 0.85 : TrI.lineGrey = TrI.fillGrey
        myOK = makeTRI(TrI, ihdlLO)
        KGBlogoToInnerLine = -1
    End Function

    ''' <summary>
    ''' Draws an equilateral triangle: for height He the half base is He/√3, so He = 3 gives a base
    ''' running about 1.732 cm either side of x_top. It writes a filled path and, when the line grey
    ''' differs from the fill grey, a second stroked path, both to myHdl. Coordinates are not
    ''' flipped, and setlinewidth is written here directly, not through setLineWidth.
    ''' </summary>
    Public Function makeTRI(ByRef inData As TRImodel, ByRef ihdlTRI As Integer) As Integer
        Dim sToPS, LnWstr, FillColorStr, LinColorStr, strX1, strY1 As String
        Dim strX2, strY2, strX3, strY3 As String
        Dim iPos As Integer
        ' Width and greys become text by implicit conversion in the current culture, so the first
        ' comma is replaced with a period for PostScript.
        LnWstr = inData.LineW
        If Len(LnWstr) = 0 Then LnWstr = 0.5
        iPos = InStr(LnWstr, ",")
        If iPos > 0 Then Mid(LnWstr, iPos, 1) = "."
        FillColorStr = inData.fillGrey
        If Len(FillColorStr) = 0 Then FillColorStr = 0.9
        iPos = InStr(FillColorStr, ",")
        If iPos > 0 Then Mid(FillColorStr, iPos, 1) = "."
        LinColorStr = inData.lineGrey
        If Len(LinColorStr) = 0 Then LinColorStr = 0.9
        iPos = InStr(LinColorStr, ",")
        If iPos > 0 Then Mid(LinColorStr, iPos, 1) = "."
        strX1 = cmTostring(inData.x_top, True)
        strY1 = cmTostring(inData.y_top, True)
        If inData.top_up Then
            strY2 = cmTostring(inData.y_top - inData.He, True)
            strY3 = cmTostring(inData.y_top - inData.He, True)
        Else
            strY2 = cmTostring(inData.y_top + inData.He, True)
            strY3 = cmTostring(inData.y_top + inData.He, True)
        End If
        strX2 = cmTostring(inData.x_top + inData.He / Sqrt(3), True)
        strX3 = cmTostring(inData.x_top - inData.He / Sqrt(3), True)
        ' With equal greys the fill covers the whole shape and one path is enough; otherwise the
        ' fill pass uses a hairline and the outline is stroked afterwards in the line grey at
        ' LnWstr points.
        If LinColorStr = FillColorStr Then
            sToPS = "newpath " & LnWstr & " setlinewidth " & LinColorStr & " setgray "
        Else
            sToPS = "newpath 0.001 setlinewidth " & LinColorStr & " setgray "
        End If
        sToPS = sToPS & strX1 & " " & strY1 & " moveto "
        sToPS = sToPS & strX2 & " " & strY2 & " lineto "
        sToPS = sToPS & strX3 & " " & strY3 & " lineto "
        sToPS = sToPS & "closepath " & FillColorStr & " setgray fill 0.0 setgray"
        PrintLine(myHdl, sToPS)
        If LinColorStr <> FillColorStr Then
            sToPS = "newpath " & LnWstr & " setlinewidth " & LinColorStr & " setgray "
            sToPS = sToPS & strX1 & " " & strY1 & " moveto "
            sToPS = sToPS & strX2 & " " & strY2 & " lineto "
            sToPS = sToPS & strX3 & " " & strY3 & " lineto "
            sToPS = sToPS & "closepath stroke 0.0 setgray"
            PrintLine(myHdl, sToPS)
        End If
        makeTRI = -1
    End Function
    ''' <summary>
    ''' Writes three pieces to myHdl: line cap and join settings, the ReEncode procedure and the
    ''' newcodes array. ReEncode takes a base font name, a new name and a code array; it copies
    ''' every entry of the base font dictionary except FID, with a fresh copy of the Encoding array,
    ''' stores each code and glyph pair into that copy and defines the result under the new name.
    ''' myMakeFonts calls ReEncode on each font change, so this output has to come before any text.
    ''' </summary>
    Public Function mkDiacriticPostCode(ByRef iHdl As Integer) As Integer
        bgStr = ""
        bgStr = bgStr & "2 setlinecap 0 setlinejoin " & vbCrLf
        PrintLine(myHdl, bgStr)
        bgStr = "/reencdict 12 dict def % copied from cookbook page 211" & vbCrLf
        bgStr = bgStr & "/ReEncode % reencodes a font" & vbCrLf
        bgStr = bgStr & "{reencdict begin /newcodes exch def" & vbCrLf
        bgStr = bgStr & "/newname exch def /basename exch def" & vbCrLf
        bgStr = bgStr & "/basedict basename findfont def" & vbCrLf
        bgStr = bgStr & "/newfont basedict maxlength dict def" & vbCrLf
        PrintLine(myHdl, bgStr)
        bgStr = "basedict" & vbCrLf
        bgStr = bgStr & "{ exch dup /FID ne" & vbCrLf
        bgStr = bgStr & "  { dup /Encoding eq" & vbCrLf
        bgStr = bgStr & "  { exch dup length array copy newfont 3 1 roll put }" & vbCrLf
        bgStr = bgStr & "  { exch newfont 3 1 roll put } ifelse" & vbCrLf
        bgStr = bgStr & " }{ pop pop }ifelse" & vbCrLf
        bgStr = bgStr & "  } forall" & vbCrLf
        PrintLine(myHdl, bgStr)
        bgStr = "newfont /FontName newname put" & vbCrLf
        ' aload leaves all array entries on the stack and length 2 idiv gives the number of pairs,
        ' 70 entries making 35; each repeat pass takes the glyph name and the code below it and,
        ' after 3 1 roll, stores Encoding[code] = name.
        bgStr = bgStr & "newcodes aload pop newcodes length 2 idiv" & vbCrLf
        bgStr = bgStr & "{ newfont /Encoding get 3 1 roll put } repeat" & vbCrLf
        bgStr = bgStr & "newname newfont definefont pop" & vbCrLf
        bgStr = bgStr & " end  % of reencdict" & vbCrLf
        bgStr = bgStr & "} def" & vbCrLf & vbCrLf
        PrintLine(myHdl, bgStr)
        bgStr = "% PScriptDict begin" & vbCrLf
        ' Slots 128 to 158 receive accented letters and 247 to 252 the card suit glyphs;
        ' cvAsciiToPsNotation writes the octal escapes that select these slots, for example \211,
        ' which is 137, mapped to /adieresis.
        bgStr = bgStr & "/newcodes [ % foreign char encodings" & vbCrLf
        bgStr = bgStr & "128 /Adieresis 129 /Aring 130 /Ccedilla 131 /Eacute" & vbCrLf
        bgStr = bgStr & "132 /Ntilde 133 /Odieresis 134 /Udieresis 135 /aacute" & vbCrLf
        bgStr = bgStr & "136 /acircumflex 137 /adieresis 138 /agrave 139 /aring" & vbCrLf
        bgStr = bgStr & "140 /ccedilla 141 /eacute 142 /ecircumflex 143 /edieresis" & vbCrLf
        bgStr = bgStr & "144 /egrave 145 /iacute 146 /icircumflex 147 /idieresis" & vbCrLf
        bgStr = bgStr & "148 /igrave 149 /ntilde 150 /oacute 151 /ocircumflex" & vbCrLf
        bgStr = bgStr & "152 /odieresis 153 /ograve 154 /uacute 155 /ucircumflex" & vbCrLf
        bgStr = bgStr & "156 /udieresis 157 /ugrave 158 /ydieresis" & vbCrLf
        bgStr = bgStr & "247 /club 250 /diamond 251 /heart 252 /spade" & vbCrLf
        bgStr = bgStr & "] def" & vbCrLf
        PrintLine(myHdl, bgStr)
        mkDiacriticPostCode = 1
    End Function
    ''' <summary>
    ''' Escapes text for a PostScript string in three ordered stages: backslashes, then parentheses,
    ''' then the listed non-ASCII characters into three-digit octal escapes. The order matters
    ''' because the later stages insert escapes that start with a backslash, which the first stage
    ''' would otherwise escape again. On an error it returns empty text after the message box.
    ''' </summary>
    Public Function cvAsciiToPsNotation(ByRef MyInStr As String) As String
        On Error GoTo L0
        myRoutine = "cvAsciiToPsNotation="
        Dim ii, [iS], iPos As Integer
        Dim str2A As String
        str2A = MyInStr
        BugPlace = "001"
        iPos = 2 : ii = 1
        ' Each backslash becomes \134, octal for the backslash itself; the search restarts one
        ' past the match, at the 1 of the inserted escape, so the new backslash is not found again
        ' and the loop ends. Example: a\b becomes a\134b.
        iPos = InStr(ii, str2A, "\")
        While iPos <> 0
            If iPos <> 0 Then
                str2A = Left(str2A, iPos - 1) & "\134" & Mid(str2A, iPos + 1)
            End If
            ii = iPos + 1
            iPos = InStr(ii, str2A, "\")
        End While
        ' Parentheses delimit the string in PostScript, so they are escaped too, after the
        ' backslashes above.
        str2A = Replace(Replace(str2A, "(", "\("), ")", "\)")
        BugPlace = "002"
        ' [iS] adds up the match positions of one pass and stays 0 only when nothing matched; ii
        ' stays 1, so each pass replaces the first remaining occurrence of each character and
        ' passes repeat until none is left. Example: "åå" needs two replacing passes and a third
        ' that finds nothing.
        [iS] = 2 : ii = 1
        While [iS] <> 0
            iPos = 0 : [iS] = 0
            ' The octal codes for the letters are slots that newcodes remaps, for example \213 is
            ' 139 (/aring), \230 is 152 (/odieresis) and \200 is 128 (/Adieresis), so these
            ' letters print only in a font re-encoded by myMakeFonts.
            iPos = InStr(ii, str2A, "å")
            If iPos <> 0 Then
                str2A = Left(str2A, iPos - 1) & "\213" & Mid(str2A, iPos + 1)
                [iS] = [iS] + iPos
            End If
            iPos = InStr(ii, str2A, "ä")
            If iPos <> 0 Then
                str2A = Left(str2A, iPos - 1) & "\211" & Mid(str2A, iPos + 1)
                [iS] = [iS] + iPos
            End If
            iPos = InStr(ii, str2A, "ö")
            If iPos <> 0 Then
                str2A = Left(str2A, iPos - 1) & "\230" & Mid(str2A, iPos + 1)
                [iS] = [iS] + iPos
            End If
            iPos = InStr(ii, str2A, "é")
            If iPos <> 0 Then
                str2A = Left(str2A, iPos - 1) & "\215" & Mid(str2A, iPos + 1)
                [iS] = [iS] + iPos
            End If
            iPos = InStr(ii, str2A, "è")
            If iPos <> 0 Then
                str2A = Left(str2A, iPos - 1) & "\220" & Mid(str2A, iPos + 1)
                [iS] = [iS] + iPos
            End If
            iPos = InStr(ii, str2A, "ü")
            If iPos <> 0 Then
                str2A = Left(str2A, iPos - 1) & "\234" & Mid(str2A, iPos + 1)
                [iS] = [iS] + iPos
            End If
            iPos = InStr(ii, str2A, "Å")
            If iPos <> 0 Then
                str2A = Left(str2A, iPos - 1) & "\201" & Mid(str2A, iPos + 1)
                [iS] = [iS] + iPos
            End If
            iPos = InStr(ii, str2A, "Ä")
            If iPos <> 0 Then
                str2A = Left(str2A, iPos - 1) & "\200" & Mid(str2A, iPos + 1)
                [iS] = [iS] + iPos
            End If
            iPos = InStr(ii, str2A, "Ö")
            If iPos <> 0 Then
                str2A = Left(str2A, iPos - 1) & "\205" & Mid(str2A, iPos + 1)
                [iS] = [iS] + iPos
            End If
            iPos = InStr(ii, str2A, "É")
            If iPos <> 0 Then
                str2A = Left(str2A, iPos - 1) & "\203" & Mid(str2A, iPos + 1)
                [iS] = [iS] + iPos
            End If
            iPos = InStr(ii, str2A, "Ü")
            If iPos <> 0 Then
                str2A = Left(str2A, iPos - 1) & "\206" & Mid(str2A, iPos + 1)
                [iS] = [iS] + iPos
            End If
            ' The codes \312, \302 and \315 (202, 194 and 205) lie outside the newcodes table, so
            ' they show whatever glyph the base font's own encoding has in those slots.
            iPos = InStr(ii, str2A, Chr(176))
            If iPos <> 0 Then
                str2A = Left(str2A, iPos - 1) & "\312" & Mid(str2A, iPos + 1)
                [iS] = [iS] + iPos
            End If
            iPos = InStr(ii, str2A, Chr(146))
            If iPos <> 0 Then
                str2A = Left(str2A, iPos - 1) & "\302" & Mid(str2A, iPos + 1)
                [iS] = [iS] + iPos
            End If
            iPos = InStr(ii, str2A, Chr(148))
            If iPos <> 0 Then
                str2A = Left(str2A, iPos - 1) & "\315" & Mid(str2A, iPos + 1)
                [iS] = [iS] + iPos
            End If
            iPos = 0
        End While
        cvAsciiToPsNotation = str2A
        myRoutine = "successfully out of cvAsciiToPsNotation"
        Exit Function
' BugPlace in the message tells which stage failed; Retry runs the failing statement again, Ignore
' goes on with the next one, and Abort leaves with empty text.
L0:
        cvAsciiToPsNotation = ""
        theAns = MsgBox(Err.Description & myErrPr & vbCrLf & BugPlace, myBTN, _
            "VELTAZO informs error in: " & myRoutine)
        Select Case theAns
            Case MsgBoxResult.Abort : Exit Function
            Case MsgBoxResult.Retry : Resume
            Case MsgBoxResult.Ignore
                Resume Next
        End Select
        Exit Function
    End Function
    ''' <summary>
    ''' Strokes one segment between two points in centimetres, both y values measured from the page
    ''' top. The optional width is text, "0.5" when absent; toPrgP adjusts its decimal separator
    ''' before it is converted to Double for setLineWidth, which writes it as points. DoEvents after
    ''' each write keeps the window responsive during long output.
    ''' </summary>
    Public Function MyDrawLine(ByRef x As Double, ByRef Y As Double, _
    ByRef Xm As Double, ByRef Ym As Double, ByRef iHdl As Integer, _
    Optional ByRef LWpointX As Object = Nothing) As Integer
        Dim strX1, strX2, strC, strY1, strY2, strLWi As String
        strX1 = cmTostring(x, True) : strY1 = cmTostring(Y, False)
        strX2 = cmTostring(Xm, True) : strY2 = cmTostring(Ym, False)
        If IsNothing(LWpointX) Then
            strLWi = "0.5"
        Else
            strLWi = LWpointX
        End If
        strC = setLineWidth(toPrgP(strLWi)) & " newpath "
        strC = strC & strX1 & " " & strY1 & " moveto "
        strC = strC & strX2 & " " & strY2 & " lineto stroke"
        PrintLine(myHdl, strC)
        Application.DoEvents()
        MyDrawLine = 1
    End Function
    ''' <summary>
    ''' Writes only a moveto, with no newpath or painting, so it just sets the current point for the
    ''' next command written, such as a text show; y is measured from the top.
    ''' </summary>
    Public Function MyMoveToPoint(ByRef x As Double, ByRef Y As Double, _
    ByRef iHdl As Integer) As Integer
        Dim strX, strC, strY As String
        strX = cmTostring(x, True) : strY = cmTostring(Y, False)
        Application.DoEvents()
        strC = ""
        strC = strC & strX & " " & strY & " moveto "
        PrintLine(myHdl, strC)
        MyMoveToPoint = 1
    End Function
    ''' <summary>
    ''' Fills a rectangle whose top-left corner is (XRin, YRin), y measured from the top, running
    ''' XSin right and YSin down; the grey defaults to 0.9 and its first comma becomes a period. The
    ''' sizes follow literal minus signs, so they are expected positive. Example in portrait: (2, 3)
    ''' with size 4 × 1 gives "56.7 757.7 moveto 113.4 0.0 rlineto 0.0 -28.3 rlineto -113.4 0.0
    ''' rlineto".
    ''' </summary>
    Public Function MyFillRectangle(ByRef XRin As Double, ByRef YRin As Double, _
    ByRef XSin As Double, ByRef YSin As Double, ByRef iHdl As Integer, _
    Optional ByRef LWpointX As Object = Nothing, _
    Optional ByRef myFillx As Object = Nothing) As Boolean
        Dim strX1, strY1, strC, strWi As String, iPos As Integer, strF As String
        Dim strXR, strYU As String
        If IsNothing(LWpointX) Then
            strWi = "0.5"
        Else
            strWi = LWpointX
        End If
        strC = setLineWidth(toPrgP(strWi)) & " newpath "
        If IsNothing(myFillx) Then
            strF = "0.9"
        Else
            strF = myFillx
        End If
        If Len(strF) = 0 Then strF = "0.9"
        iPos = InStr(strF, ",")
        If iPos > 0 Then Mid(strF, iPos, 1) = "."
        strX1 = cmTostring(XRin, True) : strY1 = cmTostring(YRin, False)
        strXR = cmTostring(XSin, True)
        strYU = cmTostring(YSin, True)
        strC = strC & strX1 & " " & strY1 & " moveto "
        strC = strC & strXR & " 0.0 rlineto "
        strC = strC & "0.0 -" & strYU & " rlineto "
        strC = strC & "-" & strXR & " 0.0 rlineto "
        strC = strC & "closepath " & strF & " setgray fill "
        strC = strC & "0.0 setgray"
        PrintLine(myHdl, strC)
        MyFillRectangle = True
    End Function
    ''' <summary>
    ''' The format keeps decimals + 3 characters of the pattern and adds one optional digit:
    ''' decimals 4 gives "#0.0000#", so 0.5 becomes "0.5000" and 0.12345 stays "0.12345". decimals
    ''' is clamped to 1..9 and is ByRef, so a caller's variable out of range comes back clamped. A
    ''' comma separator becomes PS_Delim.
    ''' </summary>
    Public Function MyNumTostring(ByRef adouble As Double, ByRef decimals As Integer) As String
        Dim myformat As String
        If decimals > 9 Then decimals = 9
        If decimals < 1 Then decimals = 1
        myformat = "#0.0000000000000"
        myformat = Left(myformat, decimals + 3) & "#"
        MyNumTostring = Format(adouble, myformat)
        Dim iPos As Integer
        iPos = InStr(MyNumTostring, ",")
        If iPos > 0 Then Mid(MyNumTostring, iPos, 1) = PS_Delim
    End Function
    ''' <summary>
    ''' Converts millimetres to points rounded to a tenth: mm × 72 / 2.54 is the value in tenths of
    ''' a point, Int of it plus 0.5 rounds it, and 0.1 scales it back. Example: 10 mm gives
    ''' Int(283.96) = 283, so "28.3"; 0.009 mm gives Int(0.755) = 0, so "0.0". The local decimal
    ''' separator is then replaced with PS_Delim.
    ''' </summary>
    Public Function mmToPS(ByRef myMM As Double) As String
        Dim strM As String, myCM As Double, iPos As Integer
        myRoutine = "mmToPS"
        On Error GoTo L0
        myCM = 0.1 * Int(0.5 + myMM * PointsInInch / InchInCm)
        strM = Format(myCM, "#0.0#")
        iPos = InStr(strM, DecDeLim)
        If iPos > 0 Then Mid(strM, iPos, 1) = PS_Delim
        mmToPS = strM
        myRoutine = "successfully out of mmToPS"
        Exit Function
' Abort returns the empty text set here, Retry runs the failing statement again, and Ignore
' continues with the statement after it.
L0:
        mmToPS = ""
        theAns = MsgBox(Err.Description & myErrPr, myBTN, _
            "VELTAZO informs error in: " & myRoutine)
        Select Case theAns
            Case MsgBoxResult.Abort : Exit Function
            Case MsgBoxResult.Retry : Resume
            Case MsgBoxResult.Ignore
                Resume Next
        End Select
        Exit Function
    End Function
    ''' <summary>
    ''' Strokes a closed ten-corner outline inside an XW by YH box centred on (x, Y), sizes in
    ''' centimetres: a pointed end at Y + YH/2 with barbs reaching ±XW/2 at Y + 3·YH/20, a shaft
    ''' ±XW/4 wide from Y + 4·YH/20 to Y − 6·YH/20, and a tail whose corners at Y − YH/2 meet in a
    ''' notch at Y − 8·YH/20. cmTostring measures y from the top, so larger Y is lower on the page
    ''' and the pointed end lies below the tail.
    ''' </summary>
    Public Function myCompassArrow(ByRef x As Double, ByRef Y As Double, ByRef XW As Double, _
    ByRef YH As Double, ByRef iHdl As Integer, _
    Optional ByRef LWpointX As Object = Nothing) As Integer
        Dim strC, strX1, strX2, strX4, strX8, strX9, strY1, strY2, strY3 As String, strLWi As String
        Dim strY4, strY8, strY9 As String
        On Error GoTo 0
        If IsNothing(LWpointX) Then
            strLWi = "0.5"
        Else
            strLWi = LWpointX
        End If
        strC = setLineWidth(toPrgP(strLWi)) & " newpath "
        strX1 = cmTostring(x, True)
        strX2 = cmTostring(x + XW / 2, True)
        strX4 = cmTostring(x + XW / 4, True)
        strX8 = cmTostring(x - XW / 4, True)
        strX9 = cmTostring(x - XW / 2, True)
        strY1 = cmTostring(Y + 10 * YH / 20, False)
        strY2 = cmTostring(Y + 3 * YH / 20, False)
        strY8 = cmTostring(Y + 4 * YH / 20, False)
        strY9 = cmTostring(Y - 6 * YH / 20, False)
        strY3 = cmTostring(Y - 10 * YH / 20, False)
        strY4 = cmTostring(Y - 8 * YH / 20, False)
        Application.DoEvents()
        strC = strC & strX1 & " " & strY1 & " moveto "
        strC = strC & strX2 & " " & strY2 & " lineto "
        strC = strC & strX4 & " " & strY8 & " lineto "
        strC = strC & strX4 & " " & strY9 & " lineto "
        strC = strC & strX2 & " " & strY3 & " lineto "
        strC = strC & strX1 & " " & strY4 & " lineto "
        strC = strC & strX9 & " " & strY3 & " lineto "
        strC = strC & strX8 & " " & strY9 & " lineto "
        strC = strC & strX8 & " " & strY8 & " lineto "
        strC = strC & strX9 & " " & strY2 & " lineto "
        strC = strC & strX1 & " " & strY1 & " lineto "
        strC = strC & "closepath stroke "
        PrintLine(myHdl, strC)
        myCompassArrow = 1
    End Function
    ''' <summary>
    ''' Strokes a rectangle outline from the corner (x, Y), y measured from the top. A positive Xm
    ''' draws to the right first and zero or negative to the left; a positive Ym goes down the page
    ''' and zero or negative goes up. Xm and Ym are ByRef, so a negative variable comes back
    ''' positive. Example: x = 2, Y = 3, Xm = −4, Ym = 1 draws 4 cm left, 1 cm down, 4 cm right and
    ''' closes.
    ''' </summary>
    Public Function MyEmptyRectangle(ByRef x As Double, ByRef Y As Double, _
    ByRef Xm As Double, ByRef Ym As Double, ByRef iHdl As Integer, _
    Optional ByRef LWpointX As Object = Nothing) As Integer
        Dim strC, strX1, strX2, strY1, strY2, strLWi As String, bPlus, bUP As Boolean
        On Error GoTo 0
        If Xm > 0 Then
            bPlus = False
        Else
            bPlus = True
            Xm = -Xm
        End If
        If Ym > 0 Then
            bUP = False
        Else
            bUP = True
            Ym = -Ym
        End If
        If IsNothing(LWpointX) Then
            strLWi = "0.5"
        Else
            strLWi = LWpointX
        End If
        strC = setLineWidth(toPrgP(strLWi)) & " newpath "
        strX1 = cmTostring(x, True) : strY1 = cmTostring(Y, False)
        strX2 = cmTostring(Xm, True) : strY2 = cmTostring(Ym, True)
        Application.DoEvents()
        strC = strC & strX1 & " " & strY1 & " moveto "
        If bPlus Then
            strC = strC & "-" & strX2 & " 0.0 rlineto "
        Else
            strC = strC & strX2 & " 0.0 rlineto "
        End If
        If bUP Then
            strC = strC & "0.0 " & strY2 & " rlineto "
        Else
            strC = strC & "0.0 -" & strY2 & " rlineto "
        End If
        If bPlus Then
            strC = strC & strX2 & " 0.0 rlineto "
        Else
            strC = strC & "-" & strX2 & " 0.0 rlineto "
        End If
        strC = strC & "closepath stroke "
        PrintLine(myHdl, strC)
        MyEmptyRectangle = 1
    End Function
    ''' <summary>
    ''' Writes one line of text so that it ends at mXX, with the font written only if it differs
    ''' from mtOld. The caller's myRoutine is kept and reported on the way out.
    ''' </summary>
    Public Function myWriteR(ByRef mT As TextModel, Optional ByRef iHdl As Integer = 0) As Integer
        Dim strX, strY, mText, strF As String
        Dim strW As String
        Dim Savem As String
        Savem = myRoutine
        myRoutine = "mywriteR"
        mText = mT.mTxt
        strX = cmTostring(mT.mXX, True) : strY = cmTostring(mT.mYY, mT.bFromBottom)
        strW = cmTostring(mT.lW, True) : strF = cmTostring(mT.Size, True)
        bgStr = setLineWidth(toPrgP(strW))
        If mtOld.bolD = mT.bolD And mtOld.Size = mT.Size And mtOld.Type = mT.Type Then
            'no font change
        Else
            mtOld.bolD = mT.bolD : mtOld.Size = mT.Size : mtOld.Type = mT.Type
            bgStr = bgStr & myMakeFonts(mT.Type, strF, mT.bolD)
        End If
        bgStr = bgStr & strX & " " & strY & " moveto "
        ' phrase pushes the string once for show; currentpoint exch gives y x, phrase stringwidth
        ' pop neg add gives y and x minus the width, and exch moveto moves there. Example: at x =
        ' 100 points a string 40 points wide starts at 60 and ends at 100.
        bgStr = bgStr & "/phrase {(" & mText & ")} def phrase currentpoint exch phrase stringwidth pop neg add exch moveto show "
        PrintLine(myHdl, bgStr)
        mtOld = mT
        myRoutine = "successfully out of " & myRoutine & "called by " & Savem
        myWriteR = -1
    End Function

    ''' <summary>
    ''' Writes one line of text, either centred on the point for rot 0, 90, 180 or 270, or started
    ''' at the point and turned by any angle.
    ''' </summary>
    Public Function myWriteOld(ByRef mT As TextModel, Optional ByRef iHdl As Integer = 0)
        myRoutine = "mywriteold"
        Dim strX, strY, mText, strF As String
        Dim strW, strR As String
        mText = mT.mTxt
        strX = cmTostring(mT.mXX, True) : strY = cmTostring(mT.mYY, mT.bFromBottom)
        strW = cmTostring(mT.lW, True) : strF = cmTostring(mT.Size, True)
        strR = Trim(CStr(mT.rot))
        bgStr = setLineWidth(toPrgP(strW))
        If mtOld.bolD = mT.bolD And mtOld.Size = mT.Size And mtOld.Type = mT.Type Then
            'no font change
        Else
            mtOld.bolD = mT.bolD : mtOld.Size = mT.Size : mtOld.Type = mT.Type
            bgStr = bgStr & myMakeFonts(mT.Type, strF, mT.bolD)
        End If
        bgStr = bgStr & strX & " " & strY & " moveto "
        ' Centring stack trace for rot 0: phrase, then currentpoint pop gives x, stringwidth pop 2
        ' div gives half the width w/2, neg add gives x − w/2, and currentpoint exch pop adds y
        ' for moveto. At 180 the start is x + w/2 because the text runs leftwards, at 90 it is y −
        ' w/2 and at 270 y + w/2. Example: at (100, 500), width 40 and rot 90 the text starts at
        ' 100 480. Any other angle only shows a message box and writes the moveto alone.
        If mT.center Then
            If strR = "0" Then
                bgStr = bgStr & "/phrase {(" & mText & ")} def phrase currentpoint pop phrase stringwidth pop 2 div "
                bgStr = bgStr & "neg add currentpoint exch pop moveto show"
            ElseIf strR = "180" Then
                bgStr = bgStr & "/phrase {(" & mText & ")} def phrase currentpoint pop phrase stringwidth pop 2 div "
                bgStr = bgStr & "add currentpoint exch pop moveto gsave 180 rotate show grestore"
            ElseIf strR = "90" Then
                bgStr = bgStr & "/phrase {(" & mText & ")} def phrase currentpoint exch pop phrase stringwidth pop 2 div "
                bgStr = bgStr & "neg add currentpoint pop exch moveto gsave 90 rotate show grestore"
            ElseIf strR = "270" Then
                bgStr = bgStr & "/phrase {(" & mText & ")} def phrase currentpoint exch pop phrase stringwidth pop 2 div "
                bgStr = bgStr & "add currentpoint pop exch moveto gsave 270 rotate show grestore"
            Else
                MsgBox("error in rotation")
            End If
        Else
            ' Uncentred text starts at the point; rotate turns the text direction while the
            ' current point stays, and grestore returns both the angle and the current point
            ' afterwards.
            bgStr = bgStr & "/phrase {(" & mText & ")} def phrase gsave " & strR & " rotate show grestore "
        End If
        PrintLine(myHdl, bgStr)
        mtOld = mT
        Return (-1)
    End Function
    ''' <summary>
    ''' Outlines the glyphs of one line with true charpath and strokes them at width strW, the line
    ''' width converted from centimetres to points; newpath first keeps the outline apart from any
    ''' earlier path. Centring works as in myWriteOld, and strC writes setlinewidth directly; in the
    ''' unrotated centred case that happens outside gsave, so the width stays in effect after the
    ''' call.
    ''' </summary>
    Public Function myWriteOutline(ByRef mT As TextModel, _
    Optional ByRef iHdl As Integer = 0)
        Dim strC, strX, strY, mText, strF As String
        Dim strW, strR As String
        Dim Savem As String
        Savem = myRoutine
        myRoutine = "mywriteoutline"
        On Error GoTo 0
        mText = mT.mTxt
        strX = cmTostring(mT.mXX, True) : strY = cmTostring(mT.mYY, mT.bFromBottom)
        strW = cmTostring(mT.lW, True) : strF = cmTostring(mT.Size, True)
        strR = Trim(CStr(mT.rot))
        strC = strW & " setlinewidth "
        bgStr = ""
        If mtOld.bolD = mT.bolD And mtOld.Size = mT.Size And mtOld.Type = mT.Type Then
            'no font change
        Else
            mtOld.bolD = mT.bolD : mtOld.Size = mT.Size : mtOld.Type = mT.Type
            bgStr = bgStr & myMakeFonts(mT.Type, strF, mT.bolD)
        End If
        bgStr = bgStr & "newpath " & strX & " " & strY & " moveto "
        If mT.center Then
            If strR = "0" Then
                bgStr = bgStr & "/phrase {(" & mText & ")} def currentpoint pop phrase stringwidth pop 2 div "
                bgStr = bgStr & "neg add currentpoint exch pop moveto phrase true charpath " & strC & " stroke"
            ElseIf strR = "180" Then
                bgStr = bgStr & "/phrase {(" & mText & ")} def currentpoint pop phrase stringwidth pop 2 div "
                bgStr = bgStr & "add currentpoint exch pop moveto gsave 180 rotate phrase true charpath " & strC & " stroke" & " grestore"
            ElseIf strR = "90" Then
                bgStr = bgStr & "/phrase {(" & mText & ")} def currentpoint exch pop phrase stringwidth pop 2 div "
                bgStr = bgStr & "neg add currentpoint pop exch moveto gsave 90 rotate phrase true charpath " & strC & " stroke" & " grestore"
            ElseIf strR = "270" Then
                bgStr = bgStr & "/phrase {(" & mText & ")} def currentpoint exch pop phrase stringwidth pop 2 div "
                bgStr = bgStr & "add currentpoint pop exch moveto gsave 270 rotate phrase true charpath " & strC & " stroke" & " grestore"
            Else
                MsgBox("error in rotation")
            End If
        Else
            bgStr = bgStr & "/phrase {(" & mText & ")} def gsave " & strR & " rotate phrase true charpath " & strC & " stroke" & " grestore "
        End If
        PrintLine(myHdl, bgStr)
        mtOld = mT
        myRoutine = "successfully out of " & myRoutine & "called by " & Savem
    End Function
    ''' <summary>
    ''' Writes several lines: the text is split at CRLF, line ii is placed ii × Size centimetres
    ''' past mYY, so the pitch equals the font size, and all lines are sent in one PrintLine. With
    ''' bFromBottom False later lines lie lower on the page, with True higher up. Example: Size 0.5
    ''' and mYY 3 put three lines at 3, 3.5 and 4 cm from the top.
    ''' </summary>
    Public Function myWrite(ByRef mT As TextModel, ByRef bDebugMW As Boolean) As Integer
        Dim strX, strY, strF As String
        Dim strW, mText, strR As String
        Dim ii, jj As Integer, mArray() As String, newY As Double, mTextW() As String
        Dim Savem As String
        Savem = myRoutine
        myRoutine = "myWrite " & Savem
        mArray = Split(mT.mTxt, vbCrLf)
        strX = cmTostring(mT.mXX, True) : strW = cmTostring(mT.lW, True) : strF = cmTostring(mT.Size, True)
        strR = Trim(CStr(mT.rot))
        bgStr = setLineWidth(toPrgP(strW))
        If mtOld.bolD = mT.bolD And mtOld.Size = mT.Size And mtOld.Type = mT.Type Then
            'no font change
        Else
            mtOld.bolD = mT.bolD : mtOld.Size = mT.Size : mtOld.Type = mT.Type
            bgStr = bgStr & myMakeFonts(mT.Type, strF, mT.bolD)
        End If
        For ii = LBound(mArray) To UBound(mArray)
            newY = mT.mYY + ii * mT.Size
            strY = cmTostring(newY, mT.bFromBottom)
            bgStr = bgStr & strX & " " & strY & " moveto "
            ' iEqualLength pads or cuts each space-separated word to that many characters and
            ' joins them without separators, giving fixed-width columns: "ab cdefg" with 4 becomes
            ' "ab  cdef". iExpand then puts iExpand spaces at each space; when both are set, the
            ' padding spaces are split again, so those gaps widen further.
            If mT.iEqualLength > 0 Then
                mTextW = Split(mArray(ii), " ")
                For jj = LBound(mTextW) To UBound(mTextW)
                    mTextW(jj) = Trim(mTextW(jj))
                    mTextW(jj) = Left(mTextW(jj) & Space(mT.iEqualLength), mT.iEqualLength)
                Next jj
                mArray(ii) = Join(mTextW, "")
            End If
            If mT.iExpand > 0 Then
                mTextW = Split(mArray(ii), " ")
                mArray(ii) = Join(mTextW, Space(mT.iExpand))
            End If
            mText = mArray(ii)
            If mT.center Then
                If strR = "0" Then
                    bgStr = bgStr & "/phrase {(" & mText & ")} def phrase currentpoint pop phrase stringwidth pop 2 div "
                    bgStr = bgStr & "neg add currentpoint exch pop moveto show"
                ElseIf strR = "180" Then
                    bgStr = bgStr & "/phrase {(" & mText & ")} def phrase currentpoint pop phrase stringwidth pop 2 div "
                    bgStr = bgStr & "add currentpoint exch pop moveto gsave 180 rotate show grestore"
                ElseIf strR = "90" Then
                    bgStr = bgStr & "/phrase {(" & mText & ")} def phrase currentpoint exch pop phrase stringwidth pop 2 div "
                    bgStr = bgStr & "neg add currentpoint pop exch moveto gsave 90 rotate show grestore"
                ElseIf strR = "270" Then
                    bgStr = bgStr & "/phrase {(" & mText & ")} def phrase currentpoint exch pop phrase stringwidth pop 2 div "
                    bgStr = bgStr & "add currentpoint pop exch moveto gsave 270 rotate show grestore"
                Else
                    MsgBox("error in rotation")
                End If
            Else
                bgStr = bgStr & "/phrase {(" & mText & ")} def phrase gsave " & strR & " rotate show grestore "
            End If
        Next ii
        ' mtOld takes the whole structure, so the next text call compares against the font used
        ' here.
        mtOld = mT
        PrintLine(myHdl, bgStr)
        myWrite = -1
    End Function
    ''' <summary>
    ''' Writes the given text as it stands to the handle passed in, which is the only output path
    ''' here that takes its handle from the argument.
    ''' </summary>
    Public Function MyPrintOut(ByRef dumpit As String, ByRef iHdl As Integer) As Integer
        On Error GoTo 0
        PrintLine(iHdl, dumpit)
        MyPrintOut = 1
        myRoutine = "successfully out of myprintout"
    End Function
    ''' <summary>
    ''' Turns centimetres into point text with one decimal. With myX True the value is used as
    ''' given; with False it is measured from the top by subtracting it from the page height in
    ''' portrait or width in landscape. 720 / 2.54 gives tenths of a point, Fix of that plus 0.5
    ''' rounds, and 0.1 scales back: 1 cm gives 283.96, then 283, then "28.3". Fix truncates toward
    ''' zero, so −1 cm gives −28.2. The format yields one or two decimals and a comma becomes a
    ''' period.
    ''' </summary>
    Public Function cmTostring(ByRef myCM As Double, ByRef myX As Boolean) As String
        Dim strX As String, iPos As Integer, myCM2 As Double
        If bPortrait Then
            myCM2 = IIf(myX, myCM, A4HightPortrait - myCM)
        Else
            myCM2 = IIf(myX, myCM, A4WidthPortrait - myCM)
        End If
        myCM2 = 0.1 * Fix(0.5 + myCM2 * 720 / InchInCm)
        strX = Format(myCM2, "#0.0#")
        iPos = InStr(strX, ",")
        If iPos > 0 Then Mid(strX, iPos, 1) = "."
        cmTostring = strX
    End Function
    ''' <summary>
    ''' Writes the trailer: the page count comes from mypageN, so it must hold the number of pages
    ''' written. With myDirPri the PJL end-of-job lines follow, each framed by the ESC %-12345X
    ''' sequence, closing the job myHeader opened. The final Chr(4), Ctrl-D, marks the end of a
    ''' PostScript job for the device. Unlike the drawing routines, this writes to iHdl.
    ''' </summary>
    Public Function myFooter(ByRef iHdl As Integer, bdbg As Boolean) As Integer
        myRoutine = "myFooter"
        On Error GoTo L0
        Dim sEndOfTxt As String
        sEndOfTxt = "%%PageTrailer" & vbCrLf
        sEndOfTxt = sEndOfTxt & "%%Trailer" & vbCrLf
        sEndOfTxt = sEndOfTxt & "%%Pages: " & CStr(mypageN) & vbCrLf
        sEndOfTxt = sEndOfTxt & "%%EOF"
        If myDirPri Then
            sEndOfTxt = sEndOfTxt & vbCrLf & Chr(27) & "%-12345X@PJL RDYMSG DISPLAY=""""" & vbCrLf
            sEndOfTxt = sEndOfTxt & Chr(27) & "%-12345X@PJL EOJ " & vbCrLf
            sEndOfTxt = sEndOfTxt & Chr(27) & "%-12345X"
        End If
        sEndOfTxt = sEndOfTxt & vbCrLf & Chr(4)
        PrintLine(iHdl, sEndOfTxt)
        If bdbg Then PrintLine(iHdl, "(After made footer) msg ")
        myFooter = 1
        myRoutine = "successfully out of myfooter"
        Exit Function
L0:
        myFooter = 0
        theAns = MsgBox(Err.Description & myErrPr, myBTN, _
            "VELTAZO informs error in: " & myRoutine)
        Select Case theAns
            Case MsgBoxResult.Abort : Exit Function
            Case MsgBoxResult.Retry : Resume
            Case MsgBoxResult.Ignore
                Resume Next
        End Select
    End Function
    ''' <summary>
    ''' Must be the first output: writes the document comments, page device setup, an optional PJL
    ''' job header, program comments, default drawing state and the msg procedure, then calls
    ''' mkDiacriticPostCode so ReEncode and newcodes exist before myMakeFonts uses them. Returns 1,
    ''' or 0 after an error.
    ''' </summary>
    Public Function myHeader(ByRef iHdl As Integer, bdbg As Boolean, _
    Optional ByRef txt_csvX As String = "") As Integer
        Dim arrText() As String, bNoData As Boolean
        myRoutine = "myHeader"
        On Error GoTo L0
        ' txt_csvX holds comma-separated fields for Title, Creator, CreationDate and a comment
        ' line. Fields are stored from index 1, untrimmed, so "A, B" gives " B". Text shorter than
        ' 10 characters is replaced by four placeholders, so "A,B,C,D" yields them. Example:
        ' "Plan,Tool,Monday,Notes" gives Title Plan, Creator Tool, CreationDate Monday and "%
        ' Notes"; with fewer than three fields, reading arrText(3) raises an error that goes to
        ' the handler.
        bNoData = IIf(txt_csvX = "", True, False)
        Dim Ans As String, iComma As Integer
        If Not bNoData Then
            ReDim Preserve arrText(1)
            Ans = txt_csvX
            If Len(Ans) < 10 Then Ans = "No data given 1, No data given 2, No data given 3, No data given 4"
            iComma = InStr(Ans, ",")
            While iComma > 0
                arrText(UBound(arrText)) = Left(Ans, iComma - 1)
                ReDim Preserve arrText(UBound(arrText) + 1)
                Ans = Mid(Ans, iComma + 1)
                iComma = InStr(Ans, ",")
            End While
            arrText(UBound(arrText)) = Ans
        Else
            ReDim arrText(4)
            arrText(1) = " No data given by starting program"
            arrText(2) = " No data given by starting program"
            arrText(3) = " No data given by starting program"
            arrText(4) = " No data given by starting program"
        End If
        Dim sZcstring As String
        sZcstring = "%!PS-Adobe-3.0" & vbCrLf
        If bNoData Then
            sZcstring = sZcstring & "%%Title: Guidecard document" & vbCrLf
            sZcstring = sZcstring & "%%Creator: SPECIAL DRAWING PROGRAM" & vbCrLf
            sZcstring = sZcstring & "%%CreationDate: 10/26/99 22:17:49" & vbCrLf
        Else
            sZcstring = sZcstring & "%%Title: " & arrText(1) & vbCrLf
            sZcstring = sZcstring & "%%Creator: " & arrText(2) & vbCrLf
            sZcstring = sZcstring & "%%CreationDate: " & arrText(3) & vbCrLf
        End If
        sZcstring = sZcstring & "%%Pages: (atend)" & vbCrLf
        ' Landscape swaps the numbers, giving a box 842 points wide and 595 high.
        If bPortrait Then
            sZcstring = sZcstring & "%%BoundingBox: 0 0 " & pWidthPortrait & " " & pHightPortrait & vbCrLf
        Else
            sZcstring = sZcstring & "%%BoundingBox: 0 0 " & pHightPortrait & " " & pWidthPortrait & vbCrLf
        End If
        If bHasJPG Then
            sZcstring = sZcstring & "%%DocumentData: Clean7Bit " & vbCrLf
            sZcstring = sZcstring & "%%LanguageLevel: 2 " & vbCrLf
        End If
        If bPortrait Then
            sZcstring = sZcstring & "%%Orientation: Portrait" & vbCrLf
        Else
            sZcstring = sZcstring & "%%Orientation: Landscape" & vbCrLf
        End If
        sZcstring = sZcstring & "%%DocumentNeededRecources:" & vbCrLf
        sZcstring = sZcstring & "%%+ font Times-Roman" & vbCrLf
        sZcstring = sZcstring & "%%+ font Times-Bold" & vbCrLf
        sZcstring = sZcstring & "%%+ font Helvetica" & vbCrLf
        sZcstring = sZcstring & "%%+ font Helvetica-Bold" & vbCrLf
        sZcstring = sZcstring & "%%+ font Symbol" & vbCrLf
        sZcstring = sZcstring & "%%+ font Symbol-Bold" & vbCrLf
        sZcstring = sZcstring & "%%+ font Courier-Bold" & vbCrLf
        If bHasJPG Then
            sZcstring = sZcstring & "%%EndComments " & vbCrLf
            sZcstring = sZcstring & "%%BeginProlog " & vbCrLf
            sZcstring = sZcstring & "%%EndProlog " & vbCrLf
        End If
        ' setpagedevice requests the page size with /Orientation 0 for portrait and 1 for
        ' landscape.
        If bPortrait Then
            sZcstring = sZcstring & "<</PageSize [" & pWidthPortrait & " " & pHightPortrait & _
                "] /Orientation 0>>setpagedevice" & vbCrLf
        Else
            sZcstring = sZcstring & "<</PageSize [" & pHightPortrait & " " & pWidthPortrait & _
                "] /Orientation 1>>setpagedevice" & vbCrLf
        End If
        ' With myDirPri a PJL job header is appended to the same block, starting with the ESC
        ' %-12345X sequence and ending with ENTER LANGUAGE; myFooter closes that job.
        If myDirPri Then
            sZcstring = sZcstring & Chr(27) & "%-12345X@PJL JOB" & vbCrLf
            sZcstring = sZcstring & "@PJL SET RESOLUTION = 1200" & vbCrLf
            sZcstring = sZcstring & "@PJL RDYMSG DISPLAY = ""Selsatra G Welbenix is printing!!!""" & vbCrLf
            sZcstring = sZcstring & "@PJL ENTER LANGUAGE = Postscript" & vbCrLf
        End If
        PrintLine(myHdl, sZcstring)
        If Len(myPrgInfo) > 0 Then PrintLine(myHdl, myPrgInfo)
        sZcstring = "% PostScript code by veltazo " & vbCrLf
        If bNoData Or UBound(arrText) < 4 Then
            sZcstring = sZcstring & "% For bridge guidecards & optread" & vbCrLf
        Else
            sZcstring = sZcstring & "% " & arrText(4) & vbCrLf
        End If
        sZcstring = sZcstring & "2 setlinecap 0 setlinejoin "
        sZcstring = sZcstring & "0 setgray " & vbCrLf
        PrintLine(myHdl, sZcstring)
        ' msg prints a string and a newline to the interpreter's output and flushes it; the debug
        ' lines written when bdbg is True call it, so it has to be defined before them.
        PrintLine(myHdl, "/msg { print (\n) print flush } bind def ")
        ' mmToPS(0.009) gives "0.0", so the default width is 0, the thinnest line the device can
        ' draw.
        PrintLine(myHdl, mmToPS(0.009) & " setlinewidth ")
        PrintLine(myHdl, "0.0 0.0 0.0 setrgbcolor ")

        'Diacritic redefinition
        If bdbg Then PrintLine(myHdl, "(Before diacritic redefinition) msg ")
        myOK = mkDiacriticPostCode(iHdl)
        If bdbg Then PrintLine(myHdl, "(After diacritic redefinition) msg ")
        myHeader = 1
        myRoutine = "successfully out of myheader"
        Exit Function
L0:
        myHeader = 0
        theAns = MsgBox(Err.Description & myErrPr, myBTN, _
            "VELTAZO informs error in: " & myRoutine)
        Select Case theAns
            Case MsgBoxResult.Abort : Exit Function
            Case MsgBoxResult.Retry : Resume
            Case MsgBoxResult.Ignore
                Resume Next
        End Select
        Exit Function

    End Function
    ''' <summary>
    ''' Strokes one of ten marks of size sizF centimetres centred on (Xc, Yc). Positions and lengths
    ''' are turned into points rounded to hundredths; Yc is used as given, so it is measured from
    ''' the page bottom, unlike cmTostring with the y flag. Types 9 and 10 are stars drawn from
    ''' computed vertices with r = 0.7 × sizF; the others use r = sizF.
    ''' </summary>
    Public Function MyDrawMark(ByRef Xc As Double, ByRef Yc As Double, _
    ByRef mty As Integer, ByRef sizF As Double) As Integer
        Dim a, r, iRstart, Co As Double, ii, jj As Integer
        Dim sToPS, strX(16), strsX(16) As String
        Dim px(16) As Double
        Dim bsX(16) As Double
        Dim Xpos, Ypos, myDrawR, myWidF, myRound7, myRound8, myRound9, myRound10, myRound11, myRound12 As Double
        Dim strXo, strYo, strRa, strWi, strEi, strPl, strR3, strRm, strGr, strRD As String
        If mty = 9 Then
            iRstart = 18 : a = 18 : jj = 11 : r = 0.7 * sizF
        ElseIf mty = 10 Then
            iRstart = 90 / 7 : a = 90 / 7 : jj = 15 : r = 0.7 * sizF
        Else
            r = sizF
        End If
        ' Co is the inner star radius r / (4·cos²a − 1): a = 18° gives about 0.382·r for the
        ' five-point star and a = 90/7° about 0.357·r for seven points. Other types leave a and jj
        ' at 0, so Co and the vertex loops do not affect them.
        Co = r / (-1 + 4 * Cos(a * mPiD180) ^ 2)
        Xpos = 0.01 * Fix(0.5 + Xc * 7200 / InchInCm)
        Ypos = 0.01 * Fix(0.5 + Yc * 7200 / InchInCm)
        ' Lengths in points: myDrawR = r/2, myWidF = r, myRound7 = r·√2/2, myRound8 = r/√3,
        ' myRound9 = r·√3/2, myRound10 = r/(2√3), myRound11 = r/6 and myRound12 = r/3. Example:
        ' sizF = 1 cm gives myWidF 28.35 and myDrawR 14.17.
        myDrawR = 0.01 * Fix(0.5 + r * 3600 / InchInCm)
        myWidF = 0.01 * Fix(0.5 + r * 7200 / InchInCm)
        myRound7 = 0.01 * Fix(0.5 + r * 3600 * Sqrt(2) / InchInCm)
        myRound8 = 0.01 * Fix(0.5 + r * 7200 / (Sqrt(3) * InchInCm))
        myRound9 = 0.01 * Fix(0.5 + r * 3600 * Sqrt(3) / InchInCm)
        myRound10 = 0.01 * Fix(0.5 + r * 3600 / (Sqrt(3) * InchInCm))
        myRound11 = 0.01 * Fix(0.5 + r * 1200 / InchInCm)
        myRound12 = 0.01 * Fix(0.5 + r * 2400 / InchInCm)
        px(0) = 0 : bsX(0) = 0
        ' Odd indices are outer vertices at r and even ones inner at Co, each index turning 2a
        ' degrees: a = 18 gives 36° steps and jj = 11 puts index 11 at 378°, the same as index 1,
        ' so ten distinct vertices and five points; a = 90/7 with jj = 15 gives fourteen vertices
        ' and seven points.
        For ii = 1 To jj Step 2
            px(ii) = r * Cos((iRstart + 2 * (ii - 1) * a) * mPiD180)
            bsX(ii) = r * Sin((iRstart + 2 * (ii - 1) * a) * mPiD180)
        Next ii
        For ii = 2 To jj - 1 Step 2
            px(ii) = Co * Cos((iRstart + 2 * (ii - 1) * a) * mPiD180)
            bsX(ii) = Co * Sin((iRstart + 2 * (ii - 1) * a) * mPiD180)
        Next ii
        ' The loop runs downward so px(ii − 1) still holds an absolute position when px(ii)
        ' becomes an offset; px(0) = 0 makes px(1) the offset from the centre to the first vertex.
        ' Offsets are rounded to hundredths of a point.
        For ii = jj To 1 Step -1
            px(ii) = 0.01 * Int(0.5 + (px(ii) - px(ii - 1)) * 7200 / InchInCm)
            bsX(ii) = 0.01 * Int(0.5 + (bsX(ii) - bsX(ii - 1)) * 7200 / InchInCm)
            strX(ii) = MyNumTostring(px(ii), 2)
            strsX(ii) = MyNumTostring(bsX(ii), 2)
        Next ii
        strXo = MyNumTostring(Xpos, 2)
        strYo = MyNumTostring(Ypos, 2)
        strRa = MyNumTostring(myDrawR, 2)
        strWi = MyNumTostring(myWidF, 2)
        strEi = MyNumTostring(myRound7, 2)
        strPl = MyNumTostring(myRound8, 2)
        strR3 = MyNumTostring(myRound9, 2)
        strRm = MyNumTostring(myRound10, 2)
        strGr = MyNumTostring(myRound11, 2)
        strRD = MyNumTostring(myRound12, 2)
        sToPS = setLineWidth(toPrgP("0.5"))
        ' The circle's radius is r/2, so sizF is its diameter.
        If mty = 1 Then 'circle
            sToPS = sToPS & "newpath "
            sToPS = sToPS & strXo & " " & strYo & " " & strRa & " 0 360 arc closepath stroke"
            PrintLine(myHdl, sToPS)
        ElseIf mty = 2 Then  'square
            sToPS = sToPS & "newpath "
            sToPS = sToPS & strXo & " " & strYo & " moveto "
            sToPS = sToPS & strRa & " " & strRa & " rmoveto "
            sToPS = sToPS & "-" & strWi & " 0 rlineto "
            sToPS = sToPS & "0 -" & strWi & " rlineto "
            sToPS = sToPS & strWi & " 0 rlineto "
            sToPS = sToPS & "0 " & strWi & " rlineto closepath stroke"
            PrintLine(myHdl, sToPS)
        ElseIf mty = 3 Then  'Triangle nr 3
            sToPS = sToPS & "newpath "
            sToPS = sToPS & strXo & " " & strYo & " moveto "
            sToPS = sToPS & "0 " & strEi & " rmoveto "
            sToPS = sToPS & "-" & strEi & " -" & strEi & " rlineto "
            sToPS = sToPS & strEi & " -" & strEi & " rlineto "
            sToPS = sToPS & strEi & " " & strEi & " rlineto "
            sToPS = sToPS & "-" & strEi & " " & strEi & " rlineto closepath stroke "
            PrintLine(myHdl, sToPS)
        ElseIf mty = 4 Then  'plus nr 4
            sToPS = sToPS & strXo & " " & strYo & " moveto "
            sToPS = sToPS & " -" & strRa & " -" & strRa & " rmoveto "
            sToPS = sToPS & strWi & " " & strWi & " rlineto stroke "
            sToPS = sToPS & strXo & " " & strYo & " moveto "
            sToPS = sToPS & " -" & strRa & " " & strRa & " rmoveto "
            sToPS = sToPS & strWi & " -" & strWi & " rlineto stroke "
            PrintLine(myHdl, sToPS)
        ElseIf mty = 5 Then  'Diamond nr 5
            sToPS = sToPS & strXo & " " & strYo & " moveto "
            sToPS = sToPS & "0 -" & strEi & " rmoveto "
            sToPS = sToPS & "0 " & strEi & " rlineto "
            sToPS = sToPS & "0 " & strEi & " rlineto stroke "
            sToPS = sToPS & strXo & " " & strYo & " moveto "
            sToPS = sToPS & "-" & strEi & " 0 rmoveto "
            sToPS = sToPS & strEi & " 0 rlineto "
            sToPS = sToPS & strEi & " 0 rlineto stroke "
            PrintLine(myHdl, sToPS)
        ElseIf mty = 6 Then  'equilateral T.. nr 6
            sToPS = sToPS & "newpath "
            sToPS = sToPS & strXo & " " & strYo & " moveto "
            sToPS = sToPS & "0 -" & strPl & " rmoveto "
            sToPS = sToPS & "-" & strRa & " " & strR3 & " rlineto "
            sToPS = sToPS & strWi & " 0 rlineto "
            sToPS = sToPS & "-" & strRa & " -" & strR3 & " rlineto closepath stroke"
            PrintLine(myHdl, sToPS)
        ElseIf mty = 7 Then  'equilateral _T nr 7
            sToPS = sToPS & "newpath "
            sToPS = sToPS & strXo & " " & strYo & " moveto "
            sToPS = sToPS & "0 " & strPl & " rmoveto "
            sToPS = sToPS & "-" & strRa & " -" & strR3 & " rlineto "
            sToPS = sToPS & strWi & " 0 rlineto "
            sToPS = sToPS & "-" & strRa & " " & strR3 & " rlineto closepath stroke"
            PrintLine(myHdl, sToPS)
        ElseIf mty = 8 Then  'star nr 8
            sToPS = sToPS & "newpath "
            sToPS = sToPS & strXo & " " & strYo & " moveto "
            sToPS = sToPS & "0 " & strPl & " rmoveto currentpoint "
            sToPS = sToPS & "-" & strGr & " -" & strRm & " rlineto "
            sToPS = sToPS & "-" & strRD & " 0 rlineto "
            sToPS = sToPS & strGr & " -" & strRm & " rlineto "
            sToPS = sToPS & "-" & strGr & " -" & strRm & " rlineto "
            sToPS = sToPS & strRD & " 0 rlineto "
            sToPS = sToPS & strGr & " -" & strRm & " rlineto "
            sToPS = sToPS & strGr & " " & strRm & " rlineto "
            sToPS = sToPS & strRD & " 0 rlineto "
            sToPS = sToPS & "-" & strGr & " " & strRm & " rlineto "
            sToPS = sToPS & strGr & " " & strRm & " rlineto "
            sToPS = sToPS & "-" & strRD & " 0 rlineto "
            sToPS = sToPS & "lineto closepath stroke "
            PrintLine(myHdl, sToPS)
        ElseIf mty = 9 Or mty = 10 Then
            sToPS = sToPS & "newpath "
            sToPS = sToPS & strXo & " " & strYo & " moveto "
            sToPS = sToPS & strX(1) & " " & strsX(1) & " rmoveto currentpoint "
            For ii = 2 To jj - 1
                sToPS = sToPS & strX(ii) & " " & strsX(ii) & " rlineto "
            Next ii
            sToPS = sToPS & "lineto  closepath stroke "
            PrintLine(myHdl, sToPS)
        Else
            ' Any other type only shows the message box and writes nothing.
            MsgBox("Only ten marks are yet implemented", MsgBoxStyle.Information, "VELTAZO informs of limitations")
        End If
        MyDrawMark = -1
    End Function
    ''' <summary>
    ''' Returns setlinewidth text only when the width text differs from the one this function
    ''' returned last, otherwise empty text; the Static variables keep that value for the life of
    ''' the program. The width is written as given, without unit conversion. A setlinewidth written
    ''' by other means, as in makeTRI, myWriteOutline and myHeader, does not update this cache.
    ''' </summary>
    Public Function setLineWidth(ByRef WI As Double) As String
        Static LnWstr, LnWstr2 As String
        Dim iPos As Integer
        LnWstr = WI
        If Len(LnWstr) = 0 Then LnWstr = 0.5
        iPos = InStr(LnWstr, ",")
        If iPos > 0 Then Mid(LnWstr, iPos, 1) = (PS_Delim) 'period
        If LnWstr2 <> LnWstr Then
            setLineWidth = LnWstr & " setlinewidth "
            LnWstr2 = LnWstr
        Else
            setLineWidth = ""
        End If
    End Function
    ''' <summary>
    ''' The Mid statement overwrites, from the first wroDelim on, as many characters as DecDeLim
    ''' holds, so only the first occurrence changes; callers then hand the result to a Double
    ''' parameter, converting it implicitly.
    ''' </summary>
    Public Function toPrgP(ByRef inS As String) As String
        Dim iPos As Integer, newStr As String
        newStr = inS
        iPos = InStr(newStr, wroDelim)
        If iPos > 0 Then Mid(newStr, iPos, Int32.MaxValue) = DecDeLim
        toPrgP = newStr
    End Function
    ''' <summary>
    ''' Builds the font selection for families 1 to 4 (Times, Helvetica, Symbol, Courier, with bold
    ''' forms except Symbol, which uses the same base either way). Each base font is re-encoded
    ''' under its own name through ReEncode and newcodes from mkDiacriticPostCode, then scaled to
    ''' sSize points; callers pass cmTostring(Size, True), so Size 0.5 cm becomes "14.2". Every font
    ''' change runs ReEncode and definefont again. An unknown iType returns the marker text, which
    ''' callers append to the output as it stands.
    ''' </summary>
    Public Function myMakeFonts(ByRef iType As Integer, ByRef sSize As String, _
    ByRef bBold As Boolean) As String
        Dim strC As String = ""
        If bBold Then
            If iType = 1 Then
                strC = strC & "/Times-Bold /KGBbold_1 newcodes ReEncode /KGBbold_1 findfont " & _
                    sSize & " scalefont setfont" & vbCrLf
            ElseIf iType = 2 Then
                strC = strC & "/Helvetica-Bold /KGBbold_2 newcodes ReEncode /KGBbold_2 findfont " & _
                    sSize & " scalefont setfont" & vbCrLf
            ElseIf iType = 3 Then
                strC = strC & "/Symbol /KGBbold_3 newcodes ReEncode /KGBbold_3 findfont " & _
                    sSize & " scalefont setfont" & vbCrLf
            ElseIf iType = 4 Then
                strC = strC & "/Courier-Bold /KGBbold_4 newcodes ReEncode /KGBbold_4 findfont " & _
                    sSize & " scalefont setfont" & vbCrLf
            End If
        Else
            If iType = 1 Then
                strC = strC & "/Times-Roman /KGBnorm_1 newcodes ReEncode /KGBnorm_1 findfont " & _
                    sSize & " scalefont setfont" & vbCrLf
            ElseIf iType = 2 Then
                strC = strC & "/Helvetica /KGBnorm_2 newcodes ReEncode /KGBnorm_2 findfont " & _
                    sSize & " scalefont setfont" & vbCrLf
            ElseIf iType = 3 Then
                strC = strC & "/Symbol /KGBnorm_3 newcodes ReEncode /KGBnorm_3 findfont " & _
                    sSize & " scalefont setfont" & vbCrLf
            ElseIf iType = 4 Then
                strC = strC & "/Courier /KGBnorm_4 newcodes ReEncode /KGBnorm_4 findfont " & _
                    sSize & " scalefont setfont" & vbCrLf
            End If
        End If
        If strC = "" Then
            myMakeFonts = "ERROR in myMakeFonts ERROR"
        Else
            myMakeFonts = strC
        End If
    End Function

    ''' <summary>
    ''' Starts the converter executable found in the application directory on a JPG file, after two
    ''' message boxes. It checks that the last three characters read JPG in any case, so ".jpeg" is
    ''' refused, that the converter path passed through myDelDouble exists, and that the source
    ''' exists. A path with spaces is quoted, and because the argument is ByRef the caller's
    ''' variable gets the quotes. Process.Start does not wait, so True means the converter started,
    ''' not that the .ps file exists yet.
    ''' </summary>
    Public Function fMakePSfromJPG(ByRef sSourceFileWithPath As String) As Boolean
        On Error GoTo L0
        Dim arg2 As String
        Dim i As Integer
        Dim psfile As String
        fMakePSfromJPG = False
        MsgBox("check should function fMakePSfromJPG be used??", MsgBoxStyle.Exclamation, "good question! is there another way?")
        MsgBox("handprint has an own runction....", MsgBoxStyle.Exclamation, "answer is no?")
        myRoutine = "fMakePSfromJPG start"
        Dim app As String = My.Application.Info.DirectoryPath & "\HandPrintJPG.exe"
        arg2 = myDelDouble(app)
        If UCase(Right(sSourceFileWithPath, 3)) <> "JPG" Then
            MsgBox("Source file must be JPG ", MsgBoxStyle.Critical, "Exiting")
            Exit Function
        End If
        If Not File.Exists(arg2) Then
            MsgBox("Converter not found", MsgBoxStyle.Critical, "Exiting")
            Exit Function
        End If
        If Not File.Exists(sSourceFileWithPath) Then
            MsgBox("Source JPG not found", MsgBoxStyle.Critical, "Exiting")
            Exit Function
        End If
        'found extension
        i = InStrRev(sSourceFileWithPath, ".")
        If i > 0 Then
            psfile = Left(sSourceFileWithPath, i) & "ps"
            If File.Exists(psfile) Then Kill(psfile)
            If (InStr(sSourceFileWithPath, " ") > 0) Then
                sSourceFileWithPath = """" & sSourceFileWithPath & """"
            End If
            Dim myInfo As ProcessStartInfo = New ProcessStartInfo
            myInfo.FileName = arg2
            myInfo.Arguments = sSourceFileWithPath
            Process.Start(myInfo)
        Else
            MsgBox("No extension in source file", MsgBoxStyle.Critical, "Exiting")
            Exit Function
        End If
        fMakePSfromJPG = True
        myRoutine = "fMakePSfromJPG succcessfully to end"
        Exit Function
L0:
        theAns = MsgBox(Err.Description & myErrPr & vbCrLf & morder, myBTN, _
            "VELTAZO informs error in: " & myRoutine)
        Select Case theAns
            Case MsgBoxResult.Abort : Exit Function
            Case MsgBoxResult.Retry : Resume
            Case MsgBoxResult.Ignore
                Resume Next
            Case Else
                fMakePSfromJPG = False
                Exit Function
        End Select
    End Function

    ''' <summary>
    ''' Returns the text of sLogoFilePS from the first "/languagelevel" up to, but not including,
    ''' "%%EOF", for embedding in the page. A missing file gives a message box and empty text, and a
    ''' missing end marker gives empty text. If the start text is missing, startI is 0 and InStr
    ''' with a start of 0 raises an error that goes to the handler.
    ''' </summary>
    Public Function fReadImageCode(ByRef bDebugRIC As Boolean) As String
        myRoutine = "fReadImageCode"
        On Error GoTo L0
        If File.Exists(sLogoFilePS) Then
            myRoutine = "fReadImageCode and file exists"
        Else
            MsgBox("No Postscript image code was found, file:" & vbCrLf & sLogoFilePS & vbCrLf & vbCrLf & "Will print without logo!", MsgBoxStyle.Critical, "Error here: " & myRoutine)
            fReadImageCode = ""
            Exit Function
        End If
        Dim myLenF As Integer, fNR As Integer, startI As Integer, stopI As Integer
        myLenF = FileLen(sLogoFilePS)
        Dim imStr As String = Space(myLenF), MyString As String, MyEndString As String, iLen As Integer
        fNR = FreeFile()
        FileOpen(fNR, sLogoFilePS, OpenMode.Binary)
        ' In Binary mode FileGet fills the string to its existing length, so the buffer sized to
        ' the file holds the whole file.
        FileGet(fNR, imStr)
        FileClose(fNR)
        MyString = "/languagelevel" ' next line
        MyEndString = "%%EOF"
        startI = InStr(imStr, MyString)
        stopI = InStr(startI, imStr, MyEndString)
        If stopI <> 0 Then
            fReadImageCode = Trim(Mid(imStr, startI, stopI - startI))
            ' Trim removes only spaces, so a trailing line break is cut by hand: LF first, then
            ' CR, so a CRLF ending goes in two steps.
            If Right(fReadImageCode, 1) = Chr(10) Then
                iLen = Len(fReadImageCode)
                fReadImageCode = Left(fReadImageCode, iLen - 1)
            End If
            If Right(fReadImageCode, 1) = Chr(13) Then
                iLen = Len(fReadImageCode)
                fReadImageCode = Left(fReadImageCode, iLen - 1)
            End If
        Else
            fReadImageCode = ""
        End If
        myRoutine = "fReadImagecode succcessfully to end"
        Exit Function
L0:
        theAns = MsgBox(Err.Description & myErrPr & vbCrLf & morder, myBTN, _
            "VELTAZO informs error in: " & myRoutine)
        Select Case theAns
            Case MsgBoxResult.Abort : Exit Function
            Case MsgBoxResult.Retry : Resume
            Case MsgBoxResult.Ignore
                Resume Next
            Case Else
                fReadImageCode = ""
                Exit Function
        End Select
    End Function

    ''' <summary>
    ''' Rewrites sLogoFilePS in place so its image fits the given box in points, keeping the aspect
    ''' ratio, with its top at kTop and centred across the page. It first waits, with no time limit,
    ''' until the file exists and is not empty, then replaces the bounding box with the full page
    ''' box, reads /Width and /Height, writes new translate and scale operands and removes showpage
    ''' unless debugging.
    ''' </summary>
    Public Function fScaleLogo(ByRef bDebugCLS As Boolean, _
    ByRef iLeft As Integer, ByRef jRight As Integer, ByRef kTop As Integer, ByRef nBottom As Integer) As Boolean
        myRoutine = "fScaleLogo start"
        On Error GoTo L0
        fScaleLogo = False
        While Not File.Exists(sLogoFilePS)
            Application.DoEvents()
        End While
        While FileLen(sLogoFilePS) = 0
            Application.DoEvents()
        End While
        Dim myLenF As Integer, fSNR As Integer
        myLenF = FileLen(sLogoFilePS)
        Dim im2Str As String = Space(myLenF), MyString As String, MyEndString As String
        Dim k1, k2, k3, k6 As Integer, H0, W0 As Integer, scale1, scale2, scale3 As Double, k7, k8, k9 As Integer
        Dim sMyWH, sScaledH, sNewBndBox, lByTxt1, sScaledW As String
        Dim sFractX2, sLeftX, sBottomY As String
        fSNR = FreeFile()
        FileOpen(fSNR, sLogoFilePS, OpenMode.Binary)
        FileGet(fSNR, im2Str)
        FileClose(fSNR)
        MyString = "%%BoundingBox:" : MyEndString = vbLf
        k3 = InStr(im2Str, MyString)
        k6 = InStr(k3, im2Str, MyEndString)
        lByTxt1 = Trim(Mid(im2Str, k3 + Len(MyString), k6 - k3 - Len(MyString)))
        lByTxt1 = Replace(lByTxt1, vbLf, "") : lByTxt1 = Replace(lByTxt1, vbCr, "")
        ' Replace works on the whole text, so the old bounding box values are swapped wherever
        ' that exact text appears.
        If bPortrait Then
            sNewBndBox = Replace(im2Str, lByTxt1, " 0 0 " & pWidthPortrait & " " & pHightPortrait & " ")
        Else
            sNewBndBox = Replace(im2Str, lByTxt1, " 0 0 " & pHightPortrait & " " & pWidthPortrait & " ")

        End If
        MyString = "/Width" : MyEndString = vbLf
        k3 = InStr(sNewBndBox, MyString)
        k6 = InStr(k3, sNewBndBox, MyEndString)
        W0 = CShort(Trim(Mid(sNewBndBox, k3 + Len(MyString), k6 - k3 - Len(MyString))))
        MyString = "/Height" : MyEndString = vbLf
        k3 = InStr(sNewBndBox, MyString)
        k6 = InStr(k3, sNewBndBox, MyEndString)
        H0 = CShort(Trim(Mid(sNewBndBox, k3 + Len(MyString), k6 - k3 - Len(MyString))))
        ' The smaller of the height and width ratios lets the image fit both ways. Example: a 400
        ' × 200 image in a 300 × 300 box gives ratios 1.5 and 0.75, so 0.75 and a 300 × 150
        ' result. CShort limits these values to −32768..32767.
        k8 = CShort(Math.Abs(jRight - iLeft)) : k9 = CShort(Math.Abs(kTop - nBottom))
        scale1 = k9 / H0
        scale2 = k8 / W0
        If scale1 < scale2 Then
            scale3 = scale1
        Else
            scale3 = scale2
        End If
        k8 = Int(scale3 * W0)
        k9 = Int(scale3 * H0)
        ' The scale is cut, not rounded, to four decimals before being written.
        scale3 = Int(scale3 * 10000) / 10000
        sFractX2 = CStr(scale3)
        sFractX2 = Replace(sFractX2, ",", ".")
        ' The bottom is kTop minus the scaled height, so the top edge sits on kTop; the left edge
        ' is half of the page width left over, so iLeft and jRight only limit the width. Example:
        ' 300 points wide in portrait gives (595 − 300) / 2 = 147.5.
        sBottomY = CStr(kTop - k9)
        If bPortrait Then
            sLeftX = CStr(CShort(pWidthPortrait - scale3 * W0) / 2)
        Else
            sLeftX = CStr(CShort(pWidthLandscape - scale3 * W0) / 2)
        End If
        sBottomY = Replace(sBottomY, ",", ".") : sLeftX = Replace(sLeftX, ",", ".")
        sScaledH = CStr(CShort(H0 * scale3))
        sScaledW = CStr(CShort(W0 * scale3))
        ' The text between the line break before the first "translate" and that word is its
        ' operand list; it is replaced by the new left and bottom values, again wherever that
        ' exact text appears.
        MyString = vbLf : MyEndString = "translate"
        k2 = InStr(sNewBndBox, MyEndString)
        k1 = InStrRev(sNewBndBox, MyString, k2)
        k7 = k2
        sMyWH = Trim(Mid(sNewBndBox, k1 + Len(MyString), k2 - k1 - Len(MyString)))
        sNewBndBox = Replace(sNewBndBox, sMyWH, sLeftX & " " & sBottomY)
        ' The operands of the first "scale" after the translate become the scaled width and
        ' height, so the image is drawn at that size in points.
        MyString = vbLf : MyEndString = "scale"
        k2 = InStr(k7, sNewBndBox, MyEndString)
        k1 = InStrRev(sNewBndBox, MyString, k2)
        sMyWH = Trim(Mid(sNewBndBox, k1 + Len(MyString), k2 - k1 - Len(MyString)))
        sNewBndBox = Replace(sNewBndBox, sMyWH, sScaledW & " " & sScaledH)
        ' showpage is removed so that including the logo code does not end the page it is placed
        ' on.
        If Not bDebugCLS Then
            sNewBndBox = Replace(sNewBndBox, "showpage", " ")
        End If
        ' The file is deleted before writing because opening it in Binary mode does not shorten
        ' it, and a shorter new text would leave old bytes at the end.
        If File.Exists(sLogoFilePS) Then Kill(sLogoFilePS)
        fSNR = FreeFile()
        FileOpen(fSNR, sLogoFilePS, OpenMode.Binary)
        FilePut(fSNR, sNewBndBox)
        FileClose(fSNR)
        fScaleLogo = True
        myRoutine = "fscalelogo succcessfully to end"
        Exit Function
L0:
        theAns = MsgBox(Err.Description & myErrPr & vbCrLf & morder, myBTN, _
            "VELTAZO informs error in: " & myRoutine)
        Select Case theAns
            Case MsgBoxResult.Abort : Exit Function
            Case MsgBoxResult.Retry : Resume
            Case MsgBoxResult.Ignore
                Resume Next
            Case Else
                fScaleLogo = False
                Exit Function
        End Select
    End Function
    ''' <summary>
    ''' Each two-character source is how a UTF-8 encoded letter reads when its two bytes are taken
    ''' as single-byte characters; each is replaced by the letter itself. The input is ByVal, so the
    ''' caller's string stays unchanged and the result comes back as a new string.
    ''' </summary>
    Public Function fChangeScandicUnicodeToAcsii(ByVal sIn As String) As String
        Dim sFrom, sTo As String
        Dim sOut As String
        sOut = sIn
        sFrom = "Ã¥" : sTo = "å"
        sOut = sOut.Replace(sFrom, sTo)
        sFrom = "Ã¤" : sTo = "ä"
        sOut = sOut.Replace(sFrom, sTo)
        sFrom = "Ã¶" : sTo = "ö"
        sOut = sOut.Replace(sFrom, sTo)
        sFrom = "Ã©" : sTo = "é"
        sOut = sOut.Replace(sFrom, sTo)
        sFrom = "Ã¨" : sTo = "è"
        sOut = sOut.Replace(sFrom, sTo)
        sFrom = "Ã¼" : sTo = "ü"
        sOut = sOut.Replace(sFrom, sTo)
        sFrom = "Ã…" : sTo = "Å"
        sOut = sOut.Replace(sFrom, sTo)
        sFrom = "Ã„" : sTo = "Ä"
        sOut = sOut.Replace(sFrom, sTo)
        sFrom = "Ã–" : sTo = "Ö"
        sOut = sOut.Replace(sFrom, sTo)
        sFrom = "Ã‰" : sTo = "É"
        sOut = sOut.Replace(sFrom, sTo)
        sFrom = "Ãˆ" : sTo = "È"
        sOut = sOut.Replace(sFrom, sTo)
        sFrom = "Ãœ" : sTo = "Ü"
        sOut = sOut.Replace(sFrom, sTo)
        Return sOut
    End Function

End Module
