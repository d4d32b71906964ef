Imports System.Text.RegularExpressions

''' <summary>
''' I report aperti dal nastro come li apre l'utente, con la risposta alla richiesta
''' "Selezione testate"; la finestra VisualizzaReport ne mostra l'elenco (voce, riga, testo). Legge
''' soltanto le voci 1-6 dell'erogante 001.
''' </summary>
Public Class ReportTest

    Private Function Report(f As SistemaElaborazione) As VisualizzaReport
        Return f.MdiChildren.OfType(Of VisualizzaReport)().Single()
    End Function

    ''' <summary>Le voci delle testate del report, una per riga di testata.</summary>
    Private Function Voci(f As SistemaElaborazione) As List(Of String)
        Return Report(f).dgvReport.Rows.Cast(Of DataGridViewRow)().Where(Function(r) CStr(r.Cells(1).Value) = "").Select(Function(r) CStr(r.Cells(0).Value)).ToList()
    End Function

    ''' <summary>Il testo delle righe di codice di una voce nel report, spazi compresi in uno.</summary>
    Private Function Righe(f As SistemaElaborazione, voce As String) As List(Of String)
        Return Report(f).dgvReport.Rows.Cast(Of DataGridViewRow)().Where(Function(r) CStr(r.Cells(0).Value) = voce AndAlso CStr(r.Cells(1).Value) <> "").Select(Function(r) Compatta(r.Cells(2).Value)).ToList()
    End Function

    Private Function Compatta(testo As String) As String
        Return Regex.Replace(testo, "\s+", " ").Trim()
    End Function

    Private Sub ApriDalNastro(f As SistemaElaborazione, pulsante As String, risposta As String)
        Ambiente.Rispondi("Selezione testate", risposta)
        Ambiente.Premi(f, "SISTEMA DI CALCOLO")
        Ambiente.Premi(f, pulsante)
    End Sub

    ''' <summary>
    ''' "Tutte" elenca tutte le voci; con una data solo quelle modificate da allora (le voci 1 e 2
    ''' sono del 15/01/2024); una data che non è tale viene rifiutata con un messaggio.
    ''' </summary>
    <Fact>
    Public Sub ElencoTestateTutteODallaDataERifiutaUnaDataSbagliata()
        Dim f = Ambiente.Principale()
        Try
            ApriDalNastro(f, "Elenco Testate", "Tutte")
            Assert.Superset(New HashSet(Of String) From {"1", "2", "3", "4", "5", "6"}, New HashSet(Of String)(Voci(f)))
            ' Chiesto di nuovo, l'elenco aperto torna davanti e non se ne apre un secondo.
            ApriDalNastro(f, "Elenco Testate", "Tutte")
            Assert.Single(f.MdiChildren.OfType(Of VisualizzaReport)())
            Report(f).chiudi()

            ' Un rifiuto della data si chiude, e il test fallisce sul report che manca.
            Ambiente.MessaggiDurante(Sub() ApriDalNastro(f, "Elenco Testate", "16/01/2024"), chiudi:=True)
            Dim dallaData = Voci(f)
            Assert.Superset(New HashSet(Of String) From {"3", "4", "5", "6"}, New HashSet(Of String)(dallaData))
            Assert.DoesNotContain("1", dallaData)
            Assert.DoesNotContain("2", dallaData)
            Report(f).chiudi()

            Ambiente.Rispondi("Galrira")
            Assert.Contains("Parametro non valido!", Ambiente.MessaggiDurante(Sub() ApriDalNastro(f, "Elenco Testate", "31/31/2024")))
            Assert.Empty(f.MdiChildren)
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

    <Fact>
    Public Sub DettaglioVociMostraOgniTestataSeguitaDalleSueRighe()
        Dim f = Ambiente.Principale()
        Try
            ApriDalNastro(f, "Dettaglio Voci", "Tutte")
            Dim elenco = Report(f).dgvReport.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value) & "/" & CStr(r.Cells(1).Value)).ToList()
            Dim testata = elenco.IndexOf("2/")
            Assert.Equal({"2/", "2/1", "2/2", "2/3", "2/4", "2/5"}, elenco.Skip(testata).Take(6))
            Assert.Equal("IF KK(2) > 0 GOTO 004", Righe(f, "2")(1))
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

    ''' <summary>
    ''' Con la voce 2 nell'editor (righe lette con GetDataBy11 e rese da db2txt.ConvertV):
    ''' "Dettaglio Tabulato" la stampa dal database, "Dettaglio Galrira" dal testo dell'editor
    ''' passando per W_TmpStampa (clsStampeTemporanee).
    ''' </summary>
    <Fact>
    Public Sub DettaglioVoceDalDatabaseEDalTestoDellEditor()
        Dim f = Ambiente.Principale()
        Try
            Ambiente.Premi(f, "SISTEMA DI CALCOLO")
            Ambiente.Premi(f, "Gestione Formule")
            Dim gf = f.MdiChildren.OfType(Of GestioneFormule)().Single()
            f.SelettoreCovDev1.Covo = 2
            Application.DoEvents()
            Dim editor = gf.fctbCodice.Lines.Select(Function(l) Compatta(l)).ToList()
            Assert.Equal("KK(2) = RV(1) X 0.0919 'quota a carico dipendente", editor(0))

            Ambiente.Premi(f, "Dettaglio Tabulato")
            Assert.Equal({"2"}, Voci(f))
            Assert.Equal(5, Righe(f, "2").Count)
            Assert.Equal("KK(2) = RV(1) X 0.0919 'quota a carico dipendente", Righe(f, "2")(0))
            Ambiente.Premi(f, "Chiudi")
            ' Mono non alza MdiChildActivate quando si chiude la finestra attiva: l'utente torna
            ' all'editor attivandolo.
            gf.Activate()

            Ambiente.Premi(f, "Dettaglio Galrira")
            Assert.Equal({"2"}, Voci(f))
            Assert.Equal(editor, Righe(f, "2"))
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

End Class
