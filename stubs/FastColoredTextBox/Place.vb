' Sostituisce FastColoredTextBoxNS.Place della libreria FastColoredTextBox.

Namespace FastColoredTextBoxNS

    ''' <summary>
    ''' Posizione nel testo: colonna (iChar) e riga (iLine), entrambe a base 0.
    ''' </summary>
    Public Structure Place
        Public iChar As Integer
        Public iLine As Integer

        Public Sub New(iChar As Integer, iLine As Integer)
            Me.iChar = iChar
            Me.iLine = iLine
        End Sub

        ''' <summary>
        ''' Vero se questa posizione viene prima di altra nel testo.
        ''' </summary>
        Friend Function Prima(altra As Place) As Boolean
            Return iLine < altra.iLine OrElse (iLine = altra.iLine AndAlso iChar < altra.iChar)
        End Function

    End Structure

End Namespace
