Imports System.Data.SqlClient

''' <summary>
''' Finestra MDI dei report. Il layout ComponentOne FlexReport indicato (Reports\FLXR\*.flxr) non
''' si può rendere qui: al suo posto un elenco in sola lettura mostra le righe della prima query,
''' ciascuna seguita dalle righe della seconda che appartengono alla stessa voce (CoVo in Z_SCaRi,
''' n02 in APWGEN..W_TmpStampa), e un'etichetta dice quale layout sostituisce.
''' </summary>
Public Class VisualizzaReport

    ''' <summary>
    ''' Chiave del report ("rptSCTestate", "rptSCDettaglioVoci") letta da MdiChildActivate.
    ''' </summary>
    Private nomeReport As String

    Public Sub New(nomeReport As String, layout As String, sql() As String)
        InitializeComponent()
        Me.nomeReport = nomeReport
        lblLayout.Text = "Layout " & layout.Substring(layout.LastIndexOf("\") + 1) & " (ComponentOne FlexReport): al suo posto l'elenco semplice"

        Dim testate As DataTable = leggiTabella(sql(0))
        Dim righe As DataTable = Nothing
        If sql.Length > 1 AndAlso Not String.IsNullOrEmpty(sql(1)) Then righe = leggiTabella(sql(1))

        For Each testata As DataRow In testate.Rows
            ' Tutti i campi della testata tranne erogante e voce, come "Nome: valore".
            Dim campi As New List(Of String)
            For Each colonna As DataColumn In testate.Columns
                If colonna.ColumnName.ToUpper <> "CODEROGANTE" And colonna.ColumnName.ToUpper <> "COVO" Then
                    campi.Add(colonna.ColumnName & ": " & Nz(testata(colonna)).ToString.Trim)
                End If
            Next
            Dim n As Integer = dgvReport.Rows.Add(testata("CoVo"), "", String.Join("   ", campi))
            dgvReport.Rows(n).DefaultCellStyle.Font = New Font(dgvReport.Font, FontStyle.Bold)
            dgvReport.Rows(n).DefaultCellStyle.BackColor = Color.LightSteelBlue

            If righe IsNot Nothing Then
                ' Z_SCaRi ha Nuri e va convertita in testo da db2txt; W_TmpStampa porta in n02 la
                ' voce, in n01 la riga e in Tmp001/Tmp002 codice e commento.
                If righe.Columns.Contains("Nuri") Then
                    For Each riga As DataRow In righe.Select("CoVo = " & testata("CoVo"), "Nuri")
                        dgvReport.Rows.Add(testata("CoVo"), riga("Nuri"), "" & ConvertR(riga))
                    Next
                Else
                    For Each riga As DataRow In righe.Select("n02 = " & testata("CoVo"), "n01")
                        Dim testo As String = Nz(riga("Tmp001")).ToString
                        If Nz(riga("Tmp002")).ToString <> "" Then testo = testo & " '" & riga("Tmp002")
                        dgvReport.Rows.Add(testata("CoVo"), riga("n01"), testo)
                    Next
                End If
            End If
        Next
    End Sub

    Private Function leggiTabella(richiesta As String) As DataTable
        Dim tabella As New DataTable
        ConnectionOpenDB()
        Dim adattatore As New SqlDataAdapter(richiesta, GlobEro)
        adattatore.Fill(tabella)
        Return tabella
    End Function

    ''' <summary>
    ''' CallForm riconosce un report aperto dal Name, per questo il testo va sia nel Name sia nel
    ''' titolo.
    ''' </summary>
    Public Sub cambiaNome(testo As String)
        Me.Name = testo
        Me.Text = testo
    End Sub

    Public Function GetNomeReport() As String
        Return nomeReport
    End Function

    Public Sub chiudi()
        Me.Close()
    End Sub
End Class
