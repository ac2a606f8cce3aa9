''' <summary>
''' Builds the payment-stage summary grid with one row for each S.A.L. from 1 to NumSal. The
''' constructor sets up eight columns and sizes the form to their total width. CaricaDatiSal reads
''' each stage's file from Cliente's folder, works out the discount or increase and the net, and
''' keeps a running total in column 6. The last stage takes its amounts from TotalGen instead of its
''' file.
''' </summary>
Public Class frmReportSal

    Sub New()
        InitializeComponent()
        FGrid1.ColumnCount = 8
        FGrid1.RowHeadersVisible = False
        FGrid1.Columns(0).Width = 50
        FGrid1.Columns(0).DefaultCellStyle.BackColor = SystemColors.Control
        FGrid1.ColumnHeadersDefaultCellStyle.BackColor = SystemColors.Control
        FGrid1.Columns(0).HeaderText = "S.A.L."
        FGrid1.Columns(1).HeaderText = "Totale Lordo"
        FGrid1.Columns(2).HeaderText = "Sicurezza"
        FGrid1.Columns(3).HeaderText = "Mano d'Opera"
        FGrid1.Columns(4).HeaderText = "Ribasso"
        ' A positive prcRibasso means an increase and a negative one a discount; only its absolute
        ' value scales the amount.
        If prcRibasso > 0 Then FGrid1.Columns(4).HeaderText = "Aumento"
        FGrid1.Columns(5).HeaderText = "Totale Netto S.A.L."
        FGrid1.Columns(6).HeaderText = "Totale Netto Progressivo"
        FGrid1.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        FGrid1.Columns(7).HeaderText = "Importo liquidato"
        FGrid1.ColumnHeadersHeight = 40
        Dim Larghezza As Int16
        For i As Int16 = 0 To FGrid1.Columns.Count - 1
            FGrid1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomCenter
            FGrid1.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If i = 0 Then
                FGrid1.Columns(i).Width = 50
            Else
                FGrid1.Columns(i).Width = 100
            End If
            ' Widths add up to 50 + 7 × 100 = 750, so the grid is 754 wide and the form 770.
            Larghezza = Larghezza + FGrid1.Columns(i).Width
        Next
        FGrid1.Width = Larghezza + 4
        Me.Width = FGrid1.Width + 16
    End Sub

    Private Sub frmReportSal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.CenterToParent()
    End Sub

    Sub CaricaDatiSal()
        Dim Dir As String = IO.Path.GetDirectoryName(Cliente) & "\"
        Dim Rg As Int16
        For i As Int16 = 1 To NumSal
            Dim N As String = i.ToString("00")
            ' Stage 3, for example, reads "Sal_03_Prg" in the folder that holds Cliente.
            Dim Piano As String = Dir & "Sal_" & N & "_Prg"
            Dim A() As String
            Dim TotLC, SicC, ManoC As Double
            A = LeggeScriveFile(Piano, "", "R", False, System.Text.Encoding.UTF8)

            TotLC = Val(A(4))
            ' The first two ¶-separated fields of A(3) go into ManoC and SicC.
            ManoC = Val(A(3).Split("¶")(0))
            SicC = Val(A(3).Split("¶")(1))
            If i = NumSal Then
                TotLC = TotalGen(0)
                ManoC = TotalGen(2)
                SicC = TotalGen(3)
            End If
            ' When ManoDoperaSi is false, SicC is zeroed, so it is neither shown nor subtracted
            ' from the discount base.
            If Not ManoDoperaSi Then SicC = 0
            FGrid1.Rows.Add(N, Formatta(TotLC, "", ""), Formatta(ManoC, "", ""), Formatta(SicC, "", ""))

            Rg = FGrid1.Rows.Count - 1
            ' The base is the gross amount minus both deductions: (12000 - 1500 - 500) × 7.5 / 100
            ' = 750.
            FGrid1(4, Rg).Value = Formatta((TotLC - ManoC - SicC) * Math.Abs(prcRibasso) / 100, "", "")
            ' Subtracts the discount, or adds the increase, parsed back from its formatted cell, so
            ' the net matches the figure shown: 10000 - 750 = 9250.
            If prcRibasso > 0 Then TotLC += Val(CompattaMoneta(FGrid1(4, Rg).Value)) Else TotLC -= Val(CompattaMoneta(FGrid1(4, Rg).Value))

            FGrid1(5, Rg).Value = Formatta(TotLC, "", "")
            FGrid1(6, Rg).Value = FGrid1(5, Rg).Value
            ' Later rows add the previous row's progressive figure, parsed back from its text, so
            ' nets of 9250 then 8000 give 17250.
            If Rg > 0 Then FGrid1(6, Rg).Value = Formatta(TotLC + Val(CompattaMoneta(FGrid1(6, Rg - 1).Value)), "", "")
            ' The amount paid is the third ¶ field of A(1).
            Dim Liquidato As String = Formatta(Val(A(1).Split("¶")(2)), "", "")
            If i < NumSal Then
                FGrid1(7, Rg).Value = Liquidato
            Else
                ' For the last stage, the paid amount shows only when the seventh comma field of
                ' A(3)'s third ¶ field is "True".
                If A(3).Split("¶")(2).Split(",")(6) = "True" Then FGrid1(7, Rg).Value = Liquidato
            End If

        Next
    End Sub

    Private Sub frmReportSal_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Me.Dispose()
    End Sub
End Class
