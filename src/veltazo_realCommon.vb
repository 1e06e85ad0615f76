''' <summary>
''' Collects shared helpers for a Windows Forms program: string cleanup and quoting for shell
''' commands, decimal-delimiter handling for number parsing, a bubble sort for one- and
''' two-dimensional arrays, form placement, launching files and web pages through the shell, and
''' internet connection checks. The functions share module fields rather than passing state.
''' myChkDelimiter fills DecDeLim and wroDelim, which myDbl reads. SplitCommandParameters fills
''' Params and IsWebConnected fills ConnType. Most error handlers show Err.Description plus myErrPr
''' with the myBTN buttons and keep the answer in theAns. Several legacy routines show a one-time
''' advice box per run, remembered in a Static flag.
''' </summary>
Public Module veltazo_realCommon
    ''' <summary>
    ''' Greatest Common Denominator function. 
    ''' Reduce the fraction jj/ii
    ''' 
    ''' DONT USE THIS VERSION
    ''' </summary>
    Function iiCalcGreatestCommonDivisor(ByRef ii As Decimal, ByRef jj As Decimal) As Decimal
        ' Works on the copies i and j, so the ByRef arguments are left unchanged. The larger value
        ' goes into i, then Euclid's remainder steps run with r = r1 - r2 * Int(r1 / r2). For 12
        ' and 8: r = 4, then the loop gives j = 8, r1 = 8, r2 = 4, then r = 0 with j = 4, which is
        ' returned. For 9 and 6 the result is 3.
        Dim r As Decimal, r1 As Decimal, r2 As Decimal, t As Decimal
        Dim i As Decimal = ii
        Dim j As Decimal = jj
        ' With error trapping off, a zero in j after the swap makes r1 / r2 raise, and the error
        ' goes straight to the caller.
        On Error GoTo 0

        If j > i Then
            t = j
            j = i
            i = t
        End If
        ' Equal inputs, including both zero, return at once without any division.
        If i = j Then
            iiCalcGreatestCommonDivisor = j
            Exit Function
        End If
        r1 = i
        r2 = j

        ' The first remainder is worked out before the loop, so an exact divisor such as 8 and 4
        ' gives r = 0, skips the loop and returns j = 4 unchanged.
        r = r1 - r2 * Int(r1 / r2)
        While r <> 0
            r = r1 - r2 * Int(r1 / r2)
            ' j keeps the divisor of the step just run; when that step leaves remainder 0, this
            ' divisor is the result.
            j = r2
            r1 = r2
            r2 = r
        End While
        iiCalcGreatestCommonDivisor = j
    End Function

    ''' <summary>
    '''  split the command line on parameters
    ''' </summary>
    Function SplitCommandParameters(ByRef sCmd As String, ByRef sCH As String) As Boolean
        ' Returns True on success and leaves its output in the module array Params, which is
        ' recreated here with indexes 0 to 7. Params(0) is never filled; Params(1) to Params(7)
        ' receive up to seven fields.
        Dim i As Integer, j As Integer, sCdd As String, sParamsLPack() As String, k As Integer, bOK As Boolean
        ' Static, so the advice box appears only on the first call of each run.
        Static bNag As Boolean
        If Not bNag Then
            bNag = True
            MsgBox("Function " & vbCrLf & "SplitCommandParameters" & vbCrLf & " may not be used with BOS. Use " & vbCrLf & "SplitBOScommandParameters instead", vbInformation, "VELTAZO's advice")
        End If
        On Error GoTo SplitCommandParametersEr
        Params = New String(7) {}

        bOK = False

        sCdd = Trim(sCmd)
        ' Runs of separators are collapsed first so that Split gives no empty fields; with a blank
        ' as separator, 'a=1   b=2' becomes 'a=1 b=2'.
        While InStr(sCdd, sCH & sCH) > 0
            sCdd = Replace(sCdd, sCH & sCH, sCH)
        End While
        sParamsLPack = Split(sCdd, sCH)
        j = UBound(sParamsLPack)

        ' j is the last index of the split result, capped at 6 so that Params(j + 1) stays within
        ' index 7; fields beyond the seventh are dropped.
        j = IIf(j <= UBound(Params) - 1, j, UBound(Params) - 1)
        For i = 0 To j
            Params(i + 1) = sParamsLPack(i)
        Next i

        ' Slots after the last field are set to empty strings.
        For i = 1 + j To UBound(Params) - 1
            Params(i + 1) = ""
        Next i

        ' Each field keeps only the text after its first '=', at most 250 characters; fields
        ' without '=' stay whole. 'a=1 b=2' ends as Params(1) = '1' and Params(2) = '2'.
        For i = LBound(Params) To UBound(Params)
            k = InStr((Params(i)), "=")
            If k > 0 Then
                Params(i) = Mid(Params(i), k + 1, 250)
            End If
        Next i

        SplitCommandParameters = True
        Exit Function
' Any runtime error shows a box and returns bOK, which is still False at that point.
SplitCommandParametersEr:
        MsgBox("Error in SplitCommandParameters", vbExclamation + vbOKOnly, "VELTAZO notes")
        SplitCommandParameters = bOK
    End Function


    ''' <summary>
    ''' add or delete leading and trailing quotes
    ''' </summary>
    Public Function addQuotesAtBE(ByRef sIn As String, ByRef bAddQuote As Boolean) As String
        ' Removes every double quote anywhere in sIn and trims blanks. When bAddQuote is True it
        ' then wraps the result in one pair of quotes, so 'a "b" ' gives 'a b' or '"a b"'. The
        ' advice box names whatever routine a caller last stored in the module field myRoutine.
        Dim sTemp As String
        ' Static, so the advice box is shown once per run.
        Static bNag As Boolean
        If Not bNag Then
            MsgBox("Do not use this function" & vbCrLf & vbCrLf & _
                "'addQuotesAtBE' in new projects or recompiled " & vbCrLf & _
            "projects. Substitute by 'addquotes'" & vbCrLf & vbCrLf & _
            "Called from:" & vbCrLf & myRoutine, MsgBoxStyle.Critical, "VELTAZO advice")
            bNag = True
        End If
        sTemp = sIn
        sTemp = Replace(sTemp, Chr(34), "")
        sTemp = Trim(sTemp)
        If bAddQuote Then
            addQuotesAtBE = Chr(34) & sTemp & Chr(34)
        Else
            addQuotesAtBE = sTemp
        End If
    End Function

    ''' <summary> 
    ''' add quotes to strings containing blanks or delete quotes
    ''' to enable commandstring to be used for shell
    ''' </summary>
    Public Function addQuotesIfNeeded(ByRef sIn As String) As String
        ' Strips all quotes and trims, then wraps the text in quotes when the original contained a
        ' blank.
        Dim sTemp As String, bAddQuote As Object
        Static bNag As Boolean
        If Not bNag Then
            MsgBox("Do not use this funcction" & vbCrLf & vbCrLf & _
                "'addQuotesIfNeeded' in new projects or recompiled " & vbCrLf & _
            "projects. Substitute by 'addquotes'" & vbCrLf & vbCrLf & _
            "Called from:" & vbCrLf & myRoutine, MsgBoxStyle.Critical, "VELTAZO advice")
            bNag = True
        End If
        sTemp = sIn
        ' The blank test runs before quotes are removed and before trimming, so ' abc' with only a
        ' leading blank still comes back as '"abc"'.
        bAddQuote = IIf(InStr(sTemp, " ") > 0, True, False)
        sTemp = Replace(sTemp, Chr(34), "")
        sTemp = Trim(sTemp)
        If bAddQuote Then
            addQuotesIfNeeded = Chr(34) & sTemp & Chr(34)
        Else
            addQuotesIfNeeded = sTemp
        End If
    End Function

    ''' <summary> 
    ''' add quotes to strings containing blanks or delete quotes
    ''' to enable commandstring to be used for shell
    ''' </summary>
    Public Function addQuotes(ByRef sIn As String, ByRef bIfNeededByOS_or_Function As Boolean, ByRef bAlways As Boolean) As String
        ' The local myRoutine hides the module field of the same name inside this function.
        Dim sTemp As String, bAddQuote As Boolean, myRoutine As String
        Const sMe As String = "addQuotes"
        myRoutine = sMe
        On Error GoTo err:

        sTemp = sIn
        ' systematically remove quotes near blank + set quotes only at ends
        sTemp = Replace(sTemp, " " & Chr(34), Chr(34))
        sTemp = Replace(sTemp, Chr(34) & " ", Chr(34))
        ' Each Replace pass removes one blank next to a quote per occurrence, so the repeated pair
        ' handles a second blank: '  "x' becomes ' "x' and then '"x'.
        sTemp = Replace(sTemp, " " & Chr(34), Chr(34))
        sTemp = Replace(sTemp, Chr(34) & " ", Chr(34))

        ' The blank test runs after blanks next to quotes are gone. So '" abc "' has no blank left
        ' and stays unquoted unless bAlways is set, while 'C:\My Files' still gets quoted.
        bAddQuote = IIf(InStr(sTemp, " ") > 0, True, False)

        sTemp = Replace(sTemp, Chr(34), "")

        sTemp = Trim(sTemp)
        ' And binds tighter than Or, so this reads (bAddQuote And bIfNeededByOS_or_Function) Or
        ' bAlways; bAlways quotes even text without blanks.
        If bAddQuote And bIfNeededByOS_or_Function Or bAlways Then
            addQuotes = Chr(34) & sTemp & Chr(34)
        Else
            addQuotes = sTemp
        End If
        Exit Function
