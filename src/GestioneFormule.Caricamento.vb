Imports FastColoredTextBoxNS
Imports System.Text.RegularExpressions

Partial Public Class GestioneFormule
	Inherits System.Windows.Forms.Form

	Private codice As New ArrayList
	Private codSalti As New ArrayList
	''' <summary>
	''' textReady is set just before the formatted text first goes into fctbCodice, so that load
	''' already runs the highlighting. textLoaded is set only after the text is in place, so the
	''' TextChanged caused by loading skips autoCorrezione. nuovaVoceFlag, CorrezioneInCorso and
	''' deleteFromUtente further decide what fctbCodice_TextChanged runs.
	''' </summary>
	Dim textLoaded As Boolean = False
	Dim textReady As Boolean = False
	Dim comboloaded As Boolean = False
	Dim nuovaVoceFlag As Boolean = False
	Dim testataChanged As Boolean = False
	Dim DSloaded As Boolean = False
	Dim CorrezioneInCorso As Boolean = False
	Dim deleteFromUtente As Boolean = False

	Dim commentStyle As TextStyle = New TextStyle(Brushes.Green, Nothing, FontStyle.Regular) 'commento zzz
	Dim tableStyle As TextStyle = New TextStyle(Brushes.Blue, Nothing, FontStyle.Bold) 'tabelle
	Dim jumpStyle As TextStyle = New TextStyle(Brushes.Brown, Nothing, FontStyle.Regular)  'salti
	Dim stringStyle As TextStyle = New TextStyle(Brushes.OrangeRed, Nothing, FontStyle.Regular)  'Stringhe
	Dim ifStyle As TextStyle = New TextStyle(Brushes.Brown, Nothing, FontStyle.Bold)  'if
	''' <summary>
	''' Only a background brush with alpha 100 is given, so an error line keeps the colours of the
	''' other styles and gets a light red band behind them.
	''' </summary>
	Dim errorStyle As TextStyle = New TextStyle(Nothing, New SolidBrush(Color.FromArgb(100, 255, 95, 95)), FontStyle.Regular)
	''' <summary>
	''' The styles ending in D are used only on fctbDescrizione, the plain-language pane.
	''' </summary>
	Dim commentStyleD As TextStyle = New TextStyle(Brushes.Green, Nothing, FontStyle.Regular) 'commento zzz
	Dim indexStyleD As TextStyle = New TextStyle(Brushes.Red, Nothing, FontStyle.Regular)  'indici
	Dim descrStyleD As TextStyle = New TextStyle(Brushes.Purple, Nothing, FontStyle.Regular)  'descrizioni
	Dim titleStyleD As TextStyle = New TextStyle(Brushes.Black, Nothing, FontStyle.Bold)  'titoli
	Dim commandStyleD As TextStyle = New TextStyle(Brushes.Blue, Nothing, FontStyle.Bold)  'comandi

	''' <summary>
	''' Most snippet entries end with an open parenthesis or quote, so after insertion the cursor
	''' sits where the argument is typed.
	''' </summary>
	Dim snipTable As String() = {"AM(", "DP(", "ER(""FS_SG"")", "ER(""FS_MO"")", "KD(", "KA(", "KK(", "RC(""", "RR(""", "RS(""", "RV(", "ST(", "TC(", "TD(", "TS(", "VM(", "VP("}
	Dim snipFunct As String() = {"Storico", "ArrotondaInf", "ArrotondaSup", "Arrotonda", "Azzera", "GGCalendario", "NumeroSettimana", "GGCalendarioInfraSet", "ImpostaMese", "ImpostaAnno", "AddComunaleA", "AddComunaleS", "Converti", "SIimponibile", "SIcontributi", "SIgiorni"}
	Dim snipData As String() = {"CodCategoria", "CodPercipiente", "TFRcoeff", "TFRriduz"}

	''' <summary>
	''' InitializeComponent must run first because every later step uses its controls. The menu
	''' waits for two typed characters and shows tooltips for 20 seconds. If CodiceVoce is zero,
	''' nothing is loaded and comboloaded stays False. Any exception becomes a message box, so the
	''' form is still built, perhaps half loaded.
	''' </summary>
	Public Sub New(ByVal CodiceVoce As Integer)
		Try
			'Form Loading
			InitializeComponent()
			Covo = CodiceVoce
			ts_sourceDB.Text = "Database: " + SistemaElaborazioneStart.GlobU.svr

			popupMenu = New AutocompleteMenu(fctbCodice)
			popupMenu.Items.ImageList = ImageList1
			popupMenu.ToolTipDuration = 20000
			popupMenu.AppearInterval = 1
			popupMenu.MinFragmentLength = 2
			popupMenu.MinimumSize = New Size(300, 100)
			BuildAutocompleteMenu()
			' The order matters: the tables come first, then the header, and last the code lines,
			' whose TextChanged triggers checking and highlighting.
			If Covo <> 0 Then
				caricaDataset()
				aggiornaTestata()
				caricaCodiceDS()
				comboloaded = True
			End If

		Catch ex As Exception
			MsgBox(ex.Message + " GestioneFormule - New", MsgBoxStyle.Exclamation)
		End Try


	End Sub


	''' <summary>
	''' Fills the general tables through GlobConnStringGen. It then rebuilds vociInUso from the Covo
	''' column of the Z_SCaTe rows returned for SistemaElaborazioneStart.CodE, read through
	''' GlobConnString. DSloaded becomes True only if every fill succeeds, so after a failure
	''' cambiamentoVoce tries the whole load again.
	''' </summary>
	Public Sub caricaDataset()
		'in questa routine si popola il dataset passato dpo dal master

		Try
			' A new list is made on each call, so repeated loads do not pile up duplicate codes.
			vociInUso = New List(Of Integer)

			Me.T_TabSCTipoTableAdapter.Connection.ConnectionString = GlobConnStringGen
			Me.T_TabSCTipoTableAdapter.Fill(AppGen1.T_TabSCTipo)

			Me.T_TabSCINPSTableAdapter.Connection.ConnectionString = GlobConnStringGen
			Me.T_TabSCINPSTableAdapter.Fill(AppGen1.T_TabSCINPS)

			Me.T_TabSCIRPEFTableAdapter.Connection.ConnectionString = GlobConnStringGen
			Me.T_TabSCIRPEFTableAdapter.Fill(AppGen1.T_TabSCIRPEF)

			Me.T_TabSCTFRTableAdapter.Connection.ConnectionString = GlobConnStringGen
			Me.T_TabSCTFRTableAdapter.Fill(AppGen1.T_TabSCTFR)

			Me.TipiTotTableAdapter.Connection.ConnectionString = GlobConnStringGen   '--- Connessione su ConnectionString Generale ---
			Me.TipiTotTableAdapter.Fill(Me.AppGen.tipiTot)

			Dim Z_SCaTeTA As New AppEroTableAdapters.Z_SCaTeTableAdapter
			Z_SCaTeTA.Connection.ConnectionString = GlobConnString   '--- Connessione su ConnectionString Eroganti ---
			Dim TVoci As AppEro.Z_SCaTeDataTable = Z_SCaTeTA.GetDataCoVoeDescr(SistemaElaborazioneStart.CodE)
			Dim nRowTVoci As Integer = TVoci.Rows.Count
			Dim ii As Integer = 0
			For ii = 0 To nRowTVoci - 1
				vociInUso.Add(CInt(TVoci.Rows(ii).Item("Covo")))
			Next
			DSloaded = True
		Catch ex As Exception
			MsgBox(ex.Message + " GestioneFormule - CaricaDataset", MsgBoxStyle.Exclamation)
		End Try
	End Sub

	''' <summary>
	''' Switches the form to another item and loads the tables only the first time. Clearing
	''' textLoaded makes the TextChanged raised by the new text skip autoCorrezione, unless
	''' nuovaVoceFlag is set, until caricaCodice sets textLoaded again.
	''' </summary>
	Public Sub cambiamentoVoce(codiceVoce As Integer)
		Covo = codiceVoce
		If Not DSloaded Then
			caricaDataset()
		End If
		textLoaded = False
		testataChanged = False
		aggiornaTestata()
		caricaCodiceDS()
	End Sub

	Public Function getErogante() As String
		Return cbErogante.Text
	End Function

	Public Function getListaNVoce() As ComboBox.ObjectCollection
		Return cbNumVoce.Items
	End Function

	Public Function getListaDVoce() As ComboBox.ObjectCollection
		Return cbDescVoce.Items
	End Function


	''' <summary>
	''' Returns the position in the list, not the code; it is -1 when nothing is selected.
	''' </summary>
	Public Function getNvoce() As Integer
		Return cbNumVoce.SelectedIndex
	End Function

	Public Function getDvoce() As Integer
		Return cbDescVoce.SelectedIndex
	End Function

	''' <summary>
	''' Needs a selection: with SelectedIndex -1 the Items lookup throws instead of returning a
	''' value.
	''' </summary>
	Public Function getNvoce_value() As Integer
		Return CInt(cbNumVoce.Items(cbNumVoce.SelectedIndex))
	End Function


	''' <summary>
	''' Lays out the rule lines in columns and puts them into the editor. codice becomes the same
	''' list that was passed in, and empty entries are changed to "" inside it. In each line, the
	''' text before the first apostrophe outside a literal is code. The first of GOTO, OUT or REP
	''' found in it starts a second column at distanzaGOTO, and any comment starts at
	''' distanzaCommenti.
	''' </summary>
	Private Sub caricaCodice(righe As ArrayList)
		Try
			codice = righe
			Dim stringa As String = ""
			Dim numrig As String = 1
			Dim strTEsto As String = ""
			Dim strSplit(), s, spl() As String
			For x = 0 To righe.Count - 1
				If IsNothing(righe(x)) Then
					righe(x) = ""
				End If
				spl = Checker.inizioNota.Split(righe(x), 2)
				s = spl(0)
				' Example with a distance of 12: "A=1 GOTO 5" splits into "A=1 " and " 5" and
				' becomes "A=1" plus spaces up to 12 characters, then "GOTO 5". PadRight never
				' shortens a longer part.
				If Regex.IsMatch(s, "GOTO") Then
					strSplit = Regex.Split(s, "GOTO")
					strSplit(1) = "GOTO" & strSplit(1)
					strSplit(0) = strSplit(0).PadRight(distanzaGOTO, " ")
					s = strSplit(0) & strSplit(1)
				ElseIf Regex.IsMatch(s, "OUT") Then
					strSplit = Regex.Split(s, "OUT")
					strSplit(1) = "OUT" & strSplit(1)
					strSplit(0) = strSplit(0).PadRight(distanzaGOTO, " ")
					s = strSplit(0) & strSplit(1)
				ElseIf Regex.IsMatch(s, "REP") Then
					strSplit = Regex.Split(s, "REP")
					strSplit(1) = "REP" & strSplit(1)
					strSplit(0) = strSplit(0).PadRight(distanzaGOTO, " ")
					s = strSplit(0) & strSplit(1)
				End If
				' The comment is moved to its column only when there is code before it; a line
				' that is only a comment keeps it at column zero.
				If spl.Count > 1 Then
					spl(1) = "'" & spl(1)
					If spl(0).Trim <> "" Then s = s.PadRight(distanzaCommenti, " ")
					s = s & spl(1)
				End If
				' The last line gets no line break, so TestoOriginale holds exactly one line per
				' row.
				If x = righe.Count - 1 Then
					strTEsto = strTEsto + s
				Else
					strTEsto = strTEsto + s + vbCrLf
				End If
			Next x
			TestoOriginale = strTEsto
			textReady = True

			' The extra trailing break leaves an empty last line, so numeroRighefctb is one more
			' than the number of rows loaded.
			fctbCodice.Text = strTEsto + vbCrLf
			numeroRighefctb = fctbCodice.Lines.Count
			textLoaded = True
		Catch ex As Exception
			MsgBox(ex.Message + " GestioneFormule - caricaCodice", MsgBoxStyle.Exclamation)
		End Try
	End Sub


	''' <summary>
	''' Reads the rows for the current CodE and Covo. db2txt.ConvertV turns them into the line list
	''' that caricaCodice formats.
	''' </summary>
	Private Sub caricaCodiceDS()
		Try

			'--- Connessione su ConnectionString Eroganti ---
			Z_SCaRiTableAdapter.Connection.ConnectionString = GlobConnString
			'--- Connessione su ConnectionString Eroganti ---

			caricaCodice(db2txt.ConvertV(Z_SCaRiTableAdapter.GetDataBy11(SistemaElaborazioneStart.CodE, Covo)))
		Catch ex As Exception
			MsgBox(ex.Message + " GestioneFormule - caricaCodiceDS", MsgBoxStyle.Exclamation)
		End Try
	End Sub

	Private Sub fctbDescrizione_TextChanged(ByVal sender As Object, ByVal e As TextChangedEventArgs) Handles fctbDescrizione.TextChanged
		SyntaxHighlightDesc(e)
	End Sub


	''' <summary>
	''' Clears the description styles on the changed range, then marks the parts by pattern. "-
	''' text" becomes a description, parenthesised text of one to five characters such as "(12)"
	''' becomes an index, and the listed words become titles and commands. "SE" is coloured only
	''' when it ends a line.
	''' </summary>
	Private Sub SyntaxHighlightDesc(ByVal e As TextChangedEventArgs)

		Try
			e.ChangedRange.ClearStyle(New Style() {commentStyleD})
			e.ChangedRange.ClearStyle(New Style() {indexStyleD})
			e.ChangedRange.ClearStyle(New Style() {descrStyleD})
			e.ChangedRange.ClearStyle(New Style() {titleStyleD})
			e.ChangedRange.ClearStyle(New Style() {commandStyleD})

			'comment highlighting
			e.ChangedRange.SetStyle(commentStyleD, "\[(.)*\]")
			'indici commento fctbDescrizione

			e.ChangedRange.SetStyle(descrStyleD, "\-\s(.)*")
			e.ChangedRange.SetStyle(indexStyleD, "\((.){1,5}\)")
			e.ChangedRange.SetStyle(titleStyleD, "Confronto|Assegnamento|Azzera|Arrotonda|ArrotondaInf|ArrotondaSup|Riga vuota o Commento")
			e.ChangedRange.SetStyle(commandStyleD, "(SE\r\n|VA ALLA RIGA|\=\r\n|DIVERSO DA|MAGGIORE DI|MINORE DI|MAGGIORE O UGUALE DI|MINORE O UGUALE DI|IMPOSTA \(MESE\)|IMPOSTA \(ANNO\)|IMPOSTA ADD. COMUNALE|IMPOSTA ADD. COMUNALE (CUD)|PRELEVA VALORE DA STORICO _ PERIODO:|CODICE CATEGORIA|CODICE PERCIPIENTE|COEFFICIENTE T.F.R.|RIDUZIONE T.F.R.|CODICE COMUNE DI RESIDENZA AL|CODICE REGIONE DI RESIDENZA AL|SIGLIA REGIONE DI RESIDENZA AL|DIFFERENZA TRA LE DUE DATE|NUMERO DELLA SETTIMANA|CALCOLO IMPONIBILE SALA INCISIONE|CALCOLO CONTRIBUTI SALA INCISIONE|NUMERO DI GIORNI PER CALCOLO CONTRIBUTI)")
		Catch ex As Exception
			MsgBox(ex.Message + " GestioneFormule - SyntaxHighlightDesc", MsgBoxStyle.Exclamation)
		End Try
	End Sub


	''' <summary>
	''' Runs only once the text is ready or a new item is being made, and never while
	''' CorrezioneInCorso is True. autoCorrezione comes first so that highlighting and
	''' valutazioneModifiche see the corrected text.
	''' </summary>
	Private Sub fctbCodice_TextChanged(ByVal sender As Object, ByVal e As TextChangedEventArgs) Handles fctbCodice.TextChanged
		' testo della fctbcodice modificato

		Try
			If (textReady Or (nuovaVoceFlag = True)) And (CorrezioneInCorso = False) Then
				numeroRiga = codice.Count
				' Line count of the editor itself, including the trailing empty line.
				numeroRiga = fctbCodice.Lines.Count
				If (textLoaded Or (nuovaVoceFlag = True)) And (deleteFromUtente = False) Then
					autoCorrezione(0)
				End If
				SyntaxHighlight(e)
				valutazioneModifiche()
			End If
		Catch ex As Exception
			MsgBox(ex.Message + " GestioneFormule - fctbCodice_TextChanged", MsgBoxStyle.Exclamation)
		End Try
	End Sub

	''' <summary>
	''' Rechecks every line of the editor, but changes colours only inside e.ChangedRange. It also
	''' makes codice match the editor: extra lines are appended and changed lines overwritten, while
	''' entries past the editor's end are kept. The error grid is rebuilt from descrizioneErrori,
	''' Error_Warning and posizioneErrori, read side by side by index.
	''' </summary>
	Private Sub SyntaxHighlight(ByVal e As TextChangedEventArgs)

		Try
			e.ChangedRange.ClearStyle(New Style() {errorStyle})
			e.ChangedRange.ClearStyle(New Style() {commentStyle})
			e.ChangedRange.ClearStyle(New Style() {tableStyle})
			e.ChangedRange.ClearStyle(New Style() {jumpStyle})
			e.ChangedRange.ClearStyle(New Style() {ifStyle})
			Dim err As New ArrayList
			err.Clear()
			descrizioneErrori.Clear()
			Error_Warning.Clear()
			posizioneErrori.Clear()

			' Row 0 is the header and is kept; all data rows are removed.
			fgErrori.Rows.RemoveRange(1, fgErrori.Rows.Count - 1)
			' Splitting on carriage return alone leaves the line feed at the start of each later
			' piece; the Trim below removes it along with tabs and spaces.
			Dim Lines As String() = fctbCodice.Text.Split(ControlChars.Cr)

			For i = 0 To Lines.Count - 1
				Lines(i) = Lines(i).Replace(vbTab, "")
				Lines(i) = Lines(i).Trim

				' Line numbers given to check are 1-based. A False result puts the trimmed line
				' text into err.
				If Not check(i + 1, Lines(i), Covo) Then err.Add(Lines(i))
				If i > codice.Count - 1 Then codice.Add(Lines(i))
				If (Lines.Count > 0) And (Lines(i) <> codice(i)) Then codice(i) = Lines(i)
			Next

			'comment highlighting, stringhe, etc. zzz

			e.ChangedRange.SetStyle(stringStyle, "\""[\S]*\""")

			' From the first apostrophe to the end of the line, using multiline mode so $ matches
			' at each line end.
			e.ChangedRange.SetStyle(commentStyle, "(?m)(')+(.|)*$")

			''Codice tabelle interne
			e.ChangedRange.SetStyle(tableStyle, "AM|DP|ER|KD|KK|KA|RC|RR|RS|RV|ST|TC|TD|TS|VM|VP")

			''Codice di salto
			e.ChangedRange.SetStyle(jumpStyle, "GOTO|OUT|REP")
			e.ChangedRange.SetStyle(ifStyle, "IF")

			Dim scan As Integer

			' Each failing line is used as a regex, so its \ * . ? [ ] { } ^ $ | and ( ) + - : / are
			' escaped first. Any identical text in the changed range then gets the error background,
			' including copies of the line elsewhere.
			For scan = 0 To err.Count - 1
				If err.Item(scan) <> "" Then

					err.Item(scan) = Regex.Replace(err.Item(scan), "[\\*.?\[\]{}^$|]", "\$&")

					err.Item(scan) = err.Item(scan).replace("(", "\(")

					err.Item(scan) = err.Item(scan).replace(")", "\)")

					err.Item(scan) = err.Item(scan).replace("+", "\+")

					err.Item(scan) = err.Item(scan).replace("-", "\-")

					err.Item(scan) = err.Item(scan).replace(":", "\:")

					err.Item(scan) = err.Item(scan).replace("/", "\/")

					e.ChangedRange.SetStyle(errorStyle, err.Item(scan))
				End If
			Next
			' Grid rows start at 1 because of the header row. Column 1 holds the line position
			' that fgErrori_DoubleClick reads back.
			For i = 0 To descrizioneErrori.Count - 1
				fgErrori.Rows.Add()
				fgErrori(i + 1, 0) = Error_Warning(i)
				fgErrori(i + 1, 1) = posizioneErrori(i)
				fgErrori(i + 1, 2) = descrizioneErrori(i)
			Next

		Catch ex As Exception
			MsgBox(ex.Message + " GestioneFormule - SyntaxHighlight", MsgBoxStyle.Exclamation)
		End Try

	End Sub

	Private Sub fgErrori_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgErrori.Resize
		' The description column takes the remaining width, less 30 pixels of margin.
		fgErrori.Cols.Item(2).Width = fgErrori.Width - fgErrori.Cols.Item(0).Width - fgErrori.Cols.Item(1).Width - 30
	End Sub

	''' <summary>
	''' MouseRow is -1 outside the rows and 0 on the header; both are ignored. The stored position
	''' is 1-based, while Navigate takes a 0-based line.
	''' </summary>
	Private Sub fgErrori_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgErrori.DoubleClick
		Dim iRow As Integer = fgErrori.MouseRow

		If iRow > 0 Then
			Dim riga As Integer = fgErrori(iRow, 1)
			fctbCodice.Navigate(riga - 1)
		End If
	End Sub


	''' <summary>
	''' Runs on key release, so the caret has already moved. The 0-based line under it goes through
	''' Checker.syntax, Parser.parsa_riga and traduci. Setting fctbDescrizione.Text then fires
	''' SyntaxHighlightDesc.
	''' </summary>
	Private Sub fctbCodice_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fctbCodice.KeyUp

		Try
			Dim riga As Integer = fctbCodice.Selection.Start.iLine

			Dim testo As String = fctbCodice.GetLineText(riga)

			Dim syntax As String = Checker.syntax(riga, testo)

			fctbDescrizione.Text = traduci(Parser.parsa_riga(testo, syntax), testo)

		Catch ex As Exception
			MsgBox(ex.Message + " GestioneFormule - fctbCodice_KeyDown", MsgBoxStyle.Exclamation)
		End Try

	End Sub

	''' <summary>
	''' Uses the line under the mouse point rather than the caret, then builds the same description
	''' as the key handler.
	''' </summary>
	Private Sub fctbCodice_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fctbCodice.Click
		Try
			Dim riga As Integer = fctbCodice.PointToPlace(e.Location).iLine

			Dim testo As String = fctbCodice.GetLineText(riga)

			Dim syntax As String = Checker.syntax(riga, testo)

			fctbDescrizione.Text = traduci(Parser.parsa_riga(testo, syntax), testo)
		Catch ex As Exception
			MsgBox(ex.Message + " GestioneFormule - fctbCodice_Click", MsgBoxStyle.Exclamation)
		End Try
	End Sub

	Public Sub tsButtonSave_Click(sender As Object, e As EventArgs) Handles tsButtonSave.Click
		saveFile()
	End Sub

	Private Sub tsButtonOpen_Click(sender As Object, e As EventArgs) Handles tsButtonOpen.Click
		openFile()
	End Sub

	''' <summary>
	''' Search and replace use the editor's own dialogs, so they act on fctbCodice's text and fire
	''' its TextChanged as usual.
	''' </summary>
	Private Sub tsButtonSearch_Click(sender As Object, e As EventArgs) Handles tsButtonSearch.Click
		fctbCodice.ShowFindDialog()
	End Sub

	Private Sub tsButtonReplace_Click(sender As Object, e As EventArgs) Handles tsButtonReplace.Click
		fctbCodice.ShowReplaceDialog()
	End Sub

End Class
