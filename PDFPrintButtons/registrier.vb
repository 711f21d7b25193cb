''' <summary>
''' Decides whether the program leaves demo mode by checking a licence code typed in as
''' space-separated words. checkfirmenlizenz reads a number and a checksum from the first word,
''' builds the licenceinfo text, and compares a weighted sum of the other words' first characters
''' with the checksum. getregistrnew calls it only while IsDemoVersion is still True.
''' </summary>
Module registrier

    Public licenceinfo As String = ""

    Public Sub getregistrnew(ByVal freischcode As String)
        Dim regcodearray() As String
        Dim length As Integer
        Dim hexanr As String
        Dim steigung As Long
        Dim start As Long
        Dim xanzahl As Long
        Dim i As Long
        Dim lizenzdatum As Long
        Dim idnummer As Long

        ' Once unlocked, later codes are not checked again.
        If IsDemoVersion = False Then Exit Sub

        IsDemoVersion = True    'Alles auf demo setzen
        If checkfirmenlizenz(freischcode) = True Then
            IsDemoVersion = False   'bei erfolg version freischalten
        End If
    End Sub

    Public Function checkfirmenlizenz(ByVal freischcode As String) As Boolean
        Dim regcodearray() As String
        Dim length As Integer
        Dim hexanr As String
        Dim steigung As Long
        Dim start As Long
        Dim xanzahl As Long
        Dim i As Long
        Dim lizenzdatum As Long
        Dim idnummer As Long

        'erstmal die nummer rauskramen
        Try
            regcodearray = Split(freischcode, " ")
            ' Needs at least three words, since UBound ≥ 2; a shorter code returns False and
            ' leaves licenceinfo unchanged.
            If UBound(regcodearray) < 2 Then
                Exit Function    'da ist kein richtiger code
            Else
                ' Characters from position 9 of the first word are the expected checksum; a
                ' non-numeric tail makes CLng throw, and the catch returns False.
                idnummer = CLng(Mid$(Trim(regcodearray(0)), 9))

                hexanr = Left(Trim(regcodearray(0)), 8)
                ' The first eight characters, read with Val, choose between the two checking
                ' schemes.
                If Val(hexanr) < 40000000 Then  'wenn versionb2 einen Stampcode enthält bis 31.12 2020 gültig
                    'firmenlizenz
                    lizenzdatum = Val(hexanr) - 33505000
                    ' Assigning the quotient to a Long rounds it to a whole number.
                    lizenzdatum = CType(lizenzdatum / 271, Double)
                    If lizenzdatum >= 9999 Then
                        licenceinfo = language.Getlangtext(800)
                    Else
                        licenceinfo = CType(lizenzdatum, String) & language.Getlangtext(801)
                    End If


                    For i = 1 To regcodearray.Length - 1
                        licenceinfo = licenceinfo & " " & regcodearray(i)
                    Next i

                    start = lizenzdatum
                    xanzahl = 0

                    ' Each non-empty word adds its first character's code times a weight of
                    ' lizenzdatum, 2*lizenzdatum, 3*lizenzdatum and so on; with lizenzdatum 10 and
                    ' words "A" "B" the sum is 65*10 + 66*20 = 1970. Empty words from doubled
                    ' spaces are skipped and do not advance the weight.
                    For steigung = 1 To UBound(regcodearray)
                        If Trim(regcodearray(steigung)) = "" Then
                        Else
                            xanzahl = xanzahl + (Asc(Left(regcodearray(steigung), 1)) * start)      'multi for 8 * 271
                            start = start + lizenzdatum
                        End If
                    Next steigung
                    If xanzahl = idnummer Then
                        checkfirmenlizenz = True
                        Exit Function
                    Else
                        licenceinfo = language.Getlangtext(804)   'fehlerhaft lizenzschlüssel wird
                    End If

                Else
                    'versionb2 für die teammitglieder null bis mitte 2022
                    lizenzdatum = Val(hexanr) - 43506000
                    lizenzdatum = CType(lizenzdatum / 371, Double)
                    If lizenzdatum >= 9999 Then
                        licenceinfo = language.Getlangtext(802)
                    Else
                        licenceinfo = CType(lizenzdatum, String) & language.Getlangtext(803)
                    End If


                    For i = 1 To regcodearray.Length - 1
                        licenceinfo = licenceinfo & " " & regcodearray(i)
                    Next i


                    ' This scheme starts the weight at 5*lizenzdatum and adds 2*lizenzdatum per
                    ' word; with lizenzdatum 10 and "A" "B" the sum is 65*50 + 66*70 = 7870.
                    start = lizenzdatum * 5
                    xanzahl = 0


                    For steigung = 1 To UBound(regcodearray)
                        If Trim(regcodearray(steigung)) = "" Then
                        Else
                            xanzahl = xanzahl + (Asc(Left(regcodearray(steigung), 1)) * start)  'multi for 9 * 371
                            start = start + lizenzdatum + lizenzdatum
                        End If
                    Next steigung
                    If xanzahl = idnummer Then
                        checkfirmenlizenz = True
                        Exit Function
                    Else
                        licenceinfo = language.Getlangtext(804)   '"fehlerhaft lizenzschlüssel wird
                    End If
                End If
            End If


        Catch ex As Exception
            ' Any exception while parsing counts as an invalid code; a checksum that does not
            ' match also leaves the result False.
            checkfirmenlizenz = False
        End Try
         
    End Function

End Module
