Public Class selettoreErog
    Public Event EroganteScelta()
    Private Tips As New clsToolTip
    Public Property CodE As Integer
        Get
            ' When nothing is selected, SelectedValue is Nothing and converts to 0.
            Return cmbErog.SelectedValue
        End Get
        Set(value As Integer)
            cmbErog.SelectedValue = value
        End Set
    End Property

    Private Sub C1Button1_Click(sender As Object, e As EventArgs) Handles C1Button1.Click
        Dim codESalvato As Integer
        ' The selected code is remembered because refilling the list resets the selection. -1
        ' marks "nothing to restore".
        If IsNumeric(cmbErog.SelectedValue) Then
            codESalvato = cmbErog.SelectedValue
        Else
            codESalvato = -1
        End If

        TooltipErog.RemoveAll()
        ' "C" means the list is currently in code order, as set by init, so this branch switches
        ' to FillErogDC and relabels the button "A".
        If C1Button1.Text = "C" Then
            C1Button1.Text = "A"
            Me.G_AnaErog1TableAdapter.Connection.ConnectionString = sc_SisCalc.GlobConnString
            Me.G_AnaErog1TableAdapter.FillErogDC(Me.AppEro.G_AnaErog1)
            TooltipErog.SetToolTip(C1Button1, Tips.CreateToolTip("Passa ad un ordinamento per Codice Voce"))
        Else
            Me.G_AnaErog1TableAdapter.Connection.ConnectionString = sc_SisCalc.GlobConnString
            Me.G_AnaErog1TableAdapter.FillErogCD(Me.AppEro.G_AnaErog1)
            C1Button1.Text = "C"
            TooltipErog.SetToolTip(C1Button1, Tips.CreateToolTip("Passa ad un ordinamento Alfabetico"))
        End If
        ' Only positive codes are restored, so a code of 0 is left unselected.
        If codESalvato > 0 Then cmbErog.SelectedValue = codESalvato
        RaiseEvent EroganteScelta()
    End Sub
    ''' <summary>
    ''' Lets the host re-raise the selection event without changing the list.
    ''' </summary>
    Public Sub Aggiorna()
        RaiseEvent EroganteScelta()
    End Sub
    ''' <summary>
    ''' Must run before use, because the list stays empty until it is filled. It loads code order to
    ''' match the button's initial "C".
    ''' </summary>
    Public Sub init()
        Me.G_AnaErog1TableAdapter.Connection.ConnectionString = sc_SisCalc.GlobConnString
        Me.G_AnaErog1TableAdapter.FillErogCD(Me.AppEro.G_AnaErog1)
        TooltipErog.RemoveAll()
        TooltipErog.SetToolTip(C1Button1, Tips.CreateToolTip("Passa ad un ordinamento Alfabetico"))
    End Sub

    Private Sub cmbErog_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbErog.SelectedIndexChanged
        RaiseEvent EroganteScelta()
    End Sub
End Class