' myBTN gives Abort, Retry and Ignore buttons, whose MsgBoxResult values are 3, 4 and 5. Abort
' leaves the function with its result unset, Retry runs the failing line again, and Ignore
' continues with the next line.
err:
        theAns = MsgBox(Err.Description() & myErrPr & vbCrLf & sTemp, myBTN, "VELTAZO informs error in: " & sMe)
        Select Case theAns
            Case 3
                Exit Function
            Case 4
                Resume   'Retry
            Case 5      ' Ignore
                Resume Next
        End Select
        Exit Function
    End Function

    ''' <summary>
    ''' rids string off leading and trailing spaces and chr(0)
    ''' diagnostics removed
    ''' </summary>
    Public Function myDelSpaces(ByRef inD As String) As String
        ' Despite the summary, every blank is removed, inner ones too, so ' a b ' gives 'ab'.
        ' Leading and trailing Chr(0) and Chr(160) are stripped first, with Trim between the
        ' steps. Then all remaining blanks and all Chr(0) characters are deleted.
        Dim sTem As String, len1 As Integer, myRoutine As String
        Const sMe As String = "myDelSpaces"         ' for error identification
        myRoutine = sMe
        On Error GoTo err:
        sTem = Trim(inD)


        Do

            ' Left and Right on an empty string return an empty string, so an input made only of
            ' Chr(0) and blanks ends as an empty string without error.
            If Left(sTem, 1) = Chr(0) Then
                sTem = Mid(sTem, 2)
            End If
            ' The length is read after the leading cut, so the trailing cut uses the current
            ' length.
            len1 = (Len(sTem))
            If Right(sTem, 1) = Chr(0) Then
                sTem = Left(sTem, len1 - 1)
            End If
            sTem = Trim(sTem)
        Loop While Left(sTem, 1) = Chr(0) Or Right(sTem, 1) = Chr(0)

        ' Trim does not remove Chr(160), so it gets its own loop; Trim is repeated inside so that
        ' blanks uncovered by each cut go as well.
        Do

            If Left(sTem, 1) = Chr(160) Then
                sTem = Mid(sTem, 2)
            End If
            len1 = (Len(sTem))
            If Right(sTem, 1) = Chr(160) Then
                sTem = Left(sTem, len1 - 1)
            End If
            sTem = Trim(sTem)
        Loop While Left(sTem, 1) = Chr(160) Or Right(sTem, 1) = Chr(160)

        Do
            ' Deletes one blank per pass until InStr finds none.
            len1 = InStr(sTem, " ")
            If len1 > 0 Then
                sTem = Left(sTem, len1 - 1) & Mid(sTem, len1 + 1)
            End If
        Loop While len1 > 0

        Do
            len1 = InStr(sTem, Chr(0))
            If len1 > 0 Then
                sTem = Left(sTem, len1 - 1) & Mid(sTem, len1 + 1)
            End If
        Loop While len1 > 0
        myDelSpaces = sTem
        Exit Function
' The result is set to empty before the dialog, so Abort returns an empty string.
err:
        myDelSpaces = ""
        theAns = MsgBox(Err.Description() & myErrPr, myBTN, "VELTAZO informs error in: " & sMe)
        Select Case theAns
            Case 3
                Exit Function
            Case 4
                Resume   'Retry
            Case 5      ' Ignore
                Resume Next
        End Select
        Exit Function
    End Function


    ''' <summary>
    ''' rids string off leading and trailing spaces and chr(0)
    ''' diagnostics removed
    ''' </summary>
    Public Function myDelDouble(ByRef inD As String) As String
        ' Does the same edge cleanup as myDelSpaces but keeps inner blanks. It then removes
        ' doubled backslashes, as arise when a folder path is joined with '\' and a name that
        ' starts with '\', the way fGetHelp builds its path.
        Dim sTem As String, len1 As Integer, myRoutine As String
        Const sMe As String = "myDelDouble"         ' for error identification
        myRoutine = sMe
        On Error GoTo err:
        sTem = Trim(inD)
        Do
            If Left(sTem, 1) = Chr(0) Then
                sTem = Mid(sTem, 2)
            End If
            len1 = (Len(sTem))
            If Right(sTem, 1) = Chr(0) Then
                sTem = Left(sTem, len1 - 1)
            End If
            sTem = Trim(sTem)
        Loop While Left(sTem, 1) = Chr(0) Or Right(sTem, 1) = Chr(0)

        Do
            If Left(sTem, 1) = Chr(160) Then
                sTem = Mid(sTem, 2)
            End If
            len1 = (Len(sTem))
            If Right(sTem, 1) = Chr(160) Then
                sTem = Left(sTem, len1 - 1)
            End If
            sTem = Trim(sTem)
        Loop While Left(sTem, 1) = Chr(160) Or Right(sTem, 1) = Chr(160)

        Do
            len1 = InStr(sTem, Chr(0))
            If len1 > 0 Then
                sTem = Left(sTem, len1 - 1) & Mid(sTem, len1 + 1)
            End If
        Loop While len1 > 0


        ' Make sure that not two double backslashes in string. Backslash must be in second place
        If Len(sTem) > 2 Then
            Do
                ' Strings of two characters or fewer skip this step. Searching from the second
                ' character leaves a '\\' at the very start untouched. Each hit deletes one
                ' backslash and the loop repeats, so 'C:\dir\\\file' shrinks to 'C:\dir\file'.
                len1 = InStr(2, sTem, "\\")
                If len1 > 0 Then
                    sTem = Left(sTem, len1 - 1) & Mid(sTem, len1 + 1)
                End If
            Loop While len1 > 0
        End If
        myDelDouble = sTem
        Exit Function
