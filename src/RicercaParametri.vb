Imports System.Data.SqlClient

''' <summary>
''' Finestra MDI di ricerca: trova le voci dell'erogante corrente le cui righe di codice, come le
''' mostra db2txt, contengono una porzione di testo, e/o la cui testata rispetta il filtro sui segni
''' D201-D210 costruito da RicercaSuTestate. La tabella di ricerca tiene una riga per ogni riga di
''' codice trovata (o una per voce quando si filtra solo per testata); getVoci ne dà i codici per i
''' report della scheda "Ricerca Parametri".
''' </summary>
Public Class RicercaParametri

    ''' <summary>
    ''' Vero quando la tabella contiene il risultato di una ricerca per codice: il filtro sulle
    ''' testate allora la restringe, altrimenti la riempie con tutte le voci che lo rispettano.
    ''' </summary>
    Private ricercaCodice As Boolean = False

    Public Sub chiudi()
        Me.Close()
    End Sub

    ''' <summary>
    ''' I codici delle voci presenti nella tabella, senza ripetizioni e separati da virgole, ad
    ''' esempio "12,15"; "" quando la tabella è vuota.
    ''' </summary>
    Public Function getVoci() As String
        Dim voci As New List(Of String)
        For Each riga As DataGridViewRow In dgvRisultati.Rows
            If Not voci.Contains(CStr(riga.Cells(0).Value)) Then voci.Add(CStr(riga.Cells(0).Value))
        Next
        Return String.Join(",", voci)
    End Function

    ''' <summary>
    ''' Per ogni voce di Z_SCaTe dell'erogante converte in testo le sue righe di Z_SCaRi, in ordine
    ''' di Nuri, e tiene quelle che contengono la porzione cercata senza distinguere maiuscole e
    ''' minuscole.
    ''' </summary>
    Private Sub btnCerca_Click(sender As Object, e As EventArgs) Handles btnCerca.Click
        Dim porzione As String = txtCodice.Text.Trim

        dgvRisultati.Rows.Clear()
        ricercaCodice = False
        If porzione = "" Then
            lblEsito.Text = "Inserire una porzione di codice"
            Exit Sub
        End If

        Dim testate As DataTable = leggiTabella("SELECT CoVo, DeVo FROM Z_SCaTe WHERE CodErogante = @CodE ORDER BY CoVo")
        Dim righe As DataTable = leggiTabella("SELECT * FROM Z_SCaRi WHERE CodErogante = @CodE ORDER BY CoVo, Nuri")

        For Each testata As DataRow In testate.Rows
            Dim righeVoce As DataRow() = righe.Select("CoVo = " & testata("CoVo"), "Nuri")
            For Each riga As DataRow In righeVoce
                Dim testo As String = "" & ConvertR(riga)
                If testo.IndexOf(porzione, StringComparison.OrdinalIgnoreCase) <> -1 Then
                    dgvRisultati.Rows.Add(testata("CoVo"), testata("DeVo"), riga("Nuri"), testo)
                End If
            Next
        Next
        ricercaCodice = True
        mostraEsito()
    End Sub

    ''' <summary>
    ''' Apre il filtro sulle testate; il filtro che solleva arriva a applicaFiltroTestate.
    ''' </summary>
    Private Sub btnFiltroTestate_Click(sender As Object, e As EventArgs) Handles btnFiltroTestate.Click
        Dim filtro As New RicercaSuTestate
        AddHandler filtro.E_Totalizzatori, AddressOf applicaFiltroTestate
        filtro.ShowDialog()
    End Sub

    ''' <summary>
    ''' strData è formato da clausole " AND D2xx = '+'" scritte da RicercaSuTestate. Dopo una
    ''' ricerca per codice restano solo le righe delle voci che lo rispettano; altrimenti la tabella
    ''' riceve tutte le voci dell'erogante che lo rispettano.
    ''' </summary>
    Friend Sub applicaFiltroTestate(ByVal strData As String)
        Dim testate As DataTable = leggiTabella("SELECT CoVo, DeVo FROM Z_SCaTe WHERE CodErogante = @CodE" & strData & " ORDER BY CoVo")

        If ricercaCodice Then
            Dim ammesse As New List(Of String)
            For Each testata As DataRow In testate.Rows
                ammesse.Add(CStr(testata("CoVo")))
            Next
            For i = dgvRisultati.Rows.Count - 1 To 0 Step -1
                If Not ammesse.Contains(CStr(dgvRisultati.Rows(i).Cells(0).Value)) Then dgvRisultati.Rows.RemoveAt(i)
            Next
        Else
            dgvRisultati.Rows.Clear()
            For Each testata As DataRow In testate.Rows
                dgvRisultati.Rows.Add(testata("CoVo"), testata("DeVo"), "", "")
            Next
        End If
        mostraEsito()
    End Sub

    ''' <summary>
    ''' Legge dalla connessione di lavoro, con il codice erogante passato come parametro @CodE.
    ''' </summary>
    Private Function leggiTabella(richiesta As String) As DataTable
        Dim tabella As New DataTable
        ConnectionOpenDB()
        Dim comando As New SqlCommand(richiesta, GlobEro)
        comando.Parameters.Add(New SqlParameter("@CodE", SqlDbType.Int)).Value = SistemaElaborazioneStart.CodE
        Dim adattatore As New SqlDataAdapter(comando)
        adattatore.Fill(tabella)
        Return tabella
    End Function

    Private Sub mostraEsito()
        If dgvRisultati.Rows.Count = 0 Then
            lblEsito.Text = "Nessuna voce trovata"
        Else
            lblEsito.Text = "Voci trovate: " & getVoci().Split(",").Length
        End If
    End Sub

End Class
