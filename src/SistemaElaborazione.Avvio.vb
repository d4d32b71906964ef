' Sets up the main window when it loads: it applies a bundled font, places the panels, restores
' the ribbon style, and reads the user and erogante codes from the command line. It then fills the
' title and status labels from several lookups and loads the erogante's tables into
' CaricamentoTabelle. Load depends on init running before startConnection and every query, because
' init sets IDUtente and CodE. The hover handlers put a description of each button into
' RichTextBox1.
Partial Public Class SistemaElaborazione
    Inherits System.Windows.Forms.Form

    Public WithEvents rbnGFnuovaVoce As C1.Win.C1Ribbon.RibbonButton
    Public WithEvents rbnGFsalva As C1.Win.C1Ribbon.RibbonButton
    Public WithEvents rbnGFeliminaV As C1.Win.C1Ribbon.RibbonButton

#Region "init"
    ''' <summary>
    ''' Expects the command line as "user,erogante". For example, "12,5" sets IDUtente to 12 and
    ''' CodE to 5. A part that is not numeric leaves its value unchanged.
    ''' </summary>
    Public Sub init()
        'Prendo l'ID UTENTE da parametri
        Dim comandi() As String

        ReDim comandi(2)

        comandi = Command.Split(",")

        ' Only exactly one comma passes. "12" or "12,5,3" show the critical message, and End then
        ' terminates the whole process.
        If comandi.Count = 2 Then
            If IsNumeric(comandi(0)) Then
                SistemaElaborazioneStart.GlobU.IDUtente = CLng(comandi(0))
            End If
            If IsNumeric(comandi(1)) Then
                SistemaElaborazioneStart.CodE = CInt(comandi(1))
            End If
        Else
            MsgBox("Attenzione! Galrira può essere avviato solo dalla procedura AlaPagPlus", MsgBoxStyle.Critical)
            End
        End If

    End Sub
