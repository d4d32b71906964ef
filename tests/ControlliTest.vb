Imports FastColoredTextBoxNS

''' <summary>
''' I controlli sul codice: trova e sostituisci e lo zoom dell'editor, l'elenco
''' degli errori di tutte le voci, il confronto di due voci. Tutto parte dai pulsanti del nastro.
''' </summary>
Public Class ControlliTest

    Private Function Finestra(titolo As String) As Form
        Return Application.OpenForms.Cast(Of Form)().First(Function(d) d.Text = titolo AndAlso d.Visible)
    End Function

    Private Sub Clicca(dialogo As Form, scritta As String)
        dialogo.Controls.OfType(Of Button)().First(Function(b) b.Text = scritta).PerformClick()
    End Sub

    Private Sub Chiudi(f As SistemaElaborazione)
        For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Text = "Trova" OrElse x.Text = "Sostituisci").ToList()
            d.Close()
        Next
        For Each c In f.MdiChildren
            c.Close()
        Next
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub TrovaESostituisciCambianoIlCodiceEIlCursoreCambiaLoZoom()
        Dim f = Ambiente.Principale()
        Dim zoom = f.rbnGFdimensioniCodice.Value
        Try
            Dim gf = ApriEditor(f, 6)
            Premi(f, "OPERAZIONI SUL CODICE")
            Premi(f, "Cerca nel codice")
            Dim trova = Finestra("Trova")
            trova.Controls.OfType(Of TextBox)().First().Text = "GOTO"
            Clicca(trova, "Trova successivo")
            Assert.Equal("GOTO", gf.fctbCodice.SelectedText)

            Dim prima = gf.fctbCodice.Text.Split({"KK(6)"}, StringSplitOptions.None).Length
            Premi(f, "Sostituisci nel codice")
            Dim sostituisci = Finestra("Sostituisci")
            Dim campi = sostituisci.Controls.OfType(Of TextBox)().ToList()
            campi(0).Text = "KK(6)"
            campi(1).Text = "KK(7)"
            Clicca(sostituisci, "Trova successivo")
            Clicca(sostituisci, "Sostituisci")
            Assert.Equal(prima - 1, gf.fctbCodice.Text.Split({"KK(6)"}, StringSplitOptions.None).Length)
            Assert.Contains("KK(7)", gf.fctbCodice.Text)

            Dim nuovo = {150, 200, 250}.First(Function(z) z <> zoom AndAlso z <> gf.fctbCodice.Zoom)
            f.rbnGFdimensioniCodice.Value = nuovo
            Assert.Equal(nuovo, gf.fctbCodice.Zoom)
        Finally
            f.rbnGFdimensioniCodice.Value = zoom
            Chiudi(f)
        End Try
    End Sub

    ''' <summary>
    ''' Le righe dell'elenco errori che riguardano la riga 2 della voce 6.
    ''' </summary>
    Private Function RigheVoce6(el As ElencoErrori) As List(Of Integer)
        Dim g = el.fgErroriMultiVoce
        Return Enumerable.Range(1, g.Rows.Count - 1).Where(Function(r) CStr(g(r, 0)) = "6" AndAlso CStr(g(r, 1)) = "2").ToList()
    End Function

    Private Function Controlla(f As SistemaElaborazione) As ElencoErrori
        Ambiente.Rispondi("Procedere con il controllo\?")
        Premi(f, "SISTEMA DI CALCOLO")
        Premi(f, "Controllo Voci")
        Return f.MdiChildren.OfType(Of ElencoErrori)().Single()
    End Function

    ''' <summary>
    ''' Con la voce 5 salvata con RV(9), una voce che non c'è (un avviso, e la riga resta buona), la
    ''' riga sbagliata della voce 6 mostra il suo errore, non l'avviso della voce 5.
    ''' </summary>
    <Fact>
    Public Sub ElencoErroriMostraLaRigaSbagliataAggiornaLaRimostraUnaVoltaEIlDoppioClickApreLaVoce()
        Dim f = Ambiente.Principale()
        Try
            Dim gf = ApriEditor(f, 5)
            gf.fctbCodice.Text = gf.fctbCodice.Text.Replace("RV(5)", "RV(9)")
            Premi(f, "Salva")
            Assert.Contains("RV(9) = ST(4)", Righe(5))
            Chiudi(f)

            Dim el = Controlla(f)
            Dim riga = Assert.Single(RigheVoce6(el))
            Assert.Equal({"E", "  La riga numero 050 non esiste"}, {el.fgErroriMultiVoce(riga, 2), el.fgErroriMultiVoce(riga, 4)})
            ' Ridimensionata, la finestra allarga la descrizione; il codice resta largo 300.
            el.WindowState = FormWindowState.Normal
            el.Width = 800
            Assert.Equal({300, el.Width - 420}, {el.fgErroriMultiVoce.Cols(3).Width, el.fgErroriMultiVoce.Cols(4).Width})

            Ambiente.Rispondi("Procedere con il controllo\?")
            Premi(f, "Aggiorna")
            riga = Assert.Single(RigheVoce6(el))

            ' Il doppio click vero sulla riga, con la finestra principale attiva come la rende il
            ' window manager quando l'utente ci clicca (Xvfb non ne ha).
            Dim griglia As DataGridView = el.fgErroriMultiVoce.Controls(0)
            Dim cella = griglia.GetCellDisplayRectangle(0, riga - 1, False)
            Dim punto = griglia.PointToScreen(New Point(cella.X + 5, cella.Y + cella.Height \ 2))
            Process.Start("xdotool", String.Format("search --sync --onlyvisible --name ""^ALAPAGPLUS - Sistema di calcolo"" windowfocus --sync mousemove --sync {0} {1} click --repeat 2 --delay 100 1", punto.X, punto.Y))
            Dim fine = Now.AddSeconds(20)
            While Not f.MdiChildren.OfType(Of GestioneFormule)().Any() AndAlso Now < fine
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
            Dim aperta = Assert.Single(f.MdiChildren.OfType(Of GestioneFormule)())
            Assert.Equal(6, aperta.GFCovo)
            Assert.Contains("050", aperta.fctbCodice.Text)
        Finally
            Chiudi(f)
            ' La riga 4 della voce 5 torna com'era, con la query con cui la salva il programma.
            Dim ta As New AppEroTableAdapters.Z_SCaRiTableAdapter
            ta.Connection.ConnectionString = GlobConnString
            ta.UpdateQuery(1, 5, 4, "RV", "5", "ST", "4", "", "", "", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Per ogni riga dell'editor lo sfondo che si vede sullo schermo: "verde", "rosso" o "".
    ''' </summary>
    Private Function Sfondi(tb As FastColoredTextBox) As String()
        tb.Refresh()
        Dim area = tb.RectangleToScreen(tb.ClientRectangle)
        Using schermo As New Bitmap(area.Width, area.Height)
            Using g = Graphics.FromImage(schermo)
                g.CopyFromScreen(area.Location, Point.Empty, area.Size)
            End Using
            Return Enumerable.Range(0, tb.LinesCount).Select(
                Function(i)
                    Dim colori = Enumerable.Range(0, area.Width).Select(Function(x) schermo.GetPixel(x, i * tb.CharHeight + 1)).ToList()
                    If colori.Any(Function(c) c.ToArgb() = Color.LightGreen.ToArgb()) Then Return "verde"
                    If colori.Any(Function(c) c.R = 255 AndAlso c.G < 230 AndAlso c.G > 150 AndAlso Math.Abs(CInt(c.G) - c.B) < 8) Then Return "rosso"
                    Return ""
                End Function).ToArray()
        End Using
    End Function

    Private Function Confronta(eroganteSel As Integer, voceSel As Integer, eroganteConf As Integer, voceConf As Integer) As ConfrontoVoci
        Dim f = Ambiente.Principale()
        ApriEditor(f, voceSel)
        Premi(f, "OPERAZIONI SUL CODICE")
        Premi(f, "Confronta")
        ' L'utente sceglie erogante e voce nelle due coppie di selettori.
        f.SelettoreErog_select.CodE = eroganteSel
        f.SelettoreVoce_select.Covo = voceSel
        f.SelettoreErog_Conf.CodE = eroganteConf
        f.SelettoreVoce_conf.Covo = voceConf
        Assert.Equal({voceSel, voceConf}, {f.SelettoreVoce_select.Covo, f.SelettoreVoce_conf.Covo})
        Return f.MdiChildren.OfType(Of ConfrontoVoci)().Single()
    End Function

    <Fact>
    Public Sub ConfrontoDiDueVociColoraLeRigheCheStannoInUnaSola()
        Dim f = Ambiente.Principale()
        Dim testate As New AppEroTableAdapters.Z_SCaTeTableAdapter
        testate.Connection.ConnectionString = GlobConnString
        Try
            ' La voce 1 dell'erogante 1 e quella dell'erogante 2 hanno in comune solo ST(3) = KK(1).
            Dim cv = Confronta(1, 1, 2, 1)
            Premi(f, "Esegui Confronto")
            Assert.Equal(cv.fctbSelezionata.GetLineText(3), cv.fctbConfronto.GetLineText(3))
            Assert.StartsWith("ST(3)", cv.fctbSelezionata.GetLineText(3))
            Assert.Equal({"rosso", "rosso", "", "", "rosso", ""}, Sfondi(cv.fctbSelezionata).Take(6))
            Assert.Equal({"", "", "verde", "", "", "verde"}, Sfondi(cv.fctbConfronto).Take(6))
            Chiudi(f)

            ' Una voce ancora senza righe (la testata della voce 1 copiata nella 153 con la query
            ' del programma) contro la voce 1: tutte le righe della voce 1 sono verdi.
            testate.DuplicaVoce(153, 1, 1)
            cv = Confronta(1, 153, 1, 1)
            Premi(f, "Esegui Confronto")
            Assert.Equal({"verde", "verde", "verde", "verde"}, Sfondi(cv.fctbConfronto).Take(4))
        Finally
            Chiudi(f)
            testate.DeleteRiga(1, 153)
        End Try
    End Sub

    <Fact>
    Public Sub ConfrontoDellaStessaVoceERifiutato()
        Dim f = Ambiente.Principale()
        Try
            Dim cv = Confronta(1, 6, 1, 6)
            Ambiente.Rispondi("Galrira")
            Assert.Contains("Stai confrontando la stessa voce", MessaggiDurante(Sub() Premi(f, "Esegui Confronto")))
            Assert.Equal("", cv.fctbConfronto.Text)
        Finally
            Chiudi(f)
        End Try
    End Sub

End Class
