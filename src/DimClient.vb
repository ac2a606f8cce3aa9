Imports System.Windows.Forms

''' <summary>
''' Struttura Client
''' </summary>
Public Structure DimClient
    Public F As Windows.Forms.Form
    Public H As Short

    ''' <summary>
    ''' Larghezza Bordi Finestra
    ''' </summary>
    ''' <returns>short</returns>
    Public Function X() As Short
        ' Gives the border width of one side. For example, 816 outer minus 800 client, split over
        ' two sides, gives 8.
        Return (F.Width - F.ClientSize.Width) / 2
    End Function

    ''' <summary>
    ''' Altezza Finestra sotto barra titolo
    ''' </summary>
    ''' <returns>short</returns>
    Public Function Y() As Short
        ' Outer height minus client height covers the title bar and borders. H is added on top of
        ' that.
        Return F.Height - F.ClientSize.Height + H
    End Function

End Structure
