''' <summary>
''' Decides whether a space-separated activation code unlocks the full version and stores the result
''' in a shared flag. getregistr clears the flag, then sets it from checkfirmenlizenz, which
''' compares a number in the first token with a weighted sum of the first characters of the later
''' tokens.
''' </summary>
Module registr
    Public istvollversion As Boolean


    Public Sub getregistr(ByVal freischcode As String)

        ' Reset first, so a failed check after an earlier success clears the flag.
        istvollversion = False
        If checkfirmenlizenz(freischcode) = True Then
            istvollversion = True
        Else

        End If
    End Sub

  
    Public Function checkfirmenlizenz(ByVal freischcode As String) As Boolean
        Dim tmp As String, regstarray() As String
        Try
            regstarray = Split(freischcode, " ")
            ' Fewer than three tokens skips the check, and the function returns its default False.
            If UBound(regstarray) >= 2 Then
                ' Converting the text after the eighth character throws if it is not numeric,
                ' which leads to the Catch.
                Dim schutzwert As Long = Mid(Trim(regstarray(0)), 9)
                tmp = Left(Trim(regstarray(0)), 8)
                Dim vglwert As Long = Val(tmp) - 20505000
                ' The division gives a Double, which is rounded when stored back into the Long.
                vglwert = vglwert / 169

                Dim pruefwert As Long = vglwert
                Dim i As Long
                Dim primfaktor As Long = 0

                For i = 1 To UBound(regstarray)
                    ' Empty tokens from repeated spaces are skipped and do not advance the weight.
                    If Trim(regstarray(i)) <> "" Then
                        primfaktor = primfaktor + Asc(Left(regstarray(i), 1)) * pruefwert
                        ' Weights run as odd multiples: vglwert, 3*vglwert, 5*vglwert, and so on.
                        pruefwert = pruefwert + vglwert + vglwert
                    End If
                Next i
                If primfaktor = schutzwert Then
                    checkfirmenlizenz = True
                    Exit Function
                End If
            End If
        Catch ex As Exception
            ' Overflow and conversion failures both end here as a rejected code.
            checkfirmenlizenz = False
            Exit Function
        End Try

    End Function
End Module
