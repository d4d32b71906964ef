Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Esportazione, importazione e codice su file di testo dal nastro di Gestione
''' Formule. I nomi dei file si scrivono nei dialoghi del programma come fa l'utente (ScegliFile);
''' legge le voci 1 e 2 dell'erogante 001 e scrive soltanto le voci 300-399.
''' </summary>
Public Class FileTest

    Private ReadOnly cartella As String = Path.Combine(Path.GetTempPath(), "galrira-file-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(cartella)
    End Sub

    ''' <summary>
    ''' La testata (senza descrizione) e il codice come li mostra l'editor.
    ''' </summary>
    Private Function Mostrata(gf As GestioneFormule) As String
        Dim valori As New List(Of Object) From {gf.cmbTipo.SelectedValue, gf.cmbINPS.SelectedValue, gf.cmbIRPEF.SelectedValue, gf.cmbTFR.SelectedValue,
            gf.cmbDP1201.SelectedValue, gf.cmbDP1202.SelectedValue, gf.cmbDP1210.SelectedValue, CDate(gf.txtDataUltimaMod.Text), gf.txtUtenteUltimaMod.Text, gf.txtTipoMod.Text, gf.txtAnnotazioni.Text}
        valori.AddRange(gf.clbQualifiche.CheckedIndices.Cast(Of Object))
        valori.Add("|")
        valori.AddRange(gf.clbVarie.CheckedIndices.Cast(Of Object))
        valori.Add(gf.fctbCodice.Text.Trim())
        Return String.Join(";", valori)
    End Function

    Private Function Esegui(sql As String, covo As Integer) As Object
        Using cn As New SqlConnection(GlobConnString), cmd As New SqlCommand(sql, cn)
            cn.Open()
            cmd.Parameters.AddWithValue("@covo", covo)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Function Testata(covo As Integer) As String
        Return Esegui("SELECT Devo FROM Z_SCaTe WHERE CodErogante = 1 AND CoVo = @covo", covo)
    End Function

    ''' <summary>
    ''' Quando si apre la scelta delle voci dell'importazione di gruppo, l'utente le sceglie tutte e importa.
    ''' </summary>
    Private Sub ImportaTutteQuandoSiApre()
        Ambiente.QuandoSiApre(Of ImportaVoci)(Sub(d)
                                                  d.btmSelAll.PerformClick()
                                                  d.btmImporta.PerformClick()
                                              End Sub)
    End Sub

    <Fact>
    Public Sub EsportaVoceLaRileggeImportaDaFileEsportaGruppoScriveLeVociScelte()
        Dim f = Ambiente.Principale()
        Try
            Dim gf = ApriEditor(f, 2)
            Dim voce2 = Mostrata(gf)
            Dim file = Path.Combine(cartella, "voce.lap")
            Premi(f, "FILE")
            ScegliFile("Save As", file)
            Premi(f, "Esporta Voce")
            Assert.StartsWith("<Voce><CodErogante>1</CodErogante><CoVo>2</CoVo><Testata><Descrizione>CONTRIBUTI DIPENDENTE</Descrizione>", IO.File.ReadAllText(file))

            ' Sulla voce 1 "Importa su voce corrente" rimette testata e codice della voce 2.
            f.SelettoreCovDev1.Covo = 1
            Application.DoEvents()
            Assert.NotEqual(voce2, Mostrata(gf))
            ScegliFile("Seleziona un file da importare", file)
            Premi(f, "Importa su voce corrente")
            Assert.Equal(voce2, Mostrata(gf))

            ' Il gruppo delle voci 1 e 3 esportato dalla voce 2, che l'editor poi mostra ancora.
            f.SelettoreCovDev1.Covo = 2
            Application.DoEvents()
            Dim gruppo = Path.Combine(cartella, "gruppo.lap")
            Ambiente.QuandoSiApre(Of EsportaVoci)(Sub(d)
                                                      d.lstVoci.SetItemChecked(d.lstVoci.FindStringExact("1 - PAGA BASE"), True)
                                                      d.lstVoci.SetItemChecked(d.lstVoci.FindStringExact("3 - GIORNI LAVORATI"), True)
                                                      d.btmEsporta.PerformClick()
                                                  End Sub)
            ScegliFile("Save As", gruppo)
            Premi(f, "Esporta Gruppo")
            Dim testo = IO.File.ReadAllText(gruppo).Trim()
            Assert.StartsWith("<Voci><Voce>", testo)
            Assert.EndsWith("</Voce></Voci>", testo)
            Assert.Equal({"1", "3"}, xmlExtractorDatas(testo, "CoVo").Cast(Of String))
            Dim istruzioni = xmlExtractorDatas(testo, "Istruzioni")
            Assert.StartsWith("KK(1) = DP(301) X TC(1)", istruzioni(0))
            Assert.StartsWith("Azzera(KK(3, 8))", istruzioni(1))
            Assert.Equal(2, f.SelettoreCovDev1.Covo)
            Assert.Equal(voce2, Mostrata(gf))
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

    ''' <summary>
    ''' Un file di gruppo fatto dal programma (creaFiledaEsportare) con le voci 1 e 2 rinumerate
    ''' 301 e 302: "Salva tutte" alla prima le salva entrambe, righe e salti come sono. In un secondo
    ''' gruppo la voce nuova 303 lasciata non salvata non fa inserire la 302, che c'è: si aggiorna.
    ''' </summary>
    <Fact>
    Public Sub ImportaGruppoConSalvaTutteSalvaOgniVoce()
        Dim f = Ambiente.Principale()
        Try
            Dim gf = ApriEditor(f, 2)
            Dim v2 = gf.creaFiledaEsportare().Replace("<CoVo>2</CoVo>", "<CoVo>302</CoVo>")
            f.SelettoreCovDev1.Covo = 1
            Application.DoEvents()
            Dim v1 = gf.creaFiledaEsportare().Replace("<CoVo>1</CoVo>", "<CoVo>301</CoVo>")
            Dim file = Path.Combine(cartella, "gruppo.lap")
            IO.File.WriteAllText(file, "<Voci>" & v1 & v2 & "</Voci>")

            ImportaTutteQuandoSiApre()
            Ambiente.QuandoSiApre(Of SalvaVociImportate)(Sub(d) d.btnSalvaTutte.PerformClick())
            ScegliFile("Seleziona un file da importare", file)
            Premi(f, "FILE")
            Premi(f, "Importa Gruppo")

            Assert.Equal("PAGA BASE", Testata(301))
            Assert.Equal("CONTRIBUTI DIPENDENTE", Testata(302))
            Assert.Equal(Righe(2), Righe(302))

            IO.File.WriteAllText(file, "<Voci>" & v1.Replace("<CoVo>301</CoVo>", "<CoVo>303</CoVo>") & v2.Replace("0.0919", "0.0920") & "</Voci>")
            ImportaTutteQuandoSiApre()
            Ambiente.QuandoSiApre(Of SalvaVociImportate)(Sub(d)
                                                             Ambiente.QuandoSiApre(Of SalvaVociImportate)(Sub(d2) d2.btnSalva.PerformClick())
                                                             d.btnNonSalvare.PerformClick()
                                                         End Sub)
            ScegliFile("Seleziona un file da importare", file)
            Dim messaggi = MessaggiDurante(Sub() Premi(f, "Importa Gruppo"), chiudi:=True)
            Assert.DoesNotContain(messaggi, Function(m) m.EndsWith("Salva_Click"))
            Assert.Null(Testata(303))
            Assert.Contains("KK(2) = RV(1) X 0.0920 'quota a carico dipendente", Righe(302))
        Finally
            ' "Chiudi" del nastro, come l'utente: la prossima Gestione Formule non riapre una voce tolta qui.
            ' Se il test è fallito, alle domande sulle modifiche rimaste risponde MessaggiDurante.
            MessaggiDurante(Sub()
                                If f.MdiChildren.Any() Then Premi(f, "Chiudi")
                                ChiudiFinestre(f)
                            End Sub, chiudi:=True)
            ' Le voci importate non restano per gli altri test, che cercano nelle voci d'esempio.
            For Each covo In {301, 302, 303}
                Esegui("DELETE FROM Z_SCaRi WHERE CodErogante = 1 AND CoVo = @covo", covo)
                Esegui("DELETE FROM Z_SCaTe WHERE CodErogante = 1 AND CoVo = @covo", covo)
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Una voce dell'erogante 2 nel gruppo non si importa; un file che non è una voce non entra
    ''' nell'editor.
    ''' </summary>
    <Fact>
    Public Sub VoceDiAltroEroganteOFileCheNonEUnaVoceSonoRifiutati()
        Dim f = Ambiente.Principale()
        Try
            Dim gf = ApriEditor(f, 2)
            Dim codice = gf.fctbCodice.Text
            Dim file = Path.Combine(cartella, "erogante2.lap")
            IO.File.WriteAllText(file, gf.creaFiledaEsportare().Replace("<CodErogante>1</CodErogante><CoVo>2</CoVo>", "<CodErogante>2</CodErogante><CoVo>303</CoVo>"))
            ImportaTutteQuandoSiApre()
            ScegliFile("Seleziona un file da importare", file)
            Ambiente.Rispondi("Galrira")
            Dim finestre = MessaggiDurante(Sub()
                                               Premi(f, "FILE")
                                               Premi(f, "Importa Gruppo")
                                           End Sub)
            Assert.Contains("Codice Erogante non compatibile", finestre)
            Assert.DoesNotContain("Importazione voci", finestre)
            Assert.Null(Testata(303))

            Dim testo = Path.Combine(cartella, "testo.lap")
            IO.File.WriteAllText(testo, "KK(9) = 1")
            ScegliFile("Seleziona un file da importare", testo)
            Ambiente.Rispondi("Galrira")
            Assert.Contains("Il File non contiene una Voce compatibile", MessaggiDurante(Sub() Premi(f, "Importa su voce corrente")))
            Assert.Equal(codice, gf.fctbCodice.Text)

            ' Un gruppo senza voci apre la scelta vuota, che l'utente annulla, senza errori.
            Dim vuoto = Path.Combine(cartella, "vuoto.lap")
            IO.File.WriteAllText(vuoto, "<Voci></Voci>")
            Dim scelte = -1
            Ambiente.QuandoSiApre(Of ImportaVoci)(Sub(d)
                                                      scelte = d.lstVoci.Items.Count
                                                      d.btmAnnulla.PerformClick()
                                                  End Sub)
            ScegliFile("Seleziona un file da importare", vuoto)
            Assert.DoesNotContain(MessaggiDurante(Sub() Premi(f, "Importa Gruppo"), chiudi:=True), Function(m) m.EndsWith("ImportaGruppoDaFile_Click"))
            Assert.Equal(0, scelte)
            Assert.Equal(codice, gf.fctbCodice.Text)
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

    <Fact>
    Public Sub SalvaSuFileEApriDaFileRiportanoLoStessoCodice()
        Dim f = Ambiente.Principale()
        Try
            Dim gf = ApriEditor(f, 2)
            Dim codice = gf.fctbCodice.Text.Trim()
            Dim file = Path.Combine(cartella, "codice.txt")
            Premi(f, "OPERAZIONI SUL CODICE")
            ScegliFile("Save As", file)
            Premi(f, "Salva su file")
            Assert.Equal(codice, IO.File.ReadAllText(file).Trim())

            f.SelettoreCovDev1.Covo = 1
            Application.DoEvents()
            Assert.NotEqual(codice, gf.fctbCodice.Text.Trim())
            Premi(f, "OPERAZIONI SUL CODICE")
            ScegliFile("Select a text File", file)
            Premi(f, "Apri da file")
            Assert.Equal(codice, gf.fctbCodice.Text.Trim())
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

End Class
