<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RicercaParametri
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodice = New System.Windows.Forms.TextBox()
        Me.btnCerca = New System.Windows.Forms.Button()
        Me.btnFiltroTestate = New System.Windows.Forms.Button()
        Me.lblEsito = New System.Windows.Forms.Label()
        Me.dgvRisultati = New System.Windows.Forms.DataGridView()
        Me.colVoce = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescrizione = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRiga = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCodice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvRisultati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Porzione di codice"
        '
        'txtCodice
        '
        Me.txtCodice.Font = New System.Drawing.Font("Consolas", 11.25!)
        Me.txtCodice.Location = New System.Drawing.Point(155, 12)
        Me.txtCodice.Name = "txtCodice"
        Me.txtCodice.Size = New System.Drawing.Size(250, 25)
        Me.txtCodice.TabIndex = 1
        '
        'btnCerca
        '
        Me.btnCerca.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnCerca.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCerca.Location = New System.Drawing.Point(411, 9)
        Me.btnCerca.Name = "btnCerca"
        Me.btnCerca.Size = New System.Drawing.Size(100, 30)
        Me.btnCerca.TabIndex = 2
        Me.btnCerca.Text = "Cerca"
        Me.btnCerca.UseVisualStyleBackColor = False
        '
        'btnFiltroTestate
        '
        Me.btnFiltroTestate.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnFiltroTestate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFiltroTestate.Location = New System.Drawing.Point(517, 9)
        Me.btnFiltroTestate.Name = "btnFiltroTestate"
        Me.btnFiltroTestate.Size = New System.Drawing.Size(130, 30)
        Me.btnFiltroTestate.TabIndex = 3
        Me.btnFiltroTestate.Text = "Filtro su testate"
        Me.btnFiltroTestate.UseVisualStyleBackColor = False
        '
        'lblEsito
        '
        Me.lblEsito.AutoSize = True
        Me.lblEsito.ForeColor = System.Drawing.Color.Blue
        Me.lblEsito.Location = New System.Drawing.Point(653, 15)
        Me.lblEsito.Name = "lblEsito"
        Me.lblEsito.Size = New System.Drawing.Size(0, 18)
        Me.lblEsito.TabIndex = 4
        '
        'dgvRisultati
        '
        Me.dgvRisultati.AllowUserToAddRows = False
        Me.dgvRisultati.AllowUserToDeleteRows = False
        Me.dgvRisultati.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvRisultati.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvRisultati.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colVoce, Me.colDescrizione, Me.colRiga, Me.colCodice})
        Me.dgvRisultati.Location = New System.Drawing.Point(12, 48)
        Me.dgvRisultati.Name = "dgvRisultati"
        Me.dgvRisultati.ReadOnly = True
        Me.dgvRisultati.RowHeadersVisible = False
        Me.dgvRisultati.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvRisultati.Size = New System.Drawing.Size(930, 504)
        Me.dgvRisultati.TabIndex = 5
        '
        'colVoce
        '
        Me.colVoce.HeaderText = "Voce"
        Me.colVoce.Name = "colVoce"
        Me.colVoce.Width = 60
        '
        'colDescrizione
        '
        Me.colDescrizione.HeaderText = "Descrizione"
        Me.colDescrizione.Name = "colDescrizione"
        Me.colDescrizione.Width = 250
        '
        'colRiga
        '
        Me.colRiga.HeaderText = "Riga"
        Me.colRiga.Name = "colRiga"
        Me.colRiga.Width = 50
        '
        'colCodice
        '
        Me.colCodice.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Consolas", 9.75!)
        Me.colCodice.DefaultCellStyle = DataGridViewCellStyle1
        Me.colCodice.HeaderText = "Codice"
        Me.colCodice.Name = "colCodice"
        '
        'RicercaParametri
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(954, 564)
        Me.Controls.Add(Me.dgvRisultati)
        Me.Controls.Add(Me.lblEsito)
        Me.Controls.Add(Me.btnFiltroTestate)
        Me.Controls.Add(Me.btnCerca)
        Me.Controls.Add(Me.txtCodice)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Name = "RicercaParametri"
        Me.Text = "Ricerca Parametri"
        CType(Me.dgvRisultati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtCodice As TextBox
    Friend WithEvents btnCerca As Button
    Friend WithEvents btnFiltroTestate As Button
    Friend WithEvents lblEsito As Label
    Friend WithEvents dgvRisultati As DataGridView
    Friend WithEvents colVoce As DataGridViewTextBoxColumn
    Friend WithEvents colDescrizione As DataGridViewTextBoxColumn
    Friend WithEvents colRiga As DataGridViewTextBoxColumn
    Friend WithEvents colCodice As DataGridViewTextBoxColumn
End Class
