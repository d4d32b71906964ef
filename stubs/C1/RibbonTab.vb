' Sostituisce C1.Win.C1Ribbon (RibbonTab, RibbonContextualTabGroup, RibbonGroup) della libreria ComponentOne.

Imports System.ComponentModel

Namespace C1.Win.C1Ribbon

    Public Enum ContextualTabColor
        [Default]
        Green
        Blue
        Orange
    End Enum

    ''' <summary>
    ''' Una scheda: la sua intestazione nella riga in alto e una barra con gli elementi dei suoi
    ''' gruppi, separati da una linea, che il nastro mostra quando la scheda è selezionata.
    ''' </summary>
    Public Class RibbonTab
        Inherits Component

        Friend ReadOnly Intestazione As New ToolStripButton
        Friend ReadOnly Barra As New ToolStrip
        Friend GruppoContestuale As RibbonContextualTabGroup
        Private nastroScheda As C1Ribbon

        Public Property Name As String
        Public ReadOnly Property Groups As New List(Of RibbonGroup)

        Public Event [Select] As EventHandler

        Public Sub New()
            AddHandler Intestazione.Click, Sub() nastroScheda?.Seleziona(Me)
            Barra.Dock = DockStyle.Fill
            Barra.GripStyle = ToolStripGripStyle.Hidden
            Barra.ImageScalingSize = New Size(32, 32)
            Barra.Font = New Font(Barra.Font.FontFamily, 8.25F)
            Barra.Renderer = New DisegnoPiatto
            Barra.Visible = False
        End Sub

        Public Property Text As String
            Get
                Return Intestazione.Text
            End Get
            Set(value As String)
                Intestazione.Text = value
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return Intestazione.Enabled
            End Get
            Set(value As Boolean)
                Intestazione.Enabled = value
                Barra.Enabled = value
            End Set
        End Property

        ''' <summary>
        ''' Una scheda contestuale si vede solo quando il suo gruppo è visibile.
        ''' </summary>
        Friend ReadOnly Property Visibile As Boolean
            Get
                Return GruppoContestuale Is Nothing OrElse GruppoContestuale.Visible
            End Get
        End Property

        Friend Sub AlzaSelect()
            RaiseEvent [Select](Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Mette nella barra gli elementi di ogni gruppo, ciascun gruppo chiuso dal suo separatore.
        ''' </summary>
        Friend Sub Costruisci(nastro As C1Ribbon)
            nastroScheda = nastro
            If GruppoContestuale IsNot Nothing Then
                Intestazione.Tag = GruppoContestuale.Colore()
                Intestazione.ToolTipText = GruppoContestuale.Text
            End If
            For Each gruppo In Groups
                For Each voce In gruppo.Items
                    voce.Gruppo = gruppo
                    Barra.Items.Add(voce.Elemento(False))
                Next
                Barra.Items.Add(gruppo.Separatore)
                gruppo.Aggiorna()
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Un gruppo di schede contestuali: le sue schede si vedono solo quando è visibile.
    ''' </summary>
    Public Class RibbonContextualTabGroup
        Inherits Component

        Private mVisibile As Boolean = True
        Friend Nastro As C1Ribbon

        Public Property Name As String
        Public Property Text As String
        Public Property Color As ContextualTabColor

        Public ReadOnly Property Tabs As New ElencoSchede(Me)

        Public Property Visible As Boolean
            Get
                Return mVisibile
            End Get
            Set(value As Boolean)
                If value = mVisibile Then Return
                mVisibile = value
                Nastro?.Ridisegna()
            End Set
        End Property

        Friend Function Colore() As System.Drawing.Color
            Select Case Color
                Case ContextualTabColor.Green : Return System.Drawing.Color.FromArgb(198, 234, 190)
                Case ContextualTabColor.Blue : Return System.Drawing.Color.FromArgb(190, 215, 245)
                Case ContextualTabColor.Orange : Return System.Drawing.Color.FromArgb(250, 214, 170)
                Case Else : Return System.Drawing.Color.FromArgb(240, 230, 160)
            End Select
        End Function

        ''' <summary>
        ''' Le schede del gruppo, che sanno così a quale gruppo appartengono.
        ''' </summary>
        Public Class ElencoSchede
            Inherits List(Of RibbonTab)

            Private ReadOnly gruppo As RibbonContextualTabGroup

            Friend Sub New(gruppo As RibbonContextualTabGroup)
                Me.gruppo = gruppo
            End Sub

            Public Shadows Sub Add(scheda As RibbonTab)
                scheda.GruppoContestuale = gruppo
                MyBase.Add(scheda)
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' Un gruppo di elementi in una scheda. Enabled e Visible valgono per tutti i suoi elementi.
    ''' </summary>
    Public Class RibbonGroup
        Inherits Component

        Private mAbilitato As Boolean = True
        Private mVisibile As Boolean = True
        Friend ReadOnly Separatore As New ToolStripSeparator

        Public Property Name As String
        Public Property Text As String
        Public Property TrimLongCaption As Boolean
        Public ReadOnly Property Items As New List(Of RibbonItem)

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

        Friend Sub Aggiorna()
            Separatore.Available = mVisibile
            For Each voce In Items
                voce.Aggiorna()
            Next
        End Sub
    End Class

End Namespace
