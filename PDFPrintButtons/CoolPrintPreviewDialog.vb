''' <summary>
''' One form in three roles: Tempwindow and FastLoadTemp are hidden containers that keep the
''' shared viewer loaded; viewerwindow is the preview that borrows the viewer, may print from it,
''' and gives it back to print.mytempcontainer when it closes.
''' </summary>
Public Class CoolPrintPreviewDialog
    Public Enum CoolWindowType
        Tempwindow = 0
        FastLoadTemp = 1
        viewerwindow = 2
    End Enum

    Public ShowPrintbutton As Boolean
    Public FormLoadedEndCanResize As Boolean
    Public CurrentViewedFile As String = ""
    Private windowtype As CoolWindowType
    Private printaction As Settingsm.printaktion
    Private viewer As Control

    Public Sub inicontrol(ByVal wtype As CoolWindowType, ByVal Do_overwrite_Action As Settingsm.printaktion)
        windowtype = wtype
        printaction = Do_overwrite_Action
        If wtype <> CoolWindowType.viewerwindow Then
            ' Shown by its callers, but out of sight and out of the taskbar.
            Me.ShowInTaskbar = False
            Me.FormBorderStyle = FormBorderStyle.None
            Me.Location = New Point(-20000, -20000)
        End If
    End Sub

    Private Sub CoolPrintPreviewDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If windowtype <> CoolWindowType.viewerwindow Then Exit Sub
        CurrentViewedFile = print.filetoprint
        pnlprint.Visible = ShowPrintbutton
        viewer = print.mypdfprinter.PDFViewerInstance
        Try
            Me.Controls.Add(viewer)
        Catch ex As Exception
            ' Where the Reader's control cannot be made (Mono), the viewer stays where it was.
            mylog.AddLogData("CoolPrintPreviewDialog_Load", ex.Message, True)
        End Try
        fitviewer()
    End Sub

    Private Sub CoolPrintPreviewDialog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        fitviewer()
    End Sub

    Private Sub fitviewer()
        If viewer Is Nothing OrElse viewer.Parent IsNot Me OrElse FormLoadedEndCanResize = False Then Exit Sub
        Dim area As Rectangle = Me.ClientRectangle
        If pnlprint.Visible Then area.Height -= pnlprint.Height
        viewer.Bounds = area
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        print.Printfrompreview(printaction)
        Me.Close()
    End Sub

    Private Sub CoolPrintPreviewDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Stores the view as createtempwin reads it ('#' fields: 0 to 3 window bounds, 5 page
    ''' layout, 6 zoom, 7 and 8 viewer left and top, 10 and 11 viewer width and height, 12 zoom
    ''' mode) and hands the viewer back to the hidden container.
    ''' </summary>
    Private Sub CoolPrintPreviewDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If windowtype <> CoolWindowType.viewerwindow OrElse viewer Is Nothing Then Exit Sub
        Try
            Dim vs As Object = print.mypdfprinter.PDFViewerSettingsInstance
            Dim fields() As String = {Me.Left, Me.Top, Me.Width, Me.Height, CInt(Me.WindowState), CInt(vs.PageLayout), vs.Zoom,
                viewer.Left, viewer.Top, CInt(viewer.Dock), viewer.Width, viewer.Height, CInt(vs.ZoomMode)}
            My.Settings.prevwinrestore = Join(fields, "#")
            My.Settings.Save()
        Catch ex As Exception
            mylog.AddLogData("CoolPrintPreviewDialog_FormClosing", ex.Message, True)
        End Try
        If print.mytempcontainer IsNot Nothing Then print.mytempcontainer.Controls.Add(viewer)
        viewer = Nothing
    End Sub
End Class
