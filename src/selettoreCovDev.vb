''' <summary>
''' Fills a drop-down with the rows for one provider code, showing Cod_Dev and returning Covo as the
''' value. init must run first: it stores the code, fills in code order and sets the button hint.
''' The button text is the shared state: "C" means the list is in code order, "A" alphabetical, and
''' AggiornaCombo reads it to refill in the same order. SceltaEffettuata is raised on selection
''' changes, on each order switch and on Aggiorna.
''' </summary>
Public Class selettoreCovDev


    ''' <summary>
    ''' Provider code saved by init and passed to every fill query.
    ''' </summary>
    Private m_codErogante
    Public Event SceltaEffettuata()
    Private Tips As New clsToolTip

    Public Property Covo As Integer
        Get
            Return cmbcovo.SelectedValue
        End Get
        Set(ByVal value As Integer)
            cmbcovo.SelectedValue = value
        End Set
    End Property

    Public Property Index As Integer
        Get
            Return cmbcovo.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            cmbcovo.SelectedIndex = value
        End Set
    End Property

    Public Function Count() As Integer
        Return cmbcovo.Items.Count
    End Function

    Private Sub C1Button1_Click(sender As Object, e As EventArgs) Handles C1Button1.Click
        ' The selection is saved first because the fill clears the table before reloading it; -1
        ' marks a non-numeric or missing value.
        Dim m_covo As Integer
        If IsNumeric(cmbcovo.SelectedValue) Then
            m_covo = cmbcovo.SelectedValue
        Else
            m_covo = -1
        End If
        Tooltip1.RemoveAll()
        ' Switches to the other query and flips the text, so the text always names the current
        ' order.
        If C1Button1.Text = "C" Then
            C1Button1.Text = "A"
            Z_SCaTe1TableAdapter.Connection.ConnectionString = GlobConnString
            Z_SCaTe1TableAdapter.FillDev_Cod(AppEro.Z_SCaTe1, m_codErogante)
            Tooltip1.SetToolTip(C1Button1, Tips.CreateToolTip("Passa ad un ordinamento per Codice Voce"))
        Else
            Z_SCaTe1TableAdapter.Connection.ConnectionString = GlobConnString
            Z_SCaTe1TableAdapter.FillCod_Dev(AppEro.Z_SCaTe1, m_codErogante)
            C1Button1.Text = "C"
            Tooltip1.SetToolTip(C1Button1, Tips.CreateToolTip("Passa ad un ordinamento Alfabetico"))
        End If
        ' Only a positive saved code is restored, so -1 leaves the refilled list's own selection.
        If (m_covo > 0) Then
            cmbcovo.SelectedValue = m_covo
        End If
        RaiseEvent SceltaEffettuata()
    End Sub
    Public Sub Aggiorna()
        RaiseEvent SceltaEffettuata()
    End Sub
    Public Sub AggiornaCombo()
        ' Refills in the current order without switching it.
        If C1Button1.Text = "C" Then
            Z_SCaTe1TableAdapter.Connection.ConnectionString = GlobConnString
            Z_SCaTe1TableAdapter.FillCod_Dev(AppEro.Z_SCaTe1, m_codErogante)
        Else
            Z_SCaTe1TableAdapter.Connection.ConnectionString = GlobConnString
            Z_SCaTe1TableAdapter.FillDev_Cod(AppEro.Z_SCaTe1, m_codErogante)
        End If
    End Sub
    Public Sub init(ByVal CodErogante As Integer)
        m_codErogante = CodErogante
        Z_SCaTe1TableAdapter.Connection.ConnectionString = GlobConnString
        Z_SCaTe1TableAdapter.FillCod_Dev(AppEro.Z_SCaTe1, m_codErogante)
        C1Button1.Text = "C"
        Tooltip1.RemoveAll()
        Tooltip1.SetToolTip(C1Button1, Tips.CreateToolTip("Passa ad un ordinamento Alfabetico"))
    End Sub

    ''' <summary>
    ''' Also fires when a refill changes the index, not only on user picks.
    ''' </summary>
    Private Sub cmbcovo_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles cmbcovo.SelectedIndexChanged
        Dim m_Covo As String = cmbcovo.Text

        RaiseEvent SceltaEffettuata()
    End Sub
End Class
