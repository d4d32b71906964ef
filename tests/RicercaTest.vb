''' <summary>
''' Ricerca parametri come la usa l'utente: la finestra si apre dal nastro, cerca una
''' porzione di codice nelle voci dell'erogante 001, il filtro di RicercaSuTestate la restringe e
''' "Lista Testate" stampa le voci trovate. Legge soltanto le voci 1-6.
''' </summary>
Public Class RicercaTest

    Private Function ApriRicerca(f As SistemaElaborazione) As RicercaParametri
        Premi(f, "SISTEMA DI CALCOLO")
        Premi(f, "Ricerca Parametri")
        Return f.MdiChildren.OfType(Of RicercaParametri)().Single()
    End Function

    Private Sub Cerca(rp As RicercaParametri, porzione As String)
        rp.txtCodice.Text = porzione
        rp.btnCerca.PerformClick()
    End Sub

    ''' <summary>
    ''' Il filtro sulle testate come lo sceglie l'utente: DP(1201) a "+" ed "Esegui ricerca".
    ''' </summary>
    Private Sub FiltraDP1201Positivo(rp As RicercaParametri)
        Ambiente.QuandoSiApre(Of RicercaSuTestate)(Sub(d)
                                                       d.cmbDP1201.SelectedIndex = 1
                                                       d.btnRicerca.PerformClick()
                                                   End Sub)
        rp.btnFiltroTestate.PerformClick()
    End Sub

    <Fact>
    Public Sub LaPorzioneDiCodiceTrovaLeVociEListaTestateNeApreIlReport()
        Dim f = Ambiente.Principale()
        Try
            Dim rp = ApriRicerca(f)
            Cerca(rp, "rv(1)")
            Assert.Equal("1,2,5", rp.getVoci())
            Assert.Equal("KK(2) = RV(1) X 0.0919 'quota a carico dipendente", rp.dgvRisultati.Rows(1).Cells(3).Value)

            Premi(f, "Lista Testate")
            Dim report = f.MdiChildren.OfType(Of VisualizzaReport)().Single()
            Assert.Equal({"1", "2", "5"}, report.dgvReport.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)))
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

    ''' <summary>
    ''' Senza una ricerca di codice il filtro dà tutte le voci con D201 = '+' (1 e 6); dopo la
    ''' ricerca di RV(1) tiene solo quelle tra le trovate (1), che "Dettaglio Voci" stampa.
    ''' </summary>
    <Fact>
    Public Sub IlFiltroSulleTestateRestringeLaRicerca()
        Dim f = Ambiente.Principale()
        Try
            Dim rp = ApriRicerca(f)
            FiltraDP1201Positivo(rp)
            Assert.Equal("1,6", rp.getVoci())
            Cerca(rp, "RV(1)")
            FiltraDP1201Positivo(rp)
            Assert.Equal("1", rp.getVoci())

            ' Le righe vengono lette per tutto l'erogante: il report tiene solo quelle della voce 1.
            Premi(f, "Dettaglio Voci")
            Dim report = f.MdiChildren.OfType(Of VisualizzaReport)().Single()
            Assert.Equal({"1/", "1/1", "1/2", "1/3", "1/4"}, report.dgvReport.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value) & "/" & CStr(r.Cells(1).Value)))
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

    <Fact>
    Public Sub NessunaVoceTrovataVieneSegnalataESenzaReport()
        Dim f = Ambiente.Principale()
        Try
            Dim rp = ApriRicerca(f)
            Cerca(rp, "ZZ(999)")
            Assert.Equal("", rp.getVoci())
            Assert.Equal("Nessuna voce trovata", rp.lblEsito.Text)

            Ambiente.Rispondi("Galrira")
            Assert.Contains("Non è stata rilevata nessuna voce nella tabella di ricerca", MessaggiDurante(Sub() Premi(f, "Lista Testate")))
            Assert.Empty(f.MdiChildren.OfType(Of VisualizzaReport)())
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

End Class