err:
        ' The result is set to empty before the dialogs, so Abort returns an empty string.
        myDelDouble = ""
        MsgBox("should not be here")
        theAns = MsgBox(Err.Description() & myErrPr, myBTN, "VELTAZO informs error in: " & sMe)
        Select Case theAns
            Case 3
                Exit Function
            Case 4
                Resume   'Retry
            Case 5      ' Ignore
                Resume Next
        End Select
        Exit Function
    End Function

    ''' <summary>
    ''' DecDeLim, gets the number delimiters and controls PS_Delim, PS_Wrong_Delim, 
    '''  and DecDeLim
    ''' </summary>
    Public Function myChkDelimiter(Optional ByRef nu As Integer = 0) As Integer
        ' Formats 5 / 3 with CStr, which follows the current culture, and takes whichever of '.'
        ' or ',' appears as the decimal delimiter. '1.6666666666666667' sets DecDeLim '.' and
        ' wroDelim ',', and the comma form sets the reverse. Returns 1 on success and 0 when
        ' neither appears or an error occurs.
        Dim myD As Double, myMSG As String
        ' myRoutine is updated after each step so the error dialog title names the last step
        ' reached; nu appears only in that dialog.
        myRoutine = "myChkDelimiter beginning "  ' for error identification
        On Error GoTo err:
        myChkDelimiter = 1
        myD = 5 / 3
        myRoutine = "myChkDelimiter division ok "
        myMSG = CStr(myD)
        myRoutine = "myChkDelimiter string ok "  ' for error identification
        ' The PS pair is fixed to '.' and ',' whatever the culture; only DecDeLim and wroDelim
        ' depend on it. myDbl reads those two, so this should run before any myDbl call; otherwise
        ' the field defaults ',' and '.' apply.
        PS_Delim = "."
        PS_Wrong_Delim = ","
        If InStr(myMSG, ".") > 0 Then
            DecDeLim = "."
            wroDelim = ","
            myRoutine = "myChkDelimiter did contain '.' "  ' for error identification
        ElseIf InStr(myMSG, ",") > 0 Then
            DecDeLim = ","
            wroDelim = "."
            myRoutine = "myChkDelimiter did contain ',' "  ' for error identification
        Else
            MsgBox("Cannot decide on decimal delimiter. ", MsgBoxStyle.Critical, "Serious error stopping loading")
            myChkDelimiter = 0
        End If
        myRoutine = "myChkDelimiter did run successfully to end "  ' for error identification

        Exit Function
err:
        myChkDelimiter = 0
        theAns = MsgBox(Err.Description() & myErrPr & vbCrLf & vbCrLf & "called from " & nu, myBTN, "VELTAZO informs error in: " & myRoutine)
        Select Case theAns
            Case 3
                Exit Function
            Case 4
                Resume   'Retry
            Case 5      ' Ignore
                Resume Next
        End Select
        Exit Function
    End Function


    ''' <summary>
    ''' With nw True the file is only deleted if present and dt is not written, so a fresh log takes
    ''' one call with nw True and then calls with nw False. With nw False and a non-empty fn, dt is
    ''' appended as one line, and a missing file is created. An empty fn does nothing. Returns True,
    ''' or False after a message on a file error.
    ''' </summary>
    Public Function write_log(ByRef nw As Boolean, ByRef fn As String, ByRef dt As String) As Boolean
        Dim uTid As Integer, bv As Boolean
        bv = False

        ' fn is ByRef, so the caller's variable receives the trimmed path without quotes, which
        ' FileOpen and Kill take as it is, blanks and all.
        fn = addQuotes(fn, False, False)


        On Error GoTo err:

        If nw Then
            ' creates a new file
            If System.IO.File.Exists(fn) Then Kill(fn)
        ElseIf fn <> "" Then
            ' has file to append to
            uTid = FreeFile()
            ' FreeFile supplies an unused file number; the file is opened, written and closed
            ' within this one call.
            FileOpen(uTid, fn, OpenMode.Append)
            PrintLine(uTid, dt)
            FileClose(uTid)
        End If
        write_log = True
        Exit Function
