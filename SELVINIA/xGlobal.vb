''' <summary>
''' State shared by the viewer and its print dialog: the log and the printer settings that
''' GetSettingsFromDialog hands to fprintdialog.
''' </summary>
Module xGlobal
    Friend mylog As New logvalues
    Friend xsett As PDFViewer.PDFPrinterSettings
End Module
