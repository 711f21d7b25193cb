''' <summary>
''' The plug-in's texts in German and English, chosen by mysettings.mygeneralsett.UILanguage.
''' </summary>
Module language
    Public Function Getlangtext(ByVal id As Integer) As String
        ' English is used only when mysettings exists and its UILanguage is xenglish. A Nothing
        ' mysettings, or any other language value, gives the German text.
        Dim english As Boolean = mysettings IsNot Nothing AndAlso mysettings.mygeneralsett.UILanguage = Settingsm.languages.xenglish
        ' Some texts keep a leading or trailing space, as in 150, 176 and 801, so that they can be
        ' joined straight to other text without extra spacing.
        Select Case id
            Case 110 : Return If(english, "Settings", "Einstellungen")
            Case 143 : Return If(english, "Preview", "Vorschau")
            Case 150 : Return If(english, "Can not open ", "Kann nicht geöffnet werden: ")
            Case 151 : Return If(english, "Wrong printer selected, this button needs ", "Falscher Drucker gewählt, dieser Button benötigt ")
            Case 175 : Return If(english, "Your trial period has expired. Please wait", "Ihre Testzeit ist abgelaufen. Bitte warten Sie")
            Case 176 : Return If(english, " seconds.", " Sekunden.")
            Case 710 : Return If(english, "Cancel", "Abbrechen")
            Case 800 : Return If(english, "Company licence, unlimited:", "Firmenlizenz, unbegrenzt:")
            Case 801 : Return If(english, " - company licence:", " - Firmenlizenz:")
            Case 802 : Return If(english, "Team licence, unlimited:", "Teamlizenz, unbegrenzt:")
            Case 803 : Return If(english, " - team licence:", " - Teamlizenz:")
            Case 804 : Return If(english, "Invalid licence key, the demo version runs.", "Fehlerhafter Lizenzschlüssel, die Demoversion läuft.")
        End Select
        ' An id that has no case, such as 111 or 0, gives "" in both languages.
        Return ""
    End Function
End Module
