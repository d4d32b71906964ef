''' <summary>
''' Shows the entries found in the XML text passed to init as checkable "code - description" rows
''' and collects the "Voce" items the user ticks into daImportare. init must be called first: it
''' stores the text in testoXml and opens the form modally, so Load and the import button both read
''' it.
''' Rows are matched to items only by position, so the "CoVo", "Descrizione" and "Voce" lists must
''' come back in the same order and length.
''' </summary>
Public Class ImportaVoci
    Private testoXml As String

    Public daImportare As New ArrayList

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btmAnnulla.Click
        Me.Close()
    End Sub

    Private Sub ImportaVoci_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim codiciVoce As New ArrayList
        Dim descrizioneVoce As New ArrayList

        codiciVoce = Operation.xmlExtractorDatas(testoXml, "CoVo")
        descrizioneVoce = Operation.xmlExtractorDatas(testoXml, "Descrizione")

        For i = 0 To codiciVoce.Count - 1
            Me.lstVoci.Items.Add(codiciVoce.Item(i) & " - " & descrizioneVoce.Item(i))
        Next

        If Me.lstVoci.Items.Count > 0 Then Me.lstVoci.SelectedIndex = 0
    End Sub

    Private Sub btmImporta_Click(sender As Object, e As EventArgs) Handles btmImporta.Click
        Dim voci As New ArrayList
        voci = Operation.xmlExtractorDatas(testoXml, "Voce")

        For i = 0 To Me.lstVoci.Items.Count - 1
            If Me.lstVoci.GetItemChecked(i) Then
                'prendo l'indice e aggiunto il file xml ad daImportare
                daImportare.Add(voci.Item(i))
            End If
        Next

        Me.Close()
    End Sub

    Public Sub init(testoXml As String)

        Me.testoXml = testoXml

        Me.ShowDialog()
    End Sub

    Private Sub btmSelAll_Click(sender As Object, e As EventArgs) Handles btmSelAll.Click
        ' The button's own caption holds the toggle state, so changing either caption text breaks
        ' the switch.
        If btmSelAll.Text = "Seleziona tutto" Then
            For i = 0 To Me.lstVoci.Items.Count - 1            
                    Me.lstVoci.SetItemChecked(i, True)
            Next
            btmSelAll.Text = "Deseleziona tutto"
        Else
            For i = 0 To Me.lstVoci.Items.Count - 1
                Me.lstVoci.SetItemChecked(i, False)
            Next

            btmSelAll.Text = "Seleziona tutto"
        End If
    End Sub
End Class
