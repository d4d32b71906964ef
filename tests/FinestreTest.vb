Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports FastColoredTextBoxNS

''' <summary>
''' Finestre e aspetto, guida in linea e uscita. Le prove che chiudono il
''' programma lo avviano in un processo suo, con una HOME sua, e lo comandano con xdotool: la
''' finestra principale condivisa dagli altri test resta aperta.
''' </summary>
Public Class FinestreTest

    Private Const Titolo As String = "^ALAPAGPLUS - Sistema di calcolo"

    Private Function Apri(f As SistemaElaborazione) As GestioneFormule
        Ambiente.Premi(f, "SISTEMA DI CALCOLO")
        Ambiente.Premi(f, "Gestione Formule")
        Return f.MdiChildren.OfType(Of GestioneFormule)().Single()
    End Function

    Private Function Esegui(comando As String) As String
        Dim p = Process.Start(New ProcessStartInfo("bash", "-c """ & comando & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim uscita = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return uscita
    End Function

    ''' <summary>
    ''' Avvia Galrira.exe "1,1" con la HOME data (dove scrive l'impostazione del server) e
    ''' restituisce il processo e la sua finestra principale, la nuova con quel titolo.
    ''' </summary>
    Private Function Avvia(home As String, ByRef finestra As String) As Process
        Ambiente.Prepara()
        Dim cartella = Path.Combine(home, ".mono", "registry", "CurrentUser", "software", "vb and vba program settings", "alapagplus", "settings")
        Directory.CreateDirectory(cartella)
        File.WriteAllText(Path.Combine(cartella, "values.xml"), "<values><value name=""Server"" type=""string"">" & Ambiente.Server & "</value></values>")
        Dim prima = Esegui("xdotool search --name '" & Titolo & "'")
        Dim avvio As New ProcessStartInfo("mono", Path.Combine(Ambiente.Radice, "src", "bin", "Debug", "Galrira.exe") & " ""1,1""") With {.UseShellExecute = False}
        avvio.EnvironmentVariables("HOME") = home
        Dim p = Process.Start(avvio)
        For i = 1 To 300
            finestra = Esegui("xdotool search --name '" & Titolo & "'").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Except(prima.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)).FirstOrDefault()
            If finestra IsNot Nothing Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Threading.Thread.Sleep(3000)
        Return p
    End Function

    ''' <summary>
    ''' Clic nella finestra, nei punti (x y) dati rispetto al suo angolo, uno al secondo; un punto
    ''' senza "!" sposta soltanto il mouse (per aprire un sottomenu).
    ''' </summary>
    Private Sub Clic(finestra As String, ParamArray punti As String())
        For Each punto In punti
            Esegui("xdotool mousemove --window " & finestra & " " & punto.TrimEnd("!"c) & If(punto.EndsWith("!"), " click 1", ""))
            Threading.Thread.Sleep(1000)
        Next
    End Sub

    Private Function StileSalvato(home As String) As String
        Dim valori = Path.Combine(home, ".mono", "registry", "CurrentUser", "software", "vb and vba program settings", "alapagplus", "galrira", "values.xml")
        If Not File.Exists(valori) Then Return Nothing
        Return Regex.Match(File.ReadAllText(valori), "name=""StileRibbon""\s+type=""string"">(\d+)<").Groups(1).Value
    End Function

    ' Nella finestra principale: GALRIRA, e nel suo menu "Stile Menu", "Black" ed "Esci"; "Esci"
    ' e "Ricerca Parametri" nella scheda SISTEMA DI CALCOLO, la cui intestazione con una finestra
    ' aperta sta a SchedaSistema.
    Private Const MenuGalrira As String = "59 36!", StileMenu As String = "79 148", Nero As String = "293 193!", EsciDalMenu As String = "56 169!", Esci As String = "18 140!", RicercaParametri As String = "139 140!", SchedaSistema As String = "186 36!"

    <Fact>
    Public Sub SovrapponiEAffiancaDisponeLeFinestreAperte()
        Dim f = Ambiente.Principale()
        Try
            Apri(f)
            Ambiente.Premi(f, "SISTEMA DI CALCOLO")
            Ambiente.Premi(f, "Ricerca Parametri")
            Ambiente.Premi(f, "VISUALIZZA")
            Ambiente.Premi(f, "Sovrapponi")
            Dim finestre = f.MdiChildren.OrderBy(Function(c) c.Left).ToArray()
            Assert.Equal(2, finestre.Length)
            Assert.All(finestre, Sub(c) Assert.Equal(FormWindowState.Normal, c.WindowState))
            Assert.True(finestre(0).Top < finestre(1).Top AndAlso finestre(0).Left < finestre(1).Left)
            Ambiente.Premi(f, "Affianca Verticalmente")
            finestre = f.MdiChildren.OrderBy(Function(c) c.Left).ToArray()
            Assert.Equal(finestre(0).Top, finestre(1).Top)
            Assert.Equal(finestre(0).Right, finestre(1).Left)
            Ambiente.Premi(f, "Affianca Orizzontalmente")
            finestre = f.MdiChildren.OrderBy(Function(c) c.Top).ToArray()
            Assert.Equal(finestre(0).Left, finestre(1).Left)
            Assert.Equal(finestre(0).Bottom, finestre(1).Top)
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

    ''' <summary>
    ''' Lo stile scelto dal menu si salva all'uscita; al riavvio il Load lo rimette, e l'uscita
    ''' lo salva di nuovo uguale (senza il Load tornerebbe Windows7, 4).
    ''' </summary>
    <Fact>
    Public Sub LoStileSceltoDalMenuSiSalvaESiRitrovaAlRiavvio()
        Dim home = Path.Combine(Path.GetTempPath(), "galrira-finestre-" & Guid.NewGuid().ToString("N"))
        Dim finestra As String = Nothing
        Dim p = Avvia(home, finestra)
        Clic(finestra, MenuGalrira, StileMenu, Nero, MenuGalrira, EsciDalMenu)
        Assert.True(p.WaitForExit(20000))
        Assert.Equal(CInt(C1.Win.C1Ribbon.VisualStyle.Office2010Black).ToString(), StileSalvato(home))
        p = Avvia(home, finestra)
        Clic(finestra, Esci)
        Assert.True(p.WaitForExit(20000))
        Assert.Equal(CInt(C1.Win.C1Ribbon.VisualStyle.Office2010Black).ToString(), StileSalvato(home))
    End Sub

    <Fact>
    Public Sub DivisoriEZoomDellEditorSiSalvanoAllaChiusuraESiRitrovano()
        Dim f = Ambiente.Principale()
        Try
            Dim gf = Apri(f)
            Dim divisore1 = gf.SplitContainer1.SplitterDistance, divisore2 = gf.SplitContainer2.SplitterDistance
            gf.SplitContainer1.SplitterDistance = divisore1 - 100
            gf.SplitContainer2.SplitterDistance = divisore2 + 40
            f.rbnGFdimensioniCodice.Value = 150
            Assert.Equal(150, gf.fctbCodice.Zoom)
            Ambiente.Premi(f, "FILE")
            Ambiente.Premi(f, "Chiudi")
            Assert.Empty(f.MdiChildren)
            gf = Apri(f)
            Assert.Equal(divisore1 - 100, gf.SplitContainer1.SplitterDistance)
            ' Il Load lo riporta in scala sulla larghezza di prima della massimizzazione: torna a pochi punti
            Assert.InRange(gf.SplitContainer2.SplitterDistance, divisore2 + 35, divisore2 + 45)
            Assert.Equal(150, gf.fctbCodice.Zoom)
            ' Si rimettono le misure di partenza, per gli altri test
            gf.SplitContainer1.SplitterDistance = divisore1
            gf.SplitContainer2.SplitterDistance = divisore2
            f.rbnGFdimensioniCodice.Value = 100
            Ambiente.Premi(f, "FILE")
            Ambiente.Premi(f, "Chiudi")
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

    ''' <summary>
    ''' Il Process.Start(indirizzo) di Mono 6.8 cerca xdg-open ma non lo esegue mai (torna
    ''' "Cannot find the specified file"); prima però prova l'indirizzo stesso come comando lungo
    ''' il PATH. Un sostituto del browser con quel nome, in una cartella messa in testa al PATH,
    ''' mostra così quale pagina è stata chiesta: ogni esecuzione scrive una riga.
    ''' </summary>
    Private Function PagineAperte(pagine As String(), azione As Action) As String()
        Dim cartella = Path.Combine(Path.GetTempPath(), "galrira-guida-" & Guid.NewGuid().ToString("N"))
        Dim registro = Path.Combine(cartella, "aperte.txt")
        For Each pagina In pagine
            Dim browser = Path.Combine(cartella, pagina.Replace("://", ":/"))
            Directory.CreateDirectory(Path.GetDirectoryName(browser))
            File.WriteAllText(browser, "#!/bin/sh" & vbLf & "echo " & pagina & " >> " & registro & vbLf)
            Esegui("chmod +x '" & browser & "'")
        Next
        Dim percorso = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", cartella & ":" & percorso)
        Try
            azione()
        Finally
            Environment.SetEnvironmentVariable("PATH", percorso)
        End Try
        Threading.Thread.Sleep(1000)
        Return If(File.Exists(registro), File.ReadAllLines(registro), {})
    End Function

    <Fact>
    Public Sub F1SuArrotondaEIlPulsanteGuidaApronoLaPaginaGiusta()
        Const Guida As String = "http://www.help-portal.example/aggiornamenti/aggiornamenti/galrira/"
        Dim f = Ambiente.Principale()
        Try
            Dim gf = Apri(f)
            f.SelettoreCovDev1.Covo = 4
            Application.DoEvents()
            Dim righe = gf.fctbCodice.Lines.ToList()
            Dim riga = righe.FindIndex(Function(r) r.Contains("Arrotonda"))
            Dim colonna = righe(riga).IndexOf("Arrotonda")
            gf.fctbCodice.Selection.Start = New Place(colonna, riga)
            gf.fctbCodice.Selection.End = New Place(colonna + "Arrotonda".Length, riga)
            Dim aperte = PagineAperte({Guida & "arrotondamento_di_variabili.htm"},
                                      Sub()
                                          For Each evento In {"OnKeyDown", "OnKeyUp"}
                                              GetType(Control).GetMethod(evento, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(gf.fctbCodice, {New KeyEventArgs(Keys.F1)})
                                          Next
                                      End Sub)
            Assert.NotEmpty(aperte)
            Assert.All(aperte, Sub(a) Assert.Equal(Guida & "arrotondamento_di_variabili.htm", a))
            Assert.Equal({Guida & "index.htm"}, PagineAperte({Guida & "index.htm"}, Sub() Ambiente.Premi(f, "Guida in linea")))
        Finally
            ChiudiFinestre(f)
        End Try
    End Sub

    <Fact>
    Public Sub EsciSenzaFinestreChiudeESalvaLoStileConFinestreChiedePrima()
        Dim home = Path.Combine(Path.GetTempPath(), "galrira-finestre-" & Guid.NewGuid().ToString("N"))
        Dim finestra As String = Nothing
        Dim p = Avvia(home, finestra)
        Clic(finestra, Esci)
        Assert.True(p.WaitForExit(20000))
        Assert.Equal(CInt(C1.Win.C1Ribbon.VisualStyle.Windows7).ToString(), StileSalvato(home))
        ' Con Ricerca Parametri aperta chiede; "No" lascia il programma aperto
        p = Avvia(home, finestra)
        Try
            Clic(finestra, RicercaParametri, SchedaSistema, Esci)
            Dim domanda = Esegui("timeout 30 xdotool search --sync --onlyvisible --name '^Galrira$'").Trim()
            Assert.NotEmpty(domanda)
            Esegui("xdotool windowfocus --sync " & domanda & " key Tab Return")
            Assert.False(p.WaitForExit(3000))
            Assert.Empty(Esegui("xdotool search --onlyvisible --name '^Galrira$'"))
        Finally
            If Not p.HasExited Then p.Kill()
        End Try
    End Sub

End Class
