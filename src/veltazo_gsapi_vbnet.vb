''' <summary>
''' Turns a PostScript file into a PDF through Ghostscript's own C API.
''' </summary>
Public Module veltazo_gsapi_vbnet
    Private Declare Function gsapi_new_instance Lib "gsdll64.dll" (ByRef pinstance As IntPtr, ByVal caller_handle As IntPtr) As Integer
    Private Declare Function gsapi_init_with_args Lib "gsdll64.dll" (ByVal instance As IntPtr, ByVal argc As Integer, ByVal argv As String()) As Integer
    Private Declare Function gsapi_exit Lib "gsdll64.dll" (ByVal instance As IntPtr) As Integer
    Private Declare Sub gsapi_delete_instance Lib "gsdll64.dll" (ByVal instance As IntPtr)

    ''' <summary>
    ''' Ghostscript's code for a run that ended by quit, which is a success too.
    ''' </summary>
    Private Const gs_error_Quit As Integer = -101

    ''' <summary>
    ''' Writes sFileOut, a PDF of sFileIn, and returns True when Ghostscript reports success. With
    ''' bdbg Ghostscript also prints its messages.
    ''' </summary>
    Public Function ConvertFile(ByVal sFileIn As String, ByVal sFileOut As String, ByVal bdbg As Boolean) As Boolean
        Dim instance As IntPtr = IntPtr.Zero
        Dim iCode, iExit As Integer
        Dim sArgs As New System.Collections.Generic.List(Of String)

        ' The program builds its paths with backslashes, which Ghostscript does not map.
        sFileIn = Replace(sFileIn, "\", System.IO.Path.DirectorySeparatorChar)
        sFileOut = Replace(sFileOut, "\", System.IO.Path.DirectorySeparatorChar)

        ' argv(0) is the program name, which Ghostscript skips.
        sArgs.Add("ps2pdf")
        If Not bdbg Then sArgs.Add("-q")
        sArgs.Add("-dNOPAUSE")
        sArgs.Add("-dBATCH")
        sArgs.Add("-dSAFER")
        sArgs.Add("-sDEVICE=pdfwrite")
        sArgs.Add("-sOutputFile=" & sFileOut)
        sArgs.Add(sFileIn)

        If gsapi_new_instance(instance, IntPtr.Zero) < 0 Then Return False
        iCode = gsapi_init_with_args(instance, sArgs.Count, sArgs.ToArray())
        iExit = gsapi_exit(instance)
        gsapi_delete_instance(instance)

        Return (iCode = 0 Or iCode = gs_error_Quit) And iExit = 0
    End Function
End Module
