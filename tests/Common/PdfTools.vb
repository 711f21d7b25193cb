Imports System.Diagnostics
Imports System.IO

''' <summary>
''' Reads stamped PDFs back with Debian's qpdf and poppler-utils; shared by both test projects.
''' </summary>
Friend Module PdfTools
    Friend Function Run(ByVal exe As String, ByVal args As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return output
    End Function

    ''' <summary>
    ''' The file decrypted and uncompressed, as text.
    ''' </summary>
    Friend Function Qdf(ByVal file As String) As String
        Dim outfile As String = file & ".qdf"
        IO.File.Delete(outfile)
        Run("qpdf", "--decrypt --qdf """ & file & """ """ & outfile & """")
        Return IO.File.ReadAllText(outfile, Text.Encoding.GetEncoding(28591))
    End Function

    Friend Function Count(ByVal text As String, ByVal part As String) As Integer
        Return Split(text, part).Length - 1
    End Function
End Module
