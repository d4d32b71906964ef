' Sostituisce FastColoredTextBoxNS.AutocompleteMenu, AutocompleteListView, AutocompleteItem e
' SnippetAutocompleteItem della libreria FastColoredTextBox.

Namespace FastColoredTextBoxNS

    ''' <summary>
    ''' Una voce del menu: Text va nel testo, MenuText si vede nella lista, il suggerimento
    ''' (ToolTipTitle e ToolTipText) accanto alla lista quando la voce è scelta.
    ''' </summary>
    Public Class AutocompleteItem
        Public Property Text As String
        Public Property ImageIndex As Integer = -1
        Public Property MenuText As String
        Public Property ToolTipTitle As String
        Public Property ToolTipText As String

        Public Sub New(text As String, imageIndex As Integer, menuText As String, toolTipTitle As String, toolTipText As String)
            Me.Text = text
            Me.ImageIndex = imageIndex
            Me.MenuText = menuText
            Me.ToolTipTitle = toolTipTitle
            Me.ToolTipText = toolTipText
        End Sub

        Protected Sub New(text As String)
            Me.Text = text
        End Sub

        Public Overrides Function ToString() As String
            Return If(MenuText, Text)
        End Function
    End Class

    ''' <summary>
    ''' Un pezzo di codice da inserire così com'è (i chiamanti non usano segnaposti).
    ''' </summary>
    Public Class SnippetAutocompleteItem
        Inherits AutocompleteItem

        Public Sub New(snippet As String)
            MyBase.New(snippet)
        End Sub
    End Class

    ''' <summary>
    ''' La lista del menu, disegnata con l'immagine di ImageList a sinistra di ogni voce.
    ''' </summary>
    Public Class AutocompleteListView
        Inherits ListBox

        Friend tutte As New List(Of AutocompleteItem)
        Public Property ImageList As ImageList

        Public Sub New()
            DrawMode = DrawMode.OwnerDrawFixed
            ItemHeight = Math.Max(18, Font.Height + 2)
            IntegralHeight = False
            BackColor = Color.White
            Visible = False
        End Sub

        Public Sub SetAutocompleteItems(items As IEnumerable(Of AutocompleteItem))
            tutte = New List(Of AutocompleteItem)(items)
        End Sub

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            If e.Index < 0 Then Return
            e.DrawBackground()
            Dim voce As AutocompleteItem = CType(Items(e.Index), AutocompleteItem)
            If ImageList IsNot Nothing AndAlso voce.ImageIndex >= 0 AndAlso voce.ImageIndex < ImageList.Images.Count Then
                e.Graphics.DrawImage(ImageList.Images(voce.ImageIndex), e.Bounds.X + 1, e.Bounds.Y + 1)
            End If
            Dim selezionata As Boolean = (e.State And DrawItemState.Selected) <> 0
            Using pennello As New SolidBrush(If(selezionata, SystemColors.HighlightText, ForeColor))
                e.Graphics.DrawString(voce.ToString, Font, pennello, e.Bounds.X + 20, e.Bounds.Y + 1)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' Menu di completamento di un editor. La lista e il suggerimento si aprono come controlli
    ''' del form dell'editor, sotto il cursore; la tastiera resta all'editor, che passa al menu
    ''' frecce, Invio ed Esc finché è aperto. Si apre da solo quando la parola battuta arriva a
    ''' MinFragmentLength caratteri, o con Show(True).
    ''' </summary>
    Public Class AutocompleteMenu
        Private ReadOnly tb As FastColoredTextBox
        Private ReadOnly suggerimento As Label

        Public ReadOnly Property Items As AutocompleteListView
        Public Property MinFragmentLength As Integer = 2
        Public Property AppearInterval As Integer = 500
        Public Property ToolTipDuration As Integer = 3000
        Public Property MinimumSize As Size

        Public Sub New(tb As FastColoredTextBox)
            Me.tb = tb
            tb.menu = Me
            Items = New AutocompleteListView
            suggerimento = New Label With {.Visible = False, .AutoSize = True, .MaximumSize = New Size(420, 0),
                .BackColor = SystemColors.Info, .ForeColor = SystemColors.InfoText, .BorderStyle = BorderStyle.FixedSingle,
                .Padding = New Padding(3)}
            AddHandler Items.SelectedIndexChanged, Sub() MostraSuggerimento()
            AddHandler Items.DoubleClick, Sub() Scegli()
            AddHandler Items.KeyDown, Sub(s, e)
                                          If GestisciTasto(e.KeyCode) Then e.Handled = True
                                      End Sub
        End Sub

        ''' <summary>
        ''' Apre la lista delle voci che cominciano con la parola prima del cursore (tutte, se
        ''' forced e la parola è più corta di MinFragmentLength). Senza voci la chiude.
        ''' </summary>
        Public Sub Show(forced As Boolean)
            Dim inizio As Place
            Dim frammento As String = tb.Frammento(inizio)
            Dim scelte As List(Of AutocompleteItem)
            If frammento.Length >= MinFragmentLength Then
                scelte = Items.tutte.Where(Function(v) v.Text.StartsWith(frammento, StringComparison.OrdinalIgnoreCase)).ToList
            ElseIf forced Then
                scelte = Items.tutte
            Else
                scelte = New List(Of AutocompleteItem)
            End If
            If scelte.Count = 0 Then
                Nascondi()
                Return
            End If

            Dim ospite As Control = If(tb.FindForm(), tb.Parent)
            If ospite Is Nothing Then Return
            If Items.Parent IsNot ospite Then
                ospite.Controls.Add(Items)
                ospite.Controls.Add(suggerimento)
            End If
            Items.BeginUpdate()
            Items.Items.Clear()
            Items.Items.AddRange(scelte.ToArray)
            Items.EndUpdate()

            Dim larghezza As Integer = Math.Max(MinimumSize.Width, 200)
            Dim altezza As Integer = Math.Max(MinimumSize.Height, Math.Min(scelte.Count, 10) * Items.ItemHeight + 4)
            Dim punto As Point = ospite.PointToClient(tb.PointToScreen(tb.PuntoCursore()))
            If punto.Y + altezza > ospite.ClientSize.Height Then punto.Y = Math.Max(0, punto.Y - altezza - tb.CharHeight)
            punto.X = Math.Max(0, Math.Min(punto.X, ospite.ClientSize.Width - larghezza))
            Items.Bounds = New Rectangle(punto, New Size(larghezza, altezza))
            Items.Visible = True
            Items.BringToFront()
            Items.SelectedIndex = 0
            MostraSuggerimento()
        End Sub

        Friend Sub Nascondi()
            Items.Visible = False
            suggerimento.Visible = False
        End Sub

        ''' <summary>
        ''' Chiamato dall'editor dopo un carattere battuto: lettere e cifre aprono il menu, ogni
        ''' altro carattere lo aggiorna se è aperto.
        ''' </summary>
        Friend Sub DopoCarattere(c As Char)
            If Items.Visible OrElse Char.IsLetterOrDigit(c) Then Show(False)
        End Sub

        ''' <summary>
        ''' Vero se il tasto è andato al menu aperto.
        ''' </summary>
        Friend Function GestisciTasto(tasto As Keys) As Boolean
            If Not Items.Visible Then Return False
            Select Case tasto
                Case Keys.Up
                    Items.SelectedIndex = Math.Max(0, Items.SelectedIndex - 1)
                Case Keys.Down
                    Items.SelectedIndex = Math.Min(Items.Items.Count - 1, Items.SelectedIndex + 1)
                Case Keys.PageUp
                    Items.SelectedIndex = Math.Max(0, Items.SelectedIndex - 10)
                Case Keys.PageDown
                    Items.SelectedIndex = Math.Min(Items.Items.Count - 1, Items.SelectedIndex + 10)
                Case Keys.Enter, Keys.Tab
                    Scegli()
                Case Keys.Escape
                    Nascondi()
                    tb.Focus()
                Case Else
                    Return False
            End Select
            Return True
        End Function

        Private Sub MostraSuggerimento()
            Dim voce As AutocompleteItem = TryCast(Items.SelectedItem, AutocompleteItem)
            If voce Is Nothing OrElse (String.IsNullOrEmpty(voce.ToolTipTitle) AndAlso String.IsNullOrEmpty(voce.ToolTipText)) Then
                suggerimento.Visible = False
                Return
            End If
            suggerimento.Text = (voce.ToolTipTitle & vbCrLf & voce.ToolTipText).Replace(vbTab, "    ")
            Dim ospite As Control = Items.Parent
            Dim x As Integer = Items.Right + 2
            If x + suggerimento.PreferredSize.Width > ospite.ClientSize.Width Then x = Math.Max(0, Items.Left - suggerimento.PreferredSize.Width - 2)
            suggerimento.Location = New Point(x, Items.Top)
            suggerimento.Visible = True
            suggerimento.BringToFront()
        End Sub

        ''' <summary>
        ''' La voce scelta prende il posto della parola prima del cursore.
        ''' </summary>
        Private Sub Scegli()
            Dim voce As AutocompleteItem = TryCast(Items.SelectedItem, AutocompleteItem)
            Nascondi()
            tb.Focus()
            If voce Is Nothing Then Return
            Dim inizio As Place
            tb.Frammento(inizio)
            tb.SostituisciTratto(inizio, tb.Selection.Start, voce.Text)
        End Sub

    End Class

End Namespace