#End Region
    ''' <summary>
    ''' Panel1 and Panel3 are always shown or hidden together.
    ''' </summary>
    Public Sub showPanel()
        Panel1.Visible = True
        Panel3.Visible = True
    End Sub
    Public Sub hidePanel()
        Panel1.Visible = False
        Panel3.Visible = False
    End Sub
#Region "Click sui bottoni lista esterna--> NON IN USO"
    Private Sub btnGF_Click(sender As System.Object, e As System.EventArgs) Handles btnGF.Click
        CallGestioneFormule()
    End Sub
    Private Sub btnRP_Click(sender As System.Object, e As System.EventArgs) Handles btnRP.Click
        CallRicercaParametri()
    End Sub
#Region "stili bottoni"
    Private Sub btnGF_MouseHover(sender As System.Object, e As System.EventArgs) Handles btnGF.MouseHover
        ' The MouseLeave handlers are empty, so the last hovered description stays in
        ' RichTextBox1.
        RichTextBox1.Text = "Visualizza, edita e Salva le righe di codice nelle voci"
    End Sub


    Private Sub btnGF_MouseLeave(sender As System.Object, e As System.EventArgs) Handles btnGF.MouseLeave

    End Sub


    Private Sub btnRP_MouseHover(sender As System.Object, e As System.EventArgs) Handles btnRP.MouseHover
        RichTextBox1.Text = "Utilizzando diversi filtri ricerca porzioni di codice delle voci; Permette anche di apportare macro-modifiche alle voci"
    End Sub


    Private Sub btnRP_MouseLeave(sender As System.Object, e As System.EventArgs) Handles btnRP.MouseLeave


    End Sub


    Private Sub btnET_MouseHover(sender As System.Object, e As System.EventArgs) Handles btnET.MouseHover
        RichTextBox1.Text = "Visualizza in un Report l'elenco di tutte le testate dell'erogante selezionato."
    End Sub


    Private Sub btnET_MouseLeave(sender As System.Object, e As System.EventArgs) Handles btnET.MouseLeave


    End Sub


    Private Sub btnDV_MouseHover(sender As System.Object, e As System.EventArgs) Handles btnDV.MouseHover
        RichTextBox1.Text = "Genera un report che include tutte le voci di calcolo dell'erogante selezionato includendo anche le righe di codice."
    End Sub


    Private Sub btnDV_MouseLeave(sender As System.Object, e As System.EventArgs) Handles btnDV.MouseLeave

    End Sub
#End Region
#End Region


#Region "SistemaElaborazione_Load"

    Private Sub SistemaElaborazione_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'CENTRATURA PANEL1 E FORMS SU SCHERMO
        SistemaElaborazioneStart.pfc.AddFontFile(Application.StartupPath & "\MISSISSA.ttf")
        ' Builds an 18-point font from the first family in the shared collection, which the
        ' preceding line fills from the startup folder.
        Dim f As New Font(SistemaElaborazioneStart.pfc.Families(0), 18, FontStyle.Regular)
        LinkLabel1.Font = f

        Dim P As Point
        ' The three selector panels share the fixed Y of 61 and differ only in X.
        P.Y = 61
        P.X = 492
        pnl_ErogD_Conf.Location = P
        P.Y = 61
        P.X = 67
        pnl_ErogD_Selected.Location = P
        P.Y = 61
        P.X = 630
        Panel4_CodDev.Location = P

        ' The saved value is the VisualStyle enum as a number. When nothing is saved, the Windows7
        ' style is used, and a stored non-numeric value makes CInt throw.
        If GetSetting("ALAPAGPLUS", "Galrira", "StileRibbon", "") = "" Then
            Me.C1Ribbon1.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Windows7
        Else
            Me.C1Ribbon1.VisualStyle = CInt(GetSetting("ALAPAGPLUS", "Galrira", "StileRibbon", ""))
        End If


        ' Must precede startConnection and the lookups below, since they use IDUtente and CodE.
        init()

        startConnection()

        'Prendo variabili Globali

        Me.Text = "ALAPAGPLUS - Sistema di calcolo - " & Application.ProductVersion
        Me.rbnlblServer.Text &= SistemaElaborazioneStart.GlobU.svr

        ' User 0 is shown as Administrator without querying the user table.
        If SistemaElaborazioneStart.GlobU.IDUtente = 0 Then
            Me.rbnlblUtente.Text &= "Administrator"
            SistemaElaborazioneStart.GlobU.name = "Administrator"
        Else
            Dim tu As New AppGenTableAdapters.A_UtentiTableAdapter
            tu.Connection.ConnectionString = GlobConnStringGen
            Dim du As AppGen.A_UtentiDataTable = tu.GetUtente(SistemaElaborazioneStart.GlobU.IDUtente)
            ' Rows(0) requires the user to exist; an empty result throws here.
            SistemaElaborazioneStart.GlobU.name = (Nz(du.Rows(0).Item("UserName"), ""))
            Me.rbnlblUtente.Text &= SistemaElaborazioneStart.GlobU.name
        End If
        ' A DBLav matching none of the three cases leaves the archive label as designed.
        Select Case SistemaElaborazioneStart.GlobU.DBLav
            Case DBCorrente
                Me.rbnlblArchivio.Text = "ARCHIVIO CORRENTE"
                Me.rbnlblArchivio.SmallImage = My.Resources.green
            Case DBTemporaneo
                Me.rbnlblArchivio.Text = "ARCHIVIO TEMPORANEO"
                Me.rbnlblArchivio.SmallImage = My.Resources.red
            Case DBCUD
                Me.rbnlblArchivio.Text = "ARCHIVIO CUD/770"
                Me.rbnlblArchivio.SmallImage = My.Resources.yellow
        End Select

        Dim tE As New AppEroTableAdapters.G_AnaErogTableAdapter
        tE.Connection.ConnectionString = sc_SisCalc.GlobConnString
        Dim dE As AppEro.G_AnaErogDataTable
        dE = tE.GetDescrizione(SistemaElaborazioneStart.CodE)
        SistemaElaborazioneStart.DescE = Nz(dE.Rows(0).Item("debr"), "")
        ' CodE is padded to three digits, so 5 shows as "005".
        txtEroganteMain.Text = "Erogante : " & Format(SistemaElaborazioneStart.CodE, "000") & " - " & SistemaElaborazioneStart.DescE

        Dim tNp As New AppGenTableAdapters.A_AbilitazioniTableAdapter
        tNp.Connection.ConnectionString = GlobConnStringGen
        Dim dNp As AppGen.A_AbilitazioniDataTable
        ' The owner name always comes from the entry with code 100.
        dNp = tNp.GetNominativo(100)
        SistemaElaborazioneStart.Proprietario = Nz(dNp.Rows(0).Item("Nominativo"), "")

        Me.Covo = 0

        ' Centers Panel1, treating it as 50 pixels shorter, then shifts it 25 down. For example,
        ' with a 1000x700 form and a 400x300 panel, X = 500 - 200 - 7 = 293 and Y = 350 - 125 - 7
        ' + 25 = 243.
        Dim wP1, hP1 As Integer
        wP1 = Me.Panel1.Size.Width
        hP1 = Me.Panel1.Size.Height - 50
        wP1 = Me.Size.Width / 2 - wP1 / 2 - 7
        hP1 = Me.Size.Height / 2 - hP1 / 2 - 7
        Me.Panel1.Location = New Point(wP1, hP1 + 25)

        ' Each table is loaded for the erogante read by init, into fields shared through
        ' CaricamentoTabelle.
        CaricamentoTabelle.dp = CaricamentoTabelle.CaricaDP(SistemaElaborazioneStart.CodE)
        CaricamentoTabelle.tc = CaricamentoTabelle.CaricaTC(SistemaElaborazioneStart.CodE)
        CaricamentoTabelle.td = CaricamentoTabelle.CaricaTD(SistemaElaborazioneStart.CodE)
        CaricamentoTabelle.tsRi = CaricamentoTabelle.CaricaTSri(SistemaElaborazioneStart.CodE)
        CaricamentoTabelle.tsDa = CaricamentoTabelle.CaricaTSda(SistemaElaborazioneStart.CodE)
        CaricamentoTabelle.vm = CaricamentoTabelle.CaricaVM(SistemaElaborazioneStart.CodE)
        CaricamentoTabelle.am = CaricamentoTabelle.caricaAM(SistemaElaborazioneStart.CodE)


    End Sub
#End Region


End Class
