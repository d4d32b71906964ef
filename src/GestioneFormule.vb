Imports System.Data.SqlClient

Imports APWUtility
Imports FastColoredTextBoxNS

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GestioneFormule
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tsButtonSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsButtonReplace As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cbErogante As System.Windows.Forms.ComboBox
    Friend WithEvents cbDescVoce As System.Windows.Forms.ComboBox
    Friend WithEvents cbNumVoce As System.Windows.Forms.ComboBox
    Friend WithEvents clbInibizioni As System.Windows.Forms.CheckedListBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ts_sincroDB As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ts_sourceDB As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents Ts_File As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsi_NuovaVoce As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AsdToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsi_esportaInFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsi_importaDaFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AsdToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsi_Salva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_modifica As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents CercaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SostituisciToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsi_Esci As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbDP1201 As System.Windows.Forms.ComboBox
    Friend WithEvents AsdToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EliminaVoceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsi_EsportaGruppoInFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsi_ImportaGruppoDaFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblProtezione As System.Windows.Forms.Label
    Friend WithEvents txtProtezione As System.Windows.Forms.RichTextBox
    Friend WithEvents txtAnnotazioni As System.Windows.Forms.RichTextBox
    Friend WithEvents fgErrori As C1.Win.C1FlexGrid.C1FlexGrid
    ''' <summary>
    ''' AppGen and AppGen1 share the typed DataSet type AppGen. The adapters declared from
    ''' AppGenTableAdapters fill tables of that type, while those from AppEroTableAdapters fill
    ''' tables of AppEro, the type of AppEroGF.
    ''' </summary>
    Friend WithEvents AppGen As Global.Galrira.AppGen
    Friend WithEvents TipiTotTableAdapter As Global.Galrira.AppGenTableAdapters.tipiTotTableAdapter
    Friend WithEvents G_AnaErogTableAdapter As Global.Galrira.AppEroTableAdapters.G_AnaErogTableAdapter
    Friend WithEvents T_TabSCTipoTableAdapter As Global.Galrira.AppGenTableAdapters.T_TabSCTipoTableAdapter
    Friend WithEvents T_TabSCINPSTableAdapter As Global.Galrira.AppGenTableAdapters.T_TabSCINPSTableAdapter
    Friend WithEvents T_TabSCIRPEFTableAdapter As Global.Galrira.AppGenTableAdapters.T_TabSCIRPEFTableAdapter
    Friend WithEvents T_TabSCTFRTableAdapter As Global.Galrira.AppGenTableAdapters.T_TabSCTFRTableAdapter
    Friend WithEvents Z_SCaRiTableAdapter As Global.Galrira.AppEroTableAdapters.Z_SCaRiTableAdapter
    Friend WithEvents Z_SCaTeTableAdapter As Global.Galrira.AppEroTableAdapters.Z_SCaTeTableAdapter
    Friend WithEvents AppEroGF As Global.Galrira.AppEro
    Friend WithEvents AppGen1 As Global.Galrira.AppGen
    ''' <summary>
    ''' ShowDialog returns DialogResult.OK only when the user confirms, and only in that case does
    ''' Font hold the chosen font.
    ''' </summary>
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    ''' <summary>
    ''' Each BindingSource keeps its own current position, so controls bound to different sources
    ''' over the same list select independently, whereas controls sharing one source move together.
    ''' </summary>
    Friend WithEvents TipiTot201 As System.Windows.Forms.BindingSource
    Friend WithEvents tipiTot202 As System.Windows.Forms.BindingSource
    Friend WithEvents tipiTot203 As System.Windows.Forms.BindingSource
    Friend WithEvents tipiTot204 As System.Windows.Forms.BindingSource
    Friend WithEvents tipiTot205 As System.Windows.Forms.BindingSource
    Friend WithEvents tipiTot206 As System.Windows.Forms.BindingSource
    Friend WithEvents tipiTot207 As System.Windows.Forms.BindingSource
    Friend WithEvents tipiTot208 As System.Windows.Forms.BindingSource
    Friend WithEvents tipiTot209 As System.Windows.Forms.BindingSource
    Friend WithEvents tipiTot210 As System.Windows.Forms.BindingSource
    Friend WithEvents ZSCaTeBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents TtabSCTipoBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents TtabSCINPSBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents TtabSCIRPEFBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents TtabSCTFRBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents tabEditor As System.Windows.Forms.TabControl

    ''' <summary>
    ''' Dim at class level declares a Private instance field. Covo and the other Integer fields
    ''' start at 0 for each new form, so counts never carry over between open forms.
    ''' </summary>
    Dim Covo As Integer
    Dim numeroRighefctb As Integer

    'per ricordare il testo originale caricato in fctbCodice
    Dim TestoOriginale As String

    Dim numRighe As Integer
    ''' <summary>
    ''' AutocompleteMenu is the FastColoredTextBox suggestion drop-down and is built for one
    ''' specific editor instance. It stays Nothing until created, and it offers nothing until its
    ''' Items are set.
    ''' </summary>
    Dim popupMenu As AutocompleteMenu

End Class
