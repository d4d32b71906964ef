' Sostituisce C1.Win.C1Ribbon (C1Ribbon, C1StatusBar e le barre del nastro) della libreria ComponentOne.

Imports System.ComponentModel

Namespace C1.Win.C1Ribbon

    Public Enum VisualStyle
        Custom
        Office2010Blue
        Office2010Silver
        Office2010Black
        Windows7
        Office2013
    End Enum

    Public Class ToolTipSettings
        Public Property IsBalloon As Boolean
    End Class

    ''' <summary>
    ''' Il nastro, ancorato in alto: sotto una riga del titolo vuota, una riga con il pulsante del
    ''' menu applicazione, le intestazioni delle schede visibili e la barra superiore; sotto ancora,
    ''' gli elementi dei gruppi della scheda selezionata. Le schede si contano prima quelle principali, poi quelle dei gruppi
    ''' contestuali nell'ordine in cui sono stati aggiunti.
    ''' </summary>
    Public Class C1Ribbon
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly intestazioni As New ToolStrip
        ' In alto resta libera la riga del titolo, dove il programma mette le sue caselle
        Private ReadOnly rigaTitolo As New Control With {.Dock = DockStyle.Top, .Height = 26}
        Private mStile As VisualStyle = VisualStyle.Office2013
        Private mSelezionata As RibbonTab
        Private inizializzazione As Boolean

        Public ReadOnly Property Tabs As New List(Of RibbonTab)
        Public ReadOnly Property ContextualTabGroups As New List(Of RibbonContextualTabGroup)
        Public ReadOnly Property ToolTipSettings As New ToolTipSettings
        Public Property ApplicationMenuHolder As RibbonApplicationMenu
        Public Property TopToolBarHolder As RibbonTopToolBar
        Public Property BottomToolBarHolder As RibbonBottomToolBar
        Public Property ConfigToolBarHolder As RibbonConfigToolBar
        Public Property QatHolder As RibbonQat
        Public Property AutoSizeElement As C1.Framework.AutoSizeElement

        Public Sub New()
            Dock = DockStyle.Top
            Height = 153
            Controls.Add(rigaTitolo)
            intestazioni.GripStyle = ToolStripGripStyle.Hidden
            intestazioni.Renderer = New DisegnoPiatto
            Controls.Add(intestazioni)
            VisualStyle = mStile
        End Sub

        Public Property VisualStyle As VisualStyle
            Get
                Return mStile
            End Get
            Set(value As VisualStyle)
                mStile = value
                BackColor = Sfondo(value)
                ForeColor = Primopiano(value)
                intestazioni.BackColor = BackColor
                intestazioni.ForeColor = ForeColor
                For Each scheda In TutteLeSchede()
                    scheda.Barra.BackColor = BackColor
                    scheda.Barra.ForeColor = ForeColor
                Next
            End Set
        End Property

        Public Property SelectedTabIndex As Integer
            Get
                Return TutteLeSchede().IndexOf(mSelezionata)
            End Get
            Set(value As Integer)
                Seleziona(TutteLeSchede()(value))
            End Set
        End Property

        Private Function TutteLeSchede() As List(Of RibbonTab)
            Dim schede As New List(Of RibbonTab)(Tabs)
            For Each gruppo In ContextualTabGroups
                schede.AddRange(gruppo.Tabs)
            Next
            Return schede
        End Function

        ''' <summary>
        ''' Rende selezionata la scheda e le alza Select, se cambia.
        ''' </summary>
        Friend Sub Seleziona(scheda As RibbonTab)
            If scheda Is mSelezionata Then Return
            mSelezionata = scheda
            Ridisegna()
            If mSelezionata Is scheda Then scheda.AlzaSelect()
        End Sub

        ''' <summary>
        ''' Rifà la riga delle intestazioni e mostra la barra della scheda selezionata; se questa
        ''' non è più visibile, seleziona la prima visibile.
        ''' </summary>
        Friend Sub Ridisegna()
            If inizializzazione Then Return
            Dim visibili As List(Of RibbonTab) = TutteLeSchede().Where(Function(s) s.Visibile).ToList()
            If mSelezionata IsNot Nothing AndAlso Not mSelezionata.Visibile Then
                Seleziona(visibili.FirstOrDefault())
                Return
            End If
            If mSelezionata Is Nothing Then mSelezionata = visibili.FirstOrDefault()
            intestazioni.Items.Clear()
            If ApplicationMenuHolder IsNot Nothing Then intestazioni.Items.Add(ApplicationMenuHolder.Pulsante())
            For Each scheda In visibili
                scheda.Intestazione.Checked = scheda Is mSelezionata
                intestazioni.Items.Add(scheda.Intestazione)
            Next
            If TopToolBarHolder IsNot Nothing Then
                ' Allineati a destra, il primo aggiunto finisce all'estrema destra
                For Each voce In Enumerable.Reverse(TopToolBarHolder.Items)
                    Dim elemento As ToolStripItem = voce.Elemento(False)
                    elemento.Alignment = ToolStripItemAlignment.Right
                    intestazioni.Items.Add(elemento)
                Next
            End If
            For Each scheda In TutteLeSchede()
                scheda.Barra.Visible = scheda Is mSelezionata
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            inizializzazione = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            inizializzazione = False
            For Each gruppo In ContextualTabGroups
                gruppo.Nastro = Me
            Next
            For Each scheda In TutteLeSchede()
                scheda.Costruisci(Me)
                ' Le barre stanno dietro alle intestazioni e alla riga del titolo, che così si
                ' ancorano per prime in alto
                Controls.Add(scheda.Barra)
                scheda.Barra.SendToBack()
            Next
            intestazioni.SendToBack()
            rigaTitolo.SendToBack()
            VisualStyle = mStile
            Ridisegna()
        End Sub
    End Class

    ''' <summary>
    ''' La barra di stato, ancorata in basso, con gli elementi del riquadro destro.
    ''' </summary>
    Public Class C1StatusBar
        Inherits ToolStrip
        Implements ISupportInitialize

        Private mStile As VisualStyle = VisualStyle.Office2013

        Public ReadOnly Property RightPaneItems As New List(Of RibbonItem)
        Public ReadOnly Property ToolTipSettings As New ToolTipSettings
        Public Property AutoSizeElement As C1.Framework.AutoSizeElement

        Public Sub New()
            MyBase.New(New ToolStripItem() {})
            Dock = DockStyle.Bottom
            GripStyle = ToolStripGripStyle.Hidden
            Renderer = New DisegnoPiatto
            VisualStyle = mStile
        End Sub

        Public Property VisualStyle As VisualStyle
            Get
                Return mStile
            End Get
            Set(value As VisualStyle)
                mStile = value
                BackColor = Sfondo(value)
                ForeColor = Primopiano(value)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            For Each voce In Enumerable.Reverse(RightPaneItems)
                Dim elemento As ToolStripItem = voce.Elemento(False)
                elemento.Alignment = ToolStripItemAlignment.Right
                Items.Add(elemento)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Il menu applicazione: un pulsante con il suo testo, a sinistra delle schede, che apre
    ''' gli elementi del riquadro sinistro.
    ''' </summary>
    Public Class RibbonApplicationMenu
        Inherits Component

        Private pulsanteMenu As ToolStripDropDownButton
        Private mTesto As String = ""

        Public Property Name As String
        Public Property SmallImage As Image
        Public Property LargeImage As Image
        Public ReadOnly Property LeftPaneItems As New List(Of RibbonItem)

        Public Property Text As String
            Get
                Return mTesto
            End Get
            Set(value As String)
                mTesto = value
                If pulsanteMenu IsNot Nothing Then pulsanteMenu.Text = value
            End Set
        End Property

        Friend Function Pulsante() As ToolStripDropDownButton
            If pulsanteMenu Is Nothing Then
                pulsanteMenu = New ToolStripDropDownButton(mTesto, SmallImage)
                For Each voce In LeftPaneItems
                    pulsanteMenu.DropDownItems.Add(voce.Elemento(True))
                Next
            End If
            Return pulsanteMenu
        End Function
    End Class

    ''' <summary>
    ''' Gli elementi stanno nella riga delle intestazioni, a destra.
    ''' </summary>
    Public Class RibbonTopToolBar
        Inherits Component

        Public Property Name As String
        Public ReadOnly Property Items As New List(Of RibbonItem)
    End Class

    Public Class RibbonBottomToolBar
        Inherits Component

        Public Property Name As String
        Public Property Visible As Boolean
    End Class

    Public Class RibbonConfigToolBar
        Inherits Component

        Public Property Name As String
        Public Property Visible As Boolean
    End Class

    Public Class RibbonQat
        Inherits Component

        Public Property Name As String
        Public Property Visible As Boolean
        Public Property BelowRibbon As Boolean
    End Class

    ''' <summary>
    ''' I colori pieni di ogni stile, per il nastro e la barra di stato.
    ''' </summary>
    Friend Module Stili

        Friend Function Sfondo(stile As VisualStyle) As Color
            Select Case stile
                Case VisualStyle.Office2010Blue : Return Color.FromArgb(191, 213, 240)
                Case VisualStyle.Office2010Silver : Return Color.FromArgb(222, 226, 232)
                Case VisualStyle.Office2010Black : Return Color.FromArgb(78, 78, 78)
                Case VisualStyle.Windows7 : Return Color.FromArgb(232, 240, 250)
                Case VisualStyle.Office2013 : Return Color.White
                Case Else : Return Color.FromArgb(243, 243, 243)
            End Select
        End Function

        Friend Function Primopiano(stile As VisualStyle) As Color
            If stile = VisualStyle.Office2010Black Then Return Color.White
            Return Color.Black
        End Function

    End Module

    ''' <summary>
    ''' Le barre si dipingono col loro colore pieno; le intestazioni delle schede contestuali
    ''' col colore del gruppo, tenuto nel Tag; quella selezionata è bordata.
    ''' </summary>
    Friend Class DisegnoPiatto
        Inherits ToolStripProfessionalRenderer

        Protected Overrides Sub OnRenderToolStripBackground(e As ToolStripRenderEventArgs)
            If TypeOf e.ToolStrip Is ToolStripDropDown Then
                MyBase.OnRenderToolStripBackground(e)
                Return
            End If
            Using pennello As New SolidBrush(e.BackColor)
                e.Graphics.FillRectangle(pennello, e.AffectedBounds)
            End Using
        End Sub

        Protected Overrides Sub OnRenderToolStripBorder(e As ToolStripRenderEventArgs)
            If TypeOf e.ToolStrip Is ToolStripDropDown Then MyBase.OnRenderToolStripBorder(e)
        End Sub

        Protected Overrides Sub OnRenderButtonBackground(e As ToolStripItemRenderEventArgs)
            Dim pulsante As ToolStripButton = CType(e.Item, ToolStripButton)
            If Not pulsante.Checked AndAlso Not TypeOf pulsante.Tag Is Color Then
                MyBase.OnRenderButtonBackground(e)
                Return
            End If
            ' L'intestazione selezionata è chiara e bordata, quella contestuale ha il suo colore
            Using pennello As New SolidBrush(If(TypeOf pulsante.Tag Is Color, CType(pulsante.Tag, Color), Color.White))
                e.Graphics.FillRectangle(pennello, New Rectangle(Point.Empty, e.Item.Size))
            End Using
            If pulsante.Checked Then e.Graphics.DrawRectangle(SystemPens.Highlight, 0, 0, e.Item.Width - 1, e.Item.Height - 1)
        End Sub

        ''' <summary>
        ''' Sugli sfondi chiari delle intestazioni il testo resta nero anche con lo stile scuro.
        ''' </summary>
        Protected Overrides Sub OnRenderItemText(e As ToolStripItemTextRenderEventArgs)
            Dim pulsante As ToolStripButton = TryCast(e.Item, ToolStripButton)
            If pulsante IsNot Nothing AndAlso (pulsante.Checked OrElse TypeOf pulsante.Tag Is Color) Then e.TextColor = Color.Black
            MyBase.OnRenderItemText(e)
        End Sub
    End Class

End Namespace
