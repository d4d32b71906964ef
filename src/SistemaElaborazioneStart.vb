Module SistemaElaborazioneStart
    Public pfc As New Drawing.Text.PrivateFontCollection

    Public CodE As Integer
    Public CodETemp As Integer
    Public DescE As String
    Public MaxVoci As Integer
    Public Proprietario As String

    Public GlobU As T_Utente
    ''' <summary>
    ''' Written by the delete dialog and read immediately after ShowDialog: "Si", "No", "Ok", or a
    ''' voce code.
    ''' </summary>
    Public ritornoEliminaDialog As String

End Module
