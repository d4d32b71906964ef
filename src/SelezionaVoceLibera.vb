Imports System.Data.SqlClient
''' <summary>
''' Dialog that lists the indices not used by any item of the current CodE, and copies item
''' voceDuplicante into the index the user picks.
''' </summary>
Public Class SelezionaVoceLibera
    Public voceDuplicante As Integer
    Public Erogante As Integer
    Public selettore As selettoreCovDev
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Call this before showing the form: btnOK_Click reads voceDuplicante and calls back into
    ''' selettore to refresh and select the new item.
    ''' </summary>
    Public Sub init(Voce As Integer, s As selettoreCovDev)
        voceDuplicante = Voce
        selettore = s
    End Sub

    Private Sub SelezionaVoceLibera_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim Za As New AppEroTableAdapters.Z_SCaTeTableAdapter
        Za.Connection.ConnectionString = GlobConnString

        Dim datatable As AppEro.Z_SCaTeDataTable = Nothing

        datatable = Za.GetDataCodVoci(SistemaElaborazioneStart.CodE)

        Dim j As Integer = 0
        Dim codiciUtilizzati As Integer = datatable.Rows.Count
        ' array_Voci has one slot for each index from 0 to MaxVoci, each first holding its own
        ' number. Used indices are then zeroed, so a nonzero slot marks a free index. Index 0 is
        ' never offered, because its slot already holds 0.
        Dim array_Voci(SistemaElaborazioneStart.MaxVoci) As Object
        ' Sized for MaxVoci - codiciUtilizzati entries, which equals the free count when each row's
        ' Covo is a distinct index from 1 to MaxVoci. Example: MaxVoci 5 with Covo 2 and 4 gives array_Voci
        ' 0,1,0,3,0,5 and array_Voci_Libere 1,3,5.
        Dim array_Voci_Libere(SistemaElaborazioneStart.MaxVoci - codiciUtilizzati - 1) As Object

        For i As Integer = 0 To SistemaElaborazioneStart.MaxVoci
            array_Voci(i) = i
        Next
        For i As Integer = codiciUtilizzati - 1 To 0 Step -1
            array_Voci(datatable.Rows(i).Item("Covo")) = 0
        Next
        For i As Integer = 0 To SistemaElaborazioneStart.MaxVoci
            If array_Voci(i) <> 0 Then
                array_Voci_Libere(j) = array_Voci(i)
                j = j + 1
            End If
        Next
        Me.ComboBox1.Items.AddRange(array_Voci_Libere)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both tables are copied to the chosen index before the selector is pointed at it. UpdateRV
    ''' then gets the new and old index, and the selector is refreshed again to show that change.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If IsNothing(ComboBox1.SelectedItem) Then
            MsgBox("Per porter completare l'operazione di duplicazione è necessario selezionare un indice", MsgBoxStyle.Exclamation)
        Else
            Try
                Dim Zt As New AppEroTableAdapters.Z_SCaRiTableAdapter
                Zt.Connection.ConnectionString = GlobConnString
                Zt.DuplicaVoce(ComboBox1.SelectedItem, voceDuplicante, SistemaElaborazioneStart.CodE)

                Dim Zb As New AppEroTableAdapters.Z_SCaTeTableAdapter
                Zb.Connection.ConnectionString = GlobConnString
                Zb.DuplicaVoce(ComboBox1.SelectedItem, voceDuplicante, SistemaElaborazioneStart.CodE)

                selettore.AggiornaCombo()
                selettore.Covo = ComboBox1.SelectedItem
                selettore.Aggiorna()

                Zt.UpdateRV(ComboBox1.SelectedItem, SistemaElaborazioneStart.CodE, voceDuplicante)

                selettore.AggiornaCombo()
                selettore.Covo = ComboBox1.SelectedItem
                selettore.Aggiorna()

                MsgBox("Duplicazione completata, l'assegnazione del risultato voce viene aggiornata automaticamente con l'indice della nuova voce." & vbCrLf &
                       "Le varianti mensili (VM) e altri indici relativi alla voce da cui è stata effettuata la duplicazione non sono stati modificati.", MsgBoxStyle.Exclamation)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
            ' Runs after success and after a caught exception, so the dialog closes whenever an
            ' index was chosen.
            Me.Close()
        End If
    End Sub
End Class
