Imports System.Data.SqlClient
Imports C1.Win.C1Ribbon
Imports FastColoredTextBoxNS

Partial Public Class GestioneFormule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one item per known word, using image index 0 for functions, 1 for tables and 2 for
    ''' values, each with a tooltip title and text. In every AutocompleteItem the word is both the
    ''' inserted text and the menu text. Words in snipFunct or snipData that match no Case are left
    ''' out of the menu, while unmatched snipTable words still appear as plain snippets.
    ''' </summary>
    Private Sub BuildAutocompleteMenu()
        Dim items As New List(Of AutocompleteItem)
        Dim words As New List(Of String)

        ' Items appear in the order of the three loops: all recognised functions, then tables,
        ' then values, each group in the order of its source array.
        For Each item In snipFunct
            ' Each word is compared with the Case literals in turn. A word listed twice in
            ' snipFunct produces two identical menu entries.
            Select Case item

                'Tabella / Sangue / DateSpeciali
                Case "SIimponibile"
                    ' Tooltip text uses vbCrLf for new lines and vbTab to indent examples. Doubled
                    ' quotes inside the literal appear as single quote characters, so the user
                    ' sees SIimponibile("01/01/2015").
                    items.Add(New AutocompleteItem(item, 0, item, "Funzione: Imponibile Sala Incisione", "Restituisce l'imponibile convenzionale applicato ai brani per i quali devono ancora essere versati i contributi " & vbCrLf & "Possibili input:" & vbCrLf & vbTab & "SIimponibile(KD(n))," & vbCrLf & "Esempio:" & vbCrLf & vbTab & "SIimponibile(""01/01/2015"")" & vbCrLf & vbTab & "SIimponibile(KD(3))"))
                Case "SIcontributi"
                    items.Add(New AutocompleteItem(item, 0, item, "Funzione: Contributi Sala Incisione", "Restituisce il valore dell'importo calcolato sull'imponibile convenzionale e applicato ai brani ancora da versare" & vbCrLf & "Possibili input:" & vbCrLf & vbTab & "SIcontributi(KD(n))," & vbCrLf & "Esempio:" & vbCrLf & vbTab & "SIcontributi(""01/01/2015"")" & vbCrLf & vbTab & "SIcontributi(KD(3))"))
                Case "SIgiorni"
                    items.Add(New AutocompleteItem(item, 0, item, "Funzione: Numero giorni Contribuiti Sala Incisione", "Restituisce il numero dei giorni su cui pagare i contribuiti" & vbCrLf & "Possibili input:" & vbCrLf & vbTab & "SIgiorni(KD(n))," & vbCrLf & "Esempio:" & vbCrLf & vbTab & "SIgiorni(""01/01/2015"")" & vbCrLf & vbTab & "SIgiorni(KD(3))"))
                'Tabella / Sangue / Storico
                Case "Storico"
                    ' As in every function Case, only the bare name is inserted. The user types
                    ' the opening bracket and the arguments after picking it.
                    items.Add(New AutocompleteItem(item, 0, item, "Funzione: Storico", "Restituisce un valore proveniente dallo storico. E' necessario specificare il periodo di riferimento." & vbCrLf & "Possibili input:" & vbCrLf & vbTab & "Storico(DP(n), variabileData)," & vbCrLf & vbTab & "Storico(RV(n), variabileData)," & vbCrLf & vbTab & "Storico(ST(n), variabileData)," & vbCrLf & vbTab & "Storico(VM(n), variabileData)" & vbCrLf & "Esempio:" & vbCrLf & vbTab & "Storico(DP(255), ""01/01/2015"")" & vbCrLf & vbTab & "Storico(RV(200), KD(1))"))

                Case "Arrotonda"
                    items.Add(New AutocompleteItem(item, 0, item, "Funzione: Arrotonda", "Consente di arrotondare un dato numerico ad un numero di cifre decimali pari a quelle indicate nel primo parametro." & vbCrLf & "Possibili input:" & vbCrLf & vbTab & "Arrotonda(n.n, DP(n))" & vbCrLf & "Esempio:" & vbCrLf & vbTab & "Arrotonda(1, DP(2500)) -> arrotonda all'unità" & vbCrLf & vbTab & "Arrotonda(0.01, DP(2500)) -> arrotonda alla seconda cifra decimale"))
                Case "ArrotondaSup"
                    items.Add(New AutocompleteItem(item, 0, item, "Funzione: Arrotonda Superiore", "Consente di arrotondare un dato numerico per eccesso ad un numero di cifre decimali pari a quelle indicate nel primo parametro." & vbCrLf & "Possibili input:" & vbCrLf & vbTab & "ArrotondaSup(n.n, DP(n))" & vbCrLf & "Esempio:" & vbCrLf & vbTab & "ArrotondaSup(1, DP(2500)) -> arrotonda all'unità" & vbCrLf & vbTab & "ArrotondaSup(0.01, DP(2500)) -> arrotonda alla seconda cifra decimale"))
                Case "ArrotondaInf"
                    items.Add(New AutocompleteItem(item, 0, item, "Funzione: Arrotonda Inferiore", "Consente di arrotondare un dato numerico per difetto ad un numero di cifre decimali pari a quelle indicate nel primo parametro." & vbCrLf & "Possibili input:" & vbCrLf & vbTab & "ArrotondaInf(n.n, DP(n))" & vbCrLf & "Esempio:" & vbCrLf & vbTab & "ArrotondaInf(1, DP(2500)) -> arrotonda all'unità" & vbCrLf & vbTab & "ArrotondaInf(0.01, DP(2500)) -> arrotonda alla seconda cifra decimale"))
                Case "Azzera"
                    items.Add(New AutocompleteItem(item, 0, item, "Funzione: Azzera", "Consente di azzerare una variabile singola o un insieme di variabili contigue all'interno di una tabella." & vbCrLf & "Possibili input:" & vbCrLf & vbTab & "Azzera(DP(n))" & vbCrLf & vbTab & "Azzera(KK(n))" & vbCrLf & vbTab & "Azzera(KD(n))" & vbCrLf & vbTab & "Azzera(DP(n, n))" & vbCrLf & vbTab & "Azzera(KK(n, n))" & vbCrLf & vbTab & "Azzera(KD(n, n))"))
                Case "Converti"
                    items.Add(New AutocompleteItem(item, 0, item, "Funzione: Converti", "Consente di convertire un valore di tipo numerico o data in caratteri." & vbCrLf & "Possibili input:" & vbCrLf & vbTab & "Converti(DP(n))" & vbCrLf & "Esempio:" & vbCrLf & vbTab & "Converti(1) -> trasforma il numero 1 nel carattere ""1""" & vbCrLf & vbTab & "Converti(DP(256)) -> trasforma il contenuto del DP(256) in un insieme di caratteri"))
                Case "GGCalendario"
                    ' The underscore continues the statement onto the next line. This tooltip ends
                    ' after the second input form, without an example block.
                    items.Add(New AutocompleteItem(item, 0, item, "Funzione: GGCalendario", "Calcola il numero di giorni intercorrenti tra due date." & vbCrLf & "Possibili input:" & vbCrLf & vbTab & "GGCalendario(KD(nnnn), ""gg/mm/aaaa"")," & vbCrLf & vbTab & _
                                       "GGCalendario(""gg/mm/aaaa"", DP(nnnn))"))

                Case "GGCalendarioInfraSet"
                    items.Add(New AutocompleteItem(item, 0, item, "Funzione: GGCalendarioInfraSet", "Calcola il numero di giorni intercorrenti tra due date, escludendo le domeniche." & vbCrLf & "Possibili input:" & vbCrLf & vbTab & "GGCalendarioInfraSet(KD(nnnn), ""gg/mm/aaaa"")," & vbCrLf & vbTab & _
                                       "GGCalendarioInfraSet(""gg/mm/aaaa"", DP(nnnn))"))

                Case "NumeroSettimana"
                    items.Add(New AutocompleteItem(item, 0, item, "Funzione: NumeroSettimana", "Calcola il numero della settimana in cui cade il giorno indicato." & vbCrLf & "Possibili input:" & vbCrLf & vbTab & "NumeroSettimana(""gg/mm/aaaa"")," & vbCrLf & vbTab & _
                                       "NumeroSettimana(DP(nnnn))"))

                Case "ImpostaMese"
                    items.Add(New AutocompleteItem(item, 0, item, "Funzione: ImpostaMese", "???"))

                Case "ImpostaAnno"
                    items.Add(New AutocompleteItem(item, 0, item, "Funzione: ImpostaAnno", "???"))

                Case "AddComunaleA"
                    items.Add(New AutocompleteItem(item, 0, item, "Funzione: AddComunaleA", "???"))

                Case "AddComunaleS"
                    items.Add(New AutocompleteItem(item, 0, item, "Funzione: AddComunaleS", "???"))

            End Select
        Next

        For Each item In snipTable
            Select Case item
                'Tabella / Sangue / DatiPercipienti
                Case "DP("
                    ' Table words end with an opening bracket, so choosing DP( leaves the caret
                    ' ready for the index. For example, typing 255) afterwards gives DP(255).
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella: Dati Percipienti", "una tabella contenente 3000 valori che possono essere di 3 tipi:" & vbCrLf & vbCrLf & vbTab & "Numeri" & vbCrLf & vbTab & "Testo (massimo 10 Caratteri)" & vbCrLf & vbTab & "Date" & vbCrLf & "Vi è poi una seconda divisione formale" & vbCrLf & vbTab & "1-100: Dati non formattati (possono non seguire i 3 tipi citati sopra)" & vbCrLf & vbTab & "101-250: Testo" & vbCrLf & vbTab & "251-300: Date" & vbCrLf & vbTab & "301-2000: Numeri" & vbCrLf & vbTab & "2001-3000: Liberi e modificabili sia in tipo che in contenuto dall’utente"))
                'Tabella / Sangue / DatiAusiliarioMese
                Case "AM("
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella: Ausiliaria Mese", "Utilizza i dati dell'omonima tabella, è divisa come segue" & vbCrLf & vbCrLf & vbTab & "1 - Carattere" & vbCrLf & vbTab & "2-5 - Data" & vbCrLf & vbTab & "6-40 - Numeri"))
                'Tabella / Sangue / DatiEroganti
                Case "ER(""FS_SG"")"
                    ' These two items insert a complete call, ER("FS_SG") or ER("FS_MO"), because
                    ' the doubled quotes in the Case literal become single quote characters. The
                    ' source array must hold exactly that text for the Case to match.
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella: Dati Eroganti", "Fondo solidarietà Soggetto, a seconda del valore della media occupazionale otteniamo:" & vbCrLf & vbCrLf & vbTab & "Media Occupazionale > 15 -> S" & vbCrLf & vbTab & "Media Occupazionale > 5 e <= 15 -> SC" & vbCrLf & vbTab & "In tutti gli altri casi -> N"))
                Case "ER(""FS_MO"")"
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella: Dati Eroganti", "Fondo solidarietà Media Occupazionale, indica la forza lavoro nei sei mesi precedenti"))
                'Tabella / Sangue / VariabilePerGestioneFormule
                Case "KD("
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella: Variabile interna Data", "Variabile contenente una data" & vbCrLf & "Ammette valori da 1 a 999"))
                Case "KK("
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella: Variabile interna Numero", "Variabile contenente un numero" & vbCrLf & "Ammette valori da 1 a 999"))
                Case "KA("
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella: Variabile interna Caratteri", "Variabile contenente dei caratteri" & vbCrLf & "Ammette valori da 1 a 999"))
                'Tabella / Sangue / RisultatiResidenza
                Case "RC(" & ControlChars.Quote
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella: Residenza Comune", "Restituisce il codice comune di residenza alla data specificata"))
                Case "RR(" & ControlChars.Quote
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella: Residenza Regione", "Restituisce il codice regione di residenza alla data specificata"))
                Case "RS(" & ControlChars.Quote
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella: Residenza Regione (sigla)", "Restituisce la sigla della regione di residenza alla data specificata"))
                'Tabella / Sangue / RisultatiVoce
                Case "RV("
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella: Risultati Voce", "Restituisce il risultato di una voce"))
                'Tabella / Sangue / Stampa
                Case "ST("
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella: Campo Stampa", "Restituisce il valore del campo stampa specificato. come segue:" & vbCrLf & vbCrLf & vbTab & "0-4 - Numeri" & vbCrLf & vbTab & "5 - Carattere"))
                'Tabella / Sangue / TabellaCategoria
                Case "TC("
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella Categoria", "Restituisce un numero dalla tabella Categoria" & vbCrLf & "Ammette valori da 1 a 40"))
                Case "TD("
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella Date", "Restituisce una data dalla tabella Date" & vbCrLf & "Ammette valori da 1 a 20"))
                Case "TS("
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella Servizio", "Restituisce un numero dalla tabella Servizio" & vbCrLf & "Esempio:" & vbCrLf & vbTab & "TS(44.05) -> restituisce il valore numerico della della tabella di servizio 44 alla riga 5"))
                'Tabella / Sangue / VarianteMensile
                Case "VM("
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella: Varianti Mensili", "Restituisce il valore della tabella Varianti Mensili"))
                'Tabella / Sangue / VociPrecedenti
                Case "VP("
                    items.Add(New AutocompleteItem(item, 1, item, "Tabella: Voce precedente", "Restituisce i valore ST della voce indicata" & vbCrLf & "Esempio:" & vbCrLf & vbTab & "VP(1.2) -> restituisce il valore numerico della voce 1, ST(2)" & vbCrLf & vbTab & "VP(51.5) -> restituisce i caratteri della voce 51, ST(5)"))

                ' Any other table word still gets an entry: a SnippetAutocompleteItem with the
                ' table image index and no custom tooltip text.
                Case Else
                    items.Add(New SnippetAutocompleteItem(item) With {.ImageIndex = 1})
            End Select
        Next

        'aggiunge all'elenco i campi e i valori predefiniti
        For Each item In snipData
            ' Unlike the table loop, this one has no Case Else, so an unknown value name in
            ' snipData never reaches the menu.
            Select Case item
                Case "CodCategoria"
                    items.Add(New AutocompleteItem(item, 2, item, "Valore: Codice Categoria", "Restituisce il codice categoria"))
                Case "CodPercipiente"
                    items.Add(New AutocompleteItem(item, 2, item, "Valore: Codice Percipiente", "Restituisce il codice del percipiente"))
                Case "TFRcoeff"
                    items.Add(New AutocompleteItem(item, 2, item, "Valore: Coefficiente TFR", "Restituisce il coefficiente in rapporto alla frazione di anzianità maturata nell’anno di lavoro corrente (calcolando l’anno da quando è stato assunto il dipendente in questione)"))
                Case "TFRriduz"
                    items.Add(New AutocompleteItem(item, 2, item, "Valore: Riduzione TFR", "Restituisce la riduzione in rapporto alla frazione di anzianità maturata nell’anno di lavoro corrente (calcolando l’anno da quando è stato assunto il dipendente in questione)"))

            End Select
        Next
        ' Passes the finished list to the menu in one call, so the menu always shows the result of
        ' the most recent build.
        popupMenu.Items.SetAutocompleteItems(items)
    End Sub

    ''' <summary>
    ''' Runs on KeyUp of fctbCodice. Passing True forces the menu open even
    ''' when the text before the caret would not trigger it on its own.
    ''' </summary>
    Private Sub fctbCodice_KeyUpCtrlK(sender As Object, e As KeyEventArgs) Handles fctbCodice.KeyUp
        ' KeyData combines the key with its modifiers, so the equality holds only for Ctrl+K
        ' itself. K alone or Ctrl+Shift+K do not open the menu.
        If e.KeyData = (Keys.K Or Keys.Control) Then
            popupMenu.Show(True)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The caller's ribbon combo is identified by its Name. When it is the number combo, its
    ''' position is copied into cbNumVoce, which assumes both lists share the same order. A ribbon
    ''' combo with any other name leaves the form unchanged.
    ''' </summary>
    Public Sub changeCombo(cbcombo As C1.Win.C1Ribbon.RibbonComboBox)
        If cbcombo.Name = "rbnGFcmbNumero" Then
            ' Only the index moves here. The SelectionChangeCommitted handlers below run on user
            ' choices, not on assignments made in code.
            cbNumVoce.SelectedIndex = cbcombo.SelectedIndex
        ElseIf cbcombo.Name = "rbnGFcmbDesc" Then
        End If
    End Sub

    ''' <summary>
    ''' Both voice handlers listen to SelectionChangeCommitted, which fires only when the user
    ''' commits a choice. Because of this, the mirror assignment on the next line does not re-enter
    ''' cbDescVoce's handler.
    ''' </summary>
    Private Sub cbNumVoce_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cbNumVoce.SelectionChangeCommitted
        cbDescVoce.SelectedIndex = cbNumVoce.SelectedIndex
        ' If the item's text is empty, Covo keeps its previous value, so the refresh calls below
        ' run for the last valid voice number.
        If Not cbNumVoce.SelectedItem.ToString = "" Then
            Covo = CInt(cbNumVoce.SelectedItem)
        End If

        ' The flag is cleared before aggiornaTestata and caricaCodiceDS run, so both calls see it
        ' as False for the newly chosen voice.
        textLoaded = False

        ' The header refresh runs before the code reload, here and in cbDescVoce's handler.
        aggiornaTestata()
        caricaCodiceDS()
    End Sub

    Private Sub cbDescVoce_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cbDescVoce.SelectionChangeCommitted
        ' Mirrors the index in the opposite direction, then reads Covo from cbNumVoce. The voice
        ' number therefore always comes from the number list, even when the user chose by
        ' description.
        cbNumVoce.SelectedIndex = cbDescVoce.SelectedIndex
        If Not cbNumVoce.SelectedItem.ToString = "" Then
            Covo = CInt(cbNumVoce.SelectedItem)
        End If
        ' As in the number selector's handler, the chosen voice is then loaded.
        textLoaded = False
        aggiornaTestata()
        caricaCodiceDS()
    End Sub

    Private Sub cmbTipo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbTipo.SelectionChangeCommitted
        Try
            ' Positions 2 and 4 disable all three selectors. Every other position, including -1
            ' when nothing is selected, enables them; for example, choosing the item at index 3
            ' turns cmbINPS, cmbTFR and cmbIRPEF back on.
            If cmbTipo.SelectedIndex = 2 Or cmbTipo.SelectedIndex = 4 Then
                cmbINPS.Enabled = False
                cmbTFR.Enabled = False
                cmbIRPEF.Enabled = False
            Else
                cmbINPS.Enabled = True
                cmbTFR.Enabled = True
                cmbIRPEF.Enabled = True
            End If
        Catch err As Exception
            ' Any exception raised while toggling is shown in an exclamation message box instead
            ' of propagating out of the event handler.
            MsgBox(err, MsgBoxStyle.Exclamation)
        End Try
    End Sub
End Class
