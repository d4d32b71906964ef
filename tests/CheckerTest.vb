''' <summary>
''' Controlli di Gestione Formule su una riga: la classificazione di syntax e le regole di check.
''' Ogni test parte dallo stato di modulo che il programma imposta prima di controllare le righe.
''' </summary>
Public Class CheckerTest

    Public Sub New()
        ' Come GestioneFormule.SyntaxHighlight prima di ricontrollare il testo.
        descrizioneErrori.Clear()
        Error_Warning.Clear()
        posizioneErrori.Clear()
        ' Come Operation.ImpostaLimiteVoci (SCEsteso spento) e fctbCodice_TextChanged (righe dell'editor).
        MaxVoci = 999
        numeroRiga = 100
        ' Come GestioneFormule.caricaDataset: i Covo delle voci dell'erogante.
        vociInUso = New List(Of Integer) From {5, 10}
        ' Righe di Z_CampiDP come le dà Operation.ExtractionDB (CodErogante, Campo, Descrizione, Tipo; ogni
        ' valore String). DP(360) sta nella seconda riga perché trovaIndice dà 0 anche per la prima.
        CaricamentoTabelle.dp = New Object(,) {{"1", "301", "Paga", ""}, {"1", "360", "Qualifica", "C"}}
    End Sub

    ''' <summary>
    ''' Controlla la riga come posizione 4 e confronta l'esito con l'unica segnalazione registrata, che deve
    ''' finire con fine; fine vuoto vuol dire nessuna segnalazione.
    ''' </summary>
    Private Sub Verifica(riga As String, covo As Integer, esito As Boolean, tipoErrore As String, fine As String)
        Dim risultato As Boolean
        Assert.Empty(MessaggiDurante(Sub() risultato = Checker.check(4, riga, covo), chiudi:=True))
        Assert.Equal(esito, risultato)
        If fine = "" Then
            Assert.Empty(descrizioneErrori)
        Else
            Assert.Equal(tipoErrore, Assert.Single(Error_Warning))
            Assert.Equal(4, CInt(Assert.Single(posizioneErrori)))
            Assert.EndsWith(fine, CStr(Assert.Single(descrizioneErrori)))
        End If
    End Sub

    <Theory>
    <InlineData("' solo una nota", "RigaVuota_Commento")>
    <InlineData("IF KK(5) >= 10 GOTO 050 'nota", "Confronto")>
    <InlineData("KK(1) = KK(2) + 5", "Assegnamento")>
    <InlineData("Azzera(DP(301, 303))", "Azzera")>
    <InlineData("DP(350) = ArrotondaSup(0.01, KK(12))", "Arrotonda")>
    Public Sub SintassiClassificaLaRiga(riga As String, tipo As String)
        Assert.Equal(tipo, Checker.syntax(3, riga))
        Assert.Empty(descrizioneErrori)
    End Sub

    <Theory>
    <InlineData("IF KK(5) >= 10", "La particella IF prevede un GOTO, un REP o un OUT")>
    <InlineData("KA(1) = ""ABC", "Il numero di apici è dispari")>
    <InlineData("KK(1) = KK(2", "Il numero di parentesi aperte è maggiore di quelle chiuse")>
    <InlineData("KA(1) = ""ABCDEFGHIJKL""", "Il massimo numero di caratteri consentito è 10")>
    Public Sub SintassiRigaErrataDaE(riga As String, spiegazione As String)
        Assert.Equal("Errore", Checker.syntax(7, riga))
        Assert.Equal("E", Assert.Single(Error_Warning))
        Assert.Equal(7, CInt(Assert.Single(posizioneErrori)))
        Assert.Equal("Errore di sintassi: " & riga & " - " & spiegazione, Assert.Single(descrizioneErrori))
    End Sub

    <Theory>
    <InlineData("IF KA(1) = ""A B"" OUT", True, "")>
    <InlineData("IF KA(1) = 10 OUT", False, "Incompatibilità di tipo ----   Operando 1: Caratteri <> Operando 2: Numero")>
    <InlineData("DP(350) = KK(2)", True, "")>
    <InlineData("DP(360) = KK(2)", False, "Destinazione: Caratteri <> Operando 1: Numero")>
    <InlineData("KD(1) = TD(2) + 30", True, "")>
    <InlineData("KK(1) = KA(2) + 3", False, "Incompatibilità di tipo ----   Destinazione: Numero Operando 1: Caratteri, Operando 2: Numero")>
    <InlineData("KA(1) = GGCalendario(TD(1), TD(2))", False, "Destinazione: Caratteri, Operando 1: Data, Operando 2: Data")>
    <InlineData("KA(1) = Arrotonda(1, KK(2))", False, "Destinazione: Caratteri, Operando 1: Numero, Operando 2: Numero")>
    <InlineData("IF KA(1) = ""L'ALBA"" OUT 'nota", True, "")>
    <InlineData("KA(1) = KA(2) + ""ROUTE""", True, "")>
    <InlineData("IF ""31/04/2020"" = ""01/05/2020"" OUT", False, "Non è stata inserita una data valida")>
    Public Sub ControlloTipiDegliOperandi(riga As String, esito As Boolean, fine As String)
        Verifica(riga, 0, esito, "E", fine)
    End Sub

    <Theory>
    <InlineData("050", True, "")>
    <InlineData("120", False, "La riga numero 120 non esiste")>
    <InlineData("120", False, "La riga numero 120 non esiste", "KK(1) = GGCalendario(TD(1), TD(2))")>
    Public Sub SaltoOltreNumeroRigaEErrore(bersaglio As String, esito As Boolean, fine As String, Optional istruzione As String = "IF KK(5) >= 10")
        Verifica(istruzione & " GOTO " & bersaglio, 0, esito, "E", fine)
    End Sub

    <Theory>
    <InlineData("00/00/2020", True, "")>
    <InlineData("31/04/2020", False, "Errore semantico: KD(1) = ""31/04/2020"" Non è stata inserita una data valida")>
    Public Sub DataNonValidaEErrore(data As String, esito As Boolean, fine As String)
        Verifica("KD(1) = """ & data & """", 0, esito, "E", fine)
    End Sub

    ''' <summary>
    ''' Un indice RV fuori da vociInUso dà un avviso "A" e la riga resta buona; come destinazione è
    ''' ammesso anche il Covo della voce in modifica.
    ''' </summary>
    <Theory>
    <InlineData("RV(7) = KK(1)", 0, "Avviso semantico: ad RV non può essere assegnato l'indice 7")>
    <InlineData("RV(7) = KK(1)", 7, "")>
    <InlineData("KK(1) = RV(8)", 0, "Avviso semantico: ad RV non può essere assegnato l'indice 8")>
    <InlineData("KK(1) = RV(5)", 0, "")>
    Public Sub IndiceRVNonInUsoDaAvviso(riga As String, covo As Integer, fine As String)
        Verifica(riga, covo, True, "A", fine)
    End Sub

End Class
