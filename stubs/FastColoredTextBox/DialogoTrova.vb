' Sostituisce le finestre Trova e Sostituisci (ShowFindDialog, ShowReplaceDialog) della libreria
' FastColoredTextBox.

Namespace FastColoredTextBoxNS

    ''' <summary>
    ''' Finestra non modale che cerca nell'editor il testo dato; in modo sostituisci cambia quello
    ''' trovato, uno alla volta o tutti.
    ''' </summary>
    Friend Class DialogoTrova
        Inherits Form

        Private ReadOnly tb As FastColoredTextBox
        Private ReadOnly txtTrova As New TextBox With {.Location = New Point(110, 10), .Width = 220}
        Private ReadOnly txtSostituisci As New TextBox With {.Location = New Point(110, 40), .Width = 220}
        ''' <summary>
        ''' Case matching is the only search option offered here, while the library's Find and
        ''' Replace forms also offer whole-word and regular-expression matching.
        ''' </summary>
        Private ReadOnly chkMaiuscole As New CheckBox With {.Text = "Maiuscole/minuscole", .AutoSize = True}

        Public Sub New(tb As FastColoredTextBox, sostituisci As Boolean)
            Me.tb = tb
            Text = If(sostituisci, "Sostituisci", "Trova")
            FormBorderStyle = FormBorderStyle.FixedToolWindow
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            Dim y As Integer = If(sostituisci, 70, 40)
            Controls.Add(New Label With {.Text = "Trova:", .Location = New Point(10, 13), .AutoSize = True})
            Controls.Add(txtTrova)
            If sostituisci Then
                Controls.Add(New Label With {.Text = "Sostituisci con:", .Location = New Point(10, 43), .AutoSize = True})
                Controls.Add(txtSostituisci)
            End If
            chkMaiuscole.Location = New Point(110, y)
            Controls.Add(chkMaiuscole)
            y += 30

            Dim btnTrova As New Button With {.Text = "Trova successivo", .Location = New Point(10, y), .Width = 110}
            AddHandler btnTrova.Click, Sub()
                                           If Not tb.TrovaSuccessivo(txtTrova.Text, chkMaiuscole.Checked) Then NonTrovato()
                                       End Sub
            Controls.Add(btnTrova)
            AcceptButton = btnTrova
            If sostituisci Then
                Dim btnSostituisci As New Button With {.Text = "Sostituisci", .Location = New Point(125, y), .Width = 100}
                AddHandler btnSostituisci.Click, Sub()
                                                     If Not tb.SostituisciSuccessivo(txtTrova.Text, txtSostituisci.Text, chkMaiuscole.Checked) Then NonTrovato()
                                                 End Sub
                Dim btnTutti As New Button With {.Text = "Sostituisci tutto", .Location = New Point(230, y), .Width = 100}
                AddHandler btnTutti.Click, Sub()
                                               MessageBox.Show(Me, "Sostituzioni: " & tb.SostituisciTutti(txtTrova.Text, txtSostituisci.Text, chkMaiuscole.Checked), Text)
                                           End Sub
                Controls.Add(btnSostituisci)
                Controls.Add(btnTutti)
                y += 30
            End If
            Dim btnChiudi As New Button With {.Text = "Chiudi", .Location = New Point(230, y), .Width = 100}
            AddHandler btnChiudi.Click, Sub() Close()
            Controls.Add(btnChiudi)
            CancelButton = btnChiudi
            ClientSize = New Size(345, y + 35)
            txtTrova.Text = tb.SelectedText
        End Sub

        Private Sub NonTrovato()
            MessageBox.Show(Me, "Testo non trovato: " & txtTrova.Text, Text)
        End Sub

    End Class

End Namespace
