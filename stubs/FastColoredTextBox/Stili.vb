' Sostituisce FastColoredTextBoxNS.Style, TextStyle e ServiceColors della libreria FastColoredTextBox.

Namespace FastColoredTextBoxNS

    ''' <summary>
    ''' Base degli stili che Range.SetStyle mette sul testo.
    ''' </summary>
    Public MustInherit Class Style
    End Class

    ''' <summary>
    ''' Colore del testo, sfondo e FontStyle. Un pennello Nothing lascia il colore sotto.
    ''' </summary>
    Public Class TextStyle
        Inherits Style

        Public Property ForeBrush As Brush
        Public Property BackgroundBrush As Brush
        Public Property FontStyle As FontStyle

        Public Sub New(foreBrush As Brush, backgroundBrush As Brush, fontStyle As FontStyle)
            Me.ForeBrush = foreBrush
            Me.BackgroundBrush = backgroundBrush
            Me.FontStyle = fontStyle
        End Sub
    End Class

    ''' <summary>
    ''' I designer la assegnano soltanto; non ha membri usati.
    ''' </summary>
    <Serializable>
    Public Class ServiceColors
    End Class

End Namespace
