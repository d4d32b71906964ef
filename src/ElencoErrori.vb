Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Data.SqlClient.SqlDataAdapter

Public Class ElencoErrori
    ''' <summary>
    ''' Index of the last filled grid row; the header is row 0, so it also counts the error rows
    ''' added since the last init.
    ''' </summary>
    Dim i As Integer
    Public Event e_doppioClick(covo As Integer, nuri As Integer)
    ''' <summary>
    ''' Stays false until init runs, so Resize only touches column widths after the header layout
    ''' exists.
    ''' </summary>
    Dim eeLoaded As Boolean = False
''' <summary>
''' Writes the header into row 0 and resets the counter; AggiungiRiga relies on this having run
''' first.
''' </summary>
Public Overloads Sub init()
        Me.fgErroriMultiVoce.Clear()
        Me.fgErroriMultiVoce.AutoSizeRows()
        i = 0
        Me.fgErroriMultiVoce(i, 0) = "Voce"
        Me.fgErroriMultiVoce(i, 1) = "Riga"
        Me.fgErroriMultiVoce(i, 2) = "Tipo"
        Me.fgErroriMultiVoce(i, 3) = "Codice"
        Me.fgErroriMultiVoce(i, 4) = "Descrizione Errore"
        Me.fgErroriMultiVoce.Cols(0).Width = 45
        Me.fgErroriMultiVoce.Cols(1).Width = 45
        Me.fgErroriMultiVoce.Cols(2).Width = 30
        Me.fgErroriMultiVoce.Cols(3).Width = 300
        ' Column 4 takes the remaining width: at form width 954 it gets 534.
        Me.fgErroriMultiVoce.Cols(4).Width = Me.Width - 420
        eeLoaded = True
    End Sub

    ''' <summary>
    ''' Adds one grid row and fills it at index i, so rows stay in step only while nothing else adds
    ''' or removes rows.
    ''' </summary>
    Public Sub AggiungiRiga(CodiceVoce As String, NumeroRiga As String, Er_Av As String, CodiceRiga As String, DescrizioneErrore As String)
        Me.fgErroriMultiVoce.Rows.Add()
        i += 1
        Me.fgErroriMultiVoce(i, 0) = CodiceVoce
        Me.fgErroriMultiVoce(i, 1) = NumeroRiga
        Me.fgErroriMultiVoce(i, 2) = Er_Av
        Me.fgErroriMultiVoce(i, 3) = "  " + CodiceRiga
        Me.fgErroriMultiVoce(i, 4) = "  " + DescrizioneErrore
    End Sub

    Public Function NumeroErrori() As Integer
        ' Excludes the header row: three AggiungiRiga calls after init return 3.
        Return i
    End Function

    'Sub per gestire il doppio click e aprire la linea di calcolo selezionata in un apposito form
    Sub fgErroriMultiVoce_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgErroriMultiVoce.DoubleClick
        Dim rig As Integer
        rig = fgErroriMultiVoce.MouseRow
        ' MouseRow is 0 on the header and negative outside any row, so both cases are skipped.
        If rig < 1 Then Return
        ' The item code in column 0 must convert to an integer, or CInt throws.
        Dim MioFormErroreDoppioClick As GestioneFormule = New GestioneFormule(CInt(Me.fgErroriMultiVoce(rig, 0)))
        Dim galriraApp As SistemaElaborazione
        MioFormErroreDoppioClick.MdiParent = ActiveForm
        ' The active form must be a SistemaElaborazione for this assignment to work.
        galriraApp = MioFormErroreDoppioClick.MdiParent
        galriraApp.CallForm(MioFormErroreDoppioClick)
        MioFormErroreDoppioClick.WindowState = FormWindowState.Maximized
        MioFormErroreDoppioClick.Show()
        MioFormErroreDoppioClick.tabEditor.SelectedIndex = 1
        MioFormErroreDoppioClick = Nothing

        'forzatura selettore
        My.Forms.SistemaElaborazione.SelettoreCovDev1.init(SistemaElaborazioneStart.CodE)
        ' The selector is reinitialized for CodE before being pointed at the clicked item.
        My.Forms.SistemaElaborazione.SelettoreCovDev1.Covo = CInt(Me.fgErroriMultiVoce(rig, 0))

    End Sub
    Public Sub Chiudi()
        Me.Close()
    End Sub
Public Sub clear()
        ' Removes rows until only the header is left, then init rewrites it and resets the
        ' counter.
        While fgErroriMultiVoce.Rows.Count > 1
            fgErroriMultiVoce.RemoveItem()
        End While
        init()
    End Sub

    Private Sub ElencoErrori_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If eeLoaded = True Then
            ' Resizes column 4 as init does: at width 954 it becomes 534.
            Me.fgErroriMultiVoce.Cols(4).Width = Me.Width - 420
        End If

    End Sub

    Public Sub caricaDati()
        Try
            ' A new list replaces the old one on every call, so if the query fails the list is
            ' left empty.
            Checker.vociInUso = New System.Collections.Generic.List(Of Integer)
            Dim qTES As New Galrira.AppEroTableAdapters.Z_SCaTeTableAdapter
            qTES.Connection.ConnectionString = sc_SisCalc.GlobConnString
            Dim dTES As AppEro.Z_SCaTeDataTable = qTES.GetDataCoVoeDescr(SistemaElaborazioneStart.CodE)

            Dim j As Integer
            Dim numeroRighe As Integer = dTES.Rows.Count
            j = 0
            ' Adds one Covo per returned row, keeping any duplicates.
            For j = 0 To numeroRighe - 1
                Checker.vociInUso.Add(CInt(dTES.Rows(j)("Covo")))
            Next
        Catch ex As Exception
            MsgBox(ex.Message + " GestioneFormule - CaricaDataset", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub ElencoErrori_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Resets the flag, so later Resize events leave the columns alone until init runs again.
        eeLoaded = False
    End Sub

End Class
