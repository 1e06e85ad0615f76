''' <summary>
''' Converts a one-page PostScript file written on the spot, checks that the output starts with the
''' PDF signature, then checks that a missing input makes ConvertFile return False, and deletes the
''' temporary folder afterwards.
''' </summary>
Public Class ConvertFileTests
    <Fact>
    Public Sub TurnsPostScriptIntoPdfAndFailsOnMissingFile()
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Dim ps = Path.Combine(folder, "small.ps")
        Dim pdf = Path.Combine(folder, "small.pdf")
        File.WriteAllText(ps, "%!PS" & vbLf & "/Helvetica findfont 20 scalefont setfont 72 720 moveto (Hello) show showpage" & vbLf)
        Assert.True(veltazo_gsapi_vbnet.ConvertFile(ps, pdf, False))
        Assert.StartsWith("%PDF", File.ReadAllText(pdf))
        Assert.False(veltazo_gsapi_vbnet.ConvertFile(Path.Combine(folder, "none.ps"), Path.Combine(folder, "none.pdf"), False))
        Directory.Delete(folder, True)
    End Sub
End Class
