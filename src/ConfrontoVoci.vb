Imports FastColoredTextBoxNS

''' <summary>
''' Shows two tariff items side by side: the constructor lists the selected item in the left box,
''' then eseguiConfronto reloads both items and hands their line lists to mergeCode, which rewrites
''' both boxes from scratch.
''' </summary>
Public Class ConfrontoVoci
    ' dichiarazione variabile globale
    Dim ErogSelect As Integer
    ''' <summary>
    ''' Provider code and item code of the compared item, set only by eseguiConfronto; the selected
    ''' pair is set by both the constructor and eseguiConfronto.
    ''' </summary>
    Dim ErogConf As Integer
    Dim VoceSelect As Integer
    Dim VoceConf As Integer
    ''' <summary>
    ''' The brush is the background with alpha 100 and no foreground brush, so lines found only in
    ''' the selected item keep their normal text colour on a translucent red.
    ''' </summary>
    Dim redStyle As New TextStyle(Nothing, New SolidBrush(Color.FromArgb(100, 255, 95, 95)), FontStyle.Regular)
    ''' <summary>
    ''' Background for lines that appear only in the compared item.
    ''' </summary>
    Dim greenStyle As New TextStyle(Nothing, Brushes.LightGreen, FontStyle.Regular)

    ''' <summary>
    ''' Lines of the selected item as returned by db2txt.ConvertV; the list is replaced on every
    ''' comparison.
    ''' </summary>
    Dim arraySelezionato As ArrayList

    Public Sub New(selectedCovo As Integer, selectedCodE As Integer)
        Dim SCaRiTableAdapter1 As New AppEroTableAdapters.Z_SCaRiTableAdapter
        ' This local adapter, not the designer's Z_SCaRiTableAdapter1, does the first load, using
        ' GlobConnString.
        SCaRiTableAdapter1.Connection.ConnectionString = sc_SisCalc.GlobConnString

        ' La chiamata è richiesta dalla finestra di progettazione.
        ErogSelect = selectedCodE
        VoceSelect = selectedCovo
        InitializeComponent()

        ' CShort throws OverflowException if the item code is outside the Int16 range.
        arraySelezionato = db2txt.ConvertV(SCaRiTableAdapter1.GetDataBy11(ErogSelect, CShort(VoceSelect)))

        ' A plain listing with one line per element and no colouring; mergeCode clears it and
        ' writes it again when a comparison runs.
        For i = 0 To arraySelezionato.Count - 1
            fctbSelezionata.AppendText(arraySelezionato(i))
            fctbSelezionata.AppendText(vbNewLine)
        Next
    End Sub

    ' prende le voci e esegue subito il confronto tra le due voci
    Public Sub eseguiConfronto()

        ' All four codes are read again from the selectors on each call and override what the
        ' constructor stored.
        ErogSelect = SistemaElaborazione.SelettoreErog_select.CodE
        VoceSelect = SistemaElaborazione.SelettoreVoce_select.Covo
        ErogConf = SistemaElaborazione.SelettoreErog_Conf.CodE
        VoceConf = SistemaElaborazione.SelettoreVoce_conf.Covo

        If ErogSelect = ErogConf And VoceSelect = VoceConf Then
            MsgBox("Stai confrontando la stessa voce", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' An item code of zero counts as no selection.
        If VoceSelect = 0 Or VoceConf = 0 Then
            MsgBox("Seleziona due voci da confrontare", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Converto la voce da confrontare in un text
        Z_SCaRiTableAdapter1.Connection = sc_SisCalc.GlobEro
        Dim dataTable = Z_SCaRiTableAdapter1.GetDataBy11(ErogConf, CShort(VoceConf))
        Dim arrayConfronto = db2txt.ConvertV(dataTable)

        ' ricarico la voce selezionata per poterla cancellare nel caso la voce sia variata
        dataTable = Z_SCaRiTableAdapter1.GetDataBy11(ErogSelect, CShort(VoceSelect))
        arraySelezionato.Clear()
        arraySelezionato = db2txt.ConvertV(dataTable)
        mergeCode(arraySelezionato, arrayConfronto)
    End Sub

    ' effettua il confronto algoritmico e lo stampa
    Private Sub mergeCode(selezionata As ArrayList, confrontata As ArrayList)
        ' ctrl1 indexes selezionata and ctrl2 indexes confrontata, and every step appends exactly
        ' one newline to each box, so the rows stay lined up. Example: selezionata [A, X, C]
        ' against confrontata [A, B, C] gives A, X red, blank, C on the left and A, blank, B
        ' green, C on the right.
        Dim ctrl1 = 0
        Dim ctrl2 = 0
        Dim ctrlRicerca = 0
        Dim ctrlwhile = True
        Dim flagAvanti = False

        ' azzero la text sia sulla voce selezionata che confrontata
        fctbConfronto.Clear()
        fctbSelezionata.Clear()

        While ctrlwhile
            ctrlRicerca = 0
            flagAvanti = False

            ' la selezionata già comprende tutte le righe aggiunte e modificate quindi devo vedere quali mancano dalla baseline per tracciarle nella selezionata e colorarle di verde

            If ctrl2 <= confrontata.Count - 1 Then

                ' An empty selezionata is never indexed: the check below then prints every
                ' compared line green.
                If ctrl1 = selezionata.Count Then
                ElseIf selezionata(ctrl1) = confrontata(ctrl2) Then
                    ' qua vuol dire che è la stessa identica linea
                    fctbSelezionata.AppendText(selezionata(ctrl1))
                    fctbConfronto.AppendText(confrontata(ctrl2))
                    fctbSelezionata.AppendText(vbNewLine)
                    fctbConfronto.AppendText(vbNewLine)

                    ctrl1 += 1
                    ctrl2 += 1
                Else
                    ' qua vuol dire che è diversa e vado ad inserire la riga anche nella baseline come riga vuota RIASSEGNARE COLORI ai due fastcolored textbox

                    ' VADO A CERCARE SE LA RIGA SELEZIONATA SI TROVA IN BASELINE
                    ' SE LA TROVO COLORO TUTTE LE RIGHE DA CTRL2 A PUNTATORE RIGA TROVATA CON SFONDO VERDE
                    ' SE NON LA TROVO STAMPO LA RIGA CON SFONDO ROSSO NEL SELEZIONATO ED AVANZO CTRL1
                    ctrlRicerca = ctrl2
                    ' Searches forward from ctrl2 to the end of confrontata for the current
                    ' selected line, and the first match wins.
                    While ctrlRicerca <= confrontata.Count - 1 And flagAvanti = False
                        If selezionata(ctrl1) = confrontata(ctrlRicerca) Then
                            flagAvanti = True
                        Else
                            ctrlRicerca += 1
                        End If
                    End While

                    If flagAvanti Then
                        ' se esco dal while perchè ho trovato la voce colora tutte le righe da confrontare che precedono il mio puntatore
                        For i = ctrl2 To ctrlRicerca - 1
                            fctbSelezionata.AppendText(vbNewLine)
                            fctbConfronto.AppendText(confrontata(i), greenStyle)
                            fctbConfronto.AppendText(vbNewLine)

                        Next

                        ' ctrl2 jumps to the match, so the two equal lines print on the same row.
                        ctrl2 = ctrlRicerca
                        fctbConfronto.AppendText(confrontata(ctrl2))
                        fctbSelezionata.AppendText(selezionata(ctrl1))
                        fctbConfronto.AppendText(vbNewLine)
                        fctbSelezionata.AppendText(vbNewLine)

                        ctrl2 += 1
                    Else
                        ' se esco dal while perchè non ho trovato la voce va nel selezionata con colore rosso
                        fctbSelezionata.AppendText(selezionata(ctrl1), redStyle)
                        fctbSelezionata.AppendText(vbNewLine)
                        fctbConfronto.AppendText(vbNewLine)
                    End If

                    ctrl1 += 1
                End If

                ' Once the selected list is used up, the compared lines that remain print green
                ' and the loop ends.
                If ctrl1 = selezionata.Count Then
                    'uscita quando scorre tutta la selezionata

                    ctrlwhile = False
                    'coloro il resto delle righe in fondo alla baseline

                    While ctrl2 <= confrontata.Count - 1
                        fctbConfronto.AppendText(confrontata(ctrl2), greenStyle)
                        fctbConfronto.AppendText(vbNewLine)
                        fctbSelezionata.AppendText(vbNewLine)
                        ctrl2 += 1
                    End While
                End If
            Else
                ' Va a fine stampa baseline
                If ctrl2 = confrontata.Count Then
                    ' This is reached when confrontata is used up, and since ctrl2 never goes past
                    ' confrontata.Count, this branch always ends the loop and prints the selected
                    ' lines that remain in red.
                    ctrlwhile = False
                    'coloro di rosso il resto delle righe della selezionata
                    While ctrl1 <= selezionata.Count - 1
                        fctbSelezionata.AppendText(selezionata(ctrl1), redStyle)
                        fctbSelezionata.AppendText(vbNewLine)
                        fctbConfronto.AppendText(vbNewLine)
                        ctrl1 += 1
                    End While
                End If
            End If
        End While

    End Sub

End Class
