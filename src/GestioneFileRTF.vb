Module GestioneFileRTF

    ''' <summary>
    ''' Writes one RTF row definition: \trowd, \trleft L, an optional \trq, then each cell's merge
    ''' flag, alignment and borders before its \cellx, which RTF requires.
    ''' </summary>
    Public Sub ImpostaCelleWord(ByVal Fl As Int16, ByVal Ar() As String, ByRef L As Int16, Optional ByRef S As String = "", Optional ByRef P As String = "", Optional ByVal Flag As Boolean = True, Optional ByVal NoTop As Boolean = False)
        Dim Ds, Ln, T, A As String
        ' S lists per-cell merge flags: "0" starts a vertical merge and "1" continues it. Padded
        ' Nothing entries mean no merge.
        Dim TCb() As String = S.Split(",")
        If TCb.Length < Ar.Length Then ReDim Preserve TCb(Ar.Length - 1)
        PrintLine(Fl, "\trowd\trleft" & Format(L, ""))
        If P <> "" Then PrintLine(Fl, "\trq" & LCase(P))
        If Flag Then 'FLAG e' il default : risolve anomalia in stampa tra pag1 e pag 2 (pag2 ha celle esterne?)
            PrintLine(Fl, "\trgaph50") 'Distanza dai laterali della cella
        End If
        For Dg As Int16 = 0 To Ar.Length - 1
            A = ""
            If TCb(Dg) = "0" Then A = "\clvmgf" 'Inizio Merge
            If TCb(Dg) = "1" Then A = "\clvmrg" 'Merge
            Ln = Format$(Ar(Dg), "")
            ' A leading "t" or "b" selects top or bottom alignment and is stripped, so "t2000"
            ' writes \clvertalt and \cellx2000. Any other entry is centred.
            Ds = Left$(Ln, 1)
            T = "c"
            If Ds = "t" Then T = "t" : Ln = Mid$(Ln, 2)
            If Ds = "b" Then T = "b" : Ln = Mid$(Ln, 2)
            '----------------------------------
            If NoTop Then
                PrintLine(Fl, A & "\clvertal" & T & "\clbrdrt\brdrtbl\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs")
            Else
                If Flag Then
                    PrintLine(Fl, A & "\clvertal" & T & "\clbrdrt\brdrs\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs") 'cm 0.5 x i merge
                Else
                    PrintLine(Fl, A & "\clvertal" & T & "\clbrdrt\brdrtbl\clbrdrl\brdrtbl\clbrdrb\brdrtbl\clbrdrr\brdrtbl") 'MIGLIOR FORMATO SCORNICI MERGE CENTRATO
                End If
            End If
            PrintLine(Fl, "\cellx" & Ln)
        Next
    End Sub
    ''' <summary>
    ''' Same row layout, with alignment taken from TCB and border visibility from Vsb, both as comma
    ''' lists with one entry per cell.
    ''' </summary>
    Public Sub ImpostaCelleWordGeneric(ByRef Fl As Int16, ByRef Ar() As String, ByRef L As Int16, Optional ByRef S As String = "", Optional ByRef P As String = "", Optional ByRef Dsx As Int16 = 50, Optional ByRef NoTop As Boolean = False, Optional ByVal Vsb As String = "", Optional ByVal TCB As String = "")
        '--------------------------------------------------------------------------------------------------------------------------------
        'Visualizzazione e Allineamento Testo Sopra , Centro , Sotto ("t" = sopra , "c" = centro , "b" = sotto) ogni cella
        '----------------------------------------------------------------------------------------------------------------------------------
        ']TC   = Sopra,    Centro,    Sotto
        Dim A, Ln, T As String, Dg As Int16
        Dim Mrg() As String = S.Split(",")
        If Mrg.Length < Ar.Length Then ReDim Preserve Mrg(Ar.Length)
        PrintLine(Fl, "\trowd\trleft" & L.ToString)
        If P <> "" Then PrintLine(Fl, "\trq" & LCase(P))
        PrintLine(Fl, "\trgaph" & Dsx.ToString)
        '----------------------------------------------------------------------------
        'Mancanza di vB (visibilità Bordo) di default = 1 (Visibile)
        If Vsb = "" Then
            For Dg = 0 To Ar.Length - 1 : Vsb = Vsb & ",1" : Next Dg
            Vsb = Vsb.Substring(1)
        End If
        '------------------------------------
        'Mancanza di Cell Bord Allineamento Testo = "c"
        If TCB = "" Then
            For Dg = 0 To Ar.Length - 1 : TCB = TCB & ",c" : Next Dg : TCB = TCB.Substring(1)
        End If
        '----------------------------------------
        'Aggiunge cose varie come merge,Testo,LarghezzaCella,...
        For Dg = 0 To Ar.Length - 1
            A = "" : If Mrg(Dg) = "0" Then A = "\clvmgf" 'Inizio Merge
            If Mrg(Dg) = "1" Then A = "\clvmrg" 'Merge
            Ln = Ar(Dg).ToString
            ' TCB entries go straight into \clvertal, so each one must be t, c or b.
            T = TCB.Split(",")(Dg)
            '----------------------------------
            If NoTop Then
                PrintLine(Fl, A & "\clvertal" & T & "\clbrdrt\brdrtbl\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs")
            Else
                If Vsb.Split(",")(Dg) = "1" Then
                    PrintLine(Fl, A & "\clvertal" & T & "\clbrdrt\brdrs\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs") 'cm 0.5 x i merge
                Else
                    PrintLine(Fl, A & "\clvertal" & T & "\clbrdrt\brdrtbl\clbrdrl\brdrtbl\clbrdrb\brdrtbl\clbrdrr\brdrtbl") 'MIGLIOR FORMATO SCORNICI MERGE CENTRATO
                End If
            End If
            PrintLine(Fl, "\cellx" & Ln)
        Next Dg
    End Sub
    ''' <summary>
    ''' Appends B to A W times. A W of zero or less leaves A unchanged.
    ''' </summary>
    Public Sub LunghezzaTesto(ByRef Frm As Form, ByRef A As String, ByRef W As Int16, ByRef B As String)
        Dim I As Int16
        Do While I < W
            A &= B
            I += 1
        Loop
    End Sub

End Module
