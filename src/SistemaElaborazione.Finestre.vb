Imports System.Drawing.Text
Imports System.IO
Imports System.Resources
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Ribbon

Partial Public Class SistemaElaborazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Centres Panel1 in the client area on every resize, both while dragging and at the end.
    ''' Panel1's width and its height less 50 are halved and subtracted from half the form's size.
    ''' For example, a 1000x700 form with a 400x300 panel gives x = 500 - 200 - 7 = 293 and y = 350
    ''' - 125 - 7 = 218, shown at 243 after the 25-pixel shift.
    ''' </summary>
    Private Sub SistemaElaborazione_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd, Me.Resize
        Dim panelWidth As Integer = Me.Panel1.Size.Width
        Dim panelHeight As Integer = Me.Panel1.Size.Height - 50
        ' The divisions give Double values that are implicitly rounded back to Integer, so odd
        ' sizes can move the panel by one pixel.
        panelWidth = Me.Size.Width / 2 - panelWidth / 2 - 7
        panelHeight = Me.Size.Height / 2 - panelHeight / 2 - 7
        Me.Panel1.Location = New System.Drawing.Point(panelWidth, panelHeight + 25)
    End Sub

    ''' <summary>
    ''' With no child windows open, the database connection is closed and the form closed at once.
    ''' Otherwise the user must confirm, because open editors may hold unsaved data. Either way the
    ''' ribbon's visual style is written with SaveSetting after Close has been called.
    ''' </summary>
    Private Sub rbnChiudi_Click(sender As Object, e As EventArgs) Handles rbnEsci.Click
        If Me.MdiChildren.Length = 0 Then
            ConnectionCloseDB()
            Me.Close()
            'Salvataggio dello stile utilizzato
            SaveSetting("ALAPAGPLUS", "Galrira", "StileRibbon", CInt(C1Ribbon1.VisualStyle))
        Else
            Select Case MsgBox("Si desidera veramente uscire dall'applicazione?" & vbCrLf & "I dati non salvati andranno persi.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, MsgBoxStyle))
                Case MsgBoxResult.Yes
                    ConnectionCloseDB()
                    Me.Close()
                    'Salvataggio dello stile utilizzato
                    SaveSetting("ALAPAGPLUS", "Galrira", "StileRibbon", CInt(C1Ribbon1.VisualStyle))
                ' Answering No does nothing, so the application and all its child windows stay
                ' open.
                Case MsgBoxResult.No

            End Select
        End If
    End Sub

    Private Sub rbnGestioneFormule_Click(sender As Object, e As EventArgs) Handles rbnGestioneFormule.Click
        Call CallGestioneFormule()
    End Sub

    Private Sub rbnRicercaParametri_Click(sender As Object, e As EventArgs) Handles rbnRicercaParametri.Click
        Call CallRicercaParametri()
    End Sub

    ''' <summary>
    ''' A new search window is built on every request; CallForm either shows it or, when one is
    ''' already open, focuses the existing window and drops this one.
    ''' </summary>
    Private Sub CallRicercaParametri()
        Dim frmRicercap As New RicercaParametri()
        Call CallForm(frmRicercap)
    End Sub

    ''' <summary>
    ''' The new editor receives the current Covo, and its GFCovo is copied into the selector. The
    ''' ribbon commands are then enabled only when that value is non-zero. The tabEditor visibility
    ''' set below applies to the instance created here, which CallForm shows only when no
    ''' GestioneFormule window is already open.
    ''' </summary>
    Private Sub CallGestioneFormule()
        Dim frmGestioneFormule As New GestioneFormule(Covo)
        Panel4_CodDev.Visible = True
        ' The selector must be initialised with the current CodE before its Covo is set.
        Me.SelettoreCovDev1.init(SistemaElaborazioneStart.CodE)
        Me.SelettoreCovDev1.Covo = frmGestioneFormule.GFCovo

        Me.CallForm(frmGestioneFormule)

        ' A Covo of 0 means no item is selected, so saving, detail reports, duplication and the
        ' editor tab are all switched off.
        If Not SelettoreCovDev1.Covo = 0 Then
            Me.RibbonTab5.Enabled = True
            Me.RibbonGroup6.Enabled = True
            Me.RibbonGroup8.Enabled = True
            Me.rbnGFsalva.Enabled = True
            Me.rbnGFDettaglio.Enabled = True
            Me.rbnGFDettaglioL.Enabled = True
            rbnGFduplicaVoce.Enabled = True

            frmGestioneFormule.tabEditor.Visible = True
        Else
            Me.RibbonTab5.Enabled = False
            Me.RibbonGroup6.Enabled = False
            Me.RibbonGroup8.Enabled = False
            Me.rbnGFsalva.Enabled = False
            Me.rbnGFDettaglio.Enabled = False
            Me.rbnGFDettaglioL.Enabled = False
            rbnGFduplicaVoce.Enabled = False
            frmGestioneFormule.tabEditor.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Runs when the user picks an item in the selector. It acts only when the active child is a
    ''' GestioneFormule and keeps the ribbon state in step with that choice, using the same on/off
    ''' rules as CallGestioneFormule.
    ''' </summary>
    Private Sub SelettoreCovDev1_sceltaEffettuata() Handles SelettoreCovDev1.SceltaEffettuata

        If Not IsNothing(ActiveMdiChild) Then
            If ActiveMdiChild.GetType() = GetType(GestioneFormule) Then
                Dim formGestioneFormule As GestioneFormule
                formGestioneFormule = CType(ActiveMdiChild, GestioneFormule)
                Dim e As Object = New Object
                Dim et As EventArgs = New EventArgs
                If Not SelettoreCovDev1.Covo = 0 Then

                    formGestioneFormule.tabEditor.Visible = True
                    RibbonGroup6.Enabled = True
                    RibbonGroup8.Enabled = True
                    rbnGFsalva.Enabled = True
                    RibbonTab5.Enabled = True
                    rbnGFDettaglio.Enabled = True
                    rbnGFDettaglioL.Enabled = True
                    Me.rbnGFduplicaVoce.Enabled = True
                    ' The editor loads the chosen item from the value passed here. Its GFCovo is
                    ' updated only afterwards, so cambiamentoVoce cannot rely on GFCovo already
                    ' holding the new item.
                    Call formGestioneFormule.cambiamentoVoce(SelettoreCovDev1.Covo)
                    formGestioneFormule.GFCovo = SelettoreCovDev1.Covo
                Else
                    RibbonGroup6.Enabled = False
                    RibbonGroup8.Enabled = False
                    RibbonTab5.Enabled = False
                    rbnGFsalva.Enabled = False
                    rbnGFDettaglio.Enabled = False
                    rbnGFDettaglioL.Enabled = False
                    Me.rbnGFduplicaVoce.Enabled = False
                    If Not IsNothing(formGestioneFormule) Then formGestioneFormule.tabEditor.Visible = False
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Asks for a filter and opens the item header list report. The answer "Tutte" becomes an empty
    ''' string, meaning no date filter, and a valid date is kept as the lower bound. An empty
    ''' answer, which is also what InputBox returns on Cancel, quietly aborts. Any other text shows
    ''' a warning and aborts, with "Esci" used internally as the abort marker.
    ''' </summary>
    Private Sub CallElencoTestate()
        Dim tempM As String

        tempM = InputBox("Inserire 'Tutte' oppure la data di ultima modifica", "Selezione testate", "Tutte")
        If tempM = "Tutte" Then
            tempM = ""
        ElseIf IsDate(tempM) Then
            tempM = tempM
        ElseIf tempM = "" Then
            tempM = "Esci"
        Else
            tempM = "Esci"
            MsgBox("Parametro non valido!", MsgBoxStyle.Exclamation)
        End If
        If Not tempM = "Esci" Then
            Dim AppPath As String = Application.StartupPath
            ' The array has two slots (indexes 0 and 1), and only the first is filled with a
            ' query.
            Dim parametri(1) As String
            ' Format with "000" pads the code to three digits, so a CodE of 7 is written as 007.
            parametri(0) = "SELECT * FROM vw_SC_ElencoTestate WHERE CodErogante = " & Format(SistemaElaborazioneStart.CodE, "000")
            Dim rpt As VisualizzaReport
            If tempM = "" Then
                rpt = New VisualizzaReport("rptSCTestate", AppPath & "\Reports\FLXR\ElencoVoci.flxr", parametri)
            Else
                ' The date is appended as typed, as a quoted string compared with Modificata, so
                ' its format must be one the database reads as a date.
                parametri(0) = parametri(0) & " AND Modificata >= '" & tempM & "'"
                rpt = New VisualizzaReport("rptSCTestate", AppPath & "\Reports\FLXR\ElencoVoci.flxr", parametri)
            End If

            ' CallForm recognises an open list report by comparing a child's Name with exactly
            ' this text, so the two strings must be kept identical.
            rpt.cambiaNome("Visualizza Report - Elenco testate voci di calcolo")
            CallForm(rpt)
            rpt = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Same prompt and abort rules as CallElencoTestate, but this report gets two queries: the item
    ''' headers and the Z_SCaRi rows for the same CodErogante. The date filter is added only to the
    ''' header query, so the second query always returns every row for that code.
    ''' </summary>
    Private Sub CallDettaglioVoci()
        Dim tempM As String

        tempM = InputBox("Inserire 'Tutte' oppure la data di ultima modifica", "Selezione testate", "Tutte")
        If tempM = "Tutte" Then
            tempM = ""
        ElseIf IsDate(tempM) Then
            tempM = tempM
        ElseIf tempM = "" Then
            tempM = "Esci"
        Else
            tempM = "Esci"
            MsgBox("Parametro non valido!", MsgBoxStyle.Exclamation)
        End If
        If Not tempM = "Esci" Then
            Dim AppPath As String = Application.StartupPath
            ' Three slots (0 to 2) are declared; only the first two carry queries.
            Dim parametri(2) As String
            parametri(0) = "SELECT * FROM vw_SC_ElencoTestate WHERE CodErogante = " & Format(SistemaElaborazioneStart.CodE, "000")
            parametri(1) = "SELECT * FROM Z_SCaRi WHERE CodErogante = " & Format(SistemaElaborazioneStart.CodE, "000")
            Dim rpt As VisualizzaReport
            If tempM = "" Then
                rpt = New VisualizzaReport("rptSCDettaglioVoci", AppPath & "\Reports\FLXR\DettaglioVoci.flxr", parametri)
            Else
                parametri(0) = parametri(0) & " AND Modificata >= '" & tempM & "'"
                rpt = New VisualizzaReport("rptSCDettaglioVoci", AppPath & "\Reports\FLXR\DettaglioVoci.flxr", parametri)
            End If

            ' This text must match the one CallForm checks to find an open detail report.
            rpt.cambiaNome("Visualizza Report - Dettaglio voci di calcolo")
            CallForm(rpt)
            rpt = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Opens calledForm as a maximised MDI child unless a window of the same kind is already open,
    ''' in which case that window is maximised and focused and calledForm is never shown. With no
    ''' children at all, the form is always shown. Kinds are compared by the full type name, such as
    ''' "Galrira.GestioneFormule", so a renamed type or namespace breaks the matching.
    ''' </summary>
    Sub CallForm(ByVal calledForm As Form)
        Dim children As Form() = Me.MdiChildren
        Dim i As Integer
        Dim ch_count As Integer = children.Length
        Dim ch_GF As Integer = 0
        Dim ch_RP As Integer = 0
        Dim ch_VisualReportDettagliataAnalitica As Integer = 0
        Dim ch_VisualReportElencoVoci As Integer = 0
        Dim ch_ConfrontoVoci As Integer = 0
        Dim ch_ElencoErrori As Integer = 0
        ' For each kind, the scan records the 1-based position of the last matching child, with 0
        ' meaning none open. ElencoErrori windows are only counted.
        If ch_count > 0 Then

            For i = 0 To children.Length - 1
                ' Form.ToString returns the type's full name followed by the caption, so a caption
                ' containing one of these words also counts as a match. The ElseIf order decides
                ' which kind wins.
                If Not children(i).ToString().IndexOf("GestioneFormule") = -1 Then
                    ch_GF = i + 1
                ElseIf Not children(i).ToString().IndexOf("RicercaParametri") = -1 Then
                    ch_RP = i + 1
                ElseIf Not children(i).ToString().IndexOf("ConfrontoVoci") = -1 Then
                    ch_ConfrontoVoci = i + 1
                ElseIf Not children(i).ToString().IndexOf("VisualizzaReport") = -1 Then
                    Dim rpt As VisualizzaReport
                    ' The implicit cast from Form relies on Option Strict being off. Report
                    ' windows are then told apart by Name, and a report with any other Name is not
                    ' recorded.
                    rpt = children(i)
                    If rpt.Name = "Visualizza Report - Elenco testate voci di calcolo" Then
                        ch_VisualReportElencoVoci = i + 1
                    ElseIf rpt.Name = "Visualizza Report - Dettaglio voci di calcolo" Then
                        ch_VisualReportDettagliataAnalitica = i + 1
                    End If

                ElseIf Not children(i).ToString().IndexOf("ElencoErrori") = -1 Then
                    ch_ElencoErrori = ch_ElencoErrori + 1
                End If
            Next

            ' Each block below reacts only when calledForm is of its own type, so at most one kind
            ' of window is shown or focused per call, apart from the two report blocks.
            If ch_RP > 0 Then
                If calledForm.GetType().ToString = "Galrira.RicercaParametri" Then
                    With children(ch_RP - 1)
                        .WindowState = FormWindowState.Maximized
                        .Focus()
                    End With
                End If
            Else
                If calledForm.GetType().ToString = "Galrira.RicercaParametri" Then
                    calledForm.MdiParent = Me
                    calledForm.WindowState = FormWindowState.Maximized
                    calledForm.Show()
                End If
            End If
            If ch_GF > 0 Then
                If calledForm.GetType().ToString = "Galrira.GestioneFormule" Then
                    With children(ch_GF - 1)
                        .WindowState = FormWindowState.Maximized
                        .Focus()
                    End With
                End If
            Else
                If calledForm.GetType().ToString = "Galrira.GestioneFormule" Then
                    calledForm.MdiParent = Me
                    calledForm.WindowState = FormWindowState.Maximized
                    calledForm.Show()
                End If
            End If

            ' The list block focuses an open list only for a list report, and the detail block an
            ' open detail only for a detail report. Each block shows a new report unless it is the
            ' kind the other block handles, so a list report asked again is only focused.
            If ch_VisualReportElencoVoci > 0 Then
                If calledForm.GetType().ToString = "Galrira.VisualizzaReport" AndAlso calledForm.Name = "Visualizza Report - Elenco testate voci di calcolo" Then
                    With children(ch_VisualReportElencoVoci - 1)
                        .WindowState = FormWindowState.Maximized
                        .Focus()
                    End With
                End If
            Else
                If calledForm.GetType().ToString = "Galrira.VisualizzaReport" AndAlso calledForm.Name <> "Visualizza Report - Dettaglio voci di calcolo" Then
                    calledForm.MdiParent = Me
                    calledForm.WindowState = FormWindowState.Maximized
                    calledForm.Show()
                End If
            End If
            If ch_VisualReportDettagliataAnalitica > 0 Then
                If calledForm.GetType().ToString = "Galrira.VisualizzaReport" AndAlso calledForm.Name = "Visualizza Report - Dettaglio voci di calcolo" Then
                    With children(ch_VisualReportDettagliataAnalitica - 1)
                        .WindowState = FormWindowState.Maximized
                        .Focus()
                    End With
                End If
            Else
                If calledForm.GetType().ToString = "Galrira.VisualizzaReport" AndAlso calledForm.Name <> "Visualizza Report - Elenco testate voci di calcolo" Then
                    calledForm.MdiParent = Me
                    calledForm.WindowState = FormWindowState.Maximized
                    calledForm.Show()
                End If
            End If
            If ch_ConfrontoVoci > 0 Then
                If calledForm.GetType().ToString = "Galrira.ConfrontoVoci" Then
                    With children(ch_ConfrontoVoci - 1)
                        .WindowState = FormWindowState.Maximized
                        .Focus()
                    End With
                End If
            Else
                If calledForm.GetType().ToString = "Galrira.ConfrontoVoci" Then
                    calledForm.MdiParent = Me
                    calledForm.WindowState = FormWindowState.Maximized
                    calledForm.Show()
                End If
            End If
            ' An error list is opened only while a GestioneFormule window exists, and it is always
            ' shown as a new window. Without an editor open, the request is ignored.
            If ch_GF > 0 Then
                If calledForm.GetType().ToString = "Galrira.ElencoErrori" Then
                    calledForm.MdiParent = Me
                    calledForm.WindowState = FormWindowState.Maximized
                    calledForm.Show()
                End If
            End If


        Else
            calledForm.MdiParent = Me
            calledForm.WindowState = FormWindowState.Maximized
            calledForm.Show()
        End If
        ' This clears only the local parameter; the caller's variable and any form already shown
        ' are unaffected.
        calledForm = Nothing
    End Sub

    Private Sub rbnSovrapponi_Click(sender As Object, e As EventArgs) Handles rbnSovrapponi.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub rbnAffiancaOriz_Click(sender As Object, e As EventArgs) Handles rbnAffiancaOriz.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub rbnAffiancaVert_Click(sender As Object, e As EventArgs) Handles rbnAffiancaVert.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    ''' <summary>
    ''' Each time a child window becomes active, this shows only the contextual tab group for that
    ''' child's kind and selects its tab by position: 2 for the editor, 8 for errors, 4 for search,
    ''' 5 or 6 for the two reports and 7 for comparison. These indexes must follow the order of the
    ''' tabs in C1Ribbon1. The editor's item selector panel is shown only for GestioneFormule, and
    ''' the two pnl_ErogD panels only for ConfrontoVoci.
    ''' </summary>
    Private Sub SistemaElaborazione_MdiChildActivate(sender As Object, e As EventArgs) Handles Me.MdiChildActivate
        Dim activeForm As Object
        activeForm = Me.ActiveMdiChild
        Try
            If Not IsNothing(activeForm) Then
                ' The kind is detected with the same ToString matching as CallForm, and the branch
                ' order matters in the same way.
                If Not activeForm.ToString().IndexOf("GestioneFormule") = -1 Then
                    rbnGruppoGF.Visible = True
                    rbnGruppoRP.Visible = False
                    rbnGruppoET.Visible = False
                    rbnGruppoDV.Visible = False
                    rbnGruppoEE.Visible = False
                    rbnGruppoConfronta.Visible = False
                    pnl_ErogD_Selected.Visible = False
                    pnl_ErogD_Conf.Visible = False
                    Panel4_CodDev.Visible = True

                    Dim f As GestioneFormule
                    f = Me.ActiveMdiChild

                    Me.C1Ribbon1.SelectedTabIndex = 2

                    hidePanel()
                ElseIf Not activeForm.ToString().IndexOf("ElencoErrori") = -1 Then
                    rbnGruppoRP.Visible = False
                    rbnGruppoGF.Visible = False
                    rbnGruppoET.Visible = False
                    rbnGruppoDV.Visible = False
                    rbnGruppoEE.Visible = True
                    rbnGruppoConfronta.Visible = False
                    Panel4_CodDev.Visible = False
                    pnl_ErogD_Selected.Visible = False
                    pnl_ErogD_Conf.Visible = False
                    Me.C1Ribbon1.SelectedTabIndex = 8

                    hidePanel()

                ElseIf Not activeForm.ToString().IndexOf("RicercaParametri") = -1 Then
                    rbnGruppoRP.Visible = True
                    rbnGruppoGF.Visible = False
                    rbnGruppoET.Visible = False
                    rbnGruppoDV.Visible = False
                    rbnGruppoEE.Visible = False
                    rbnGruppoConfronta.Visible = False
                    Panel4_CodDev.Visible = False
                    pnl_ErogD_Selected.Visible = False
                    pnl_ErogD_Conf.Visible = False
                    Me.C1Ribbon1.SelectedTabIndex = 4

                    hidePanel()
                ElseIf Not activeForm.ToString().IndexOf("VisualizzaReport") = -1 Then
                    Dim rpt As VisualizzaReport
                    rpt = activeForm
                    ' The keys compared here are the first constructor argument used in
                    ' CallElencoTestate and CallDettaglioVoci. A report with any other key leaves
                    ' the ET and DV groups and the selected tab as they were.
                    If rpt.GetNomeReport = "rptSCTestate" Then
                        rbnGruppoET.Visible = True
                        rbnGruppoDV.Visible = False
                        Me.C1Ribbon1.SelectedTabIndex = 5
                    ElseIf rpt.GetNomeReport = "rptSCDettaglioVoci" Then
                        rbnGruppoET.Visible = False
                        rbnGruppoDV.Visible = True
                        Me.C1Ribbon1.SelectedTabIndex = 6
                    End If

                    rbnGruppoRP.Visible = False
                    rbnGruppoEE.Visible = False
                    rbnGruppoGF.Visible = False
                    rbnGruppoConfronta.Visible = False
                    Panel4_CodDev.Visible = False
                    pnl_ErogD_Selected.Visible = False
                    pnl_ErogD_Conf.Visible = False

                    hidePanel()
                ElseIf Not activeForm.ToString().IndexOf("ConfrontoVoci") = -1 Then
                    rbnGruppoRP.Visible = False
                    rbnGruppoGF.Visible = False
                    rbnGruppoET.Visible = False
                    rbnGruppoEE.Visible = False
                    rbnGruppoDV.Visible = False
                    rbnGruppoConfronta.Visible = True

                    Panel4_CodDev.Visible = False
                    pnl_ErogD_Selected.Visible = True
                    pnl_ErogD_Conf.Visible = True

                    hidePanel()
                    Me.C1Ribbon1.SelectedTabIndex = 7
                Else
                    ' An unrecognised child keeps the current tab groups and only calls hidePanel.
                    hidePanel()

                End If
            Else
                ' With no active child, every contextual group and side panel is hidden, and
                ' showPanel brings back the main window's own panel.
                rbnGruppoRP.Visible = False
                rbnGruppoGF.Visible = False
                rbnGruppoET.Visible = False
                rbnGruppoDV.Visible = False
                rbnGruppoEE.Visible = False
                rbnGruppoConfronta.Visible = False
                Panel4_CodDev.Visible = False
                pnl_ErogD_Selected.Visible = False
                pnl_ErogD_Conf.Visible = False

                showPanel()

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Relies on the active child being a GestioneFormule, since the ribbon group holding this
    ''' button is made visible only for that kind. After the editor closes its item, Covo goes back
    ''' to 0 and the selector is restored, undoing what rbnGFnuovaVoce_Click hid.
    ''' </summary>
    Private Sub rbnGFchiudi_Click(sender As Object, e As EventArgs) Handles rbnGFchiudi.Click
        Dim formGF As GestioneFormule
        formGF = Me.ActiveMdiChild
        formGF.CloseProcedure(sender, e)
        Covo = 0
        SelettoreCovDev1.Covo = Covo
        SelettoreCovDev1.Enabled = True
        SelettoreCovDev1.Visible = True
        rbnGFnuovaVoce.Enabled = True
        Me.txtNuovaVoce.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the NuovaVoce dialog modally. A non-empty description counts as confirmation: the
    ''' editor reloads its dataset and enters new-item mode. Saving is enabled, while the detail
    ''' reports and duplication stay off until the item exists. The delete button is relabelled
    ''' "Annulla Voce" and new-item creation is disabled until the item is closed.
    ''' </summary>
    Private Sub rbnGFnuovaVoce_Click(sender As Object, e As EventArgs) Handles rbnGFnuovaVoce.Click
        Dim formGF As GestioneFormule
        formGF = Me.ActiveMdiChild

        Dim dlgNuovaVoce As New NuovaVoce
        dlgNuovaVoce.ShowDialog()

        If Not dlgNuovaVoce.Nuova_Descr = "" Then
            Call formGF.caricaDataset()
            formGF.p_NuovaVoceFlag = True
            formGF.tabEditor.Visible = True
            Me.RibbonGroup6.Enabled = True
            Me.RibbonGroup8.Enabled = True
            Me.rbnGFsalva.Enabled = True
            RibbonTab5.Enabled = True
            Me.rbnGFDettaglio.Enabled = False
            Me.rbnGFDettaglioL.Enabled = False
            Me.rbnGFduplicaVoce.Enabled = False
            Me.rbnGFeliminaV.Text = "Annulla Voce"
            Me.rbnGFnuovaVoce.Enabled = False

        End If

        ' This tests the editor's flag, not the dialog result, so it also runs when the flag was
        ' left true by an earlier new item.
        If formGF.p_NuovaVoceFlag = True Then
            ' In new-item mode the selector is replaced by a text box that shows the item number
            ' and description from the dialog.
            Me.SelettoreCovDev1.Visible = False
            Me.SelettoreCovDev1.Enabled = False
            Me.txtNuovaVoce.Visible = True
            Me.txtNuovaVoce.Text = dlgNuovaVoce.Nuova_Voce & " - " & dlgNuovaVoce.Nuova_Descr
            formGF.pulisciTestata()
            formGF.fctbCodice.Clear()
            ' Covo and the editor's GFCovo both take the new item number.
            Covo = dlgNuovaVoce.Nuova_Voce
            formGF.GFCovo = Covo
            formGF.txtDescrizione.Text = dlgNuovaVoce.Nuova_Descr

        End If
        dlgNuovaVoce.Dispose()

    End Sub

    ''' <summary>
    ''' Saving is handled entirely by the active editor; this button only forwards the click.
    ''' </summary>
    Private Sub rbnGFsalva_Click(sender As Object, e As EventArgs) Handles rbnGFsalva.Click
        Dim formGF As GestioneFormule
        formGF = Me.ActiveMdiChild
        formGF.Salva_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Single-item export is likewise left to the active editor.
    ''' </summary>
    Private Sub rbnGFesportaV_Click(sender As Object, e As EventArgs) Handles rbnGFesportaV.Click
        Dim formGF As GestioneFormule
        formGF = Me.ActiveMdiChild
        formGF.EsportaVoceInFile_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Exports several items to one file. For each entry chosen in EsportaVoci, the text before the
    ''' first space is taken as the item number, for example "123 Descrizione" gives 123. That
    ''' number is pushed into the selector, Covo and the editor's GFCovo, and creaFiledaEsportare
    ''' then appends that item's text. The results are wrapped in a single &lt;Voci&gt; element.
    ''' Covo and the selector are restored afterwards, but the editor's GFCovo keeps the last
    ''' exported item.
    ''' </summary>
    Private Sub rbnGFesportaG_Click(sender As Object, e As EventArgs) Handles rbnGFesportaG.Click
        Dim formGF As GestioneFormule
        formGF = Me.ActiveMdiChild
        Try
            Dim vorig As Integer = SelettoreCovDev1.Covo
            Dim g_string As String = ""
            Dim EsportaGruppo As New EsportaVoci

            EsportaGruppo.ShowDialog()

            Dim tempicovo As String = ""

            ' dialogReturn is set outside this method, and 1 means the user confirmed the export.
            ' It is reset to 0 afterwards, so each export needs a fresh confirmation.
            If dialogReturn = 1 Then
                g_string = "<Voci>"
                Dim dialog As SaveFileDialog
                Dim fileName As String
                Dim i As Integer
                For i = 0 To EsportaGruppo.Voci.Count - 1
                    tempicovo = EsportaGruppo.Voci(i)
                    ' An entry with no space makes IndexOf return -1, and Substring then throws.
                    ' The outer Catch reports this as a message.
                    tempicovo = tempicovo.Substring(0, tempicovo.IndexOf(" "))
                    ' The string is converted implicitly to the Int32 Covo, so the text before the
                    ' space must be numeric.
                    SelettoreCovDev1.Covo = tempicovo
                    SelettoreCovDev1.Aggiorna()
                    Covo = tempicovo
                    formGF.GFCovo = Covo
                    g_string = g_string & formGF.creaFiledaEsportare()
                Next
                g_string = g_string & "</Voci>"
                Covo = vorig
                SelettoreCovDev1.Covo = Covo

                dialog = New SaveFileDialog()
                dialog.InitialDirectory = Environment.CurrentDirectory
                dialog.Filter = "GALRIRA (*.lap)|*.lap"
                ' The suggested name carries the three-digit CodE, so a code of 7 gives
                ' E007_Voci_Galrira.
                dialog.FileName = "E" & Format(SistemaElaborazioneStart.CodE, "000") & "_Voci_Galrira"

                If dialog.ShowDialog(Me) = DialogResult.OK Then
                    Dim fileSelezionato As String = dialog.FileName

                    fileName = dialog.FileName
                    Try
                        ' Any existing file is deleted first and failures are ignored. Because the
                        ' writer below opens in append mode, a file that could not be deleted is
                        ' appended to rather than replaced.
                        File.Delete(fileName)
                    Catch
                    End Try

                    Dim sw As StreamWriter = New StreamWriter(fileName, True)
                    ' WriteLine adds a line break after the closing </Voci>.
                    sw.WriteLine(g_string)
                    sw.Close()

                End If

            End If
            dialogReturn = 0
        Catch ex As Exception
            MsgBox(ex.Message & " GestioneFormule - EsportaGruppoDaFile_Click", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Imports a single item into the active editor. p_textReady and p_textLoaded stay false while
    ''' the file is read and are set back to true afterwards, even on Cancel or a read error,
    ''' because errors are caught inside. Only files starting with "&lt;Voce&gt;" are accepted, so a
    ''' group file written by rbnGFesportaG_Click, which starts with "&lt;Voci&gt;", is rejected.
    ''' </summary>
    Private Sub rbnGFimportaV_Click(sender As Object, e As EventArgs) Handles rbnGFimportaV.Click
        Dim formGF As GestioneFormule
        formGF = Me.ActiveMdiChild
        Try
            formGF.p_textReady = False
            formGF.p_textLoaded = False

            Dim contenutoFile As String

            Dim dlgCaricafile As New OpenFileDialog

            dlgCaricafile.Filter = "GALRIRA (*.lap)|*.lap"
            dlgCaricafile.Title = "Seleziona un file da importare"

            If dlgCaricafile.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim temp As String
                Dim strm As System.IO.Stream = Nothing

                Try
                    ' The stream only proves the file can be opened; the content is read again by
                    ' name with ReadAllText, and the stream is closed in Finally.
                    strm = dlgCaricafile.OpenFile()
                    If (strm IsNot Nothing) Then

                        contenutoFile = My.Computer.FileSystem.ReadAllText(dlgCaricafile.FileName)
                        ' A file shorter than six characters makes Substring throw, which the
                        ' inner Catch reports as a read error.
                        temp = contenutoFile.Substring(0, 6)
                        If temp = "<Voce>" Then

                            ' The header and code editor are cleared before importaDaFile fills
                            ' them, so nothing from the previous item survives the import.
                            formGF.pulisciTestata()
                            formGF.fctbCodice.Clear()

                            formGF.importaDaFile(contenutoFile)
                        Else
                            MsgBox("Il File non contiene una Voce compatibile", MsgBoxStyle.Exclamation)
                        End If
                    End If
                Catch Ex As Exception
                    MsgBox("Cannot read file from disk. Original error: " & Ex.Message, MsgBoxStyle.Exclamation)
                Finally
                    ' Vérifiez que le fichier est bien fermé
                    If (strm IsNot Nothing) Then
                        strm.Close()
                    End If
                End Try
            End If
            formGF.p_textReady = True
            formGF.p_textLoaded = True

        Catch ex As Exception
            MsgBox(ex.Message & " GestioneFormule - EsportaGruppoDaFile_Click", MsgBoxStyle.Exclamation)
        End Try
    End Sub

End Class
