' Sostituisce FastColoredTextBoxNS.TextChangedEventArgs, LineInsertedEventArgs e LineRemovedEventArgs
' della libreria FastColoredTextBox.

Namespace FastColoredTextBoxNS

    ''' <summary>
    ''' ChangedRange copre le righe intere toccate dalla modifica.
    ''' </summary>
    Public Class TextChangedEventArgs
        Inherits EventArgs

        Public Property ChangedRange As Range

        Public Sub New(changedRange As Range)
            Me.ChangedRange = changedRange
        End Sub
    End Class

    ''' <summary>
    ''' Index è la prima riga nuova (base 0).
    ''' </summary>
    Public Class LineInsertedEventArgs
        Inherits EventArgs

        Public ReadOnly Property Index As Integer

        Public Sub New(index As Integer)
            Me.Index = index
        End Sub
    End Class

    ''' <summary>
    ''' Index è la prima riga tolta (base 0, com'era prima).
    ''' </summary>
    Public Class LineRemovedEventArgs
        Inherits EventArgs

        Public ReadOnly Property Index As Integer

        Public Sub New(index As Integer)
            Me.Index = index
        End Sub
    End Class

End Namespace
