''' <summary>
''' Gathers the description rows that follow a price row in the grid lstQ(S) into the text Ts when
''' the unit is "Acorpo". It adds a percentage line when a row recognized by RigoSpeciale carries a
''' share value.
''' </summary>
Module VecchieProcedure

    Sub AltriRighiPrezzo(Um As String, S As Int16, Pt As Int16,
             ByRef Ts As String, Flag As String, pCorpo As String,
             ByRef Ir As Int16)

        Dim Val2 As String = ""
        If Um = "Acorpo" And S > 0 Then
            Ts += vbCrLf
            Do
                If Pt < lstQ(S).RowCount - 1 Then
                    Pt += 1
                Else
                    Exit Do
                End If
                Dim Riga As String = lstQ(S)(0, Pt).Value
                If RigoSpeciale(NoEditR.ACorpo, Riga) Then
                    Val2 = ""
                    Dim J As Int16 = InStrRev(Riga, "Acorpo")
                    If J > 0 Then
                        ' J+7 skips the six letters of "Acorpo" and one separator: for "Da 1
                        ' Acorpo 0.5", J is 6 and Val2 becomes "0.5".
                        Val2 = Mid(Riga, J + 7) 'Da 1 Acorpo
                        Val2 = Trim(Val2)
                    End If
                Else
                    If InStr(Riga, Sgn) > 0 Or InStr(Riga, "þ") > 0 _
                  Then
                        '----------Fine paragrafo-------------------
                        Pt -= 1
                        Exit Do
                    Else
                        Dim Carat As String = " "
                        If Riga = "" Then Carat = vbCrLf
                        Ts += Trim(Strings.Left(Riga, CarR)) & Carat
                    End If
                End If
            Loop

            Ts = Ts.Trim
            ' For "Libretto" the text ends here, before the percentage line, ToglieSpazi and the
            ' reset of Ir.
            If Flag = "Libretto" Then
                Exit Sub
            End If
            ' Val("") is 0, so no line is added without a share row. A share of 0.5 gives "Nella
            ' misura del 50.00% di " followed by SimbMon and the formatted pCorpo.
            If Val(Val2) <> 0 And Val(Val2) <> 1 Then
                Ts += vbCrLf & "Nella misura del " & _
                             Format(Val(Val2) * 100, "0.00")
                Ts += "% di " & SimbMon & " " & _
                  Formatta(Val(pCorpo), "", "")

            End If
            ToglieSpazi(Ts)
            Ir = 0
        End If
    End Sub

    Sub PerAppaltoRTF()
    End Sub

    Sub ContrattoRTF()
    End Sub

End Module
