Imports Galrira.AppEroTableAdapters

''' <summary>
''' After the dialog closes, the caller reads dialogReturn (1 after export, 0 otherwise) and the
''' public Voci list.
''' </summary>
Public Class EsportaVoci

    ' **************************************************
    ' * VARIABILI
    ' **************************************************
    Public Voci As New ArrayList
    ' **************************************************
    ' * FINE VARIABILI
    ' **************************************************

    ' **************************************************
    ' * EVENTI DEL FORM
    ' **************************************************

    ' **************************************************
    ' * OnLoad
    ' **************************************************
    Private Sub EsportaVoci_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' La funzione potrebbe richiedere tempo
        Dim daCoVo As New Z_SCaTeTableAdapter
        ' The adapter must get the connection string before GetDataCoVoeDescr runs its query.
        daCoVo.Connection.ConnectionString = GlobConnString
        Dim dtCoVo As AppEro.Z_SCaTeDataTable = Nothing
        ' Reset on every load so that closing the window any other way than Esporta leaves 0.
        dialogReturn = 0

        ' Carica le voci codice con descrizione
        dtCoVo = daCoVo.GetDataCoVoeDescr(CodE)

        ' popola la lista con le voci
        For I As Integer = 0 To (dtCoVo.Rows.Count - 1)
            ' Each entry is the string "Covo - Devo", e.g. "12 - …". Voci later receives these
            ' whole strings, so the caller must take the number from before " - ".
            lstVoci.Items.Add(dtCoVo.Rows(I)("Covo") & " - " & dtCoVo.Rows(I)("Devo"))
        Next
    End Sub

    ' **************************************************
    ' * FINE EVENTI DEL FORM
    ' **************************************************

    ' **************************************************
    ' * EVENTI DEI CONTROLLI
    ' **************************************************

    ' **************************************************
    ' * click btmEsporta
    ' **************************************************
    Private Sub btmEsporta_Click(sender As Object, e As EventArgs) Handles btmEsporta.Click
        ' Carica le voci selezionate
        For i As Integer = 0 To (lstVoci.Items.Count - 1)
            If lstVoci.GetItemChecked(i) Then
                ' Checked entries are added in list order. Voci is only ever added to, never
                ' cleared, in this form.
                Voci.Add(lstVoci.Items(i))
            End If
        Next
        ' ritorna la conferma
        dialogReturn = 1
        ' Chiude il form
        Me.Close()
    End Sub

    ' **************************************************
    ' * click btmSelect
    ' **************************************************
    Private Sub btmSelect_Click(sender As Object, e As EventArgs) Handles btmSelect.Click
        ' The toggle state lives in the button caption, so the exact text must match the
        ' designer's "Seleziona tutto". Ticking items by hand does not change the caption.
        If btmSelect.Text = "Seleziona tutto" Then
            ' seleziona tutte le voci
            For i As Integer = 0 To (lstVoci.Items.Count - 1)
                lstVoci.SetItemChecked(i, True)
            Next
            btmSelect.Text = "Deseleziona tutto"
        Else
            ' desselezione tutte le voci
            For i As Integer = 0 To (lstVoci.Items.Count - 1)
                lstVoci.SetItemChecked(i, False)
            Next
            btmSelect.Text = "Seleziona tutto"
        End If
    End Sub

    ' **************************************************
    ' * click btmChiudi
    ' **************************************************
    Private Sub btmChiudi_Click(sender As Object, e As EventArgs) Handles btmChiudi.Click
        ' Closes with 0 and leaves Voci untouched, so nothing is exported.
        dialogReturn = 0
        Me.Close()
    End Sub

    ' **************************************************
    ' * FINE EVENTI DEI CONTROLLI
    ' **************************************************

End Class
