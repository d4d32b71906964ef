Imports System.IO

Partial Public Class GestioneFormule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves only when the error grid has no "E" rows and TestataChecked passes. Inside one
    ''' TransactionScope it trims trailing blank lines, writes the lines and then the header, and
    ''' refreshes the main form's selector. After the commit it logs the change and returns the
    ''' caret to its line. valutazioneModifiche runs at the end whether or not anything was saved.
    ''' </summary>
    Public Sub Salva_Click(sender As System.Object, e As System.EventArgs)
        Try
            ' The caret line is kept because EliminaRigheVuote replaces the whole text. Navigate
            ' uses this line after the commit.
            Dim posizione As New FastColoredTextBoxNS.Place
            Dim righeConErrore As New List(Of Integer)
            posizione = fctbCodice.Selection.Start

            ' A single error row blocks the save. Warning rows do not.
            If fgErrori.Rows.Count > 0 Then
                For i As Integer = 0 To fgErrori.Rows.Count - 1

                    If fgErrori(i, 0) = "E" Then
                        'se [i, 0] = "E" allora è un errore e lo devo correggere, altrimenti è un avviso (quindi lasciare)
                        righeConErrore.Add(fgErrori(i, 1))                           'salva la posizione dell'errore

                    End If

                Next
            End If

            'Prima di salvare verifichiamo che non ci siano errori nelle istruzioni
            Dim esitoTestata As Boolean
            ' The header check runs even when errors were found, so its own message is shown
            ' as well.
            esitoTestata = TestataChecked()
            If righeConErrore.Count = 0 And esitoTestata = True Then

                ' Database line numbers are 1-based: editor line index 0 is stored as row 1.
                Dim row As Integer = 1

                ' The line writes, deletes and header writes are rolled back unless sc.Complete is
                ' reached before End Using.
                Using sc As New Transactions.TransactionScope

                    Z_SCaRiTableAdapter.Connection.ConnectionString = GlobConnString

                    ' Trailing blank lines are removed before counting, so they never become
                    ' stored rows.
                    EliminaRigheVuote()

                    If nuovaVoceFlag = True Then

                        ' New item: every editor line is inserted with rows 1 to n.
                        For Each line As String In fctbCodice.Lines
                            line = line.Trim()

                            Dim Syntax As String
                            ' The line is classified by Checker.syntax and split by
                            ' Parser.parsa_riga. The parser result must hold at least nine fields,
                            ' because indexes 0 to 8 map to the row's columns.
                            Syntax = Checker.syntax(row, line)
                            Dim risultatoParser() As String
                            risultatoParser = Parser.parsa_riga(line, Syntax)
                            Z_SCaRiTableAdapter.Insert(SistemaElaborazioneStart.CodE, CShort(Covo), CShort(row), risultatoParser(0), risultatoParser(1), risultatoParser(2), risultatoParser(3), risultatoParser(4), risultatoParser(5), risultatoParser(6), risultatoParser(7), risultatoParser(8))

                            row += 1
                        Next
                        ' Event 40 is logged inside the scope. Event 39 is logged after the commit
                        ' for every save, so a new item gets both.
                        RegistraEvento(E_Eventi.Reg_CreaSC, SistemaElaborazioneStart.CodE, -1, "Voce: " & Covo, "Creata voce")
                    Else
                        Dim nRigheDatabase As Integer
                        ' Stored and editor line counts decide which rows are updated, inserted or
                        ' deleted.
                        nRigheDatabase = Z_SCaRiTableAdapter.ContaRighe(SistemaElaborazioneStart.CodE, CShort(Covo))
                        Dim nRigheFctb As Integer
                        nRigheFctb = fctbCodice.Lines.Count

                        For Each line As String In fctbCodice.Lines
                            line = line.Trim()

                            Dim Syntax As String
                            Syntax = Checker.syntax(row, line)
                            Dim risultatoParser() As String
                            risultatoParser = Parser.parsa_riga(line, Syntax)


                            ' Example with 5 stored lines and 7 editor lines: rows 1–5 are updated
                            ' and rows 6–7 inserted. With 7 stored and 5 editor lines: rows 1–4
                            ' are updated, row 5 is updated, then rows 6–7 are deleted.
                            If nRigheFctb >= nRigheDatabase Then
                                'aggiunte righe
                                If row <= nRigheDatabase Then
                                    'aggiornamento delle righe già presenti
                                    Z_SCaRiTableAdapter.UpdateQuery(SistemaElaborazioneStart.CodE, CShort(Covo), CShort(row), risultatoParser(0), risultatoParser(1), risultatoParser(2), risultatoParser(3), risultatoParser(4), risultatoParser(5), risultatoParser(6), risultatoParser(7), risultatoParser(8))
                                Else
                                    'inserimento delle righe succesive al numero contenuto nel DB 
                                    Z_SCaRiTableAdapter.Insert(SistemaElaborazioneStart.CodE, CShort(Covo), CShort(row), risultatoParser(0), risultatoParser(1), risultatoParser(2), risultatoParser(3), risultatoParser(4), risultatoParser(5), risultatoParser(6), risultatoParser(7), risultatoParser(8))
                                End If
                            Else
                                'rimozioni righe
                                If row < nRigheFctb Then
                                    'aggiornamento delle righe già presenti
                                    Z_SCaRiTableAdapter.UpdateQuery(SistemaElaborazioneStart.CodE, CShort(Covo), CShort(row), risultatoParser(0), risultatoParser(1), risultatoParser(2), risultatoParser(3), risultatoParser(4), risultatoParser(5), risultatoParser(6), risultatoParser(7), risultatoParser(8))
                                ElseIf row = nRigheFctb Then
                                    'aggiorno l'ultima riga dell'editor
                                    Z_SCaRiTableAdapter.UpdateQuery(SistemaElaborazioneStart.CodE, CShort(Covo), CShort(row), risultatoParser(0), risultatoParser(1), risultatoParser(2), risultatoParser(3), risultatoParser(4), risultatoParser(5), risultatoParser(6), risultatoParser(7), risultatoParser(8))
                                    ' Advancing here makes the delete loop start just after the
                                    ' last kept row. The second advance at the end of the loop has
                                    ' no effect because this is the last editor line.
                                    row += 1
                                    'Elimino le righe superflue 
                                    For riga As Integer = row To nRigheDatabase
                                        ' Removes each stored row beyond the editor's new length.
                                        Z_SCaRiTableAdapter.DeleteQuery(SistemaElaborazioneStart.CodE, CShort(Covo), CShort(riga))
                                    Next

                                End If
                            End If

                            ' Keeps row aligned with the editor line just processed.
                            row += 1

                        Next


                    End If

                    ' Header values are gathered from the controls after the lines are written,
                    ' still inside the same transaction.
                    Dim descrizioneVoce As String
                    Dim tipologiaVoce As String
                    Dim INPS As String
                    Dim IRPEF As String
                    Dim TFR As String
                    Dim DP1201 As String
                    Dim DP1202 As String
                    Dim DP1203 As String
                    Dim DP1204 As String
                    Dim DP1205 As String
                    Dim DP1206 As String
                    Dim DP1207 As String
                    Dim DP1208 As String
                    Dim DP1209 As String
                    Dim DP1210 As String
                    Dim QualificheV As Integer
                    Dim InibizioniV As Integer
                    Dim Variabili1V As String
                    Dim varie1V As String
                    Dim varie4V As Integer
                    Dim Variabili2V As String
                    Dim Variabili3V As String
                    Dim AnnotazioniV As String
                    Dim ProtezioneV As String
                    Dim Ora As Date
                    Dim tipoModificaVoce As Integer
                    Dim EroganteVoceOrigine As String


                    descrizioneVoce = txtDescrizione.Text
                    tipologiaVoce = CStr(cmbTipo.SelectedValue)
                    INPS = CStr(cmbINPS.SelectedValue)
                    IRPEF = CStr(cmbIRPEF.SelectedValue)
                    TFR = CStr(cmbTFR.SelectedValue)
                    DP1201 = CStr(cmbDP1201.SelectedValue)
                    DP1202 = CStr(cmbDP1202.SelectedValue)
                    DP1203 = CStr(cmbDP1203.SelectedValue)
                    DP1204 = CStr(cmbDP1204.SelectedValue)
                    DP1205 = CStr(cmbDP1205.SelectedValue)
                    DP1206 = CStr(cmbDP1206.SelectedValue)
                    DP1207 = CStr(cmbDP1207.SelectedValue)
                    DP1208 = CStr(cmbDP1208.SelectedValue)
                    DP1209 = CStr(cmbDP1209.SelectedValue)
                    DP1210 = CStr(cmbDP1210.SelectedValue)
                    ' The grade and inhibition selections are turned into Integers by the helper
                    ' functions before being stored.
                    QualificheV = convertiQualificheint()
                    InibizioniV = convertiInibizioniint()

                    ' Each check state becomes "1" or "0" through its string form and is turned
                    ' back with CBool in the adapter calls. Items 0, 1 and 2 fill the first, third
                    ' and fourth flag arguments, and item 3 fills the second.
                    Variabili1V = CStr(clbVarie.GetItemChecked(0))
                    Variabili1V = Variabili1V.Replace("True", CStr(1))
                    Variabili1V = Variabili1V.Replace("False", CStr(0))
                    varie1V = CStr(clbVarie.GetItemChecked(3))
                    varie1V = varie1V.Replace("True", CStr(1))
                    varie1V = varie1V.Replace("False", CStr(0))
                    ' Item 3 goes one step further, to Integer: "1" becomes 1.
                    varie4V = CInt(varie1V)
                    Variabili2V = CStr(clbVarie.GetItemChecked(1))
                    Variabili2V = Variabili2V.Replace("True", CStr(1))
                    Variabili2V = Variabili2V.Replace("False", CStr(0))
                    Variabili3V = CStr(clbVarie.GetItemChecked(2))
                    Variabili3V = Variabili3V.Replace("True", CStr(1))
                    Variabili3V = Variabili3V.Replace("False", CStr(0))
                    ' Only the plain Text of the rich text boxes is stored; formatting is not.
                    AnnotazioniV = txtAnnotazioni.Text
                    ProtezioneV = txtProtezione.Text

                    ' A new item always starts with modification type 0 and origin 0, and the
                    ' ribbon's delete button text is set.
                    If nuovaVoceFlag = True Then
                        ' Formatting Now and parsing it back drops the sub-second part of the
                        ' timestamp.
                        Ora = CDate(Now.ToString("yyyy/MM/dd HH:mm:ss"))
                        tipoModificaVoce = 0
                        EroganteVoceOrigine = CStr(0)
                        SistemaElaborazione.rbnGFeliminaV.Text = "Elimina Voce"
                    Else
                        Ora = CDate(Now.ToString("yyyy/MM/dd HH:mm:ss"))
                        If testataChanged = True Then
                            tipoModificaVoce = 0
                            EroganteVoceOrigine = CStr(0)

                        Else
                            tipoModificaVoce = convertiTipoModifica()
                            ' An empty origin is stored as "0" because the value is later
                            ' converted with CShort, which cannot convert an empty string.
                            If txtEroganteOrigine.Text = "" Then
                                EroganteVoceOrigine = CStr(0)
                            Else
                                EroganteVoceOrigine = txtEroganteOrigine.Text
                            End If
                        End If

                    End If


                    Z_SCaTeTableAdapter.Connection.ConnectionString = GlobConnString
                    ' A new item always inserts its header. An existing item updates the header
                    ' only when Esiste returns 1.
                    If nuovaVoceFlag = True Then

                        Z_SCaTeTableAdapter.InsertQuery(SistemaElaborazioneStart.CodE, CShort(Covo), descrizioneVoce, tipologiaVoce, INPS, IRPEF, TFR, DP1201, DP1202, DP1203, DP1204, DP1205, DP1206, DP1207, DP1208, DP1209, DP1210, QualificheV, InibizioniV, CBool(Variabili1V), CBool(varie4V), CBool(Variabili2V), CBool(Variabili3V), Ora, SistemaElaborazioneStart.GlobU.name, CByte(tipoModificaVoce), CShort(EroganteVoceOrigine), ProtezioneV, AnnotazioniV)


                    Else
                        Dim existReturn As Integer?
                        existReturn = Z_SCaTeTableAdapter.Esiste(SistemaElaborazioneStart.CodE, CShort(Covo))
                        ' A Nothing result makes this comparison Nothing, which If treats as
                        ' False, so any result other than 1 leads to an insert.
                        If existReturn = 1 Then
                            Z_SCaTeTableAdapter.UpdateQuery(SistemaElaborazioneStart.CodE, CShort(Covo), descrizioneVoce, tipologiaVoce, INPS, IRPEF, TFR, DP1201, DP1202, DP1203, DP1204, DP1205, DP1206, DP1207, DP1208, DP1209, DP1210, QualificheV, InibizioniV, CBool(Variabili1V), CBool(varie4V), CBool(Variabili2V), CBool(Variabili3V), Ora, SistemaElaborazioneStart.GlobU.name, CByte(tipoModificaVoce), CShort(EroganteVoceOrigine), ProtezioneV, AnnotazioniV)

                        Else
                            Z_SCaTeTableAdapter.InsertQuery(SistemaElaborazioneStart.CodE, CShort(Covo), descrizioneVoce, tipologiaVoce, INPS, IRPEF, TFR, DP1201, DP1202, DP1203, DP1204, DP1205, DP1206, DP1207, DP1208, DP1209, DP1210, QualificheV, InibizioniV, CBool(Variabili1V), CBool(varie4V), CBool(Variabili2V), CBool(Variabili3V), Ora, SistemaElaborazioneStart.GlobU.name, CByte(tipoModificaVoce), CShort(EroganteVoceOrigine), ProtezioneV, AnnotazioniV)
                        End If

                    End If

                    ' Later saves of this item take the reconcile path.
                    nuovaVoceFlag = False

                    TestoOriginale = fctbCodice.Text
                    testataChanged = False


                    ' The main form's selector is reinitialised for the current CodE, shown,
                    ' enabled, pointed at this item and refreshed. The refill of init selects the
                    ' first voce, which this editor loads into Covo, so the number is kept aside.
                    Dim voceSalvata As Integer = Covo
                    SistemaElaborazione.SelettoreCovDev1.init(SistemaElaborazioneStart.CodE)
                    SistemaElaborazione.SelettoreCovDev1.Visible = True
                    SistemaElaborazione.SelettoreCovDev1.Enabled = True
                    SistemaElaborazione.SelettoreCovDev1.Covo = voceSalvata
                    SistemaElaborazione.SelettoreCovDev1.Aggiorna()

                    ' The new-item entry box is hidden and the new-item button is enabled again.
                    SistemaElaborazione.txtNuovaVoce.Visible = False
                    SistemaElaborazione.rbnGFnuovaVoce.Enabled = True

                    ' Marks the scope to commit when End Using disposes it.
                    sc.Complete()
                End Using
                RegistraEvento(E_Eventi.Reg_ModificaSC, SistemaElaborazioneStart.CodE, -1, "Voce: " & Covo, "Modificata voce")
                ' Returns the view to the caret line recorded before the text was rebuilt.
                fctbCodice.Navigate(posizione.iLine)
            Else
                ' A broken header rule has already shown its own message in TestataChecked.
                If righeConErrore.Count <> 0 Then
                    MsgBox("Non puoi salvare una voce con errori nelle istruzioni", MsgBoxStyle.Exclamation)
                End If
            End If

            valutazioneModifiche()
        Catch ex As Exception
            ' An exception inside the Using leaves the scope uncompleted, so disposal rolls back
            ' all writes made so far.
            MsgBox(ex.Message & " GestioneFormule - Salva_Click", MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites the editor text with trailing blank lines removed and every line trimmed, keeping
    ''' blank lines inside the text. Example: "A" CrLf " B " CrLf CrLf splits on vbCr into "A", LF "
    ''' B ", LF and "". The two trailing blanks are counted, and the result is "A" CrLf "B".
    ''' All-blank text gives an empty string.
    ''' </summary>
    Private Sub EliminaRigheVuote()
        Dim TestoDaSalvare As String = ""
        Dim Contatore As Integer
        Dim righeVuote As Integer = 0

        'contare il numero di righe vuote alla fine 
        Dim arrayTesto() As String = fctbCodice.Text.Split(vbCr)

        textReady = False
        ' Scans backwards and stops at the first non-blank piece. Trim also removes the LF left at
        ' the start of each piece by splitting on vbCr alone.
        For Contatore = arrayTesto.Count - 1 To 0 Step -1
            If arrayTesto(Contatore).Trim() = "" Then
                righeVuote += 1
            Else
                Exit For
            End If

        Next
        'estrarre righe dall'array e ricomporre le stringhe per l'update
        For Contatore = 0 To arrayTesto.Count - (1 + righeVuote)

            ' The first kept line has no leading separator, so the result never starts with CrLf.
            If TestoDaSalvare = "" Then
                TestoDaSalvare = arrayTesto(Contatore).Trim()
            Else
                TestoDaSalvare = TestoDaSalvare & vbCrLf & arrayTesto(Contatore).Trim()

            End If
        Next

        ' Setting Text raises line events. textReady is False here, so the renumbering handlers
        ' skip them.
        fctbCodice.Text = TestoDaSalvare

        textReady = True
    End Sub
    ''' <summary>
    ''' The label text records the toggle state. The list must hold at least nine items, or
    ''' SetItemChecked throws and the error is shown by the Catch.
    ''' </summary>
    Private Sub btmQualificheSelectAll_Click(sender As System.Object, e As System.EventArgs) Handles btmQualificheSelectAll.Click
        Try
            ' Indexes 0 to 8 are set explicitly, so items beyond the ninth are never changed.
            If lblSeleziona.Text = "Seleziona tutte le qualifiche" Then
                clbQualifiche.SetItemChecked(0, True)
                clbQualifiche.SetItemChecked(1, True)
                clbQualifiche.SetItemChecked(2, True)
                clbQualifiche.SetItemChecked(3, True)
                clbQualifiche.SetItemChecked(4, True)
                clbQualifiche.SetItemChecked(5, True)
                clbQualifiche.SetItemChecked(6, True)
                clbQualifiche.SetItemChecked(7, True)
                clbQualifiche.SetItemChecked(8, True)

                lblSeleziona.Text = "Deseleziona tutte le qualifiche"

            Else
                clbQualifiche.SetItemChecked(0, False)
                clbQualifiche.SetItemChecked(1, False)
                clbQualifiche.SetItemChecked(2, False)
                clbQualifiche.SetItemChecked(3, False)
                clbQualifiche.SetItemChecked(4, False)
                clbQualifiche.SetItemChecked(5, False)
                clbQualifiche.SetItemChecked(6, False)
                clbQualifiche.SetItemChecked(7, False)
                clbQualifiche.SetItemChecked(8, False)

                lblSeleziona.Text = "Seleziona tutte le qualifiche"
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " GestioneFormule - btmQualificheSelectAll_Click", MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' The export text is built before the dialog opens, so it is built even when the user cancels.
    ''' </summary>
    Public Sub EsportaVoceInFile_Click(sender As System.Object, e As System.EventArgs) Handles tsi_esportaInFile.Click
        Try
            Dim myStream As StreamWriter

            Dim testoDaEsportare As String

            testoDaEsportare = creaFiledaEsportare()

            Dim saveFileDialog1 As New SaveFileDialog()
            saveFileDialog1.InitialDirectory = System.Environment.CurrentDirectory
            saveFileDialog1.Filter = "GALRIRA (*.lap)|*.lap"
            ' For numeric values 3 and 42, the proposed name is "E003_V0042_Galrira".
            saveFileDialog1.FileName = "E" & Format(SistemaElaborazioneStart.CodE, "000") & "_V" & Format(Covo, "0000") & "_Galrira"
            If saveFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Dim nomeFileDaSalvare As String

                nomeFileDaSalvare = saveFileDialog1.FileName
                Try
                    ' Any existing file is removed first, and a failure is ignored. In that case
                    ' the append-mode writer adds to the old content.
                    File.Delete(nomeFileDaSalvare)
                Catch
                End Try
                myStream = New StreamWriter(nomeFileDaSalvare, True)
                ' WriteLine adds a line break after the exported text.
                myStream.WriteLine(testoDaEsportare)
                myStream.Close()

            End If
        Catch ex As Exception
            MsgBox(ex.Message & " GestioneFormule - EsportaVoceDaFile_Click", MsgBoxStyle.Exclamation)
        End Try

    End Sub
    Public Sub EsportaGruppoInFile_Click(sender As System.Object, e As System.EventArgs) Handles tsi_EsportaGruppoInFile.Click

    End Sub
    Public Sub ImportaGruppoDaFile_Click(sender As System.Object, e As System.EventArgs) Handles tsi_ImportaGruppoDaFile.Click

    End Sub
    ''' <summary>
    ''' The menu item shares the button's save path.
    ''' </summary>
    Private Sub SalvaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles tsi_Salva.Click
        Salva_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Warns about jumps aimed at the removed line, shifts jump targets by the change in line
    ''' count, re-highlights the text and records the new count.
    ''' </summary>
    Private Sub fctbCodice_LineRemoved(sender As Object, e As FastColoredTextBoxNS.LineRemovedEventArgs) Handles fctbCodice.LineRemoved

        Dim IndexOfRemovedLine = e.Index
        If textReady = True And textLoaded = True And CorrezioneInCorso = False Then
            For Each line As String In fctbCodice.Lines
                ' The index is 0-based and jump targets are 1-based with three digits. Removing
                ' index 4 looks for "GOTO 005", with one message per matching line.
                If System.Text.RegularExpressions.Regex.IsMatch(line, "GOTO " & Format(IndexOfRemovedLine + 1, "000")) Then
                    MsgBox("Attenzione esiste un salto condizionato alla riga numero " & IndexOfRemovedLine + 1, MsgBoxStyle.Exclamation)
                End If
            Next
            Dim newLinesNumber As Integer
            newLinesNumber = fctbCodice.Lines.Count
            ' The shift is negative. For example, 10 lines becoming 9 gives -1.
            lineInsertedRemoved(sender, IndexOfRemovedLine, newLinesNumber - numRighe)

            'regola il formato
            Dim pS As New FastColoredTextBoxNS.Place(30, fctbCodice.LinesCount - 1)
            ' The highlight range ends at column 30 of the last line.
            Dim rangeS As New FastColoredTextBoxNS.Range(fctbCodice)
            rangeS.End = pS

            SyntaxHighlight(New FastColoredTextBoxNS.TextChangedEventArgs(rangeS))
            ' Stored after renumbering so the next removal measures against the current count.
            numRighe = newLinesNumber
        End If

    End Sub
    ''' <summary>
    ''' Always shifts jump targets by 1, whatever the actual change in line count, then
    ''' re-highlights and records the count.
    ''' </summary>
    Private Sub fctbCodice_LineInserted(sender As Object, e As FastColoredTextBoxNS.LineInsertedEventArgs) Handles fctbCodice.LineInserted

        Dim IndexOfInsertedLine = e.Index
        If textReady = True And textLoaded = True And CorrezioneInCorso = False Then
            lineInsertedRemoved(sender, IndexOfInsertedLine, 1)
            'regola il formato
            Dim pS As New FastColoredTextBoxNS.Place(30, fctbCodice.LinesCount - 1)
            Dim rangeS As New FastColoredTextBoxNS.Range(fctbCodice)
            rangeS.End = pS

            SyntaxHighlight(New FastColoredTextBoxNS.TextChangedEventArgs(rangeS))
            numRighe = fctbCodice.Lines.Count
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the text with GOTO targets shifted by incremento, relative to indexNewLine.
    ''' </summary>
    Private Function lineInsertedRemoved(sender As Object, indexNewLine As Integer, incremento As Integer)
        Try

            If textLoaded = True And textReady = True Then

                ' When the count equals the last recorded one, the call does nothing. This stops
                ' repeated events for the same change from renumbering twice.
                If fctbCodice.Lines.Count <> numeroRighefctb Then
                    textReady = False
                    Dim posizione As FastColoredTextBoxNS.Place = fctbCodice.Selection.Start
                    Dim testoRinumerato As String = ""
                    Dim i As Integer = 0

                    Dim TestoCorrente As String
                    TestoCorrente = fctbCodice.Text
                    For Each line As String In fctbCodice.Lines
                        If System.Text.RegularExpressions.Regex.IsMatch(line, "GOTO\s[0-9]{3,4}") Then
                            ' Reads the three characters after the first "GOTO ". VB converts this
                            ' string to a number for the comparisons and the addition below.
                            Dim oldNumber As String = line.Substring(line.IndexOf("GOTO ") + 5, 3)
                            ' Example with indexNewLine 4 and shift -1: GOTO 008 becomes 007, GOTO
                            ' 005 becomes 004, and GOTO 004 stays.
                            If incremento < 0 Then
                                If oldNumber > indexNewLine Then
                                    ' Replace changes every occurrence of that exact target within
                                    ' the line.
                                    line = line.Replace("GOTO " & oldNumber, "GOTO " & Format(oldNumber + incremento, "000"))
                                End If
                            Else
                                ' Example with indexNewLine 3 and shift 1: at caret column 0, GOTO
                                ' 003 becomes 004 and GOTO 002 stays. At a caret column above 0,
                                ' GOTO 003 stays and GOTO 004 becomes 005.
                                If posizione.iChar > 0 Then
                                    If oldNumber > indexNewLine Then
                                        line = line.Replace("GOTO " & oldNumber, "GOTO " & Format(oldNumber + incremento, "000"))
                                    End If
                                Else

                                    If oldNumber >= indexNewLine Then
                                        line = line.Replace("GOTO " & oldNumber, "GOTO " & Format(oldNumber + incremento, "000"))
                                    End If
                                End If
                            End If

                        End If

                        ' Lines are rejoined with CrLf except after the last line, so no extra
                        ' line is added.
                        testoRinumerato = testoRinumerato & line
                        If i < fctbCodice.Lines.Count - 1 Then
                            testoRinumerato = testoRinumerato & vbCrLf
                        End If
                        i += 1

                    Next
                    ' The replacement raises line events. textReady is False here, so they are
                    ' ignored.
                    fctbCodice.Text = testoRinumerato
                    textReady = True

                    ' Recording the new count makes the next event with an unchanged count return
                    ' early.
                    numeroRighefctb = fctbCodice.Lines.Count
                    ' Scrolls to the line just before the changed index.
                    fctbCodice.Navigate(indexNewLine - 1)
                End If
            End If
        Catch ex As Exception
            textReady = True
            MsgBox(ex.Message & " GestioneFormule - lineInsertedRemoved", MsgBoxStyle.Exclamation)
        End Try
    End Function
End Class
