' Sostituisce C1.Win.C1Input (C1Button, C1TextBox) della libreria ComponentOne.

Imports System.ComponentModel

Namespace C1.Win.C1Input

    Public Enum VisualStyle
        Office2010Black
    End Enum

    ''' <summary>
    ''' Un normale pulsante; lo stile visivo resta solo memorizzato.
    ''' </summary>
    Public Class C1Button
        Inherits Button
        Implements ISupportInitialize

        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBaseStyle As VisualStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' Una normale casella di testo.
    ''' </summary>
    Public Class C1TextBox
        Inherits TextBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
