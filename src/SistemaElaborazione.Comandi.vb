Partial Public Class SistemaElaborazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports one or more voci from a .lap file into the active GestioneFormule editor.
    ''' ImportaVoci splits the text into daImportare, and each entry is loaded into the editor, then
    ''' saved or skipped according to the user's answer. Entries whose CodErogante differs from the
    ''' module-level CodE are skipped with a warning.
    ''' </summary>
    Private Sub rbnGFimportaG_Click(sender As Object, e As EventArgs) Handles rbnGFimportaG.Click
        Dim GF As GestioneFormule = ActiveMdiChild
        Dim OpenFileDialog1 As New OpenFileDialog

        OpenFileDialog1.Filter = "GALRIRA (*.lap)|*.lap"
        OpenFileDialog1.Title = "Seleziona un file da importare"
        ' Cleared before the dialog opens, so it stays False even when the user cancels.
        GF.p_textReady = False

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Try
                Dim flusso As System.IO.Stream = OpenFileDialog1.OpenFile()
                If flusso IsNot Nothing Then
                    flusso.Close()
                    Dim strFile As String = My.Computer.FileSystem.ReadAllText(OpenFileDialog1.FileName)

                    ' Only the first six characters are compared, so the file must start exactly
                    ' with one of the two root tags, with no leading whitespace.
                    If strFile.Substring(0, 6) = "<Voci>" Or strFile.Substring(0, 6) = "<Voce>" Then
                        Dim importa As New ImportaVoci
                        Dim codErogante As Integer
                        Dim codiceVoce As String
                        Dim descrizione As String
                        Dim salvaTutte As Boolean = False
                        ' Both flags persist across the whole loop. After "save all" every later
                        ' entry is saved without asking. After "stop" the remaining entries are
                        ' still iterated but ignored.
                        Dim fermaImportazione As Boolean = False

                        importa.init(strFile)
                        For i = 0 To importa.daImportare.Count - 1
                            strFile = importa.daImportare(i)
                            codErogante = xmlExtractorData(strFile, "CodErogante")
                            codiceVoce = xmlExtractorData(strFile, "CoVo")
                            descrizione = xmlExtractorData(strFile, "Descrizione")
                            ' Forces a four-digit code: "7" becomes "0007", and a non-numeric
                            ' value becomes "0000" because Val returns 0.
                            codiceVoce = Format(Val(Nz(codiceVoce, 0)), "0000")

                            If codErogante = CodE Then
                                If fermaImportazione = False Then
                                    '''''''''''''''''''''''''''''''''''
                                    'Verifica se la voce da importare esiste
                                    'e in caso proseguire l'importazione
                                    If SelettoreCovDev1.cmbcovo.FindStringExact(codiceVoce & " - " & descrizione) <> -1 Or
                                        SelettoreCovDev1.cmbcovo.FindStringExact(descrizione & " - " & codiceVoce) <> -1 Then
                                        ' The selector's list can hold "code - description" or
                                        ' "description - code", so both forms are searched. A
                                        ' match selects that existing voce, and the import loads
                                        ' into it.
                                        SelettoreCovDev1.Covo = codiceVoce

                                        Covo = codiceVoce
                                        ' The editor leaves new-voce mode and takes the number, also
                                        ' when the selector already showed it and raised no choice.
                                        GF.p_NuovaVoceFlag = False
                                        GF.GFCovo = codiceVoce
                                    Else
                                        ' No match, so the entry is treated as a new voce. The
                                        ' selector is hidden, txtNuovaVoce takes its place, and
                                        ' the editor is flagged as new with the imported code and
                                        ' description.
                                        SelettoreCovDev1.Enabled = False
                                        SelettoreCovDev1.Visible = False

                                        txtNuovaVoce.Visible = True
                                        txtNuovaVoce.Text = codiceVoce & " - " & descrizione
                                        GF.p_NuovaVoceFlag = True
                                        GF.GFCovo = codiceVoce
                                        GF.txtDescrizione.Text = descrizione
                                    End If

                                    ' Header and code editor are cleared before importaDaFile, so
                                    ' nothing from the previous entry remains in the editor when
                                    ' the next one is saved. As in the single import, the flags stay
                                    ' False meanwhile, so the line handlers don't renumber the code.
                                    GF.p_textReady = False
                                    GF.p_textLoaded = False
                                    GF.pulisciTestata()
                                    GF.fctbCodice.Clear()

                                    GF.importaDaFile(strFile)
                                    GF.p_textReady = True
                                    GF.p_textLoaded = True

                                    ' SalvaVociImportate asks once per entry: "n" leaves it
                                    ' unsaved, "s" saves it, "t" saves it and every following
                                    ' entry without asking again, and "z" stops the import.
                                    If salvaTutte = False Then
                                        Dim salvi As New SalvaVociImportate
                                        salvi.init(codiceVoce & " - " & descrizione)
                                        Select Case salvi.scelta
                                            Case "n"

                                            Case "s"
                                                GF.Salva_Click(sender, e)
                                            Case "t"
                                                GF.Salva_Click(sender, e)
                                                salvaTutte = True
                                            Case "z"
                                                fermaImportazione = True
                                        End Select
                                    Else
                                        GF.Salva_Click(sender, e)
                                    End If
                                End If
                            Else
                                MsgBox("Codice Erogante non compatibile", MsgBoxStyle.Exclamation)
                            End If
                        Next
                    Else
                        MsgBox("Il File non contiene un gruppo Voci compatibile", MsgBoxStyle.Exclamation)
                    End If
                End If
            Catch ex As Exception
                ' Any exception ends the whole loop; entries already saved stay in the database.
                MsgBox(ex.Message & " GestioneFormule - ImportaGruppoDaFile_Click", MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The button's Text acts as the state flag. "Elimina Voce" deletes the selected voce, while
    ''' "Annulla Voce" (shown during new-voce creation) cancels that creation and restores the
    ''' normal ribbon state.
    ''' </summary>
    Private Sub rbnGFeliminaV_Click(sender As Object, e As EventArgs) Handles rbnGFeliminaV.Click
        Dim GF As GestioneFormule = ActiveMdiChild

        Dim messaggio As New frmEliminaVoce(SelettoreCovDev1.Covo)
        Dim buttonSelected As String

        If rbnGFeliminaV.Text = "Elimina Voce" Then
            ritornoEliminaDialog = "Ok"
            messaggio.ShowDialog()
            ' frmEliminaVoce returns the user's choice through the shared module variable
            ' ritornoEliminaDialog, not through a DialogResult.
            buttonSelected = ritornoEliminaDialog
            Select Case buttonSelected
                Case "Si"

                    GF.Z_SCaRiTableAdapter.Connection.ConnectionString = sc_SisCalc.GlobConnString
                    GF.Z_SCaTeTableAdapter.Connection.ConnectionString = sc_SisCalc.GlobConnString
                    Covo = SelettoreCovDev1.Covo
                    ' Z_SCaRi rows are deleted before the Z_SCaTe record, and each delete runs
                    ' only when Esiste reports at least one match for CodE and Covo.
                    If GF.Z_SCaRiTableAdapter.Esiste(CodE, Covo) > 0 Then
                        GF.Z_SCaRiTableAdapter.DeleteRighe(CodE, Covo)
                    End If

                    If GF.Z_SCaTeTableAdapter.Esiste(CodE, Covo) > 0 Then
                        GF.Z_SCaTeTableAdapter.DeleteRiga(CodE, Covo)
                    End If

                    ' Reloads the selector for the current erogante so the deleted voce
                    ' disappears, then clears the selection to 0.
                    SelettoreCovDev1.init(CodE)
                    SelettoreCovDev1.Covo = 0
                    SelettoreCovDev1.Aggiorna()

                    MsgBox("Voce Cancellata", MsgBoxStyle.Exclamation)

                    ' Covo still holds the deleted code here, so the logged event names the voce
                    ' that was removed.
                    RegistraEvento(E_Eventi.Reg_EliminaSC, CodE, -1, "Voce: " & Covo,
                                   "Eliminata voce", False, Nothing)
                Case "No"

                Case "Ok"

                ' Any other returned value is taken as a voce code: the selector moves to it and
                ' the editor switches to its second tab.
                Case Else
                    SelettoreCovDev1.Covo = ritornoEliminaDialog
                    SelettoreCovDev1.Aggiorna()
                    GF.tabEditor.SelectedIndex = 1
            End Select
        ElseIf rbnGFeliminaV.Text = "Annulla Voce" Then
            Select Case MsgBox("Annullare creazione di una nuova voce?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Annulla nuova Voce")
                Case MsgBoxResult.Yes
                    ' Returns to the state with no voce open. Editing groups and buttons are
                    ' disabled, the editor is hidden, the selector replaces txtNuovaVoce, and the
                    ' new-voce button is enabled again.
                    RibbonTab5.Enabled = False
                    RibbonGroup6.Enabled = False
                    RibbonGroup8.Enabled = False

                    rbnGFsalva.Enabled = False
                    rbnGFDettaglio.Enabled = False
                    rbnGFDettaglioL.Enabled = False
                    rbnGFduplicaVoce.Enabled = False
                    GF.tabEditor.Visible = False
                    GF.p_NuovaVoceFlag = False

                    rbnGFeliminaV.Text = "Elimina Voce"
                    txtNuovaVoce.Visible = False

                    SelettoreCovDev1.Visible = True
                    SelettoreCovDev1.Enabled = True
                    rbnGFnuovaVoce.Enabled = True

                Case MsgBoxResult.No

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Each close button casts the active MDI child to the form type its tab belongs to and calls
    ''' that form's own close routine.
    ''' </summary>
    Private Sub rbnRPchiudi_Click(sender As Object, e As EventArgs) Handles rbnRPchiudi.Click
        Dim RP As RicercaParametri = ActiveMdiChild

        RP.chiudi()
    End Sub

    ''' <summary>
    ''' The number and description combos list the same voci in the same order. Each handler copies
    ''' its index to the other and reads the resulting code back from the editor into Covo.
    ''' </summary>
    Private Sub rbnGFcmbNumero_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rbnGFcmbNumero.SelectedIndexChanged
        Dim GF As GestioneFormule = ActiveMdiChild

        GF.changeCombo(rbnGFcmbNumero)
        rbnGFcmbDesc.SelectedIndex = rbnGFcmbNumero.SelectedIndex
        Covo = GF.getNvoce_value
    End Sub

    Private Sub rbnGFcmbDesc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rbnGFcmbDesc.SelectedIndexChanged
        Dim GF As GestioneFormule = ActiveMdiChild

        GF.changeCombo(rbnGFcmbDesc)
        rbnGFcmbNumero.SelectedIndex = rbnGFcmbDesc.SelectedIndex
        Covo = GF.getNvoce_value
    End Sub

    ''' <summary>
    ''' Opens SelezionaVoceLibera modally, giving it the current voce code and the selector control
    ''' itself.
    ''' </summary>
    Private Sub rbnGFduplicaVoce_Click(sender As Object, e As EventArgs) Handles rbnGFduplicaVoce.Click
        Dim libera As New SelezionaVoceLibera

        libera.init(SelettoreCovDev1.Covo, SelettoreCovDev1)
        libera.ShowDialog()
    End Sub

    ''' <summary>
    ''' Panel buttons, ribbon buttons and start-menu items all route to the same CallElencoTestate
    ''' and CallDettaglioVoci helpers, so each report opens the same way from every entry point.
    ''' </summary>
    Private Sub btnET_Click(sender As Object, e As EventArgs) Handles btnET.Click
        CallElencoTestate()
    End Sub

    Private Sub btnDV_Click(sender As Object, e As EventArgs) Handles btnDV.Click
        CallDettaglioVoci()
    End Sub

    Private Sub rbnElencoTestate_Click(sender As Object, e As EventArgs) Handles rbnElencoTestate.Click
        CallElencoTestate()
    End Sub

    Private Sub rbnDettaglioVoci_Click(sender As Object, e As EventArgs) Handles rbnDettaglioVoci.Click
        CallDettaglioVoci()
    End Sub

    Private Sub rbnETchiudi_Click(sender As Object, e As EventArgs) Handles rbnETchiudi.Click
        Dim rpt As VisualizzaReport = ActiveMdiChild

        rpt.chiudi()
    End Sub

    Private Sub rbnDVchiudi_Click(sender As Object, e As EventArgs) Handles rbnDVchiudi.Click
        Dim rpt As VisualizzaReport = ActiveMdiChild

        rpt.chiudi()
    End Sub

    ''' <summary>
    ''' Builds the listing report from the editor's current text, not from the database. Each editor
    ''' line becomes a temporary print row under model 53, and the report then reads those rows
    ''' back. Unsaved edits therefore appear in the printout.
    ''' </summary>
    Private Sub rbnGFDettaglioL_Click(sender As Object, e As EventArgs) Handles rbnGFDettaglioL.Click, rbnGFdettLis.Click
        Dim appPath As String = Application.StartupPath
        Dim MDX As VisualizzaReport
        Dim Gform As GestioneFormule = ActiveMdiChild
        ' Splitting on vbCr leaves the vbLf of each CRLF at the start of the next piece, which is
        ' why both parts are stripped of vbLf below. For example, "A = 1" CRLF "B = 2 'x" yields
        ' "A = 1" and vbLf "B = 2 'x".
        Dim tmpPar() As String = Gform.fctbCodice.Text.Split(vbCr)
        Dim Param(2) As String

        Dim tmpStampa As New clsStampeTemporanee

        ' Runs with the same model number 53 that Addnew and the second report query use, before
        ' any new rows are written.
        tmpStampa.Delete(ModelloDVgalrira)

        Covo = SelettoreCovDev1.Covo
        For i = 0 To tmpPar.Length - 1
            If tmpPar(i).IndexOf("'") <> -1 Then
                ' The text before the first apostrophe is stored as code, and all the rest as
                ' the comment.
                Param = tmpPar(i).Split({"'"c}, 2)
            Else
                Param(0) = tmpPar(i)
                Param(1) = ""
            End If

            Param(0) = Param(0).Replace(vbLf, "")
            Param(1) = Param(1).Replace(vbLf, "")

            tmpStampa.Addnew(CodE, 0, ModelloDVgalrira, 0, 0)

            ' n01 holds the 1-based editor line number used by the query's Order by, and n02 holds
            ' the voce code the query filters on.
            tmpStampa.AddField("n01", i + 1)
            tmpStampa.AddField("n02", Covo)
            tmpStampa.AddField("Tmp001", Param(0))
            tmpStampa.AddField("Tmp002", Param(1))

            tmpStampa.UpdateDT()
        Next

        Dim mySQL(2) As String
        mySQL(0) = "SELECT * FROM vw_SC_ElencoTestate WHERE CodErogante = " & Format(CodE, "000") & " AND CoVo = " & SelettoreCovDev1.Covo
        ' The line query keeps only model-53 rows of the current user for this voce, sorted by
        ' n01, so the printout follows editor order.
        mySQL(1) = "SELECT * FROM APWGEN..W_TmpStampa WHERE " _
            & "Modello = " & ModelloDVgalrira & " AND IDUtente = " & GlobU.IDUtente _
            & " AND n02 = " & SelettoreCovDev1.Covo _
            & " Order by n01"

        MDX = New VisualizzaReport("rptSCDettaglioVoci",
                                   appPath & "\Reports\FLXR\DettaglioVociGalrira.flxr", mySQL)

        MDX.cambiaNome("Visualizza Report - Dettaglio voce di calcolo - Codice Erogante: " & Format(CodE, "000") & " Codice Voce: " & SelettoreCovDev1.Covo)
        CallForm(MDX)
        MDX = Nothing
    End Sub

    ''' <summary>
    ''' Same report name as the listing, but the lines come straight from Z_SCaRi for the selected
    ''' voce and a different layout file is used, so only saved content is shown.
    ''' </summary>
    Private Sub rbnGFDettaglio_Click(sender As Object, e As EventArgs) Handles rbnGFDettaglio.Click, rbnGFdettTab.Click
        Dim appPath As String = Application.StartupPath
        Dim MDX As VisualizzaReport
        Dim mySQL(2) As String

        mySQL(0) = "SELECT * FROM vw_SC_ElencoTestate WHERE CodErogante = " & Format(CodE, "000") & " AND CoVo = " & SelettoreCovDev1.Covo
        mySQL(1) = "SELECT * FROM Z_SCaRi WHERE CodErogante = " & Format(CodE, "000") & " AND CoVo = " & SelettoreCovDev1.Covo
        MDX = New VisualizzaReport("rptSCDettaglioVoci",
                                   appPath & "\Reports\FLXR\DettaglioVoci.flxr", mySQL)

        MDX.cambiaNome("Visualizza Report - Dettaglio voce di calcolo - Codice Erogante: " & CodE & " Codice Voce: " & SelettoreCovDev1.Covo)
        CallForm(MDX)
        MDX = Nothing
    End Sub

    Private Sub btnSMET_Click(sender As Object, e As EventArgs) Handles rbnStartMenuET.Click
        CallElencoTestate()
    End Sub

    Private Sub rbnSMGestioneFormule_Click(sender As Object, e As EventArgs) Handles rbnStartMenuGF.Click
        CallGestioneFormule()
    End Sub

    Private Sub rbnSMRicercaParametri_Click(sender As Object, e As EventArgs) Handles rbnStartMenuRP.Click
        CallRicercaParametri()
    End Sub

    Private Sub btnSMDV_Click(sender As Object, e As EventArgs) Handles rbnStartMenuDV.Click
        CallDettaglioVoci()
    End Sub

    ''' <summary>
    ''' The start-menu close item reuses the ribbon close handler.
    ''' </summary>
    Private Sub btnSMChiudi_Click(sender As Object, e As EventArgs) Handles rbnStartMenuChiudi.Click
        rbnChiudi_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Prepares a comparison. CodETemp starts as a copy of CodE so both selector pairs can switch
    ''' erogante without changing CodE. Both pairs are filled for that erogante, the current voce is
    ''' preselected in the "selected" pair, both panels are shown, and ConfrontoVoci is opened.
    ''' </summary>
    Private Sub rbnGFconfronta_Click(sender As Object, e As EventArgs) Handles rbnGFconfronta.Click
        Dim confronta As ConfrontoVoci

        CodETemp = CodE
        confronta = New ConfrontoVoci(SelettoreCovDev1.Covo, CodETemp)

        SelettoreErog_select.init()
        SelettoreVoce_select.init(CodETemp)

        SelettoreVoce_select.Covo = SelettoreCovDev1.Covo

        SelettoreErog_Conf.init()
        SelettoreVoce_conf.init(CodETemp)

        pnl_ErogD_Selected.Visible = True
        pnl_ErogD_Conf.Visible = True

        CallForm(confronta)
    End Sub

    ''' <summary>
    ''' Picking an erogante in either selector updates CodETemp and reloads the paired voce list.
    ''' Both handlers write the same CodETemp, so the last erogante chosen in either pair wins.
    ''' </summary>
    Private Sub eroganteSel() Handles SelettoreErog_select.EroganteScelta
        CodETemp = SelettoreErog_select.CodE
        SelettoreVoce_select.init(CodETemp)
    End Sub

    Private Sub eroganteConf() Handles SelettoreErog_Conf.EroganteScelta
        CodETemp = SelettoreErog_Conf.CodE
        SelettoreVoce_conf.init(CodETemp)
    End Sub

    ''' <summary>
    ''' File save, file open, find and replace are all delegated to the active GestioneFormule and
    ''' its code editor.
    ''' </summary>
    Private Sub rbnGFsalvaFile_Click(sender As Object, e As EventArgs) Handles rbnGFsalvaFile.Click
        Dim GFormule As GestioneFormule = ActiveMdiChild

        GFormule.saveFile()
    End Sub

    Private Sub rbnGFapriFile_Click(sender As Object, e As EventArgs) Handles rbnGFapriFile.Click
        Dim GFormule As GestioneFormule = ActiveMdiChild

        GFormule.openFile()
    End Sub

    Private Sub rbnGFcercaCodice_Click(sender As Object, e As EventArgs) Handles rbnGFcercaCodice.Click
        Dim GFormule As GestioneFormule = ActiveMdiChild

        GFormule.fctbCodice.ShowFindDialog()
    End Sub

    Private Sub rbnGFcambiaCodice_Click(sender As Object, e As EventArgs) Handles rbnGFcambiaCodice.Click
        Dim GFormule As GestioneFormule = ActiveMdiChild

        GFormule.fctbCodice.ShowReplaceDialog()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim link As String = "http://www.vendor-site.example/"

        ' Process.Start with a web address opens it in the default browser.
        Process.Start(link)
    End Sub

    ''' <summary>
    ''' Each theme button sets the ribbon and the status bar together so both keep the same visual
    ''' style.
    ''' </summary>
    Private Sub rbnSMSw10_Click(sender As Object, e As EventArgs) Handles rbnSMSw10.Click
        C1Ribbon1.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Custom
        C1StatusBar1.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Custom
    End Sub

    Private Sub rbnSMSoffice2010s_Click(sender As Object, e As EventArgs) Handles rbnSMSoffice2010s.Click
        C1Ribbon1.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2010Silver
        C1StatusBar1.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2010Silver
    End Sub

    Private Sub rbnSMSoffice2010_Click(sender As Object, e As EventArgs) Handles rbnSMSoffice2010.Click
        C1Ribbon1.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2010Blue
        C1StatusBar1.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2010Blue
    End Sub

    Private Sub rbnSMSoffice2010b_Click(sender As Object, e As EventArgs) Handles rbnSMSoffice2010b.Click
        C1Ribbon1.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2010Black
        C1StatusBar1.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2010Black
    End Sub

    ''' <summary>
    ''' RibbonButton3 closes the active ConfrontoVoci, and RibbonButton4 runs its comparison.
    ''' </summary>
    Private Sub RibbonButton3_Click(sender As Object, e As EventArgs) Handles RibbonButton3.Click
        Dim confronta As ConfrontoVoci = ActiveMdiChild

        confronta.Close()
    End Sub

    Private Sub RibbonButton4_Click(sender As Object, e As EventArgs) Handles RibbonButton4.Click
        Dim confronta As ConfrontoVoci = ActiveMdiChild

        confronta.eseguiConfronto()
    End Sub

    ''' <summary>
    ''' Panel visibility follows the selected tab. Tabs 1 and 2 hide all panels, tabs 4 and 5 show
    ''' only the voce selector panel, and tab 8 shows only the two comparison panels.
    ''' </summary>
    Private Sub disabilitaPaneltab12() Handles RibbonTab2.Select, RibbonTab1.Select
        Panel4_CodDev.Visible = False
        pnl_ErogD_Selected.Visible = False
        pnl_ErogD_Conf.Visible = False
    End Sub

    Private Sub abilitaPaneltabGF() Handles RibbonTab5.Select, RibbonTab4.Select
        Panel4_CodDev.Visible = True
        pnl_ErogD_Selected.Visible = False
        pnl_ErogD_Conf.Visible = False
    End Sub

    Private Sub abilitaPaneltabCV() Handles RibbonTab8.Select
        Panel4_CodDev.Visible = False
        pnl_ErogD_Selected.Visible = True
        pnl_ErogD_Conf.Visible = True
    End Sub

    ''' <summary>
    ''' Runs on ValueChanged. The track bar value becomes the editor zoom only when a child is open
    ''' and its ToString contains GestioneFormule.
    ''' </summary>
    Private Sub rbnGFdimensioniCodice_ValueChanged(sender As Object, e As EventArgs) Handles rbnGFdimensioniCodice.ValueChanged
        Dim GF As GestioneFormule = ActiveMdiChild

        If Not IsNothing(GF) Then
            If GF.ToString.IndexOf("GestioneFormule") <> -1 Then
                GF.fctbCodice.Zoom = rbnGFdimensioniCodice.Value
            End If
        End If
    End Sub

    Private Sub helpButton_Click(sender As Object, e As EventArgs) Handles helpButton.Click
        ' Opens the help with an empty topic.
        guidaInLinea.guida("")
    End Sub

    Private Sub rbnRPlistaTestate_Click(sender As Object, e As EventArgs) Handles rbnRPlistaTestate.Click
        Dim RP As RicercaParametri = ActiveMdiChild
        Dim MDX As VisualizzaReport
        ' getVoci is placed as is inside IN (...), so it must already be a comma-separated list of
        ' codes. An empty string means the search table holds no voci.
        Dim voci As String = RP.getVoci

        Dim appPath As String = Application.StartupPath
        Dim mySQL(1) As String

        If voci <> "" Then
            mySQL(0) = "SELECT * FROM vw_SC_ElencoTestate WHERE CodErogante = " & Format(CodE, "000")
            mySQL(0) = mySQL(0) & " AND Covo IN (" & voci & ")"

            MDX = New VisualizzaReport("rptSCTestate",
                                       appPath & "\Reports\FLXR\ElencoVoci.flxr", mySQL)
            MDX.cambiaNome("Visualizza Report - Lista testate voci di calcolo")
            CallForm(MDX)
            MDX = Nothing
        Else
            MsgBox("Non è stata rilevata nessuna voce nella tabella di ricerca", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub rbnRPdettaglioVoci_Click(sender As Object, e As EventArgs) Handles rbnRPdettaglioVoci.Click
        Dim RP As RicercaParametri = ActiveMdiChild
        Dim MDX As VisualizzaReport
        Dim voci As String = RP.getVoci

        Dim appPath As String = Application.StartupPath
        Dim mySQL(2) As String

        If voci <> "" Then
            mySQL(0) = "SELECT * FROM vw_SC_ElencoTestate WHERE CodErogante = " & Format(CodE, "000")
            ' The line query is filtered only by erogante; the IN list restricts the header query
            ' alone.
            mySQL(1) = "SELECT * FROM Z_SCaRi WHERE CodErogante = " & Format(CodE, "000")

            mySQL(0) = mySQL(0) & " AND Covo IN (" & voci & ")"

            MDX = New VisualizzaReport("rptSCDettaglioVoci",
                                       appPath & "\Reports\FLXR\DettaglioVoci.flxr", mySQL)


            MDX.cambiaNome("Visualizza Report - Dettaglio voci di calcolo")
            CallForm(MDX)
            MDX = Nothing
        Else
            MsgBox("Non è stata rilevata nessuna voce nella tabella di ricerca", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub Button5_MouseHover(sender As Object, e As EventArgs) Handles Button5.MouseHover
        ' Fills RichTextBox1 with a description when the pointer rests on Button5.
        RichTextBox1.Text = "LInguaggio Sistema di Calcolo Ala Pag Plus"
    End Sub

    ''' <summary>
    ''' Checks every voce of CodE. taTestate lists the voci, taRighe loads each voce's rows,
    ''' ConvertR turns each row into formula text, and check validates it. Each failing line is
    ''' added to the form with the entries of Error_Warning and descrizioneErrori at index
    ''' indiceErrore, the first error that check recorded for that line (check also records
    ''' warnings, for lines that pass too).
    ''' </summary>
    Private Sub caricaElencoErrori(f As ElencoErrori)
        Dim taRighe As New Galrira.AppEroTableAdapters.Z_SCaRiTableAdapter
        Dim taTestate As New Galrira.AppEroTableAdapters.Z_SCaTeTableAdapter
        Dim voceDt As AppEro.Z_SCaRiDataTable
        Dim elencoVoci As AppEro.Z_SCaTeDataTable
        Dim formula As String

        Dim indiceErrore As Integer = 0

        taRighe.Connection = GlobEro
        taTestate.Connection = GlobEro

        elencoVoci = taTestate.ListaVoci(CodE)

        For i = 0 To elencoVoci.Rows.Count - 1
            voceDt = taRighe.GetDataBy11(CodE, elencoVoci.Rows(i).Item("CoVo"))
            ' numeroRiga receives the current voce's row count before its lines are checked.
            numeroRiga = voceDt.Rows.Count

            For ii = 0 To voceDt.Rows.Count - 1
                formula = ConvertR(voceDt.Rows(ii))

                indiceErrore = Error_Warning.Count
                If check(voceDt.Rows(ii).Item("Nuri"), formula, Covo) = False Then
                    indiceErrore = Error_Warning.IndexOf("E", indiceErrore)
                    f.AggiungiRiga(voceDt.Rows(ii).Item("Covo"), voceDt.Rows(ii).Item("Nuri"),
                                   Error_Warning(indiceErrore), formula, descrizioneErrori(indiceErrore))
                End If
            Next
        Next
    End Sub

    Private Sub rbnEEchiudi_Click(sender As Object, e As EventArgs) Handles rbnEEchiudi.Click
        Dim f As ElencoErrori = ActiveMdiChild

        ' Closes the active error list and drops the local reference.
        f.Chiudi()
        f = Nothing
    End Sub

    ''' <summary>
    ''' Runs the full check after the user confirms. If the active child is already an ElencoErrori
    ''' it is reused rather than a second one being opened. Every branch runs the same sequence:
    ''' init, caricaDati, caricaElencoErrori, then CallForm.
    ''' </summary>
    Private Sub rbnElencoErrori_Click(sender As Object, e As EventArgs) Handles rbnElencoErrori.Click
        Dim Conferma As MsgBoxResult

        Conferma = MsgBox("Attenzione! L'operazione di controllo potrebbe richiedere diversi minuti", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Procedere con il controllo?")

        If Conferma = MsgBoxResult.Yes Then
            Dim El As ElencoErrori

            If Not IsNothing(ActiveMdiChild) Then
                If ActiveMdiChild.GetType.ToString <> "Galrira.ElencoErrori" Then
                    El = New ElencoErrori
                    El.init()
                    El.caricaDati()
                    caricaElencoErrori(El)
                    CallForm(El)
                Else
                    El = ActiveMdiChild
                    El.init()
                    El.caricaDati()
                    caricaElencoErrori(El)
                    CallForm(El)
                End If
            Else
                El = New ElencoErrori
                El.init()
                El.caricaDati()
                caricaElencoErrori(El)
                CallForm(El)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the active list and reruns the full check, which asks for confirmation again. Because
    ''' the cleared list is still the active child, it is refilled in place.
    ''' </summary>
    Private Sub rbnEEaggiorna_Click_1(sender As Object, e As EventArgs) Handles rbnEEaggiorna.Click
        Dim El As ElencoErrori

        El = ActiveMdiChild

        El.clear()
        rbnElencoErrori_Click(sender, e)
    End Sub
End Class
