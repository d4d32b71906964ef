Imports System.Reflection
Imports FastColoredTextBoxNS

''' <summary>
''' Gestione Formule come la usa l'utente: si apre dal nastro, la voce si sceglie
''' nel selettore, nel codice si scrive e ci si muove con i tasti, "Salva" è quello del nastro.
''' Salva soltanto la voce 3; le altre voci si cambiano solo nell'editor.
''' </summary>
Public Class GestioneFormuleTest

    ''' <summary>
    ''' Un tasto premuto e lasciato nell'editor, come arriva dalla tastiera.
    ''' </summary>
    Private Sub Tasto(gf As GestioneFormule, tasto As Keys)
        Evento(gf.fctbCodice, "OnKeyDown", New KeyEventArgs(tasto))
        Evento(gf.fctbCodice, "OnKeyUp", New KeyEventArgs(tasto))
    End Sub

    Private Sub Scrivi(gf As GestioneFormule, testo As String)
        For Each c In testo
            Evento(gf.fctbCodice, "OnKeyPress", New KeyPressEventArgs(c))
        Next
    End Sub

    Private Sub Evento(c As Control, metodo As String, e As EventArgs)
        GetType(Control).GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub AprireLaVoce6NeCaricaTestataERigheConLErroreELaLegenda()
        Dim f = Ambiente.Principale()
        Try
            Dim gf = ApriEditor(f, 6)
            Assert.Equal("STRAORDINARI", gf.txtDescrizione.Text)
            Assert.Equal({"C", "S", "S", "N", "+"}, {gf.cmbTipo.SelectedValue, gf.cmbINPS.SelectedValue, gf.cmbIRPEF.SelectedValue, gf.cmbTFR.SelectedValue, gf.cmbDP1201.SelectedValue})
            ' Qual 1: solo i dirigenti; STCe: "Non stampare su cedolino".
            Assert.Equal({0}, gf.clbQualifiche.CheckedIndices.Cast(Of Integer)())
            Assert.Equal({1}, gf.clbVarie.CheckedIndices.Cast(Of Integer)())
            Assert.Equal({"Da correggere: salta a una riga che non esiste", "Manuale", "Mario Rossi"}, {gf.txtAnnotazioni.Text, gf.txtTipoMod.Text, gf.txtUtenteUltimaMod.Text})
            Assert.Equal({"KK(6) = DP(303) X 2", "IF KK(6) > 0 ".PadRight(distanzaGOTO) & "GOTO 050", "ST(3) = KK(6)", "RV(6) = KK(6)", ""}, gf.fctbCodice.Lines)
            Assert.Equal({"E", "2", "La riga numero 050 non esiste"}, {gf.fgErrori(1, 0), gf.fgErrori(1, 1), gf.fgErrori(1, 2)}.Select(Function(v) CStr(v)))

            ' Salendo dalla riga 4 alla 3 la Legenda descrive "ST(3) = KK(6)".
            gf.fctbCodice.Selection.Start = New Place(0, 3)
            Tasto(gf, Keys.Up)
            Assert.StartsWith("Assegnamento", gf.fctbDescrizione.Text)
            Assert.Contains("CAMPO DI STAMPA (3)", gf.fctbDescrizione.Text)
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

    <Fact>
    Public Sub SalvaScriveRigheETestataERegistraEvento39()
        Dim f = Ambiente.Principale()
        Try
            Dim gf = ApriEditor(f, 3)
            Dim registrati = Eventi(39)
            ' "KK(4) = KK(3) : 26" diventa "KK(4) = KK(3) : 22".
            gf.fctbCodice.Selection.Start = New Place(gf.fctbCodice.Lines(2).Length, 2)
            Tasto(gf, Keys.Back)
            Scrivi(gf, "2")
            gf.txtAnnotazioni.Text = "Giorni del mese"
            Ambiente.Premi(f, "Salva")

            Assert.Equal("KK(4) = KK(3) : 22", Righe(3)(2))
            Dim ta As New AppEroTableAdapters.Z_SCaTeTableAdapter
            ta.Connection.ConnectionString = GlobConnString
            Assert.Equal("Giorni del mese", ta.GetDataBy11(1, 3)(0).Annotazioni)
            Assert.Equal(registrati + 1, Eventi(39))
            ' L'editor resta sulla voce salvata.
            Assert.Equal({"GIORNI LAVORATI", "Sincronizzato con il database"}, {gf.txtDescrizione.Text, gf.ts_sincroDB.Text})
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

    <Fact>
    Public Sub ConUnaRigaInErroreLaVoceNonSiSalvaEUnMessaggioLoDice()
        Dim f = Ambiente.Principale()
        Try
            Dim gf = ApriEditor(f, 3)
            Dim prima = Righe(3)
            gf.fctbCodice.Selection.Start = New Place(0, gf.fctbCodice.LinesCount - 1)
            Scrivi(gf, "IF KK(4) > 0 GOTO 050")
            Assert.Equal("E", gf.fgErrori(1, 0))

            Ambiente.Rispondi("Galrira")
            Assert.Contains("Non puoi salvare una voce con errori nelle istruzioni", Ambiente.MessaggiDurante(Sub() Ambiente.Premi(f, "Salva")))
            Assert.Equal(prima, Righe(3))
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

    <Fact>
    Public Sub LaRigaScrittaSiCorreggeAllInvio()
        Dim f = Ambiente.Principale()
        Try
            Dim gf = ApriEditor(f, 3)
            gf.fctbCodice.Selection.Start = New Place(0, gf.fctbCodice.LinesCount - 1)
            Scrivi(gf, "if kk(1)=1 goto 5")
            Tasto(gf, Keys.Enter)
            Assert.Equal("IF KK(1) = 1 GOTO 005", gf.fctbCodice.Lines(5))
            ' Il testo tra virgolette resta intero anche se compare prima nella riga; "<=" resta unito.
            Scrivi(gf, "KA(10)=""10""")
            Tasto(gf, Keys.Enter)
            Scrivi(gf, "IF KK(1)<=1 GOTO 005")
            Tasto(gf, Keys.Enter)
            Assert.Equal({"KA(10) = ""10""", "IF KK(1) <= 1 GOTO 005"}, {gf.fctbCodice.Lines(6), gf.fctbCodice.Lines(7)})
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

    <Fact>
    Public Sub IGOTOSeguonoLeRigheInseriteETolte()
        Dim f = Ambiente.Principale()
        Try
            ' Voce 2, riga 2: "IF KK(2) > 0 ... GOTO 004".
            Dim gf = ApriEditor(f, 2)
            gf.fctbCodice.Selection.Start = New Place(0, 0)
            Tasto(gf, Keys.Enter)
            Assert.EndsWith("GOTO 005", gf.fctbCodice.Lines(2))
            Tasto(gf, Keys.Back)
            Assert.EndsWith("GOTO 004", gf.fctbCodice.Lines(1))
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

    <Fact>
    Public Sub UnaRigaInErroreConUnaParentesiQuadraSiElencaSenzaMessaggi()
        Dim f = Ambiente.Principale()
        Try
            Dim gf = ApriEditor(f, 3)
            gf.fctbCodice.Selection.Start = New Place(0, gf.fctbCodice.LinesCount - 1)
            ' La costante non è ancora chiusa: la riga è in errore a ogni tasto.
            Assert.Empty(Ambiente.MessaggiDurante(Sub() Scrivi(gf, "KA(1) = ""[A"), chiudi:=True))
            Assert.Equal("E", gf.fgErrori(1, 0))
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

    <Fact>
    Public Sub UnCommentoConUnApostrofoSiCaricaIntero()
        Dim f = Ambiente.Principale()
        Using cmd As New SqlClient.SqlCommand("UPDATE Z_SCaRi SET DePa = @d, OpP1 = @p, OpI1 = @i, Comm = @c WHERE CodErogante = 1 AND CoVo = 1 AND Nuri = 4", New SqlClient.SqlConnection(GlobConnString))
            cmd.Connection.Open()
            Try
                ' Anche una costante con un apostrofo, KA(1) = "L'A", resta intera.
                cmd.Parameters.AddWithValue("@d", "KA")
                cmd.Parameters.AddWithValue("@p", "CA")
                cmd.Parameters.AddWithValue("@i", "L'A")
                cmd.Parameters.AddWithValue("@c", "risultato dell'anno")
                cmd.ExecuteNonQuery()
                Dim gf = ApriEditor(f, 1)
                Assert.Matches("^KA\(1\) = ""L'A"" +'risultato dell'anno$", gf.fctbCodice.Lines(3))
            Finally
                ChiudiFinestre(f)
                cmd.Parameters("@d").Value = "RV"
                cmd.Parameters("@p").Value = "KK"
                cmd.Parameters("@i").Value = "1"
                cmd.Parameters("@c").Value = "risultato voce"
                cmd.ExecuteNonQuery()
                cmd.Connection.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub DopoUnSaltoCheNonSiRinumeraLeRigheSiControllanoAncora()
        Dim f = Ambiente.Principale()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "salto.txt")
        Try
            Dim gf = ApriEditor(f, 2)
            ' Un file di testo scritto a mano, con una tabulazione dopo GOTO, aperto nell'editor.
            IO.File.WriteAllText(file, "IF KK(2) > 0 GOTO" & vbTab & "002" & vbCrLf & "KK(2) = 0")
            ScegliFile("Select a text File", file)
            Premi(f, "OPERAZIONI SUL CODICE")
            Premi(f, "Apri da file")
            ' Con l'Invio i salti non si rinumerano: il messaggio lo dice.
            gf.fctbCodice.Selection.Start = New Place(gf.fctbCodice.Lines(1).Length, 1)
            Ambiente.MessaggiDurante(Sub() Tasto(gf, Keys.Enter), chiudi:=True)
            Scrivi(gf, "KK(2) = 1 GOTO 5")
            ' La riga scritta, la terza, è tra quelle in errore.
            Assert.Contains(3, Enumerable.Range(1, gf.fgErrori.Rows.Count - 1).Select(Function(i) CInt(gf.fgErrori(i, 1))))
        Finally
            ChiudiFinestre(f)
            IO.File.Delete(file)
        End Try
    End Sub

End Class
