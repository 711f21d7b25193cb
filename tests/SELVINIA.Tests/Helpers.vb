Imports System.Diagnostics
Imports SELVINIA

''' <summary>
''' Test PDFs, a shown viewer, and the readers of stamped files (qpdf, pdftotext).
''' </summary>
Friend Module Helpers
    Friend ReadOnly Tmp As String = Path.GetTempPath()

    ''' <summary>
    ''' Writes a PDF of pages A4 pages, each with the text "Hello page n".
    ''' </summary>
    Friend Function MakePdf(ByVal name As String, ByVal pages As Integer) As String
        Dim file As String = Path.Combine(Tmp, name)
        Dim doc As New iTextSharp.text.Document(iTextSharp.text.PageSize.A4)
        Using stream As New FileStream(file, FileMode.Create)
            iTextSharp.text.pdf.PdfWriter.GetInstance(doc, stream)
            doc.Open()
            For i As Integer = 1 To pages
                If i > 1 Then doc.NewPage()
                doc.Add(New iTextSharp.text.Paragraph("Hello page " & i))
            Next
            doc.Close()
        End Using
        Return file
    End Function

    ''' <summary>
    ''' A PDFViewer on a shown form, as a program holds it; the Reader's errors are logged.
    ''' </summary>
    Friend Function ShowViewer() As PDFViewer
        AddHandler Application.ThreadException, Sub(s, e) Console.WriteLine("ThreadException: " & e.Exception.Message)
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
        Dim f As New Form
        Dim v As New PDFViewer
        f.Controls.Add(v)
        f.Show()
        Application.DoEvents()
        Return v
    End Function

    Friend Function PdfText(ByVal file As String) As String
        Return Run("pdftotext", """" & file & """ -")
    End Function

    ''' <summary>
    ''' Calls act when the message loop next runs, so a modal dialog can be driven.
    ''' </summary>
    Friend Sub WhenIdle(ByVal act As Action)
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               act()
                           End Sub
        t.Start()
    End Sub

    Friend Function OpenDialog() As Form
        For Each f As Form In Application.OpenForms
            If TypeOf f Is fprintdialog Then Return f
        Next
        Return Nothing
    End Function
End Module
