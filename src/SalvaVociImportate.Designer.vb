<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SalvaVociImportate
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblVoce = New System.Windows.Forms.Label()
        Me.btnSalva = New System.Windows.Forms.Button()
        Me.btnNonSalvare = New System.Windows.Forms.Button()
        Me.btnSalvaTutte = New System.Windows.Forms.Button()
        Me.btnInterrompi = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Salvare la voce importata?"
        '
        'lblVoce
        '
        Me.lblVoce.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lblVoce.ForeColor = System.Drawing.Color.Blue
        Me.lblVoce.Location = New System.Drawing.Point(10, 38)
        Me.lblVoce.Name = "lblVoce"
        Me.lblVoce.Size = New System.Drawing.Size(418, 40)
        Me.lblVoce.TabIndex = 1
        '
        'btnSalva
        '
        Me.btnSalva.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnSalva.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalva.Location = New System.Drawing.Point(12, 88)
        Me.btnSalva.Name = "btnSalva"
        Me.btnSalva.Size = New System.Drawing.Size(100, 47)
        Me.btnSalva.TabIndex = 2
        Me.btnSalva.Text = "Salva"
        Me.btnSalva.UseVisualStyleBackColor = False
        '
        'btnNonSalvare
        '
        Me.btnNonSalvare.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnNonSalvare.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNonSalvare.Location = New System.Drawing.Point(118, 88)
        Me.btnNonSalvare.Name = "btnNonSalvare"
        Me.btnNonSalvare.Size = New System.Drawing.Size(100, 47)
        Me.btnNonSalvare.TabIndex = 3
        Me.btnNonSalvare.Text = "Non salvare"
        Me.btnNonSalvare.UseVisualStyleBackColor = False
        '
        'btnSalvaTutte
        '
        Me.btnSalvaTutte.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnSalvaTutte.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvaTutte.Location = New System.Drawing.Point(224, 88)
        Me.btnSalvaTutte.Name = "btnSalvaTutte"
        Me.btnSalvaTutte.Size = New System.Drawing.Size(100, 47)
        Me.btnSalvaTutte.TabIndex = 4
        Me.btnSalvaTutte.Text = "Salva tutte"
        Me.btnSalvaTutte.UseVisualStyleBackColor = False
        '
        'btnInterrompi
        '
        Me.btnInterrompi.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnInterrompi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnInterrompi.Location = New System.Drawing.Point(330, 88)
        Me.btnInterrompi.Name = "btnInterrompi"
        Me.btnInterrompi.Size = New System.Drawing.Size(100, 47)
        Me.btnInterrompi.TabIndex = 5
        Me.btnInterrompi.Text = "Interrompi"
        Me.btnInterrompi.UseVisualStyleBackColor = False
        '
        'SalvaVociImportate
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(442, 147)
        Me.Controls.Add(Me.btnInterrompi)
        Me.Controls.Add(Me.btnSalvaTutte)
        Me.Controls.Add(Me.btnNonSalvare)
        Me.Controls.Add(Me.btnSalva)
        Me.Controls.Add(Me.lblVoce)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SalvaVociImportate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importazione voci"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents lblVoce As Label
    Friend WithEvents btnSalva As Button
    Friend WithEvents btnNonSalvare As Button
    Friend WithEvents btnSalvaTutte As Button
    Friend WithEvents btnInterrompi As Button
End Class
