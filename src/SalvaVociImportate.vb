''' <summary>
''' Chiede, per ogni voce dell'importazione di gruppo, che cosa farne. init mostra "codice -
''' descrizione" e apre la finestra in modo modale; alla chiusura scelta vale "s" (salva questa),
''' "n" (non salvarla), "t" (salva questa e tutte le seguenti) o "z" (interrompi l'importazione).
''' Chiudere la finestra senza scegliere vale "n".
''' </summary>
Public Class SalvaVociImportate

    Public scelta As String = "n"

    Public Sub init(testo As String)
        Me.lblVoce.Text = testo

        Me.ShowDialog()
    End Sub

    Private Sub btnSalva_Click(sender As Object, e As EventArgs) Handles btnSalva.Click
        scelta = "s"
        Me.Close()
    End Sub

    Private Sub btnNonSalvare_Click(sender As Object, e As EventArgs) Handles btnNonSalvare.Click
        scelta = "n"
        Me.Close()
    End Sub

    Private Sub btnSalvaTutte_Click(sender As Object, e As EventArgs) Handles btnSalvaTutte.Click
        scelta = "t"
        Me.Close()
    End Sub

    Private Sub btnInterrompi_Click(sender As Object, e As EventArgs) Handles btnInterrompi.Click
        scelta = "z"
        Me.Close()
    End Sub
End Class
