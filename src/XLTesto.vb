' Collocazioni riservate dei pannelli nei form di input: Riservato è il Top della palette dei simboli di frmInputTesto.
Public Class XLTesto
    Public Enum TipoColl As Short
        Riservato = 0
    End Enum
End Class
