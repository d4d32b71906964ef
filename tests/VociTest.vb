''' <summary>
''' Nuova voce, eliminazione e duplicazione come le fa l'utente dal nastro di
''' Gestione Formule, con i dialoghi NuovaVoce, frmEliminaVoce e SelezionaVoceLibera. Crea e
''' cancella soltanto voci tra 150 e 299 dell'erogante 001.
''' </summary>
Public Class VociTest

    Private Function Testata(voce As Integer) As AppEro.Z_SCaTeDataTable
        Dim t As New AppEroTableAdapters.Z_SCaTeTableAdapter
        t.Connection.ConnectionString = GlobConnString
        Return t.GetDataBy11(1, voce)
    End Function

    ''' <summary>
    ''' Chiude l'editor con "Chiudi" del nastro, come l'utente: la finestra principale torna senza
    ''' voce corrente, e la prossima Gestione Formule non riapre una voce tolta da un test.
    ''' </summary>
    Private Sub Chiudi(f As SistemaElaborazione)
        ' Modifiche rimaste da un test fallito: alla domanda si risponde No.
        If f.MdiChildren.OfType(Of GestioneFormule)().Any(Function(g) g.ts_sincroDB.Text = "Non sincronizzato") Then
            Ambiente.Rispondi("Chiudere il Gestione Formule", tasti:="Tab Return")
        End If
        If f.MdiChildren.Any() Then Premi(f, "Chiudi")
        For Each c In f.MdiChildren : c.Close() : Next
        For Each d In dialoghi : d.Dispose() : Next
    End Sub

    Private dialoghi As New List(Of Form)

    ''' <summary>
    ''' Come Ambiente.QuandoSiApre, e tiene il dialogo per chiuderlo con Dispose alla fine: sotto
    ''' Mono un Form con Owner lasciato al finalizzatore rifà il layout del proprietario fuori dal
    ''' suo thread, e GDI+ fa cadere il processo.
    ''' </summary>
    Private Sub QuandoSiApre(Of T As Form)(azione As Action(Of T))
        Ambiente.QuandoSiApre(Of T)(Sub(d)
                                        dialoghi.Add(d)
                                        azione(d)
                                    End Sub)
    End Sub

    ''' <summary>
    ''' Toglie la voce con le query del programma, se è rimasta.
    ''' </summary>
    Private Sub Cancella(voce As Integer)
        Dim r As New AppEroTableAdapters.Z_SCaRiTableAdapter
        r.Connection.ConnectionString = GlobConnString
        r.DeleteRighe(1, voce)
        Dim t As New AppEroTableAdapters.Z_SCaTeTableAdapter
        t.Connection.ConnectionString = GlobConnString
        t.DeleteRiga(1, voce)
    End Sub

    Private Sub NuovaVoceDalDialogo(f As SistemaElaborazione, voce As Integer, descrizione As String)
        QuandoSiApre(Of NuovaVoce)(Sub(d)
                                                d.txtDescrizione.Text = descrizione
                                                d.cmbNumeroVoce.SelectedItem = voce
                                                d.btmOk.PerformClick()
                                            End Sub)
        Premi(f, "Nuova Voce")
    End Sub

    <Fact>
    Public Sub NuovaVoceSalvataScriveRigheETestataERegistraEvento40()
        Dim f = Ambiente.Principale()
        Try
            Dim gf = ApriEditor(f, 1)
            NuovaVoceDalDialogo(f, 150, "VOCE DI PROVA")
            Assert.Equal("150 - VOCE DI PROVA", f.txtNuovaVoce.Text)
            Assert.Equal("0150 - VOCE DI PROVA", gf.Text)
            gf.cmbTipo.SelectedValue = "I"
            gf.clbQualifiche.SetItemChecked(1, True)
            gf.fctbCodice.Text = "KK(9) = RV(1) X 2"
            Dim creazioni = Eventi(40)

            Premi(f, "Salva")
            Assert.Equal({"KK(9) = RV(1) X 2"}, Righe(150))
            Assert.Equal("VOCE DI PROVA", Testata(150)(0)("Devo"))
            Assert.Equal("I", Testata(150)(0)("Tipo"))
            Assert.Equal(2, Testata(150)(0).Qual)
            Assert.Equal(creazioni + 1, Eventi(40))
            ' Il selettore torna visibile sulla voce appena creata.
            Assert.Equal(150, f.SelettoreCovDev1.Covo)
            Assert.Equal("Elimina Voce", f.rbnGFeliminaV.Text)
        Finally
            Chiudi(f)
            Cancella(150)
        End Try
    End Sub

    ''' <summary>
    ''' Annulla Voce non scrive nulla e fa uscire l'editor dalla nuova voce: la voce scelta dopo
    ''' carica la sua testata (la voce 2 ha tutte e nove le qualifiche) e non risulta modificata.
    ''' </summary>
    <Fact>
    Public Sub AnnullaVoceNonScriveNullaEDopoSiCaricaUnaVoceIntera()
        Dim f = Ambiente.Principale()
        Try
            Dim gf = ApriEditor(f, 1)
            NuovaVoceDalDialogo(f, 151, "DA ANNULLARE")
            gf.fctbCodice.Text = "KK(9) = RV(1) X 2"

            Ambiente.Rispondi("Annulla nuova Voce")
            Premi(f, "Annulla Voce")
            Assert.Empty(Testata(151).Rows)
            Assert.Empty(Righe(151))
            Assert.Equal("Elimina Voce", f.rbnGFeliminaV.Text)
            Assert.True(f.SelettoreCovDev1.Visible)

            f.SelettoreCovDev1.Covo = 2
            Application.DoEvents()
            Assert.Equal(9, gf.clbQualifiche.CheckedItems.Count)
            Assert.Equal("Sincronizzato con il database", gf.ts_sincroDB.Text)
        Finally
            Chiudi(f)
            Cancella(151)
        End Try
    End Sub

    ''' <summary>
    ''' Senza numero il dialogo avvisa e resta aperto; chi chiama guarda solo la descrizione, e
    ''' senza il rifiuto aprirebbe una nuova voce 0. Dopo, una voce nuova si scrive e si salva: il
    ''' dialogo rifiutato, lasciato al finalizzatore, può far cadere il programma.
    ''' </summary>
    <Fact>
    Public Sub NuovaVoceSenzaNumeroVieneRifiutata()
        Dim f = Ambiente.Principale()
        Try
            Dim gf = ApriEditor(f, 1)
            Dim restaAperto As Boolean
            Dim messaggi As List(Of String) = Nothing
            ' Il test non tiene il dialogo, che resta al programma. Come l'utente vi clicca dentro:
            ' il messaggio del rifiuto appartiene al dialogo.
            Ambiente.QuandoSiApre(Of NuovaVoce)(Sub(d)
                                                    Process.Start(New ProcessStartInfo("xdotool", "search --onlyvisible --name ""^Nuova Voce$"" windowfocus --sync") With {.UseShellExecute = False}).WaitForExit()
                                                    For i = 1 To 5 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
                                                    d.txtDescrizione.Text = "SENZA NUMERO"
                                                    Ambiente.Rispondi("Galrira")
                                                    messaggi = MessaggiDurante(Sub() d.btmOk.PerformClick())
                                                    restaAperto = d.Visible
                                                    d.btmAnnulla.PerformClick()
                                                End Sub)
            Premi(f, "Nuova Voce")
            Assert.Contains("è necessario compilare entrambi i campi", messaggi)
            Assert.True(restaAperto)
            Assert.Equal("Elimina Voce", f.rbnGFeliminaV.Text)
            Assert.False(f.txtNuovaVoce.Visible)

            ' I finalizzatori dei dialoghi chiusi girano come quando Mono raccoglie mentre si scrive.
            For i = 1 To 2
                GC.Collect()
                GC.WaitForPendingFinalizers()
            Next
            NuovaVoceDalDialogo(f, 152, "DOPO IL RIFIUTO")
            gf.cmbTipo.SelectedValue = "I"
            gf.clbQualifiche.SetItemChecked(1, True)
            gf.fctbCodice.Text = "KK(9) = RV(1) X 2"
            Premi(f, "Salva")
            Assert.Equal({"KK(9) = RV(1) X 2"}, Righe(152))
        Finally
            Chiudi(f)
            Cancella(152)
        End Try
    End Sub

    <Fact>
    Public Sub EliminaConSiCancellaRigheETestataERegistraEvento41()
        Dim f = Ambiente.Principale()
        Try
            ' La voce da eliminare nasce dalla voce 2 con le query di duplicazione del programma.
            Dim r As New AppEroTableAdapters.Z_SCaRiTableAdapter
            r.Connection.ConnectionString = GlobConnString
            r.DuplicaVoce(160, 2, 1)
            Dim t As New AppEroTableAdapters.Z_SCaTeTableAdapter
            t.Connection.ConnectionString = GlobConnString
            t.DuplicaVoce(160, 2, 1)
            ApriEditor(f, 160)
            Dim eliminazioni = Eventi(41)

            QuandoSiApre(Of frmEliminaVoce)(Sub(d) d.btmSi.PerformClick())
            Ambiente.Rispondi("Galrira")
            Premi(f, "Elimina Voce")
            Assert.Empty(Righe(160))
            Assert.Empty(Testata(160).Rows)
            Assert.Equal(eliminazioni + 1, Eventi(41))
        Finally
            Chiudi(f)
            Cancella(160)
        End Try
    End Sub

    ''' <summary>
    ''' Il dialogo di eliminazione elenca le voci che usano la voce (la 1 è in RV(1) delle voci 2
    ''' e 5); per una voce che nessuno usa (la 4) fa solo la domanda. Si risponde No.
    ''' </summary>
    <Fact>
    Public Sub IlDialogoDiEliminazioneElencaLeVociCheViFannoRiferimento()
        Dim f = Ambiente.Principale()
        Try
            Dim voci As New List(Of String)
            Dim domanda, aperto As Boolean
            ApriEditor(f, 1)
            QuandoSiApre(Of frmEliminaVoce)(Sub(d)
                                                         For i = 1 To d.fgRiferimenti.Rows.Count - 1
                                                             voci.Add(d.fgRiferimenti(i, 0))
                                                         Next
                                                         domanda = d.Label1.Visible
                                                         ' Il doppio click sull'intestazione non sceglie una voce.
                                                         Dim griglia As DataGridView = d.fgRiferimenti.Controls(0)
                                                         Dim cella = griglia.GetCellDisplayRectangle(0, -1, False)
                                                         Dim punto = griglia.PointToScreen(New Point(cella.X + 5, cella.Y + cella.Height \ 2))
                                                         Process.Start("xdotool", String.Format("mousemove --sync {0} {1}", punto.X, punto.Y)).WaitForExit()
                                                         d.GetType().GetMethod("fgRiferimenti_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(d, {griglia, EventArgs.Empty})
                                                         aperto = d.Visible
                                                         If aperto Then d.btmNo.PerformClick()
                                                     End Sub)
            Premi(f, "Elimina Voce")
            Assert.Equal({"002", "005"}, voci)
            Assert.False(domanda)
            Assert.True(aperto)

            f.SelettoreCovDev1.Covo = 4
            Application.DoEvents()
            QuandoSiApre(Of frmEliminaVoce)(Sub(d)
                                                         voci.Clear()
                                                         For i = 1 To d.fgRiferimenti.Rows.Count - 1
                                                             voci.Add(d.fgRiferimenti(i, 0))
                                                         Next
                                                         domanda = d.Label1.Visible AndAlso Not d.fgRiferimenti.Visible
                                                         d.btmNo.PerformClick()
                                                     End Sub)
            Premi(f, "Elimina Voce")
            Assert.Empty(voci)
            Assert.True(domanda)
            Assert.Single(Testata(4).Rows)
        Finally
            Chiudi(f)
        End Try
    End Sub

    ''' <summary>
    ''' La voce 2 duplicata nella 170: righe e testata uguali, l'assegnazione RV(2) diventa
    ''' RV(170) mentre l'operando RV(1) della prima riga resta com'è.
    ''' </summary>
    <Fact>
    Public Sub DuplicaCopiaRigheETestataEPuntaRVAllaNuovaVoce()
        Dim f = Ambiente.Principale()
        Try
            ApriEditor(f, 2)
            QuandoSiApre(Of SelezionaVoceLibera)(Sub(d)
                                                              d.ComboBox1.SelectedItem = 170
                                                              d.btnOK.PerformClick()
                                                          End Sub)
            Ambiente.Rispondi("Galrira")
            Premi(f, "Duplica Voce")
            Assert.Equal(Righe(2).Select(Function(riga) riga.Replace("RV(2) =", "RV(170) =")), Righe(170))
            Assert.Contains("KK(2) = RV(1) X 0.0919 'quota a carico dipendente", Righe(170))
            Assert.Equal("CONTRIBUTI DIPENDENTE", Testata(170)(0)("Devo"))
            Assert.Equal(Testata(2)(0).Qual, Testata(170)(0).Qual)
            Assert.Equal(170, f.SelettoreCovDev1.Covo)
        Finally
            Chiudi(f)
            Cancella(170)
        End Try
    End Sub

    ''' <summary>
    ''' Senza indice scelto la duplicazione avvisa e non scrive nulla (senza il rifiuto
    ''' copierebbe la voce nel numero 0).
    ''' </summary>
    <Fact>
    Public Sub DuplicaSenzaIndiceVieneRifiutata()
        Dim f = Ambiente.Principale()
        Try
            ApriEditor(f, 2)
            Dim restaAperto As Boolean
            Dim messaggi As List(Of String) = Nothing
            QuandoSiApre(Of SelezionaVoceLibera)(Sub(d)
                                                              Ambiente.Rispondi("Galrira")
                                                              messaggi = MessaggiDurante(Sub() d.btnOK.PerformClick())
                                                              restaAperto = d.Visible
                                                              d.btnClose.PerformClick()
                                                          End Sub)
            Premi(f, "Duplica Voce")
            Assert.Contains("Per porter completare l'operazione di duplicazione è necessario selezionare un indice", messaggi)
            Assert.True(restaAperto)
            Assert.Empty(Righe(0))
            Assert.Empty(Testata(0).Rows)
        Finally
            Chiudi(f)
        End Try
    End Sub

End Class
