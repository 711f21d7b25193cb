''' <summary>
''' The constructor and checkversion, which bring every per-button array to maxbuttons + 1 entries.
''' </summary>
Partial Public Class Settingsm

    Public Sub New()
        mygeneralsett.UILanguage = languages.xgerman
        checkversion()
    End Sub

    ''' <summary>
    ''' Settings read from an older file may lack arrays, hold fewer buttons or Nothing texts: the
    ''' missing entries get the defaults of a new button.
    ''' </summary>
    Public Sub checkversion()
        fit(PName_Butt, "")
        fit(PAction, printaktion.notdefined)
        fit(PDuplex, duplexmode.None)
        fit(PNextButt, 0)
        fit(FPTrayNum_Butt, "")
        fit(ButtonIconIndex, 0S)
        fit(FPTrayCode_Butt, 0S)
        fit(OCaption_Butt, "")
        fit(Otoolt_Butt, "")
        fit(OCopies_Butt, "1")
        fit(OPagesvon_Butt, "")
        fit(OPagesbis_Butt, "")
        fit(OVisible_Butt, True)
        fit(Osorting_Butt, False)
        fit(OReverse_Butt, False)
        fit(ONoColorPrint_Butt, colormode.notset)
        fit(OOddOrEven, oddoreven.All)
        fit(OPapersize, "")
        fit(OBookletBinding, BookletBinding.Left)
        fit(OBookletDuplexMode, BookletDuplexMode.BothSides)
        fit(OBookletSubsetFrom, 0)
        fit(OBookletSubsetTo, -1)
        fit(OBookletNuPRotate, False)
        fit(OnUpNumPagesH, 1)
        fit(OnUpNumPagesV, 1)
        fit(OnUpPageOrder, nUpPageOrder.Horizontal)
        fit(OnUpPageBorder, False)
        fit(OPrint_Waht_Butt, Printcontent.doc)
        fit(OScaleHandling_Butt, scalehandling.none)
        fit(ORotateAndCenter_Butt, True)
        fit(OPICKTRAYBYPDFSIZE_Butt, False)
        fit(OPRINTSCALING_Butt, False)
        fit(P_Margins, New marginsettings(False))
        fit(P_watermark, New WatermarkSettings(36))
    End Sub

    Private Shared Sub fit(Of T)(ByRef values() As T, ByVal value As T)
        Dim oldlength As Integer = 0
        If values IsNot Nothing Then oldlength = values.Length
        If oldlength <= maxbuttons Then ReDim Preserve values(maxbuttons)
        For i As Integer = 0 To values.Length - 1
            If i >= oldlength OrElse values(i) Is Nothing Then values(i) = value
        Next
    End Sub
End Class
