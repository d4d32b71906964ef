Module sc_SisCalc
    Public Structure T_Utente
        Dim IDUtente As Long
        Dim name As String
        Dim DBLav As String
        Dim DBGen As String
        Dim svr As String
        Dim Liv As Long
    End Structure

    Public Const ModelloDVgalrira = 53

    Public Const NomeProgramma = "ALAPAGPLUS - Sistema di calcolo"
    Public Const MaxVociSCOld = 999
    Public Const MaxElementiKK = 999
    Public Const MaxElementiKD = 999
    Public Const MaxVociSCNew = 9999

    ''' <summary>
    ''' Database names held as constants so every module refers to the same ones.
    ''' </summary>
    Public Const DBCorrente = "APWCORRENTE"
    Public Const DBTemporaneo = "APWTMP"
    Public Const DBCUD = "APWCUD"
    Public Const NOMEPRODOTTO = "ALAPAGPLUS"
    Public GlobUID = "<DB_USER>"
    Public GlobPWD = "<DB_PASSWORD>"

    ''' <summary>
    ''' The SelezionaVoceLibera table adapters copy this onto their connection before each query or
    ''' copy runs.
    ''' </summary>
    Public GlobConnString As String
    Public GlobConnStringGen As String

    Public GlobGen As System.Data.SqlClient.SqlConnection
    Public GlobEro As System.Data.SqlClient.SqlConnection

    Public dialogReturn As Integer

    Public distanzaCommenti As Integer = 75
    Public distanzaGOTO As Integer = 60

    ''' <summary>
    ''' Folder under the user's temp path. The trailing backslash lets file names be appended
    ''' directly.
    ''' </summary>
    Public indirizzo As String = IO.Path.GetTempPath & "Galrira_UG\"

End Module
