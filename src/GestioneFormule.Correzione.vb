Imports FastColoredTextBoxNS
Imports System.Text.RegularExpressions

Partial Public Class GestioneFormule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tidies the line holding the caret. Quoted text is set aside and backslashes become slashes.
    ''' Keyword case and the spacing around operators, parentheses and commas are normalised, and
    ''' GOTO targets are padded to three digits. The line is then replaced in the editor, with the
    ''' caret shifted by the length change. Runs on each Up/Down key event; an empty line is left
    ''' untouched.
    ''' </summary>
    Public Sub autoCorrezione(Optional ByVal spostaRiga As Integer = 0)
        ' Keywords forced to this spelling only where directly followed by an opening parenthesis,
        ' e.g. "arrotonda(" becomes "Arrotonda(".
        Dim keywordCorrette As String = "AM|DP|ER|KD|KK|KA|RC|RR|RS|RV|ST|TC|TD|TS|VM|VP|GGCalendario|GGCalendarioInfraSet|" & _
            "NumeroSettimana|Azzera|Storico|" & _
            "Arrotonda|ArrotondaInf|ArrotondaSup|AddComunaleA|AddComunaleS|" & _
            "ImpostaAnno|ImpostaMese|Converti|" & _
            "SIimponibile|SIconvertibile"

        ' Keywords that get this spelling and exactly one following space wherever they occur in
        ' the line, even when no space followed them, e.g. "goto5" becomes "GOTO 5".
        Dim keywordSeguiteDaSpazio As String = "IF|GOTO|OUT|REP|CodCategoria|CodPercipiente|TFRcoeff|TFRriduz"

        ' Matched anywhere without regard to case and rewritten in upper case, e.g. "fs_mo"
        ' becomes "FS_MO".
        Dim keywordMaiuscoli As String = "FS_MO|FS_SG"

        ' Regex fragments, escaped where needed and matched ignoring case; "=", ">" and "<" are not
        ' matched inside "<=" or ">=". The lookarounds and backslashes are stripped before an
        ' operator is written back as replacement text.
        Dim operatori As String = "\#|(?<![<>])\=|\>(?!\=)|\<(?!\=)|\<\=|\>\=|\+|\-|X|\:|\%"

        Try

            'memorizzo numero che indicherà se verrà aggiunto o eliminato un cursore e per quanti spazi
            Dim correzione As Integer = 0

            'Individua riga corrente e memorizza il numero
            Dim rigaPlace As Place
            Dim rigaRange As Range

            ' Only the selection start is used, so with a multi-line selection the first selected
            ' line is the one corrected.
            rigaPlace = fctbCodice.Selection.Start
            rigaRange = fctbCodice.GetLine(rigaPlace.iLine)

            'memorizza codice della riga corrente
            Dim varCodice As String = rigaRange.Text

            'inizializza la lista dei testi tra virgolette
            Dim lista As New List(Of String)

            'inizializzo variabile di controllo di ciclo
            Dim strOriginaleWork As String = varCodice
            Dim strAppoggio As String = ""

            CorrezioneInCorso = True

            If varCodice.Length > 0 Then

                '----------------------------------------------------------------------------------------------------------------------------------
                'Creazione lista che con nomi di file (senze le "") che potrebbero subire correzioni
                While strOriginaleWork.IndexOf("""") <> -1

                    ' Takes the text after the first remaining quote, which needs a closing quote
                    ' at index 1 or later. For `"ab" X 1` this gives `ab" X 1`, with the closing
                    ' quote at 2, so "ab" is collected. For `""` the closing quote is at 0 and
                    ' collection stops. A missing closing quote stops it too, and that text and
                    ' any later quoted text are then not protected.
                    strAppoggio = strOriginaleWork.Substring(strOriginaleWork.IndexOf("""") + 1)

                    If (strAppoggio.IndexOf("""") - 1) >= 0 Then

                        strAppoggio = strAppoggio.Substring(0, strAppoggio.IndexOf(""""))
                        lista.Add(strAppoggio)

                        'sfolto la stringa originale
                        strOriginaleWork = strOriginaleWork.Substring(strOriginaleWork.IndexOf("""") + 1 + strAppoggio.Length + 1)

                    Else

                        Exit While

                    End If

                End While

                For Each file As String In lista

                    ' Empties each collected quoted text but keeps its quote marks, e.g. `OUT "ab"
                    ' X 1` becomes `OUT "" X 1`, so no correction below can alter it; lista keeps
                    ' left-to-right order for reinsertion.
                    varCodice = varCodice.Substring(0, varCodice.IndexOf("""" & file) + 1) & varCodice.Substring(varCodice.IndexOf("""" & file) + 1 + file.Length)

                Next
                '----------------------------------------------------------------------------------------------------------------------------------

                varCodice = Regex.Replace(varCodice, "\\", "/", RegexOptions.IgnoreCase)

                'blocco la esecuzione della Highlight di codice alla fctbCodice.TextChanged
                textReady = False

                'con questa variabile verifico se ci sono state correzioni in modo da rioddinare il testo
                strOriginaleWork = varCodice

                'correggo maiuscole e minuscole delle keyword seguite da parentesi
                For Each keyword As String In keywordCorrette.Split("|")

                    'sostituisce con la ricerca case insensitive
                    varCodice = Regex.Replace(varCodice, keyword & "\(", keyword & "(", RegexOptions.IgnoreCase)

                Next

                ' For each operator only the first matching layout below is applied, and it
                ' rewrites every occurrence in the line: "R1=AA" becomes "R1 = AA", and "R1   =
                ' AA" becomes "R1 = AA".
                For Each operatore As String In operatori.Split("|")

                    'caso originale: "SE R1=AA"
                    If Regex.IsMatch(varCodice, "\S" & operatore & "\S", RegexOptions.IgnoreCase) Then

                        ' The operator touches characters on both sides somewhere in the line, so
                        ' every occurrence gets one space added on each side.
                        varCodice = Regex.Replace(varCodice, operatore, " " & Regex.Replace(operatore, "\(.*?\)|\\", "") & " ", RegexOptions.IgnoreCase)

                        'caso originale: "SE R1   =   AA"
                    ElseIf Regex.IsMatch(varCodice, "\s+" & operatore & "\s+", RegexOptions.IgnoreCase) Then

                        ' Spaces on both sides: each run of whitespace around the operator
                        ' collapses to a single space.
                        varCodice = Regex.Replace(varCodice, "\s+" & operatore & "\s+", " " & Regex.Replace(operatore, "\(.*?\)|\\", "") & " ", RegexOptions.IgnoreCase)

                    ElseIf Regex.IsMatch(varCodice, "\S" & operatore & "\s+", RegexOptions.IgnoreCase) Then

                        ' Only trailing whitespace present: the operator and its trailing
                        ' whitespace become the operator padded by one space each side, adding the
                        ' missing leading space.
                        varCodice = Regex.Replace(varCodice, operatore & "\s+", " " & Regex.Replace(operatore, "\(.*?\)|\\", "") & " ", RegexOptions.IgnoreCase)

                    ElseIf Regex.IsMatch(varCodice, "\s+" & operatore & "\S", RegexOptions.IgnoreCase) Then

                        ' Mirror case: the leading whitespace is collapsed to one space and a
                        ' trailing space is added.
                        varCodice = Regex.Replace(varCodice, "\s+" & operatore, " " & Regex.Replace(operatore, "\(.*?\)|\\", "") & " ", RegexOptions.IgnoreCase)

                    End If

                Next

                ' Spaces are added after closing parentheses only when no ")" in the line is
                ' already followed by ")", ",", whitespace or the line end. Then every ")" plus
                ' any whitespace after it becomes ") ", e.g. "ST(A)B" becomes "ST(A) B".
                If Not Regex.IsMatch(varCodice, "\)\)|\)\,|\)$|\)\s", RegexOptions.IgnoreCase) Then varCodice = Regex.Replace(varCodice, "\)\s*", ") ", RegexOptions.IgnoreCase)

                ' When any comma is directly followed by a non-space character, a space is
                ' inserted after every comma, e.g. "(A,B)" becomes "(A, B)".
                If Regex.IsMatch(varCodice, "\,\S", RegexOptions.IgnoreCase) Then

                    varCodice = Regex.Replace(varCodice, "\,", ", ", RegexOptions.IgnoreCase)

                End If

                For Each keyword As String In keywordMaiuscoli.Split("|")

                    varCodice = Regex.Replace(varCodice, keyword, keyword, RegexOptions.IgnoreCase)

                Next

                For Each keyword As String In keywordSeguiteDaSpazio.Split("|")

                    varCodice = Regex.Replace(varCodice, keyword & "(\s*)", keyword & " ", RegexOptions.IgnoreCase)

                Next

                'verifico se la linea non prevede parametri ma solo un numero minuscolo e lo sposto a due cifre
                If Regex.IsMatch(varCodice, "\sGOTO\s[0-9]{2}\s+") Then

                    ' A two-digit GOTO target between whitespace gets one leading zero, inserted
                    ' just after "GOTO " (index of GOTO plus five): " GOTO 12 " becomes " GOTO 012
                    ' ". The match is case-sensitive, but the keyword loop above has already set
                    ' the GOTO spelling. The target must be followed by whitespace, so a target
                    ' ending the line is left alone here.
                    varCodice = varCodice.Insert(varCodice.IndexOf("GOTO") + 5, "0")

                ElseIf Regex.IsMatch(varCodice, "\sGOTO\s[0-9]{1}\s+") Then

                    ' A one-digit target gets two zeros: " GOTO 5 " becomes " GOTO 005 ".
                    varCodice = varCodice.Insert(varCodice.IndexOf("GOTO") + 5, "00")

                End If

                'riordono 
                correzione = varCodice.Length - strOriginaleWork.Length

                ' Matches an empty quote pair; each Replace with a count of one fills the first
                ' remaining pair, so the saved texts go back in their original order.
                Dim myRegex As New System.Text.RegularExpressions.Regex("""""")

                'reinserisco gli elementi della lista
                For Each varFormula As String In lista
                    varCodice = myRegex.Replace(varCodice, """" & varFormula & """", 1)
                Next

                'memorizzo numero righe nella fctb
                Dim totRighe As Integer = fctbCodice.Lines.Count

                ' The line is cleared and rewritten rather than edited in place. On a line after
                ' the first, the text goes in with a leading line break. On the first line of a
                ' longer document it gets a trailing break instead, restoring the separation from
                ' the neighbouring line.
                fctbCodice.ClearCurrentLine()

                If rigaPlace.iLine > 0 Then

                    fctbCodice.InsertText(vbCrLf & varCodice)

                Else

                    If totRighe > 1 Then

                        fctbCodice.InsertText(varCodice & vbCrLf)

                    Else

                        fctbCodice.InsertText(varCodice)

                    End If

                End If

                'Posiziono il cursore
                Dim posizionePlace As Place
                ' The caret column moves by correzione. That length change was measured before the
                ' quoted texts were put back, so their lengths cancel out: a caret at column 5 of
                ' "R1=AA" moves to column 7 of "R1 = AA". If the shift would go below zero, the
                ' old column is kept, or the last character if the new line is shorter.
                If rigaPlace.iChar + correzione < 0 Then

                    If rigaPlace.iChar > varCodice.Length Then

                        posizionePlace = New Place(varCodice.Length - 1, rigaPlace.iLine)

                    Else

                        posizionePlace = New Place(rigaPlace.iChar, rigaPlace.iLine)

                    End If

                Else

                    posizionePlace = New Place(rigaPlace.iChar + correzione, rigaPlace.iLine)

                End If

                fctbCodice.Selection.Start = posizionePlace

                ' textReady is restored only on this non-empty path.
                textReady = True

            End If

            CorrezioneInCorso = False

        Catch ex As Exception

            ' Any exception is shown in a message box with its full text and is not rethrown;
            ' correction and highlighting then run again on the next change.
            MsgBox("Errore Autocorrettore - " & ex.ToString)
            textReady = True
            CorrezioneInCorso = False

        End Try

    End Sub

    ''' <summary>
    ''' Enter-key variant of autoCorrezione with the same quoted-text protection and line rewrite.
    ''' It handles only the keyword list below, parentheses, commas, operators and GOTO padding, in
    ''' that order. It does no backslash replacement, no parenthesis-keyword or upper-case keyword
    ''' spelling, and has no exception handler.
    ''' </summary>
    Private Sub autoCorrezione_ACAPO()
        Dim keywordCorrette As String = "IF|GOTO|OUT|REP|CodCategoria|CodPercipiente|TFRcoeff|TFRriduz"
        Dim operatori As String = "\#|(?<![<>])\=|\>(?!\=)|\<(?!\=)|\<\=|\>\=|\+|\-|X|\:|\%"
        Dim strAppoggio As String
        Dim correzione As Integer = 0
        Dim myPlace As Place
        Dim myRange As Range
        Dim strCodice As String
        Dim lista As New List(Of String)
        Dim strOriginale As String
        Dim strOriginaleWork As String
        Dim strAppoggio2 As String = ""

        'Rilevo dove è il cursore e che porzione di testo è presente
        myPlace = fctbCodice.Selection.Start
        myRange = fctbCodice.GetLine(myPlace.iLine)

        'estraggo riga corrente e inizializzo stringa originale
        strCodice = myRange.Text

        strOriginale = strCodice
        strOriginaleWork = strCodice
        strAppoggio = ""
        CorrezioneInCorso = True

        If strCodice.Length > 0 Then

            While strOriginaleWork.IndexOf("""") <> -1
                strAppoggio = strOriginaleWork.Substring(strOriginaleWork.IndexOf("""") + 1)
                ' Same rule as in autoCorrezione: quoted contents need at least one character and
                ' a closing quote, otherwise collection stops.
                If (strAppoggio.IndexOf("""") - 1) >= 0 Then
                    strAppoggio = strAppoggio.Substring(0, strAppoggio.IndexOf(""""))
                    'aggiungo a lista l'elemento trovato
                    lista.Add(strAppoggio)
                    'sfolto la stringa originale
                    strOriginaleWork = strOriginaleWork.Substring(strOriginaleWork.IndexOf("""") + 1 + strAppoggio.Length + 1)
                Else
                    Exit While
                End If
            End While

            For Each formula As String In lista
                'tolgo dalla riga il testo dell'elemento lasciando le virgolette
                strCodice = strCodice.Substring(0, strCodice.IndexOf("""" & formula) + 1) & strCodice.Substring(strCodice.IndexOf("""" & formula) + 1 + formula.Length)
            Next

            ' Each keyword gets this spelling and exactly one following space, e.g. "if(" becomes
            ' "IF (".
            For Each keyword As String In keywordCorrette.Split("|")

                strCodice = Regex.Replace(strCodice, keyword & "(\s*)", keyword & " ", RegexOptions.IgnoreCase)

            Next

            If Not Regex.IsMatch(strCodice, "\)\)|\)\,|\)$|\)\s", RegexOptions.IgnoreCase) Then strCodice = Regex.Replace(strCodice, "\)\s*", ") ", RegexOptions.IgnoreCase)

            If Regex.IsMatch(strCodice, "\,\S", RegexOptions.IgnoreCase) Then

                strCodice = Regex.Replace(strCodice, "\,", ", ", RegexOptions.IgnoreCase)

            End If

            For Each operatore As String In operatori.Split("|")

                If Regex.IsMatch(strCodice, "\S" & operatore & "\S", RegexOptions.IgnoreCase) Then

                    strCodice = Regex.Replace(strCodice, operatore, " " & Regex.Replace(operatore, "\(.*?\)|\\", "") & " ", RegexOptions.IgnoreCase)

                ElseIf Regex.IsMatch(strCodice, "\s+" & operatore & "\s+", RegexOptions.IgnoreCase) Then

                    strCodice = Regex.Replace(strCodice, "\s+" & operatore & "\s+", " " & Regex.Replace(operatore, "\(.*?\)|\\", "") & " ", RegexOptions.IgnoreCase)

                ElseIf Regex.IsMatch(strCodice, "\S" & operatore & "\s+", RegexOptions.IgnoreCase) Then

                    strCodice = Regex.Replace(strCodice, operatore & "\s+", " " & Regex.Replace(operatore, "\(.*?\)|\\", "") & " ", RegexOptions.IgnoreCase)

                ElseIf Regex.IsMatch(strCodice, "\s+" & operatore & "\S", RegexOptions.IgnoreCase) Then

                    strCodice = Regex.Replace(strCodice, "\s+" & operatore, " " & Regex.Replace(operatore, "\(.*?\)|\\", "") & " ", RegexOptions.IgnoreCase)

                End If

            Next

            'verifico se la linea non prevede parametri ma solo un numero minuscolo e lo sposto a due cifre
            If Regex.IsMatch(strCodice, "\sGOTO\s[0-9]{2}$") Then

                ' Unlike autoCorrezione, the GOTO target must end the line here: " GOTO 12"
                ' becomes " GOTO 012".
                strCodice = strCodice.Insert(strCodice.IndexOf("GOTO") + 5, "0")

            ElseIf Regex.IsMatch(strCodice, "\sGOTO\s[0-9]{1}$") Then

                ' A one-digit target at line end: " GOTO 7" becomes " GOTO 007".
                strCodice = strCodice.Insert(strCodice.IndexOf("GOTO") + 5, "00")

            End If

            Dim myRegex As New System.Text.RegularExpressions.Regex("""""")

            'reinserisco gli elementi della lista
            For Each formula As String In lista
                strCodice = myRegex.Replace(strCodice, """" & formula & """", 1)
            Next

            Dim totRighe As Integer = fctbCodice.Lines.Count

            ' Measured against the full original line after the quoted texts are restored, so only
            ' added or removed spaces and padding count.
            correzione = strCodice.Length - strOriginale.Length

            'cancello la riga che non è corretta
            fctbCodice.ClearCurrentLine()

            'inserisco la riga corretta
            If myPlace.iLine > 0 Then

                fctbCodice.InsertText(vbCrLf & strCodice)

            Else

                If totRighe > 1 Then

                    fctbCodice.InsertText(strCodice & vbCrLf)

                Else

                    fctbCodice.InsertText(strCodice)

                End If

            End If

            'sposto il cursore
            ' The caret keeps its line and moves right by the length change, e.g. two added spaces
            ' move column 5 to 7; a shift past the line start stops at column 0.
            fctbCodice.Selection.Start = New Place(Math.Max(0, myPlace.iChar + correzione), myPlace.iLine)

            ' As in autoCorrezione, textReady is set True only when the line was not empty.
            textReady = True

        End If

        CorrezioneInCorso = False

    End Sub

    ''' <summary>
    ''' Shared handler for the header controls: Validated on text and combo fields, ItemCheck on the
    ''' checked lists, where ItemCheck fires before the new check state is stored. Nothing is
    ''' flagged until textLoaded is True.
    ''' </summary>
    Private Sub TestataModificata(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        txtDescrizione.Validated, cmbTFR.Validated, cmbIRPEF.Validated, cmbINPS.Validated, cmbTipo.Validated, _
        clbQualifiche.ItemCheck, clbVarie.ItemCheck, _
        cmbDP1210.Validated, cmbDP1209.Validated, cmbDP1208.Validated, cmbDP1207.Validated, cmbDP1206.Validated, _
        cmbDP1205.Validated, cmbDP1204.Validated, cmbDP1203.Validated, cmbDP1202.Validated, _
        clbInibizioni.ItemCheck, cmbDP1201.Validated, txtProtezione.Validated, txtAnnotazioni.Validated

        If textLoaded Then

            testataChanged = True
            ' Runs on every qualifying event, not only the first.
            valutazioneModifiche()

        End If

    End Sub

    ''' <summary>
    ''' Resets every header field to blank. The fixed indices require clbQualifiche to hold at least
    ''' 9 items and clbInibizioni and clbVarie at least 4, or SetItemChecked throws. Unchecking an
    ''' item that was checked raises ItemCheck, so once textLoaded is True clearing the header marks
    ''' it as changed. Visibility of the protection field is not recalculated here.
    ''' </summary>
    Public Sub pulisciTestata()

        cmbDP1201.SelectedItem = " "
        cmbDP1202.SelectedItem = " "
        cmbDP1203.SelectedItem = " "
        cmbDP1204.SelectedItem = " "
        cmbDP1205.SelectedItem = " "
        cmbDP1206.SelectedItem = " "
        cmbDP1207.SelectedItem = " "
        cmbDP1208.SelectedItem = " "
        cmbDP1209.SelectedItem = " "
        cmbDP1210.SelectedItem = " "
        cmbTipo.Text = ""
        cmbTipo.SelectedValue = ""

        clbQualifiche.SetItemChecked(0, False)
        clbQualifiche.SetItemChecked(1, False)
        clbQualifiche.SetItemChecked(2, False)
        clbQualifiche.SetItemChecked(3, False)
        clbQualifiche.SetItemChecked(4, False)
        clbQualifiche.SetItemChecked(5, False)
        clbQualifiche.SetItemChecked(6, False)
        clbQualifiche.SetItemChecked(7, False)
        clbQualifiche.SetItemChecked(8, False)
        clbInibizioni.SetItemChecked(0, False)
        clbInibizioni.SetItemChecked(1, False)
        clbInibizioni.SetItemChecked(2, False)
        clbInibizioni.SetItemChecked(3, False)
        clbVarie.SetItemChecked(0, False)
        clbVarie.SetItemChecked(1, False)
        clbVarie.SetItemChecked(2, False)
        clbVarie.SetItemChecked(3, False)

        txtDataUltimaMod.Text = ""
        txtEroganteOrigine.Text = ""
        txtUtenteUltimaMod.Text = ""
        txtTipoMod.Text = ""
        txtProtezione.Text = ""
        txtAnnotazioni.Text = ""


    End Sub

    ''' <summary>
    ''' The exit menu item goes through the same unsaved-changes prompt as every other call to
    ''' CloseProcedure.
    ''' </summary>
    Private Sub tsi_Esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsi_Esci.Click

        CloseProcedure(sender, e)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        CloseProcedure(sender, e)

    End Sub

    ''' <summary>
    ''' Asks only when the status label reads exactly "Non sincronizzato". Yes saves first and No
    ''' discards; both then close the connection, close the form and store the layout. Cancel does
    ''' nothing and leaves the form open.
    ''' </summary>
    Public Sub CloseProcedure(ByVal Sender As Object, ByVal e As EventArgs)


        If ts_sincroDB.Text = "Non sincronizzato" Then

            Select Case MsgBox("Le modifiche della voce non sono state salvate" & vbCrLf & "Vuoi salvare le modifiche", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Chiudere il Gestione Formule")

                Case MsgBoxResult.Yes

                    Salva_Click(Sender, e)
                    ConnectionCloseDB()
                    Close()
                    ' Settings go to the registry through SaveSetting. Each splitter distance is
                    ' stored with its container width so GestioneFormule_Load can rescale it to
                    ' the current size.
                    SaveSetting("ALAPAGPLUS", "Galrira", "Splitter1", SplitContainer1.SplitterDistance)
                    SaveSetting("ALAPAGPLUS", "Galrira", "Splitter2", SplitContainer2.SplitterDistance)
                    SaveSetting("ALAPAGPLUS", "Galrira", "Splitter1Width", SplitContainer1.Width)
                    SaveSetting("ALAPAGPLUS", "Galrira", "Splitter2Width", SplitContainer2.Width)
                    SaveSetting("ALAPAGPLUS", "Galrira", "ZoomCodice", fctbCodice.Zoom)
                    SaveSetting("ALAPAGPLUS", "Galrira", "ZoomDesc", fctbDescrizione.Zoom)

                Case MsgBoxResult.No

                    ConnectionCloseDB()
                    Close()
                    SaveSetting("ALAPAGPLUS", "Galrira", "Splitter1", SplitContainer1.SplitterDistance)
                    SaveSetting("ALAPAGPLUS", "Galrira", "Splitter2", SplitContainer2.SplitterDistance)
                    SaveSetting("ALAPAGPLUS", "Galrira", "Splitter1Width", SplitContainer1.Width)
                    SaveSetting("ALAPAGPLUS", "Galrira", "Splitter2Width", SplitContainer2.Width)
                    SaveSetting("ALAPAGPLUS", "Galrira", "ZoomCodice", fctbCodice.Zoom)
                    SaveSetting("ALAPAGPLUS", "Galrira", "ZoomDesc", fctbDescrizione.Zoom)

                Case MsgBoxResult.Cancel


            End Select

        Else

            ConnectionCloseDB()
            Close()
            SaveSetting("ALAPAGPLUS", "Galrira", "Splitter1", SplitContainer1.SplitterDistance)
            SaveSetting("ALAPAGPLUS", "Galrira", "Splitter2", SplitContainer2.SplitterDistance)
            SaveSetting("ALAPAGPLUS", "Galrira", "Splitter1Width", SplitContainer1.Width)
            SaveSetting("ALAPAGPLUS", "Galrira", "Splitter2Width", SplitContainer2.Width)
            SaveSetting("ALAPAGPLUS", "Galrira", "ZoomCodice", fctbCodice.Zoom)
            SaveSetting("ALAPAGPLUS", "Galrira", "ZoomDesc", fctbDescrizione.Zoom)

        End If

    End Sub

    ''' <summary>
    ''' Reacts to a selection change or a released key (the space bar checks the selected item
    ''' without changing the selection), not to ItemCheck, reading the check state of item 3 at
    ''' that moment.
    ''' </summary>
    Private Sub clbVarie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbVarie.SelectedIndexChanged, clbVarie.KeyUp

        showProtezione()

    End Sub

    ''' <summary>
    ''' Item 3 of clbVarie controls the protection field. When it is checked, the annotations box
    ''' shrinks from 162 to 99 pixels, and the label and txtProtezione are shown and enabled
    ''' together.
    ''' </summary>
    Private Sub showProtezione()

        If clbVarie.GetItemChecked(3) Then

            txtAnnotazioni.Height = 99
            lblProtezione.Enabled = True
            lblProtezione.Visible = True
            txtProtezione.Visible = True
            txtProtezione.Enabled = True

        Else

            txtAnnotazioni.Height = 162
            lblProtezione.Enabled = False
            lblProtezione.Visible = False
            txtProtezione.Visible = False
            txtProtezione.Enabled = False

        End If

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Salva_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Runs on every activation, so returning to this window writes GFCovo again.
    ''' </summary>
    Private Sub GestioneFormule_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        SistemaElaborazione.SelettoreCovDev1.Covo = GFCovo

    End Sub

    ''' <summary>
    ''' E.g. Covo 7 and description "ABC" give the title "0007 - ABC".
    ''' </summary>
    Private Sub txtDescrizione_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescrizione.TextChanged

        Text = Format(Covo, "0000") & " - " & txtDescrizione.Text

    End Sub

    ''' <summary>
    ''' Restores a splitter only when both its distance and its width were saved. Registry values
    ''' come back as strings and are converted implicitly. The distance is scaled by the ratio of
    ''' current to saved width, e.g. 300 saved at width 1000 becomes 360 at width 1200.
    ''' </summary>
    Private Sub GestioneFormule_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If GetSetting("ALAPAGPLUS", "Galrira", "Splitter1", "") <> "" And GetSetting("ALAPAGPLUS", "Galrira", "Splitter1Width", "") <> "" Then

            SplitContainer1.SplitterDistance = (GetSetting("ALAPAGPLUS", "Galrira", "Splitter1", "")) * SplitContainer1.Width / GetSetting("ALAPAGPLUS", "Galrira", "Splitter1Width", "")

        End If
        If GetSetting("ALAPAGPLUS", "Galrira", "Splitter2", "") <> "" And GetSetting("ALAPAGPLUS", "Galrira", "Splitter2Width", "") <> "" Then

            SplitContainer2.SplitterDistance = (GetSetting("ALAPAGPLUS", "Galrira", "Splitter2", "")) * SplitContainer2.Width / GetSetting("ALAPAGPLUS", "Galrira", "Splitter2Width", "")

        End If

        If GetSetting("ALAPAGPLUS", "Galrira", "ZoomCodice", "") <> "" Then

            ' The saved zoom string is converted implicitly to the editor's zoom value.
            fctbCodice.Zoom = GetSetting("ALAPAGPLUS", "Galrira", "ZoomCodice", "")

        End If

        If GetSetting("ALAPAGPLUS", "Galrira", "ZoomDesc", "") <> "" Then

            fctbDescrizione.Zoom = GetSetting("ALAPAGPLUS", "Galrira", "ZoomDesc", "")

        End If

    End Sub

    ''' <summary>
    ''' Handles the editor's KeyPressing event. Enter runs autoCorrezione_ACAPO on the caret's line
    ''' only when textReady is True. Backspace or the other listed character mark a deletion; every
    ''' other key, Enter included, clears the mark.
    ''' </summary>
    Private Sub fctbCodice_KeyPressing(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles fctbCodice.KeyPressing

        If e.KeyChar = vbCr And textReady Then

            autoCorrezione_ACAPO()
            deleteFromUtente = False

        ElseIf e.KeyChar = ControlChars.Back Or e.KeyChar = "ÿ" Then

            deleteFromUtente = True

        Else

            deleteFromUtente = False

        End If


    End Sub

    ''' <summary>
    ''' Handles both KeyDown and KeyUp, so the body runs twice per key press. F1 passes the selected
    ''' text to guidaInLinea.guida. For Up/Down, autoCorrezione runs on the caret's line at each
    ''' event: the line being left on KeyDown and the line reached on KeyUp.
    ''' </summary>
    Private Sub fctbCodice_KeyDownKeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles fctbCodice.KeyUp, fctbCodice.KeyDown

        numRighe = fctbCodice.Lines.Count

        If e.KeyCode = Keys.F1 Then

            guidaInLinea.guida(fctbCodice.SelectedText)

        ElseIf e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
            '25/006/2019 introdotta verifiva riga per controllare se può contnere l'acapovirtuale alla fine
            deleteFromUtente = True
            autoCorrezione()

            ' The highlight range is built on the editor with only its end set, at column 30 of
            ' the last line. It is wrapped in TextChangedEventArgs so SyntaxHighlight can be
            ' called outside a text change.
            Dim finePlace As New Place(30, fctbCodice.LinesCount - 1)
            Dim tuttoRange As New FastColoredTextBoxNS.Range(fctbCodice)
            tuttoRange.End = finePlace
            SyntaxHighlight(New FastColoredTextBoxNS.TextChangedEventArgs(tuttoRange))

        End If

    End Sub

    ''' <summary>
    ''' Adds no behaviour to SnippetAutocompleteItem; the constructor only passes the snippet text
    ''' to the base class.
    ''' </summary>
    Private Class DeclarationSnippet
        Inherits SnippetAutocompleteItem

        Public Sub New(ByVal snippet As String)
            MyBase.New(snippet)
        End Sub

    End Class

End Class
