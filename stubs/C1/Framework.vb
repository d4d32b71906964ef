' Sostituisce C1.Framework della libreria ComponentOne.

Namespace C1.Framework

    ''' <summary>
    ''' La dimensione che il nastro e la barra di stato calcolano da sé.
    ''' </summary>
    Public Enum AutoSizeElement
        Height
    End Enum

End Namespace
