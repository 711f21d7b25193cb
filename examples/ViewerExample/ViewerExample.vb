' Example: a form with a PDFViewer that opens the PDF named on the command line with a text
' watermark and margins; "Drucken" opens the print dialog and prints with what it returns.
Imports SELVINIA

Public Class ViewerExample
    Inherits Form
    Private WithEvents viewer As New PDFViewer
    Private WithEvents cmdPrint As New Button
    Private filename As String
    Private printersettings As New PDFViewer.PDFPrinterSettings

    Public Sub New(ByVal file As String)
        filename = file
        Text = "PDFViewer " & file
        Size = New Drawing.Size(700, 500)
        cmdPrint.Text = "Drucken"
        cmdPrint.Dock = DockStyle.Bottom
        viewer.Dock = DockStyle.Fill
        Controls.Add(viewer)
        Controls.Add(cmdPrint)
    End Sub

    Private Sub ViewerExample_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Dim settings As New PDFViewer.PDFViewerSettings
        settings.AllowPrint = True
        ' All four visibility flags are set, so the watermark text is on every page.
        settings.WatermarkA = New PDFViewer.WatermarkSettings(40) With {.Text = "Beispiel", .Visible_OnFirstPage = True, .Visible_OnLastPage = True, .Visible_OnOddPage = True, .Visible_OnEvenPage = True}
        settings.Margins = New PDFViewer.marginsettings(True) With {.left = 20, .right = 20, .top = 20, .bottom = 20}
        viewer.OpenPDf(filename, settings, Nothing)
        Console.WriteLine("stamped: " & viewer.Currentoutput)
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrint.Click
        ' The dialog's result is used only when it returns True, and Action is forced to Silent
        ' after it, whatever the dialog chose.
        If viewer.GetSettingsFromDialog(filename, printersettings) Then
            printersettings.Action = PDFViewer.PrintAction.Silent
            viewer.PrintPDf(filename, printersettings)
        End If
        ' The log is written whether or not anything was printed.
        Console.WriteLine(viewer.GetLogInfos())
    End Sub

    Public Shared Sub Main(ByVal args() As String)
        AddHandler Application.ThreadException, Sub(s, ex) Console.WriteLine("ThreadException: " & ex.Exception.Message)
        ' Windows Forms requires this call before any window is created, which is why it comes
        ' ahead of New ViewerExample; it routes exceptions on the UI thread to the handler above
        ' instead of ending the program.
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
        ' With no argument, the viewer is asked to open an empty name.
        Application.Run(New ViewerExample(If(args.Length > 0, args(0), "")))
    End Sub
End Class
