''' <summary>
''' Asks for a description and a free entry number, and exposes them in Nuova_Descr and Nuova_Voce
''' once the modal dialog closes. Both are reset to empty and 0 on load and on cancel, so a number
''' of 0 tells the caller that nothing was created.
''' </summary>
Public Class NuovaVoce

    Public Nuova_Descr As String
    Public Nuova_Voce As Integer

    Private Sub btmOk_Click(sender As Object, e As EventArgs) Handles btmOk.Click
        If txtDescrizione.Text = "" Or cmbNumeroVoce.SelectedItem = Nothing Then 'nel caso non si siano compilati tutti i campi necessari
            MsgBox("è necessario compilare entrambi i campi", MsgBoxStyle.Exclamation)
        Else
            Nuova_Voce = cmbNumeroVoce.SelectedItem
            Nuova_Descr = txtDescrizione.Text

            Me.Close()
        End If
    End Sub

    Private Sub btmAnnulla_Click(sender As Object, e As EventArgs) Handles btmAnnulla.Click
        Nuova_Descr = ""
        Nuova_Voce = 0
        Me.Close()
    End Sub

    Private Sub NuovaVoce_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Nuova_Descr = ""
        Nuova_Voce = 0



        Dim Z_SCaTeAdapter As New AppEroTableAdapters.Z_SCaTeTableAdapter
        Z_SCaTeAdapter.Connection.ConnectionString = sc_SisCalc.GlobConnString
        Dim dtbl_Z_SCaTe As AppEro.Z_SCaTeDataTable = Nothing
        dtbl_Z_SCaTe = Z_SCaTeAdapter.GetDataCodVoci(SistemaElaborazioneStart.CodE)

        Dim codiciUtilizzati As Integer = dtbl_Z_SCaTe.Rows.Count
        Dim flag_Esci As Boolean = False

        Dim i As Integer
        Dim j As Integer = 0

        Dim array_Voci(SistemaElaborazioneStart.MaxVoci) As Object
        ' This array holds MaxVoci minus the used codes. For example, with MaxVoci 5 and codes 2
        ' and 4 in use, array_Voci becomes 0,1,0,3,0,5 and the free list is 1,3,5. This assumes
        ' the used codes are distinct and lie between 1 and MaxVoci.
        Dim array_Voci_Libere(SistemaElaborazioneStart.MaxVoci - codiciUtilizzati - 1) As Object


        For i = 0 To SistemaElaborazioneStart.MaxVoci
            array_Voci(i) = i
        Next

        ' Used codes are overwritten with 0, and slot 0 already holds 0, so 0 is never offered.
        For i = codiciUtilizzati - 1 To 0 Step -1
            array_Voci(CType(dtbl_Z_SCaTe.Rows(i).Item("Covo"), Integer)) = 0
        Next


        For i = 0 To SistemaElaborazioneStart.MaxVoci
            If array_Voci(i) <> 0 Then

                array_Voci_Libere(j) = array_Voci(i)
                j = j + 1

            End If
        Next

        cmbNumeroVoce.Items.AddRange(array_Voci_Libere)

    End Sub
End Class
