Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Data.SqlClient

''' <summary>
''' Un solo server sostitutivo di SQL Server (stubs/SqlServer) per tutta l'esecuzione, su una porta
''' libera di 127.0.0.1, con lo schema e i dati d'esempio in una cartella nuova. L'impostazione
''' ALAPAGPLUS\Settings\Server punta a lui (run.sh dà ai test una HOME propria) e la connessione si
''' apre con Operation.startConnection come all'avvio del programma.
''' </summary>
Module Ambiente
    Public Radice As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", ".."))
    Public Server As String
    Private processo As Process

    Public Sub Prepara()
        If processo IsNot Nothing Then Return
        Dim ascolto As New TcpListener(IPAddress.Loopback, 0)
        ascolto.Start()
        Dim porta As Integer = CType(ascolto.LocalEndpoint, IPEndPoint).Port
        ascolto.Stop()
        Dim dati As String = Path.Combine(Path.GetTempPath(), "galrira-test-" & porta)
        Directory.CreateDirectory(dati)
        Dim database As String = Path.Combine(Radice, "src", "Database")
        processo = Process.Start(New ProcessStartInfo("dotnet", String.Format("""{0}"" {1} ""{2}"" ""{3}"" ""{4}""",
            Path.Combine(Radice, "stubs", "SqlServer", "bin", "Debug", "net10.0", "SqlServer.dll"), porta, dati, database, Path.Combine(database, "Esempio"))) With {.UseShellExecute = False})
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() processo.Kill()
        For i = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", porta)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        ' Enlist=false: SqlClient di Mono chiude male le TransactionScope (vedi README).
        Server = "127.0.0.1," & porta & ";Enlist=false"
        SaveSetting("ALAPAGPLUS", "Settings", "Server", Server)
        SistemaElaborazioneStart.GlobU.IDUtente = 1
        SistemaElaborazioneStart.CodE = 1
        Operation.startConnection()
    End Sub

    ''' <summary>
    ''' La finestra principale come la crea il programma (l'istanza predefinita di My.Forms),
    ''' mostrata: il Load passa per init, che legge "1,1" dalla riga di comando dei test.
    ''' </summary>
    Public Function Principale() As SistemaElaborazione
        Prepara()
        Dim f As SistemaElaborazione = Galrira.My.MyProject.Forms.SistemaElaborazione
        If Not f.Visible Then f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Risponde alla prossima finestra di messaggio (MsgBox, InputBox) che ha questo titolo, come
    ''' farebbe l'utente: xdotool la cerca nel display dei test, scrive il testo e preme i tasti.
    ''' </summary>
    Public Sub Rispondi(titolo As String, Optional testo As String = Nothing, Optional tasti As String = "Return")
        ' La finestra può essere trovata prima di essere visibile e rifiutare il fuoco: si riprova.
        ' Poi, come l'utente che la legge, si attende un attimo prima di rispondere.
        Dim comando = "for i in $(seq 150); do w=$(xdotool search --onlyvisible --name '^" & titolo & "$' | tail -1); " &
            "[ -n ""$w"" ] && timeout 2 xdotool windowfocus --sync $w 2>/dev/null && break; sleep 0.2; done; sleep 0.3"
        If testo IsNot Nothing Then comando &= "; xdotool key ctrl+a BackSpace; xdotool type '" & testo & "'"
        comando = (comando & "; xdotool key " & tasti).Replace("""", "\""")
        Process.Start(New ProcessStartInfo("bash", "-c """ & comando & """") With {.UseShellExecute = False})
    End Sub

    ''' <summary>
    ''' Quando si apre un form di tipo T (un dialogo modale), esegue azione su di esso dal ciclo
    ''' dei messaggi del dialogo, come l'utente che lo compila.
    ''' </summary>
    Public Sub QuandoSiApre(Of T As Form)(azione As Action(Of T))
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                                   If f Is Nothing Then Return
                                   timer.Stop()
                                   azione(f)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Quando si apre il dialogo dei file con quel titolo (sotto Mono è un Form), scrive il percorso
    ''' nel nome del file, dove sta il cursore, e preme il pulsante predefinito, come l'utente.
    ''' </summary>
    Public Sub ScegliFile(titolo As String, percorso As String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim d = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Text = titolo AndAlso x.Visible)
                                   If d Is Nothing Then Return
                                   timer.Stop()
                                   d.ActiveControl.Text = percorso
                                   CType(d.AcceptButton, Button).PerformClick()
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Preme nel nastro l'elemento visibile con quel testo (l'intestazione di una scheda, un
    ''' pulsante o una voce dei suoi menu), come l'utente con il mouse.
    ''' </summary>
    Public Sub Premi(f As SistemaElaborazione, testo As String)
        Dim elementi As New List(Of ToolStripItem)
        For Each barra In f.C1Ribbon1.Controls.OfType(Of ToolStrip)().Where(Function(b) b.Visible)
            Raccogli(barra.Items, elementi)
        Next
        elementi.First(Function(x) x.Text.Replace(vbLf, " ") = testo AndAlso x.Available AndAlso x.Enabled).PerformClick()
        Application.DoEvents()
    End Sub

    Private Sub Raccogli(voci As ToolStripItemCollection, elementi As List(Of ToolStripItem))
        For Each voce As ToolStripItem In voci
            elementi.Add(voce)
            If TypeOf voce Is ToolStripDropDownItem Then Raccogli(CType(voce, ToolStripDropDownItem).DropDownItems, elementi)
        Next
    End Sub

    ''' <summary>
    ''' Esegue azione e dà i testi delle finestre di messaggio (MsgBox) e i titoli delle altre
    ''' finestre modali apparse nel frattempo. A rispondere è Ambiente.Rispondi, chiamata prima, o
    ''' con chiudi questa funzione stessa, che chiude ogni messaggio come l'utente che preme OK.
    ''' </summary>
    Public Function MessaggiDurante(azione As Action, Optional chiudi As Boolean = False) As List(Of String)
        Dim titoli As New List(Of String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each m In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                       ' Sotto Mono la MsgBox è un Form che tiene il suo testo in msgbox_text.
                                       Dim campoTesto = m.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                       If campoTesto Is Nothing Then
                                           titoli.Add(m.Text)
                                       Else
                                           titoli.Add(campoTesto.GetValue(m))
                                           If chiudi Then m.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            azione()
        Finally
            timer.Stop()
        End Try
        Return titoli
    End Function

    ''' <summary>
    ''' Apre Gestione Formule dal nastro e sceglie la voce nel selettore, così l'editor la carica.
    ''' </summary>
    Public Function ApriEditor(f As SistemaElaborazione, voce As Integer) As GestioneFormule
        Premi(f, "SISTEMA DI CALCOLO")
        Premi(f, "Gestione Formule")
        ' La finestra finisce di mostrarsi (e di legare le sue liste) prima della scelta, come per l'utente.
        For i = 1 To 5
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
        ' Anche se il selettore mostra già quella voce, l'utente la sceglie: la scelta si rifà da capo.
        f.SelettoreCovDev1.Covo = 0
        f.SelettoreCovDev1.Covo = voce
        Application.DoEvents()
        Return f.MdiChildren.OfType(Of GestioneFormule)().Single()
    End Function

    ''' <summary>
    ''' Chiude le finestre aperte nella principale.
    ''' </summary>
    Public Sub ChiudiFinestre(f As SistemaElaborazione)
        For Each c In f.MdiChildren : c.Close() : Next
        Application.DoEvents()
    End Sub

    Public Function Righe(voce As Integer) As String()
        Dim ta As New AppEroTableAdapters.Z_SCaRiTableAdapter
        ta.Connection.ConnectionString = GlobConnString
        Return db2txt.ConvertV(ta.GetDataBy11(1, voce)).Cast(Of String)().ToArray()
    End Function

    Public Function Eventi(operazione As Integer) As Integer
        Using cmd As New SqlCommand("SELECT COUNT(*) FROM A_RegistroEventi WHERE Operazione = @op", GlobGen)
            cmd.Parameters.AddWithValue("@op", operazione)
            Return cmd.ExecuteScalar()
        End Using
    End Function
End Module
