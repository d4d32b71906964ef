<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SistemaElaborazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Private and without WithEvents, unlike every control field that follows, so no Handles
    ''' clause can bind to it. Only code inside SistemaElaborazione, including its other partial
    ''' parts, can reach it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents RibbonGroup20 As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents RibbonButton4 As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonTextBox1 As C1.Win.C1Ribbon.RibbonTextBox
    Friend WithEvents RibbonGroup21 As C1.Win.C1Ribbon.RibbonGroup
    ''' <summary>
    ''' pnl_ErogD_Selected and pnl_ErogD_Conf are each declared next to a parallel set of one
    ''' selettoreErog, one selettoreCovDev and two labels. Any change made to one set usually needs
    ''' the matching field in the other set.
    ''' </summary>
    Friend WithEvents pnl_ErogD_Selected As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents SelettoreVoce_select As selettoreCovDev
    Friend WithEvents SelettoreErog_select As selettoreErog
    Friend WithEvents RibbonTextBox2 As C1.Win.C1Ribbon.RibbonTextBox
    Friend WithEvents pnl_ErogD_Conf As Panel
    Friend WithEvents SelettoreErog_Conf As selettoreErog
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents SelettoreVoce_conf As selettoreCovDev
    Friend WithEvents RibbonGroup22 As C1.Win.C1Ribbon.RibbonGroup
    ''' <summary>
    ''' A RibbonTrackBar holds a numeric position between its own minimum and maximum. That range is
    ''' set where the control is configured, not in this declaration.
    ''' </summary>
    Friend WithEvents rbnGFdimensioniCodice As C1.Win.C1Ribbon.RibbonTrackBar
    Friend WithEvents RibbonGroup23 As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rbnGFDettaglioL As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents helpButton As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonGroup24 As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rbnRPdettaglioVoci As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rbnRPlistaTestate As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents Button5 As Button
    Friend WithEvents rbnGruppoEE As C1.Win.C1Ribbon.RibbonContextualTabGroup
    Friend WithEvents RibbonTab9 As C1.Win.C1Ribbon.RibbonTab
    Friend WithEvents RibbonGroup25 As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rbnEEchiudi As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rbnElencoErrori As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator5 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents RibbonGroup26 As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rbnEEaggiorna As C1.Win.C1Ribbon.RibbonButton
    ''' <summary>
    ''' rbnGFStampe is a RibbonMenu, not a button, so its entries open beneath it. rbnGFdettTab and
    ''' rbnGFdettLis are declared right after it as RibbonButton fields.
    ''' </summary>
    Friend WithEvents rbnGFStampe As C1.Win.C1Ribbon.RibbonMenu
    Friend WithEvents rbnGFdettTab As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rbnGFdettLis As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rbnGFduplicaVoce As C1.Win.C1Ribbon.RibbonButton
    ''' <summary>
    ''' Covo is the only field that is not a control or component. Dim at class level makes it
    ''' Private, and it starts at 0 for each new form instance. Because it is not WithEvents, no
    ''' Handles clause can refer to it, but all partial parts of SistemaElaborazione can read and
    ''' change it.
    ''' </summary>
    Dim Covo As Integer

End Class