err:
        MsgBox("error in write_log" & vbCrLf & fn)
        write_log = bv
        Exit Function
    End Function

    ''' <summary>
    ''' Returns the user name of the current session as reported by SystemInformation.UserName.
    ''' </summary>
    Function myGetUser() As String
        Return (System.Windows.Forms.SystemInformation.UserName)
    End Function


    ''' <summary>
    ''' manipulates the scandinavian characters to correct form blank underlines
    ''' </summary>
    Function myChangeScand(ByRef inSTRI As String, ByRef sw As Integer) As String
        ' Each loop replaces every occurrence of one Chr code with a letter. When sw is 1 that is
        ' the accented letter shown; otherwise it is the plain base letter, so the same input can
        ' yield 'ä' or 'a'. Works on the copy sTem1, so the caller's string is not changed.
        Dim len1 As Integer, sTem1 As String


        ' move all text safely inside 
        sTem1 = inSTRI

        Do

            len1 = InStr(sTem1, Chr(129))
            If len1 > 0 Then
                ' The Mid statement overwrites one character in place, keeping the length; the
                ' loop repeats until InStr finds no more.
                Mid(sTem1, len1, 1) = IIf(sw = 1, "ü", "u")
            End If
        Loop While len1 > 0


        Do
            len1 = InStr(sTem1, Chr(130))
            If len1 > 0 Then
                Mid(sTem1, len1, 1) = IIf(sw = 1, "é", "e")
            End If
        Loop While len1 > 0


        Do
            len1 = InStr(sTem1, Chr(132))
            If len1 > 0 Then
                Mid(sTem1, len1, 1) = IIf(sw = 1, "ä", "a")
            End If
        Loop While len1 > 0

        Do
            len1 = InStr(sTem1, Chr(134))
            If len1 > 0 Then
                Mid(sTem1, len1, 1) = IIf(sw = 1, "å", "a")
            End If
        Loop While len1 > 0


        Do
            len1 = InStr(sTem1, Chr(138))
            If len1 > 0 Then
                Mid(sTem1, len1, 1) = IIf(sw = 1, "è", "e")
            End If
        Loop While len1 > 0


        Do
            len1 = InStr(sTem1, Chr(142))
            If len1 > 0 Then
                Mid(sTem1, len1, 1) = IIf(sw = 1, "Ä", "A")
            End If
        Loop While len1 > 0


        Do
            len1 = InStr(sTem1, Chr(143))
            If len1 > 0 Then
                Mid(sTem1, len1, 1) = IIf(sw = 1, "Å", "A")
            End If
        Loop While len1 > 0


        Do
            len1 = InStr(sTem1, Chr(144))
            If len1 > 0 Then
                Mid(sTem1, len1, 1) = IIf(sw = 1, "É", "E")
            End If
        Loop While len1 > 0


        Do
            len1 = InStr(sTem1, Chr(148))
            If len1 > 0 Then
                Mid(sTem1, len1, 1) = IIf(sw = 1, "ö", "o")
            End If
        Loop While len1 > 0


        Do
            len1 = InStr(sTem1, Chr(153))
            If len1 > 0 Then
                Mid(sTem1, len1, 1) = IIf(sw = 1, "Ö", "O")
            End If
        Loop While len1 > 0


        Do
            len1 = InStr(sTem1, Chr(154))
            If len1 > 0 Then
                Mid(sTem1, len1, 1) = IIf(sw = 1, "Ü", "U")
            End If
        Loop While len1 > 0

        myChangeScand = sTem1
    End Function

    ''' <summary>
    ''' try to compensate for different decimal delimiters. inData may 
    ''' contain both "," and "." and this function should return 
    ''' system-specific DecDeLim
    ''' the function should sensibly cope even with numbers of 
    ''' non-scientific format "1.2e-4" could be a line in a basic text file
    ''' 
    ''' does not seem so obvious that spaces should be harmless
    ''' if there are spaces, regional settings may automatically interpret it 
    ''' as 1000-multiplication but it fails to multiply due to mixing
    ''' the decDeLim and possible wrongDelim... so it fails to my function
    ''' </summary>
    ''' <param name="aa"></param>
    ''' <remarks>to be used before conversion to azimuth angles
    ''' returns a double</remarks>
    Function myDbl(ByRef aa As String) As Double
        ' Only the first wroDelim is replaced with DecDeLim before CDbl parses with the current
        ' culture. With DecDeLim ',' and wroDelim '.', '12.5' becomes '12,5' and gives 12.5. An
        ' empty string gives 0, and text that CDbl cannot parse raises to the caller because there
        ' is no handler here.
        Dim x As String, a As Integer
        x = aa
        ' first change wrongDelim to DecDeLim
        a = InStr(x, wroDelim)
        If a > 0 Then Mid(x, a, 1) = DecDeLim
        myDbl = If(Len(x) = 0, 0, CDbl(x))
    End Function


    ''' <summary>
    ''' aa is ByRef and the Mid statement writes into it, so the caller's variable also has its
    ''' first comma turned into a point. '3,5' becomes '3.5' in both the caller and the result, and
    ''' any later commas stay.
    ''' </summary>
    Function myToPoint(ByRef aa As String) As String
        Dim a As Integer
        a = InStr(aa, ",")
        If a > 0 Then Mid(aa, a, 1) = "."
        myToPoint = aa
    End Function

    ''' <summary>
    ''' Works on a copy and replaces only the first PS_Wrong_Delim with PS_Delim; with the values
    ''' myChkDelimiter sets, '2,75' becomes '2.75'.
    ''' </summary>
    Function myToPSdelim(ByRef aa As String) As String
        Dim x As String, a As Integer
        x = aa
        ' first change PS_wrong_delim to PS_Delim
        a = InStr(x, PS_Wrong_Delim)
        If a > 0 Then Mid(x, a, 1) = PS_Delim
        myToPSdelim = x
    End Function
    ''' <summary>
    ''' returns the lowest nonnegative but not zero from the input array
    ''' </summary>
    Function myMinPositiveButNotZero(ByRef arr() As Integer) As Integer
        ' Returns the smallest element that is 1 or more, or -99 after an advice box when there is
        ' none. With two or more elements the array is reordered in place: two are swapped
        ' directly, more go to BubbleSort, so the caller's array ends sorted ascending. For {0, 5,
        ' 3} the sort gives {0, 3, 5} and the result is 3.
        Dim nim As Integer, nemm As Integer, ii As Integer, k As Integer, bErr As Boolean
        '
        myRoutine = "myminpositivebutnotzero"
        nim = LBound(arr)
        nemm = UBound(arr)
        bErr = False
        myMinPositiveButNotZero = -99
        ' A single element is returned unchanged when it is at least 1.
        If nim = nemm Then
            If arr(nim) >= 1 Then
                myMinPositiveButNotZero = arr(nim)
            Else
                bErr = True
            End If
        ElseIf nim + 1 = nemm Then
            If arr(nim) > arr(nemm) Then
                ii = arr(nim)
                arr(nim) = arr(nemm)
                arr(nemm) = ii
            End If
            If arr(nim) >= 1 Then
                myMinPositiveButNotZero = arr(nim)
            ElseIf arr(nemm) >= 1 Then
                myMinPositiveButNotZero = arr(nemm)
            Else
                bErr = True
            End If
        Else
            BubbleSort(arr)
            bErr = True
            ' After the ascending sort, the first element of 1 or more is the smallest positive
            ' one.
            For k = nim To nemm
                If arr(k) >= 1 Then
                    bErr = False
                    myMinPositiveButNotZero = arr(k)
                    Exit For
                End If
            Next k
        End If
        If bErr Then MsgBox("At least one value in the input array" & vbCrLf & _
            "to function myMinPositiveButNotZero" & vbCrLf & "must be nonzero and positive", MsgBoxStyle.Critical, "Advice by VELTAZO")
        '
    End Function


    ''' <summary>
    ''' Status text set by BubbleSort: 'BS started' on entry, 'BS successfull' when done and 'BS
    ''' error' after a caught error. Errors are shown rather than raised, so callers can read this
    ''' to learn the outcome.
    ''' </summary>
    Public sBubbleInfo As String

    ''' <summary>
    ''' Sorts arr in place, ascending by default or descending when deScendingIN is True, between
    ''' numBEGelsIN and numENDelsIN, which default to the array bounds. A two-dimensional array is
    ''' treated as records along the second index: row jSortPlaceIN, default 1, is the key, and
    ''' whole columns are swapped. Omitted optional arguments arrive as Nothing and get these
    ''' defaults.
    ''' </summary>
    Sub BubbleSort(ByRef arr As Object, _
              Optional ByRef deScendingIN As Object = Nothing, _
              Optional ByRef numBEGelsIN As Object = Nothing, _
              Optional ByRef numENDelsIN As Object = Nothing, _
              Optional ByRef jSortPlaceIN As Object = Nothing, _
              Optional ByRef arrDimensionIN As Object = Nothing)
        Dim aH As Object, bH As Object, niStart As Object, nistOp As Object
        Dim j As Integer, i As Integer, itemp1 As Object, nemm As Object
        Dim jSortPlace As Object, ndimension, jsortDimension
        Dim qText As String, bDesc As Boolean
        Dim sTemp As String

        sBubbleInfo = "BS started"

        On Error GoTo BSErr

        ' Xor with bDesc flips each comparison result, turning the ascending test into a
        ' descending one.
        bDesc = IIf(IsNothing(deScendingIN), False, deScendingIN)

        ndimension = IIf(IsNothing(arrDimensionIN), 1, arrDimensionIN)

        If ndimension = 1 Then
            niStart = IIf(IsNothing(numBEGelsIN), LBound(arr), numBEGelsIN)
            nistOp = IIf(IsNothing(numENDelsIN), UBound(arr), numENDelsIN)
            jsortDimension = Nothing
            ' For one dimension jSortPlaceIN has no effect; jSortPlace is 1 either way.
            jSortPlace = IIf(IsNothing(jSortPlaceIN), 1, 1)
        ElseIf ndimension = 2 Then
            jsortDimension = 1
            jSortPlace = IIf(IsNothing(jSortPlaceIN), 1, jSortPlaceIN)
            ' In two dimensions the element range comes from the second dimension, while
            ' jsortDimension = 1 names the rows copied in each swap.
            niStart = IIf(IsNothing(numBEGelsIN), LBound(arr, ndimension), numBEGelsIN)
            nistOp = IIf(IsNothing(numENDelsIN), UBound(arr, ndimension), numENDelsIN)
        Else
            MsgBox("Bubblesort only for max two dimensions", MsgBoxStyle.Critical, "Exiting")
            Exit Sub
        End If
        ' aH is the first index of each pass and bH the upper limit. After a pass, bH holds the
        ' position of the last swap, because the items beyond it are already in order.
        aH = niStart
        bH = nistOp

        ' if subroutine called again these will be messed up if no default provided
        qText = "BeforeDoStart"
        If ndimension = 1 Then
            qText = "in onedimensional do loop " & myRoutine
            Do
                ' Each pass compares j with j + 1 up to bH - 1. For {3, 1, 2} with bounds 0 and 2,
                ' the first pass swaps at 0 and 1, giving {1, 2, 3} and bH = 1. The next pass
                ' compares only index 0, makes no swap and leaves bH = 0, which ends the loop.
                nemm = bH - 1
                bH = 0
                For j = aH To nemm
                    itemp1 = arr(j)
                    If ((arr(j) > arr(j + 1)) Xor bDesc) Then
                        itemp1 = arr(j)
                        arr(j) = arr(j + 1)
                        arr(j + 1) = itemp1
                        bH = j
                    End If
                Next j
            Loop Until bH = 0
        Else

            qText = "in twodimensional do loop from " & vbCrLf & _
                myRoutine & vbCrLf & _
                "sortdimension :" & jsortDimension & vbCrLf & _
                "sortplace in sortdimension: " & jSortPlace & vbCrLf & _
                "min: " & aH & vbCrLf & _
                "max: " & bH & vbCrLf ' for error identification
            sTemp = ""

            Do
                nemm = bH - 1
                bH = 0
                For j = aH To nemm
                    sTemp = "index:" & j
                    itemp1 = arr(jSortPlace, j)
                    If ((arr(jSortPlace, j) > arr(jSortPlace, (j + 1))) Xor bDesc) Then


                        ' A swap exchanges every row of columns j and j + 1, so all fields of a
                        ' record move together.
                        For i = LBound(arr, jsortDimension) To UBound(arr, jsortDimension)
                            nemm = arr(i, j)
                            arr(i, j) = arr(i, (j + 1))
                            arr(i, (j + 1)) = nemm
                        Next i

                        bH = j
                    End If
                Next j
            Loop Until bH = 0

        End If
        sBubbleInfo = "BS successfull"
        Exit Sub

' The box lists the arguments and qText, which tells which loop was running, plus sTemp with the
' last index in the two-dimensional case.
BSErr:
        sBubbleInfo = "BS error"
        MsgBox("Error in bubble sort" & vbCrLf & _
        "deScending: " & bDesc & vbCrLf & _
         "numBEGels: " & niStart & vbCrLf & _
        "numENDels: " & nistOp & vbCrLf & _
         "jSortColumn: " & jSortPlace & vbCrLf & _
         "array dimension: " & ndimension & vbCrLf & _
            "ErrorPlace: " & qText & vbCrLf & sTemp, MsgBoxStyle.Critical, "VELTAZO informs")
        Exit Sub
    End Sub


    ''' <summary>
    ''' an approach to get a function InStrRev to VB6 which does not have InstrRev
    ''' </summary>
    Public Function InStrRevKGBn(Optional ByRef bP As Integer = 0, _
        Optional ByRef aa As String = "", Optional ByRef bb As String = "") As Integer
        ' Returns the start position of the last occurrence of bb that ends at or before position
        ' bP, or 0 when none is found or either string is empty. A bP of 0 or beyond the length
        ' means the whole string, and because bP is ByRef the caller's variable is then set to
        ' Len(aa). For aa 'a\b\c', bb '\' and bP 0, i runs down from 5 and the match at 4 is
        ' returned.
        Dim i As Integer, j As Integer
        Static bNag As Boolean
        If bNag = False Then
            MsgBox("you should compile with intinsic function 'InstrRev'")
            bNag = True
        End If
        InStrRevKGBn = 0
        If aa = "" Then Exit Function
        If bb = "" Then Exit Function
        If bP = 0 Or bP > Len(aa) Then bP = Len(aa)
        j = Len(bb)
        For i = bP To 1 Step -1
            ' Skips end positions too close to the start for bb to fit.
            If i - j + 1 > 0 Then
                If Mid(aa, i - j + 1, j) = bb Then
                    InStrRevKGBn = i - j + 1
                    Exit For
                End If
            End If
        Next i
    End Function

    ''' <summary>
    ''' Centers frmChild over frmParent: left = parent left + (parent width - child width) / 2, and
    ''' the same for top. The values are multiplied by 15 and divided by 15 again in SetBounds, so
    ''' the result is in pixels. For parent left 100 and width 800 and child width 400, the child
    ''' goes to 300. A child that reaches past the primary screen's right or bottom edge is pulled
    ''' back in.
    ''' </summary>
    Public Function CenterForm(ByRef frmParent As Form, ByRef frmChild As Form) As Boolean
        ' ask the child form to change its position to be in the center
        ' relative to the position of the parent form being passed in.
        Dim iTopPos As Single, iLeftPos As Single

        ' this is based in twips
        iLeftPos = (frmParent.Left * 15.0 + ((frmParent.Width * 15.0) - (frmChild.Width * 15.0)) / 2.0)
        If (iLeftPos + (frmChild.Width * 15.0)) > (15.0 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) Then _
            iLeftPos = (15.0 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - (frmChild.Width * 15.0)

        ' and calculation for top
        iTopPos = (frmParent.Top * 15.0 + ((frmParent.Height * 15.0) - (frmChild.Height * 15.0)) / 2.0)
        If (iTopPos + (frmChild.Height * 15.0)) > (15.0 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) Then _
            iTopPos = (15.0 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - (frmChild.Height * 15.0)

        'if the form is moved offscreen... no primary screen yet???
        If iLeftPos < 0 Then iLeftPos = 0
        ' Clamping to 0 runs last, so a child larger than the screen lands at the top left.
        ' SetBounds below marks only X and Y, so its zero width and height are ignored.
        If iTopPos < 0 Then iTopPos = 0
        ' sets the new position
        frmChild.SetBounds(iLeftPos / 15, iTopPos / 15, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        CenterForm = True
        Exit Function
    End Function
    ''' <summary>
    ''' Places the form in the middle of the primary screen in pixels, and the halves are rounded
    ''' when assigned to Integer. A 1920 by 1080 screen and an 800 by 600 form give left 560 and top
    ''' 240. The edge checks only change something when the form is larger than the screen; the
    ''' position then goes negative and is raised to 0.
    ''' </summary>
    Public Function CenterScreen(ByRef frmToCenter As Form) As Boolean
        ' Purpose : To display the form centered on the screen
        Dim iTopPos As Integer, iLeftPos As Integer

        ' vertical  center (care being taken not to be cut off on left edge)
        iLeftPos = (My.Computer.Screen.Bounds.Width - frmToCenter.Width) / 2  ' center the form
        If (iLeftPos + frmToCenter.Width) > My.Computer.Screen.Bounds.Width Then _
            iLeftPos = My.Computer.Screen.Bounds.Width - frmToCenter.Width

        ' center the form on the horizontal center line of the screen
        ' ... care being taken not to be cut off off the bottom of the screen
        iTopPos = (My.Computer.Screen.Bounds.Height - frmToCenter.Height) / 2  ' center the form
        If (iTopPos + frmToCenter.Height) > My.Computer.Screen.Bounds.Height Then _
            iTopPos = My.Computer.Screen.Bounds.Height - frmToCenter.Height

        ' set the new position for the form on screen
        ' if top is < 0 -- the top of the FORM is just slightly off the top
        ' of the monitor screen, so it's fine to move it to 0 (upper left corner of the screen)
        ' the form title bar will still be accessible + visible
        ' for the left... if we have negatives we are in serious trouble
        If iLeftPos < 0 Then iLeftPos = 0
        If iTopPos < 0 Then iTopPos = 0

        ' Only X and Y are applied; the zero width and height are ignored because of the
        ' BoundsSpecified flags.
        frmToCenter.SetBounds(iLeftPos, iTopPos, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        CenterScreen = True
        Exit Function
    End Function
    ''' <summary>
    ''' Places the form near the middle of the primary screen with a random horizontal and vertical
    ''' offset. Randomize seeds from the timer, so each run draws a new sequence. Positions use the
    ''' same multiply-then-divide by 15 as CenterForm, so they end in pixels.
    ''' </summary>
    Public Function RandomCenterScreen(ByRef frmCenter As Form) As Boolean

        On Error GoTo 0

        Dim dScale As Single, iLeftPos As Single
        Dim iEndPos As Single, iTopPos As Single
        Call Randomize()
        ' dScale lies in 0.5 to 1.5, so the form shifts up to a quarter of its width either side
        ' of centre. For example, screen 1920 and form 800 give 560 at dScale = 1, 360 at 1.5 and
        ' 760 at 0.5.
        dScale = 1.0# + ((Rnd(3.0#) - 0.5) * (1))
        iLeftPos = (((15 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - (dScale * 15.0 * frmCenter.Width)) / 2.0)
        iEndPos = (iLeftPos + (15 * frmCenter.Width))
        ' The edge check uses the unscaled width, so it only pulls the form back when its right
        ' edge passes the screen.
        If (iEndPos > (15 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)) Then iLeftPos = (15 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - (15.0 * frmCenter.Width)


        ' A fresh scale factor is drawn for the vertical position, so the two offsets are
        ' independent.
        dScale = 1.0# + ((Rnd(3.0#) - 0.5) * (1))
        iTopPos = (((15 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - (dScale * 15.0 * frmCenter.Height)) / 2.0)
        iEndPos = (iTopPos + (15 * frmCenter.Height))
        If (iEndPos > (15 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)) Then iTopPos = (15 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - (15 * frmCenter.Height)

        'if the form is moved offscreen... no primary screen yet???
        If iLeftPos < 0 Then iLeftPos = 0
        ' Clamping runs after the edge checks, so a form larger than the screen lands at 0.
        If iTopPos < 0 Then iTopPos = 0
        ' sets the new position
        frmCenter.SetBounds(iLeftPos / 15, iTopPos / 15, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        Return (True)

    End Function

    Public Function myGetDataToEnd(ByRef searchedString As String, ByRef searchFor As String, _
                  ByRef endString As String, Optional ByRef bKeepCase As Boolean = False) As String
        ' Returns the text between the first occurrence of searchFor and the next endString after
        ' it. It returns an empty string when any input is empty or either marker is missing. The
        ' search is case-insensitive by default, and the result is cut from the lowercased copy,
        ' so 'Name=Bob;Age=3' with 'name=' and ';' gives 'bob'. With bKeepCase True, case must
        ' match and is kept.
        Dim p As Integer, p1 As Integer, p2 As Integer
        Dim sSearched As String, sSearchFor As String, sEnd As String

        On Error GoTo 0

        ' This placeholder is replaced by an empty string before any search, so callers never
        ' receive it.
        myGetDataToEnd = ">>>>>>>>>>>>"
        If IsNothing(bKeepCase) Then bKeepCase = False
        If bKeepCase Then
            sSearched = searchedString
            sSearchFor = searchFor
            sEnd = endString
        Else
            ' must be case insensitive
            sSearched = LCase(searchedString)
            sSearchFor = LCase(searchFor)
            sEnd = LCase(endString)
        End If


        myGetDataToEnd = ""
        p = Len(sSearched)

        p1 = Len(sSearchFor)
        p2 = Len(sEnd)
        ' find point in form
        If p = 0 Then Return (myGetDataToEnd)
        If p1 = 0 Then Return (myGetDataToEnd)
        If p2 = 0 Then Return (myGetDataToEnd)

        p2 = 1
        p = InStr(p2, sSearched, sSearchFor)
        If p = 0 Then Return (myGetDataToEnd)
        ' The end marker is searched from one character after the start of searchFor, and the
        ' returned length p2 - p - p1 counts from the end of searchFor.
        p2 = InStr(p + 1, sSearched, sEnd)
        If p2 = 0 Then Return (myGetDataToEnd)
        ' For the example above, p = 1, p1 = 5 and p2 = 9, so Mid starts at 6 and takes 3
        ' characters.
        Return (Mid(sSearched, p + p1, p2 - p - p1))
    End Function

    ''' <summary>
    ''' swaps values of two integers
    ''' </summary>
    ''' <param name="aa">pointer to integer</param>
    ''' <param name="bb">pointer to integer</param>
    Public Sub veltazoSwap(ByRef aa As Integer, ByRef bb As Integer)
        Dim c As Integer

        c = aa
        aa = bb
        bb = c
    End Sub

    ''' <summary>
    ''' Opens fName with its associated program through Process.Start. A file that does not exist is
    ''' not launched but still returns True; only an exception from Start returns False.
    ''' </summary>
    Public Function fLaunchAssociatedFile(ByRef fName As String, ByRef bdbg As Boolean, ByVal bExit As Boolean) As Boolean
        Dim myShell As System.Diagnostics.Process = Nothing


        Try

            If My.Computer.FileSystem.FileExists(fName) Then
                myShell = System.Diagnostics.Process.Start(fName)
                ' Start gives Nothing when an already running program opens the file.
                myShell?.Dispose()

            End If
            fLaunchAssociatedFile = True

        Catch ex As Exception

            fLaunchAssociatedFile = False
        End Try

    End Function

    ''' <summary>
    ''' Opens fName with ShellExecute's Open verb, using the desktop window as parent and the first
    ''' three characters of VB32DE_POS.sFilePDF as working directory. With bExit True it returns
    ''' True at once without launching. A runtime error shows a box and returns False.
    ''' </summary>
    Public Function fLaunchAssociatedFileX(ByRef fName As String, ByVal bdbg As Boolean, ByVal bExit As Boolean) As Boolean

        Dim f1 As Integer

        If bExit Then Return True

        On Error GoTo f0:
        Dim ldg As Integer, lpF As String

        lpF = VB32DE_POS.sFilePDF.Substring(0, 3)
        f1 = GetDesktopWindow()
        ldg = ShellExecute(f1, "Open", fName, "", lpF, SW_SHOWNORMAL)
        ' Return values below 32 are treated as errors; fLaunchErrorCodes names them and the
        ' function returns False.
        If ldg < 32 Then
            fLaunchAssociatedFileX = False
            bok = fLaunchErrorCodes(ldg, fName)
            Exit Function
        End If

        Return True
        Exit Function
f0:
        MsgBox("error in fLaunchAssociatedFile")
        Exit Function

    End Function

    Public Function fLaunchWeb(ByRef fName As String) As Boolean

        Dim f1 As Integer


        f1 = GetDesktopWindow()
        f1 = ShellExecute(f1, "Open", fName, "", "http://", SW_SHOWNORMAL)
        If f1 < 32 Then
            fLaunchWeb = False
            bok = fLaunchErrorCodes(f1, fName)
            Exit Function
        End If

        fLaunchWeb = True

    End Function

    ''' <summary>
    ''' Turns a ShellExecute error code into text, matching the SE_ERR_ and ERROR_BAD_FORMAT
    ''' constants declared below, and shows it with the file name. Any other code shows 'Unknown
    ''' error'. Returns True in every case.
    ''' </summary>
    Public Function fLaunchErrorCodes(ByRef iErr As Integer, ByRef fFileN As String) As Boolean
        Dim s As String
        fLaunchErrorCodes = True
        Select Case iErr
            Case Is = 2
                s = "File not found"
            Case Is = 3
                s = "Path not found"
            Case Is = 5
                s = "Access denied"
            Case Is = 8
                s = "Out of memory"
            Case Is = 32
                s = "DLL not found"
            Case Is = 26
                s = "A sharing violation occurred"
            Case Is = 27
                s = "Incomplete or invalid file association"
            Case Is = 28
                s = "DDE Time out"
            Case Is = 29
                s = "DDE transaction failed"
            Case Is = 30
                s = "DDE busy"
            Case Is = 31
                s = "No association for file extension"
            Case Is = ERROR_BAD_FORMAT
                s = "Invalid EXE file or error in EXE image"
            Case Else
                s = "Unknown error"
        End Select
        s = "There was an error for file:" & vbCrLf & fFileN & vbCrLf & s
        MsgBox(s, vbOKOnly, "Error for associated file in HandPrint program")

    End Function


    ' connection

    Public Function IsWebConnected(Optional ByRef internet_connectionMode As String = "") As Boolean
        ' Returns True when InternetGetConnectedState reports a connection; its nonzero result
        ' converts to True. The flags it fills are tested in the order listed and the first set
        ' bit names ConnType, so a LAN behind a proxy reports 'LAN'. With none of the listed bits
        ' set, ConnType keeps 'Not known type'.
        Dim lgConnectionType As Integer

        'In case the link is not local
        internet_connectionMode = ""
        ConnType = "Not known type"
        IsWebConnected = InternetGetConnectedState(lgConnectionType, 0)
        Select Case True
            Case (lgConnectionType And INTERNET_CONNECTION_LAN) <> 0
                ConnType = "LAN"
            Case (lgConnectionType And INTERNET_CONNECTION_MODEM) <> 0
                ConnType = "Modem"
            Case (lgConnectionType And INTERNET_CONNECTION_PROXY) <> 0
                ConnType = "Proxy"
            Case (lgConnectionType And INTERNET_CONNECTION_OFFLINE) <> 0
                ConnType = "Offline"
            Case (lgConnectionType And INTERNET_CONNECTION_CONFIGURED) <> 0
                ConnType = "Configured"
            Case (lgConnectionType And INTERNET_CONNECTION_RAS) <> 0
                ConnType = "Remote"
        End Select
        Exit Function
    End Function

    Public Function fCheckConnectionWithPing() As Boolean
        ' Tests reachability by actually opening a URL through WinINet instead of asking for the
        ' connection state. These local constants hide the module constants of the same names and
        ' carry the same values.
        Const INTERNET_OPEN_TYPE_PRECONFIG As Integer = 0  'direct to net
        Const INTERNET_FLAG_RELOAD As Integer = &H80000000
        Const INTERNET_FLAG_NO_CACHE_WRITE As Integer = &H4000000
        Const INTERNET_FLAG_KEEP_CONNECTION As Integer = &H400000

        Dim InternetHandle  As Integer, fURLHandle  As Integer
        Dim Url_Flags  As Integer

        ' Lets the form process pending messages before the blocking network calls.
        Application.DoEvents()

        ' Make the Internet connection
        InternetHandle = InternetOpen(My.Application.Info.Title, _
         INTERNET_OPEN_TYPE_PRECONFIG, vbNullString, vbNullString, 0)

        If InternetHandle <> 0 Then
            ' Reload and no-cache-write force a fresh request, so a cached copy cannot make an
            ' offline machine look connected.
            Url_Flags = INTERNET_FLAG_RELOAD Or INTERNET_FLAG_KEEP_CONNECTION Or INTERNET_FLAG_NO_CACHE_WRITE
            fURLHandle = InternetOpenUrl(InternetHandle, "http://www.funet.fi", _
            vbNullString, 0, Url_Flags, 0)


            ' Since we opened the URL, we must be connected
            If fURLHandle <> 0 Then
                ' Close the open handle for the URL
                InternetCloseHandle(fURLHandle)
            End If

        End If
        ' at the end of the process close the initial InternetHandle
        InternetCloseHandle(InternetHandle)

        ' fURLHandle stays 0 when either open fails, so CBool gives True only for a real URL
        ' handle.
        fCheckConnectionWithPing = CBool(fURLHandle)


    End Function

    ''' <summary>
    ''' Shows help either online or from a file beside the program, as chosen by the module flag
    ''' bWEBavailable, which must be set before the call. The web address is a fixed help host
    ''' followed by sInternetAddress. The local path is the application folder plus '\' plus
    ''' sLocalFile, cleaned by myDelDouble. Returns the launch result, or False on a runtime error.
    ''' </summary>
    Public Function fGetHelp(ByRef sInternetAddress As String, ByRef sLocalFile As String) As Boolean
        Dim sTempW As String, sTempL As String


        On Error GoTo frr1

        sTempW = "www.help-portal.example/" & sInternetAddress
        sTempL = My.Application.Info.DirectoryPath & "\" & sLocalFile
        sTempL = myDelDouble(sTempL)

        If bWEBavailable Then
            fGetHelp = fLaunchWeb(sTempW)
        Else
            ' The offline branch shows this notice first, then opens the local file with its
            ' associated program; a missing file still yields True from fLaunchAssociatedFile.
            MsgBox("Showing local (offline) help." & vbCrLf & _
            "This may be out of date.", vbInformation + vbOKOnly, "Get internet connection")
            fGetHelp = fLaunchAssociatedFile(sTempL, False, False)
        End If

        Exit Function

frr1:
        Exit Function

    End Function

    ' General purposes

    Public Const bMyTimerArr As Boolean = False

    ''' <summary>
    ''' Set by IsWebConnected to a text naming the connection type.
    ''' </summary>
    Public ConnType As String

    Public myOK As Integer
    Public myOKb As Boolean

    ' error reports: routine and place, the text after Err.Description, the buttons and the answer
    Public myRoutine As String
    Public BugPlace As String
    Public myErrPr As String
    ''' <summary>
    ''' The handlers act on the answer kept in theAns: Abort leaves the routine, Retry repeats the
    ''' failing line and Ignore resumes after it.
    ''' </summary>
    Public myBTN As MsgBoxStyle = MsgBoxStyle.AbortRetryIgnore
    Public theAns As MsgBoxResult

    Public sFRMtoTerminate As String
    Public oFRMtoTerminate As Object
    Public fFRMtoTerminate As Form

    Public bGotCommand As Boolean
    Public bGotCommandString As Boolean

    ''' <summary>
    ''' SplitCommandParameters recreates it with indexes 0 to 7 on each call, replacing the earlier
    ''' contents.
    ''' </summary>
    Public Params() As String ' must be set to be dimensioned as large as 8

    ''' <summary>
    ''' Win32 SetWindowPos; the SWP_ and HWND_ constants below are its flag and insert-after values.
    ''' </summary>
    Public Declare Function SetWindowPos Lib "user32" (ByVal hWnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer

    ' for launching associated file
    Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, ByVal lpszOp As String, ByVal lpszFile As String, ByVal lpszParams As String, ByVal lpszDir As String, ByVal FsShowCmd As Integer) As Integer

    ''' <summary>
    ''' Supplies the parent window handle that fLaunchAssociatedFileX and fLaunchWeb pass to
    ''' ShellExecute.
    ''' </summary>
    Public Declare Function GetDesktopWindow Lib "user32" () As Integer

    ' for checking the internet connection
    Public Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpSFlags As Integer, ByVal dwReserved As Integer) As Integer
    ''' <summary>
    ''' Private WinINet calls that only fCheckConnectionWithPing uses in this module.
    ''' </summary>
    Private Declare Function InternetOpen Lib "wininet.dll" Alias "InternetOpenA" (ByVal lpszAgent As String, ByVal dwAccessType As Integer, ByVal lpszProxyName As String, ByVal lpszProxyBypass As String, ByVal dwFlags As Integer) As Integer
    Private Declare Function InternetOpenUrl Lib "wininet.dll" Alias "InternetOpenUrlA" (ByVal hInet As Integer, ByVal lpszUrl As String, ByVal lpszHeaders As String, ByVal dwHeadersLength As Integer, ByVal dwFlags As Integer, ByVal dwContext As Integer) As Integer
    Private Declare Function InternetCloseHandle Lib "wininet.dll" (ByVal hInet As Integer) As Integer

    'Others
    Public Const BOSid As String = "zcxmywqq"
    ''' <summary>
    ''' Degrees-to-radians factor: 90 * mPiD180 gives pi / 2, about 1.5708.
    ''' </summary>
    Public mPiD180 As Double = Math.PI / 180
    Public myTimerArr() As String
    ''' <summary>
    ''' Show command passed to ShellExecute by both launch functions.
    ''' </summary>
    Public Const SW_SHOWNORMAL = 1
    ''' <summary>
    ''' The same numbers appear as Case values in fLaunchErrorCodes, which tests the literals
    ''' together with ERROR_BAD_FORMAT.
    ''' </summary>
    Public Const SE_ERR_FNF = 2
    Public Const SE_ERR_PNF = 3
    Public Const SE_ERR_ACCESSDENIED = 5
    Public Const SE_ERR_OOM = 8
    Public Const SE_ERR_DLLNOTFOUND = 32
    Public Const SE_ERR_SHARE = 26
    Public Const SE_ERR_ASSOCINCOMPLETE = 27
    Public Const SE_ERR_DDETIMEOUT = 28
    Public Const SE_ERR_DDEFAIL = 29
    Public Const SE_ERR_DDEBUSY = 30
    Public Const SE_ERR_NOASSOC = 31
    Public Const ERROR_BAD_FORMAT = 11
    Public Const SWP_NOSIZE = &H1
    Public Const SWP_NOMOVE = &H2
    Public Const SWP_NOZORDER = &H4
    Public Const SWP_NOREDRAW = &H8
    Public Const SWP_NOACTIVATE = &H10
    Public Const SWP_FRAMECHANGED = &H20  '  The frame changed: send WM_NCCALCSIZE '
    Public Const SWP_SHOWWINDOW = &H40
    Public Const SWP_HIDEWINDOW = &H80
    Public Const SWP_NOCOPYBITS = &H100
    Public Const SWP_NOOWNERZORDER = &H200  '  Don't do own's Z order change'
    Public Const SWP_NOSENDCHANGING = &H400  '  Don't send WM_WINDOWPOSCHANGING'
    ''' <summary>
    ''' Alias of SWP_FRAMECHANGED, just as SWP_NOREPOSITION below is an alias of SWP_NOOWNERZORDER.
    ''' </summary>
    Public Const SWP_DRAWFRAME = SWP_FRAMECHANGED
    Public Const SWP_NOREPOSITION = SWP_NOOWNERZORDER
    Public Const SWP_DEFERERASE = &H2000
    Public Const SWP_ASYNCWINDOWPOS = &H4000

    ''' <summary>
    ''' Special insert-after handles accepted by SetWindowPos.
    ''' </summary>
    Public Const HWND_TOP = 0
    Public Const HWND_BOTTOM = 1
    Public Const HWND_TOPMOST = -1
    Public Const HWND_NOTOPMOST = -2
    Public Const HWND_MESSAGE = -3



    ''' <summary>
    ''' Bit flags filled by InternetGetConnectedState and tested one by one in IsWebConnected.
    ''' </summary>
    Public Const INTERNET_CONNECTION_MODEM As Integer = &H1
    Public Const INTERNET_CONNECTION_LAN As Integer = &H2
    Public Const INTERNET_CONNECTION_PROXY As Integer = &H4
    Public Const INTERNET_CONNECTION_MODEM_BUSY As Integer = &H8
    Public Const INTERNET_CONNECTION_RAS As Integer = &H10
    Public Const INTERNET_CONNECTION_OFFLINE As Integer = &H20
    Public Const INTERNET_CONNECTION_CONFIGURED As Integer = &H40

    ''' <summary>
    ''' Module-level copies of the values that fCheckConnectionWithPing also declares locally.
    ''' </summary>
    Public Const INTERNET_OPEN_TYPE_PRECONFIG As Integer = 0  ' .. .. direct + net
    Public Const INTERNET_FLAG_RELOAD As Integer = &H80000000
    Public Const INTERNET_FLAG_NO_CACHE_WRITE As Integer = &H4000000
    Public Const INTERNET_FLAG_KEEP_CONNECTION As Integer = &H400000


    ''' <summary>
    ''' These hold until myChkDelimiter runs: DecDeLim ',' and wroDelim '.', so before that check
    ''' myDbl turns the first point of its input into a comma.
    ''' </summary>
    Public DecDeLim As String = ","
    Public PS_Delim As String = "." ' only here; never not maybe to postscriptdelim not all these
    Public PS_Wrong_Delim As String = ","
    Public wroDelim As String = "."

#Region "finding instance and find wanted instance"

    Public sPipe As String = "|"

#End Region

    Public Function IsSystem64Bit() As Boolean

    End Function

End Module
