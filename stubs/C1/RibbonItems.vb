' Sostituisce C1.Win.C1Ribbon (RibbonItem e gli elementi del nastro) della libreria ComponentOne.

Imports System.ComponentModel

Namespace C1.Win.C1Ribbon

    ''' <summary>
    ''' Un elemento del nastro, della barra di stato o di un menu. Lo mostra un ToolStripItem, creato
    ''' una volta dal contenitore (voce di menu o elemento di barra); le proprietà impostate dopo
    ''' si vedono subito.
    ''' </summary>
    Public MustInherit Class RibbonItem
        Inherits Component

        Private mTesto As String = ""
        Private mAbilitato As Boolean = True
        Private mVisibile As Boolean = True
        Private mSuggerimento As String = ""
        Private mImmaginePiccola As Image
        Private mImmagineGrande As Image
        Protected Mostrato As ToolStripItem
        Protected InMenu As Boolean
        Friend Gruppo As RibbonGroup

        Public Property Name As String

        ''' <summary>
        ''' Each item is shown through one WinForms ToolStripItem, made on the first call and reused
        ''' afterwards, so the inMenu value of that first call fixes for good whether it appears as
        ''' a menu entry or as a bar element; the library's ribbon draws its items itself and does
        ''' not go through ToolStrip.
        ''' </summary>
        Friend Function Elemento(inMenu As Boolean) As ToolStripItem
            If Mostrato Is Nothing Then
                Me.InMenu = inMenu
                Mostrato = CreaElemento(inMenu)
                Mostrato.Text = TestoMostrato()
                Aggiorna()
            End If
            Return Mostrato
        End Function

        Protected MustOverride Function CreaElemento(inMenu As Boolean) As ToolStripItem

        Public Overridable Property Text As String
            Get
                Return mTesto
            End Get
            Set(value As String)
                mTesto = value
                If Mostrato IsNot Nothing Then Mostrato.Text = TestoMostrato()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return mAbilitato
            End Get
            Set(value As Boolean)
                mAbilitato = value
                Aggiorna()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return mVisibile
            End Get
            Set(value As Boolean)
                mVisibile = value
                Aggiorna()
            End Set
        End Property

        Public Property ToolTip As String
            Get
                Return mSuggerimento
            End Get
            Set(value As String)
                mSuggerimento = value
                Aggiorna()
            End Set
        End Property

        Public Property SmallImage As Image
            Get
                Return mImmaginePiccola
            End Get
            Set(value As Image)
                mImmaginePiccola = value
                Aggiorna()
            End Set
        End Property

        Public Property LargeImage As Image
            Get
                Return mImmagineGrande
            End Get
            Set(value As Image)
                mImmagineGrande = value
                Aggiorna()
            End Set
        End Property

        ''' <summary>
        ''' Nelle barre un elemento con l'immagine grande la mostra sopra il testo, spezzato su due
        ''' righe; negli altri casi l'immagine piccola sta prima del testo.
        ''' </summary>
        Private ReadOnly Property Grande As Boolean
            Get
                Return Not InMenu AndAlso mImmagineGrande IsNot Nothing
            End Get
        End Property

        Private Function TestoMostrato() As String
            If Not Grande OrElse Not mTesto.Contains(" ") Then Return mTesto
            ' Lo spazio più vicino alla metà
            Dim meta As Integer = mTesto.Length \ 2
            Dim spazio As Integer = Enumerable.Range(0, mTesto.Length).Where(Function(i) mTesto(i) = " "c).OrderBy(Function(i) Math.Abs(i - meta)).First()
            Return mTesto.Substring(0, spazio) & vbLf & mTesto.Substring(spazio + 1)
        End Function

        Friend Overridable Sub Aggiorna()
            If Mostrato Is Nothing Then Return
            Mostrato.Enabled = mAbilitato AndAlso (Gruppo Is Nothing OrElse Gruppo.Enabled)
            Mostrato.Available = mVisibile AndAlso (Gruppo Is Nothing OrElse Gruppo.Visible)
            Mostrato.ToolTipText = mSuggerimento
            If Grande Then
                Mostrato.Image = mImmagineGrande
                Mostrato.ImageScaling = ToolStripItemImageScaling.SizeToFit
                Mostrato.TextImageRelation = TextImageRelation.ImageAboveText
            ElseIf InMenu Then
                Mostrato.Image = If(mImmaginePiccola, mImmagineGrande)
            Else
                Mostrato.Image = mImmaginePiccola
                Mostrato.ImageScaling = ToolStripItemImageScaling.None
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Pulsante: alza Click quando si preme, nella barra o nel menu.
    ''' </summary>
    Public Class RibbonButton
        Inherits RibbonItem

        Public Event Click As EventHandler

        Protected Overrides Function CreaElemento(inMenu As Boolean) As ToolStripItem
            Dim elemento As ToolStripItem
            If inMenu Then elemento = New ToolStripMenuItem Else elemento = New ToolStripButton
            AddHandler elemento.Click, Sub() RaiseEvent Click(Me, EventArgs.Empty)
            Return elemento
        End Function
    End Class

    ''' <summary>
    ''' Menu: apre i suoi elementi sotto di sé, o di lato se sta in un altro menu.
    ''' </summary>
    Public Class RibbonMenu
        Inherits RibbonItem

        Public ReadOnly Property Items As New List(Of RibbonItem)

        Protected Overrides Function CreaElemento(inMenu As Boolean) As ToolStripItem
            Dim elemento As ToolStripDropDownItem
            If inMenu Then elemento = New ToolStripMenuItem Else elemento = New ToolStripDropDownButton
            For Each voce In Items
                elemento.DropDownItems.Add(voce.Elemento(True))
            Next
            Return elemento
        End Function
    End Class

    Public Class RibbonSeparator
        Inherits RibbonItem

        Protected Overrides Function CreaElemento(inMenu As Boolean) As ToolStripItem
            Return New ToolStripSeparator
        End Function
    End Class

    Public Class RibbonLabel
        Inherits RibbonItem

        Protected Overrides Function CreaElemento(inMenu As Boolean) As ToolStripItem
            Return New ToolStripLabel
        End Function
    End Class

    ''' <summary>
    ''' Casella di testo larga TextAreaWidth.
    ''' </summary>
    Public Class RibbonTextBox
        Inherits RibbonItem

        Private ReadOnly casella As New ToolStripTextBox With {.BorderStyle = BorderStyle.FixedSingle}

        Protected Overrides Function CreaElemento(inMenu As Boolean) As ToolStripItem
            Return casella
        End Function

        Public Overrides Property Text As String
            Get
                Return casella.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                casella.Text = value
            End Set
        End Property

        Public Property TextAreaWidth As Integer
            Get
                Return casella.Width
            End Get
            Set(value As Integer)
                ' Sotto Mono la casella ospitata segue la larghezza solo tramite il minimo
                casella.Width = value
                casella.TextBox.MinimumSize = New Size(value, 0)
            End Set
        End Property

        Public Property MaxLength As Integer
            Get
                Return casella.MaxLength
            End Get
            Set(value As Integer)
                casella.MaxLength = value
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return casella.ReadOnly
            End Get
            Set(value As Boolean)
                casella.ReadOnly = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Casella combinata larga TextAreaWidth; alza SelectedIndexChanged.
    ''' </summary>
    Public Class RibbonComboBox
        Inherits RibbonItem

        Private WithEvents casella As New ToolStripComboBox

        Public Event SelectedIndexChanged As EventHandler

        Protected Overrides Function CreaElemento(inMenu As Boolean) As ToolStripItem
            Return casella
        End Function

        Public Property TextAreaWidth As Integer
            Get
                Return casella.Width
            End Get
            Set(value As Integer)
                casella.Width = value
            End Set
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return casella.SelectedIndex
            End Get
            Set(value As Integer)
                casella.SelectedIndex = value
            End Set
        End Property

        Private Sub casella_SelectedIndexChanged(sender As Object, e As EventArgs) Handles casella.SelectedIndexChanged
            RaiseEvent SelectedIndexChanged(Me, e)
        End Sub
    End Class

    ''' <summary>
    ''' Cursore tra Minimum e Maximum; alza ValueChanged.
    ''' </summary>
    Public Class RibbonTrackBar
        Inherits RibbonItem

        Private WithEvents cursore As New TrackBar

        Public Event ValueChanged As EventHandler

        Public Sub New()
            cursore.AutoSize = False
            cursore.Size = New Size(150, 32)
            cursore.TickStyle = TickStyle.None
        End Sub

        Protected Overrides Function CreaElemento(inMenu As Boolean) As ToolStripItem
            Return New ToolStripControlHost(cursore)
        End Function

        Public Property Minimum As Integer
            Get
                Return cursore.Minimum
            End Get
            Set(value As Integer)
                cursore.Minimum = value
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return cursore.Maximum
            End Get
            Set(value As Integer)
                cursore.Maximum = value
            End Set
        End Property

        Public Property Value As Integer
            Get
                Return cursore.Value
            End Get
            Set(value As Integer)
                cursore.Value = value
            End Set
        End Property

        Public Property StepFrequency As Integer
            Get
                Return cursore.SmallChange
            End Get
            Set(value As Integer)
                cursore.SmallChange = value
                cursore.LargeChange = value
            End Set
        End Property

        Private Sub cursore_ValueChanged(sender As Object, e As EventArgs) Handles cursore.ValueChanged
            RaiseEvent ValueChanged(Me, e)
        End Sub
    End Class

End Namespace
