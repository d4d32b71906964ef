<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VisualizzaReport
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblLayout = New System.Windows.Forms.Label()
        Me.dgvReport = New System.Windows.Forms.DataGridView()
        Me.colVoce = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRiga = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTesto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLayout
        '
        Me.lblLayout.AutoSize = True
        Me.lblLayout.ForeColor = System.Drawing.Color.Blue
        Me.lblLayout.Location = New System.Drawing.Point(12, 12)
        Me.lblLayout.Name = "lblLayout"
        Me.lblLayout.Size = New System.Drawing.Size(0, 18)
        Me.lblLayout.TabIndex = 0
        '
        'dgvReport
        '
        Me.dgvReport.AllowUserToAddRows = False
        Me.dgvReport.AllowUserToDeleteRows = False
        Me.dgvReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvReport.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvReport.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colVoce, Me.colRiga, Me.colTesto})
        Me.dgvReport.Location = New System.Drawing.Point(12, 40)
        Me.dgvReport.Name = "dgvReport"
        Me.dgvReport.ReadOnly = True
        Me.dgvReport.RowHeadersVisible = False
        Me.dgvReport.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvReport.Size = New System.Drawing.Size(930, 512)
        Me.dgvReport.TabIndex = 1
        '
        'colVoce
        '
        Me.colVoce.HeaderText = "Voce"
        Me.colVoce.Name = "colVoce"
        Me.colVoce.Width = 60
        '
        'colRiga
        '
        Me.colRiga.HeaderText = "Riga"
        Me.colRiga.Name = "colRiga"
        Me.colRiga.Width = 50
        '
        'colTesto
        '
        Me.colTesto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Consolas", 9.75!)
        Me.colTesto.DefaultCellStyle = DataGridViewCellStyle1
        Me.colTesto.HeaderText = "Testata / Codice"
        Me.colTesto.Name = "colTesto"
        '
        'VisualizzaReport
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(954, 564)
        Me.Controls.Add(Me.dgvReport)
        Me.Controls.Add(Me.lblLayout)
        Me.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Name = "VisualizzaReport"
        Me.Text = "Visualizza Report"
        CType(Me.dgvReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblLayout As Label
    Friend WithEvents dgvReport As DataGridView
    Friend WithEvents colVoce As DataGridViewTextBoxColumn
    Friend WithEvents colRiga As DataGridViewTextBoxColumn
    Friend WithEvents colTesto As DataGridViewTextBoxColumn
End Class
