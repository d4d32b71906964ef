' Sostituisce FastColoredTextBoxNS.FastColoredTextBox della libreria FastColoredTextBox: un editor
' di codice disegnato in proprio, a caratteri di larghezza fissa, con stili per carattere.

Imports System.ComponentModel
Imports System.Text.RegularExpressions

Namespace FastColoredTextBoxNS

    ''' <summary>
    ''' Il testo sta in righe (senza interruzioni), e per ogni carattere una maschera di bit degli
    ''' stili registrati. Ogni modifica passa da Sostituisci, che solleva LineInserted/LineRemoved
    ''' (col cursore ancora dov'era) e poi TextChanged.
    ''' </summary>
    Public Class FastColoredTextBox
        Inherits UserControl
        Implements ISupportInitialize

        Private Const CURSORE_FERMO As Integer = 0
        Private Const CURSORE_DOPO As Integer = 1
        Private Const CURSORE_INIZIO As Integer = 2

        Private ReadOnly righe As New List(Of String) From {""}
        Private ReadOnly stiliRighe As New List(Of List(Of Integer)) From {New List(Of Integer)}
        Private ReadOnly stiliRegistrati As New List(Of Style)
        Private ReadOnly selezione As Range
        ' Indicizzati da FontStyle And 3: normale, grassetto, corsivo, grassetto corsivo.
        Private ReadOnly fonti(3) As Font
        Private cw As Single = 8
        Private ch As Integer = 17
        Private zoomPercento As Integer = 100
        Private mostraNumeri As Boolean = True
        Private trascinamento As Boolean
        Private tastoAlMenu As Boolean
        Friend menu As AutocompleteMenu

        Public Shadows Event TextChanged As EventHandler(Of TextChangedEventArgs)
        Public Event LineInserted As EventHandler(Of LineInsertedEventArgs)
        Public Event LineRemoved As EventHandler(Of LineRemovedEventArgs)
        ''' <summary>
        ''' Prima che un carattere battuto vada nel testo: Invio è vbCr, Backspace
        ''' ControlChars.Back, Canc ChrW(255). Handled lo annulla.
        ''' </summary>
        Public Event KeyPressing As KeyPressEventHandler
        Public Shadows Event Click As MouseEventHandler

        ' Proprietà che i designer impostano e che qui conservano solo il valore.
        Public Property AutoCompleteBracketsList As Char()
        ''' <summary>
        ''' Enter adds no indentation in this stub; the library's control indents the new line when
        ''' this is true.
        ''' </summary>
        Public Property AutoIndent As Boolean
        Public Property AutoIndentChars As Boolean
        Public Property AutoIndentCharsPatterns As String
        Public Property AutoIndentExistingLines As Boolean
        Public Property BackBrush As Brush
        Public Property CommentPrefix As String
        Public Property DisabledColor As Color
        ''' <summary>
        ''' Typing always inserts in this stub; the library's control overwrites the character after
        ''' the cursor while this is true.
        ''' </summary>
        Public Property IsReplaceMode As Boolean
        Public Property Paddings As Padding
        Public Property ServiceColors As ServiceColors
        ''' <summary>
        ''' Lines are never wrapped in this stub; the library's control wraps long lines at the
        ''' visible width when this is true.
        ''' </summary>
        Public Property WordWrap As Boolean

        ''' <summary>
        ''' Cornice attorno alla riga del cursore; trasparente non la disegna.
        ''' </summary>
        Public Property CurrentLineColor As Color = Color.Transparent
        ''' <summary>
        ''' Colore (semitrasparente) steso sopra il testo selezionato.
        ''' </summary>
        Public Property SelectionColor As Color = Color.FromArgb(50, 0, 0, 255)

        Public Sub New()
            selezione = New Range(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            AutoScroll = True
            BackColor = Color.White
            Cursor = Cursors.IBeam
            Font = New Font("Consolas", 9.75!)
            Ricalcola()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

#Region "Testo"

        ''' <summary>
        ''' Le righe unite da vbCrLf. Assegnarlo sostituisce tutto e porta il cursore all'inizio.
        ''' </summary>
        Public Overrides Property Text As String
            Get
                If righe Is Nothing Then Return ""
                Return String.Join(vbCrLf, righe)
            End Get
            Set(value As String)
                If righe Is Nothing Then Return
                Sostituisci(New Place(0, 0), FineTesto(), If(value, ""), CURSORE_INIZIO)
            End Set
        End Property

        Public ReadOnly Property Lines As IList(Of String)
            Get
                Return New List(Of String)(righe)
            End Get
        End Property

        Public ReadOnly Property LinesCount As Integer
            Get
                Return righe.Count
            End Get
        End Property

        Public ReadOnly Property Selection As Range
            Get
                Return selezione
            End Get
        End Property

        ''' <summary>
        ''' This is read-only in this stub. The library's SelectedText also has a setter, which
        ''' replaces the selection with the given text.
        ''' </summary>
        Public ReadOnly Property SelectedText As String
            Get
                Return selezione.Text
            End Get
        End Property

        Public Function GetLine(iLine As Integer) As Range
            Return New Range(Me, New Place(0, iLine), New Place(righe(iLine).Length, iLine))
        End Function

        Public Function GetLineText(iLine As Integer) As String
            Return righe(iLine)
        End Function

        ''' <summary>
        ''' Toglie la riga del cursore con la sua interruzione: il cursore va a fine della riga
        ''' prima, o all'inizio del testo se era la prima.
        ''' </summary>
        Public Sub ClearCurrentLine()
            Dim p As Place = Limita(selezione.Start)
            If righe.Count = 1 Then
                Sostituisci(New Place(0, 0), New Place(righe(0).Length, 0), "", CURSORE_DOPO)
            ElseIf p.iLine > 0 Then
                Sostituisci(New Place(righe(p.iLine - 1).Length, p.iLine - 1), New Place(righe(p.iLine).Length, p.iLine), "", CURSORE_DOPO)
            Else
                Sostituisci(New Place(0, 0), New Place(0, 1), "", CURSORE_DOPO)
            End If
        End Sub

        ''' <summary>
        ''' Mette il testo al posto della selezione; il cursore va dopo il testo.
        ''' </summary>
        Public Sub InsertText(text As String)
            Dim da, a As Place
            selezione.Estremi(da, a)
            Sostituisci(da, a, text, CURSORE_DOPO)
        End Sub

        Public Sub AppendText(text As String)
            Sostituisci(FineTesto(), FineTesto(), text, CURSORE_FERMO)
        End Sub

        Public Sub AppendText(text As String, style As Style)
            Dim inizio As Place = FineTesto()
            Dim fine As Place = Sostituisci(inizio, inizio, text, CURSORE_FERMO)
            Dim tratto As New Range(Me, inizio, fine)
            tratto.ApplicaStile(style)
            Invalidate()
        End Sub

        Public Sub Clear()
            Sostituisci(New Place(0, 0), FineTesto(), "", CURSORE_INIZIO)
        End Sub

        ''' <summary>
        ''' Porta il cursore all'inizio della riga e la rende visibile.
        ''' </summary>
        Public Sub Navigate(iLine As Integer)
            Dim p As Place = Limita(New Place(0, iLine))
            selezione.Imposta(p, p)
            SelezioneCambiata()
        End Sub

        Private Function FineTesto() As Place
            Return New Place(righe(righe.Count - 1).Length, righe.Count - 1)
        End Function

        ''' <summary>
        ''' Cuore di ogni modifica: il tratto da..a diventa testo. Dopo il cambio solleva
        ''' LineInserted o LineRemoved se il numero delle righe è cambiato, poi mette il cursore
        ''' (dopo il testo, all'inizio o dov'era) e infine solleva TextChanged sulle righe toccate.
        ''' Restituisce la posizione alla fine del testo inserito.
        ''' </summary>
        Private Function Sostituisci(da As Place, a As Place, testo As String, cursore As Integer) As Place
            da = Limita(da)
            a = Limita(a)
            Dim pezzi() As String = testo.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ControlChars.Lf)
            Dim prima As String = righe(da.iLine).Substring(0, da.iChar)
            Dim dopo As String = righe(a.iLine).Substring(a.iChar)
            Dim stiliPrima As List(Of Integer) = stiliRighe(da.iLine).GetRange(0, da.iChar)
            Dim stiliDopo As List(Of Integer) = stiliRighe(a.iLine).GetRange(a.iChar, stiliRighe(a.iLine).Count - a.iChar)
            righe.RemoveRange(da.iLine, a.iLine - da.iLine + 1)
            stiliRighe.RemoveRange(da.iLine, a.iLine - da.iLine + 1)
            For k = 0 To pezzi.Length - 1
                Dim s As String = pezzi(k)
                Dim st As New List(Of Integer)(New Integer(s.Length - 1) {})
                If k = 0 Then
                    s = prima & s
                    st.InsertRange(0, stiliPrima)
                End If
                If k = pezzi.Length - 1 Then
                    s &= dopo
                    st.AddRange(stiliDopo)
                End If
                righe.Insert(da.iLine + k, s)
                stiliRighe.Insert(da.iLine + k, st)
            Next
            Dim ultima As Integer = da.iLine + pezzi.Length - 1
            Dim fine As New Place(righe(ultima).Length - dopo.Length, ultima)
            Dim differenza As Integer = pezzi.Length - 1 - (a.iLine - da.iLine)
            AggiornaDimensioni()
            Invalidate()

            ' One event is raised per call, whatever the number of lines, and only for the net
            ' change in line count. A replacement that removes and adds the same number of lines
            ' raises neither event. The library's LineInsertedEventArgs and LineRemovedEventArgs
            ' also carry a Count, which these stub classes do not have.
            If differenza > 0 Then RaiseEvent LineInserted(Me, New LineInsertedEventArgs(da.iLine + 1))
            If differenza < 0 Then RaiseEvent LineRemoved(Me, New LineRemovedEventArgs(da.iLine + 1))

            If cursore = CURSORE_DOPO Then
                selezione.Imposta(fine, fine)
            ElseIf cursore = CURSORE_INIZIO Then
                selezione.Imposta(New Place(0, 0), New Place(0, 0))
            End If
            SelezioneCambiata()

            RaiseEvent TextChanged(Me, New TextChangedEventArgs(New Range(Me, New Place(0, da.iLine), New Place(Integer.MaxValue, fine.iLine))))
            Return fine
        End Function

        ''' <summary>
        ''' La posizione riportata dentro il testo.
        ''' </summary>
        Friend Function Limita(p As Place) As Place
            Dim r As Integer = Math.Max(0, Math.Min(p.iLine, righe.Count - 1))
            Return New Place(Math.Max(0, Math.Min(p.iChar, righe(r).Length)), r)
        End Function

        Friend Sub SelezioneCambiata()
            selezione.Imposta(Limita(selezione.Start), Limita(selezione.End))
            MostraCursore()
            Invalidate()
        End Sub

#End Region

#Region "Stili"

        ''' <summary>
        ''' Il bit dello stile per questo controllo; lo stile si registra al primo uso. Nel disegno
        ''' vince, per colore del testo e grassetto, l'ultimo registrato.
        ''' </summary>
        Friend Function BitStile(st As Style) As Integer
            Dim i As Integer = stiliRegistrati.IndexOf(st)
            If i < 0 Then
                ' Past 31 registered styles this stub returns 0, so further styles are silently
                ' not applied. The library holds at most 16 styles per control and throws once
                ' another one is needed.
                If stiliRegistrati.Count >= 31 Then Return 0
                stiliRegistrati.Add(st)
                i = stiliRegistrati.Count - 1
            End If
            Return 1 << i
        End Function

        Friend Sub CambiaStile(p As Place, bit As Integer, accendi As Boolean)
            If p.iLine < 0 OrElse p.iLine >= righe.Count OrElse p.iChar < 0 OrElse p.iChar >= righe(p.iLine).Length Then Return
            Dim st As List(Of Integer) = stiliRighe(p.iLine)
            st(p.iChar) = If(accendi, st(p.iChar) Or bit, st(p.iChar) And Not bit)
        End Sub

#End Region

#Region "Aspetto"

        ''' <summary>
        ''' Percentuale di ingrandimento del carattere.
        ''' </summary>
        Public Property Zoom As Integer
            Get
                Return zoomPercento
            End Get
            Set(value As Integer)
                zoomPercento = Math.Max(10, value)
                Ricalcola()
            End Set
        End Property

        Public Property ShowLineNumbers As Boolean
            Get
                Return mostraNumeri
            End Get
            Set(value As Boolean)
                mostraNumeri = value
                AggiornaDimensioni()
                Invalidate()
            End Set
        End Property

        Public Property CharHeight As Integer
            Get
                Return ch
            End Get
            Set(value As Integer)
                ch = Math.Max(1, value)
            End Set
        End Property

        Public Property CharWidth As Integer
            Get
                Return CInt(cw)
            End Get
            Set(value As Integer)
                cw = Math.Max(1, value)
            End Set
        End Property

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            Ricalcola()
        End Sub

        ''' <summary>
        ''' Rifà i caratteri di disegno da Font e Zoom. Se la famiglia non ha larghezza fissa (per
        ''' esempio Consolas che manca e diventa un carattere proporzionale) si usa quella
        ''' monospaziata di sistema.
        ''' </summary>
        Private Sub Ricalcola()
            If fonti Is Nothing Then Return
            Dim dimensione As Single = Math.Max(1.0!, Font.SizeInPoints * zoomPercento / 100.0!)
            Dim famiglia As FontFamily = Font.FontFamily
            Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
                Using prova As New Font(famiglia, dimensione)
                    If Math.Abs(g.MeasureString("iiiiiiiiii", prova, PointF.Empty, StringFormat.GenericTypographic).Width -
                                g.MeasureString("WWWWWWWWWW", prova, PointF.Empty, StringFormat.GenericTypographic).Width) > 1 Then
                        famiglia = FontFamily.GenericMonospace
                    End If
                End Using
                For k = 0 To 3
                    If fonti(k) IsNot Nothing Then fonti(k).Dispose()
                    fonti(k) = New Font(famiglia, dimensione, CType(k, FontStyle), GraphicsUnit.Point)
                Next
                cw = g.MeasureString(New String("M"c, 50), fonti(0), PointF.Empty, StringFormat.GenericTypographic).Width / 50
                ch = fonti(0).Height
            End Using
            AggiornaDimensioni()
            Invalidate()
        End Sub

        Private Function LarghezzaMargine() As Integer
            If Not mostraNumeri Then Return 3
            Return CInt((Math.Max(2, righe.Count.ToString.Length) + 1) * cw) + 8
        End Function

        Private Sub AggiornaDimensioni()
            Dim piuLunga As Integer = 0
            For Each r In righe
                piuLunga = Math.Max(piuLunga, r.Length)
            Next
            AutoScrollMinSize = New Size(LarghezzaMargine() + CInt((piuLunga + 2) * cw), righe.Count * ch + 2)
        End Sub

        ''' <summary>
        ''' Scorre quanto basta perché il cursore si veda.
        ''' </summary>
        Private Sub MostraCursore()
            Dim p As Place = Limita(selezione.Start)
            Dim vx As Integer = -AutoScrollPosition.X
            Dim vy As Integer = -AutoScrollPosition.Y
            Dim x As Integer = CInt(p.iChar * cw)
            Dim y As Integer = p.iLine * ch
            Dim w As Integer = ClientSize.Width - LarghezzaMargine()
            Dim h As Integer = ClientSize.Height
            If y < vy Then
                vy = y
            ElseIf y + ch > vy + h Then
                vy = y + ch - h
            End If
            If x < vx Then
                vx = x
            ElseIf x + 2 * cw > vx + w Then
                vx = CInt(x + 2 * cw - w)
            End If
            If vx <> -AutoScrollPosition.X OrElse vy <> -AutoScrollPosition.Y Then
                AutoScrollPosition = New Point(Math.Max(0, vx), Math.Max(0, vy))
            End If
        End Sub

        Protected Overrides Sub OnScroll(se As ScrollEventArgs)
            MyBase.OnScroll(se)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            ' With Ctrl held, the wheel still scrolls in this stub; the library's control changes
            ' the zoom instead.
            AutoScrollPosition = New Point(-AutoScrollPosition.X, Math.Max(0, -AutoScrollPosition.Y - e.Delta \ 120 * 3 * ch))
            Invalidate()
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        ''' <summary>
        ''' Disegna a tratti di caratteri con la stessa maschera di stili: prima gli sfondi di tutti
        ''' gli stili (si sovrappongono), poi il testo col colore e il FontStyle dell'ultimo stile
        ''' che ha un colore di testo. Sopra vanno selezione, cornice della riga, cursore e numeri.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim ox As Integer = AutoScrollPosition.X
            Dim oy As Integer = AutoScrollPosition.Y
            Dim margine As Integer = LarghezzaMargine()
            Dim fmt As StringFormat = StringFormat.GenericTypographic
            Dim da, a As Place
            selezione.Estremi(da, a)
            g.Clear(BackColor)
            Dim prima As Integer = Math.Max(0, -oy \ ch)
            Dim ultima As Integer = Math.Min(righe.Count - 1, (-oy + ClientSize.Height) \ ch)
            g.SetClip(New Rectangle(margine, 0, Math.Max(0, ClientSize.Width - margine), ClientSize.Height))
            Using pennelloTesto As New SolidBrush(ForeColor), pennelloSelezione As New SolidBrush(SelectionColor)
                For i = prima To ultima
                    Dim y As Integer = i * ch + oy
                    Dim riga As String = righe(i)
                    Dim st As List(Of Integer) = stiliRighe(i)
                    Dim c As Integer = 0
                    While c < riga.Length
                        Dim k As Integer = c
                        While k < riga.Length AndAlso st(k) = st(c)
                            k += 1
                        End While
                        Dim x As Single = margine + ox + c * cw
                        Dim pennello As Brush = pennelloTesto
                        Dim fs As FontStyle = FontStyle.Regular
                        For j = 0 To stiliRegistrati.Count - 1
                            Dim ts As TextStyle = TryCast(stiliRegistrati(j), TextStyle)
                            If ts IsNot Nothing AndAlso (st(c) And (1 << j)) <> 0 Then
                                If ts.BackgroundBrush IsNot Nothing Then g.FillRectangle(ts.BackgroundBrush, x, y, (k - c) * cw, ch)
                                If ts.ForeBrush IsNot Nothing Then
                                    pennello = ts.ForeBrush
                                    fs = ts.FontStyle
                                End If
                            End If
                        Next
                        g.DrawString(riga.Substring(c, k - c).Replace(vbTab, " "), fonti(fs And 3), pennello, x, y, fmt)
                        c = k
                    End While
                    If i >= da.iLine AndAlso i <= a.iLine AndAlso (da.iLine <> a.iLine OrElse da.iChar <> a.iChar) Then
                        Dim c1 As Integer = If(i = da.iLine, da.iChar, 0)
                        Dim c2 As Integer = If(i = a.iLine, a.iChar, riga.Length + 1)
                        g.FillRectangle(pennelloSelezione, margine + ox + c1 * cw, y, (c2 - c1) * cw, ch)
                    End If
                    If i = selezione.Start.iLine AndAlso CurrentLineColor.A > 0 Then
                        Using penna As New Pen(CurrentLineColor)
                            g.DrawRectangle(penna, margine, y, ClientSize.Width - margine - 1, ch - 1)
                        End Using
                    End If
                Next
                If Focused Then
                    Dim p As Place = Limita(selezione.Start)
                    Using penna As New Pen(ForeColor, 2)
                        Dim x As Single = margine + ox + p.iChar * cw + 1
                        g.DrawLine(penna, x, p.iLine * ch + oy, x, (p.iLine + 1) * ch + oy - 1)
                    End Using
                End If
            End Using
            g.ResetClip()
            If mostraNumeri Then
                g.FillRectangle(Brushes.WhiteSmoke, 0, 0, margine - 3, ClientSize.Height)
                g.DrawLine(Pens.Silver, margine - 3, 0, margine - 3, ClientSize.Height)
                Using destra As New StringFormat With {.Alignment = StringAlignment.Far}
                    For i = prima To ultima
                        g.DrawString((i + 1).ToString, fonti(0), Brushes.Teal, New RectangleF(0, i * ch + oy, margine - 6, ch), destra)
                    Next
                End Using
            End If
        End Sub

#End Region

#Region "Tastiera e mouse"

        ''' <summary>
        ''' La posizione del testo sotto un punto del controllo.
        ''' </summary>
        Public Function PointToPlace(point As Point) As Place
            Dim r As Integer = (point.Y - AutoScrollPosition.Y) \ ch
            Dim c As Integer = CInt(Math.Round((point.X - LarghezzaMargine() - AutoScrollPosition.X) / cw))
            Return Limita(New Place(c, r))
        End Function

        ''' <summary>
        ''' Il punto (nel controllo) sotto l'angolo basso a sinistra del cursore.
        ''' </summary>
        Friend Function PuntoCursore() As Point
            Dim p As Place = Limita(selezione.Start)
            Return New Point(CInt(LarghezzaMargine() + AutoScrollPosition.X + p.iChar * cw), (p.iLine + 1) * ch + AutoScrollPosition.Y)
        End Function

        ''' <summary>
        ''' La parola (lettere, cifre, _) subito prima del cursore e dove comincia.
        ''' </summary>
        Friend Function Frammento(ByRef inizio As Place) As String
            Dim p As Place = Limita(selezione.Start)
            Dim riga As String = righe(p.iLine)
            Dim k As Integer = p.iChar
            While k > 0 AndAlso (Char.IsLetterOrDigit(riga(k - 1)) OrElse riga(k - 1) = "_"c)
                k -= 1
            End While
            inizio = New Place(k, p.iLine)
            Return riga.Substring(k, p.iChar - k)
        End Function

        ''' <summary>
        ''' Per il menu: il tratto da..a diventa testo, col cursore dopo.
        ''' </summary>
        Friend Sub SostituisciTratto(da As Place, a As Place, testo As String)
            Sostituisci(da, a, testo, CURSORE_DOPO)
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown,
                     Keys.Enter, Keys.Back, Keys.Delete, Keys.Escape
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>
        ''' Come nell'originale, gli ascoltatori di KeyDown vedono il cursore prima che il tasto lo
        ''' muova. Con il menu di completamento aperto, frecce, Invio ed Esc vanno al menu.
        ''' </summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            tastoAlMenu = False
            If menu IsNot Nothing AndAlso menu.GestisciTasto(e.KeyCode) Then
                tastoAlMenu = True
                e.Handled = True
                Return
            End If
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            Dim p As Place = Limita(selezione.Start)
            Dim pagina As Integer = Math.Max(1, ClientSize.Height \ ch)
            Select Case e.KeyCode
                ' Ctrl does not move by word here as it does in the library's control; Ctrl
                ' changes only Home and End below.
                Case Keys.Left
                    If p.iChar > 0 Then
                        p.iChar -= 1
                    ElseIf p.iLine > 0 Then
                        p = New Place(righe(p.iLine - 1).Length, p.iLine - 1)
                    End If
                Case Keys.Right
                    If p.iChar < righe(p.iLine).Length Then
                        p.iChar += 1
                    ElseIf p.iLine < righe.Count - 1 Then
                        p = New Place(0, p.iLine + 1)
                    End If
                Case Keys.Up
                    p.iLine -= 1
                Case Keys.Down
                    p.iLine += 1
                Case Keys.PageUp
                    p.iLine -= pagina
                Case Keys.PageDown
                    p.iLine += pagina
                Case Keys.Home
                    p = If(e.Control, New Place(0, 0), New Place(0, p.iLine))
                Case Keys.End
                    p = If(e.Control, FineTesto(), New Place(righe(p.iLine).Length, p.iLine))
                Case Keys.Enter
                    Digita(vbCr)
                    e.Handled = True
                    Return
                Case Keys.Back
                    Digita(ControlChars.Back)
                    e.Handled = True
                    Return
                Case Keys.Delete
                    Digita(ChrW(255))
                    e.Handled = True
                    Return
                Case Keys.A, Keys.C, Keys.X, Keys.V
                    If e.Control Then Appunti(e.KeyCode)
                    Return
                ' Every other key does nothing in this stub, including Ctrl+Z, Ctrl+F and Ctrl+H,
                ' which the library's control binds to undo, find and replace.
                Case Else
                    Return
            End Select
            p = Limita(p)
            selezione.Imposta(p, If(e.Shift, selezione.End, p))
            SelezioneCambiata()
            e.Handled = True
        End Sub

        Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
            If tastoAlMenu Then
                tastoAlMenu = False
                Return
            End If
            MyBase.OnKeyUp(e)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Char.IsControl(e.KeyChar) Then Return
            Digita(e.KeyChar)
            e.Handled = True
        End Sub

        ''' <summary>
        ''' Un carattere battuto: prima KeyPressing, poi il cambio del testo (Backspace e Canc
        ''' tolgono la selezione o il carattere accanto), poi il menu di completamento.
        ''' </summary>
        Private Sub Digita(c As Char)
            Dim args As New KeyPressEventArgs(c)
            RaiseEvent KeyPressing(Me, args)
            If args.Handled Then Return
            Dim da, a As Place
            selezione.Estremi(da, a)
            Dim vuota As Boolean = da.iLine = a.iLine AndAlso da.iChar = a.iChar
            Dim testo As String = c
            Select Case c
                Case ControlChars.Back
                    testo = ""
                    If vuota Then
                        If da.iChar > 0 Then
                            da.iChar -= 1
                        ElseIf da.iLine > 0 Then
                            da = New Place(righe(da.iLine - 1).Length, da.iLine - 1)
                        Else
                            Return
                        End If
                    End If
                Case ChrW(255)
                    testo = ""
                    If vuota Then
                        If a.iChar < righe(a.iLine).Length Then
                            a.iChar += 1
                        ElseIf a.iLine < righe.Count - 1 Then
                            a = New Place(0, a.iLine + 1)
                        Else
                            Return
                        End If
                    End If
                Case vbCr
                    testo = vbLf
            End Select
            Sostituisci(da, a, testo, CURSORE_DOPO)
            If menu IsNot Nothing Then menu.DopoCarattere(c)
        End Sub

        Private Sub Appunti(tasto As Keys)
            Select Case tasto
                Case Keys.A
                    selezione.Imposta(FineTesto(), New Place(0, 0))
                    SelezioneCambiata()
                Case Keys.C, Keys.X
                    If SelectedText <> "" Then Clipboard.SetText(SelectedText)
                    If tasto = Keys.X AndAlso SelectedText <> "" Then InsertText("")
                Case Keys.V
                    If Clipboard.ContainsText Then InsertText(Clipboard.GetText)
            End Select
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            If menu IsNot Nothing Then menu.Nascondi()
            If e.Button = MouseButtons.Left Then
                Dim p As Place = PointToPlace(e.Location)
                selezione.Imposta(p, If(ModifierKeys = Keys.Shift, selezione.End, p))
                trascinamento = True
                SelezioneCambiata()
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If trascinamento AndAlso e.Button = MouseButtons.Left Then
                selezione.Imposta(PointToPlace(e.Location), selezione.End)
                SelezioneCambiata()
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            trascinamento = False
        End Sub

        ''' <summary>
        ''' Click con la posizione del mouse, dopo che il cursore si è spostato.
        ''' </summary>
        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            RaiseEvent Click(Me, e)
        End Sub

#End Region

#Region "Trova e sostituisci"

        Public Sub ShowFindDialog()
            Call New DialogoTrova(Me, False).Show(FindForm())
        End Sub

        Public Sub ShowReplaceDialog()
            Call New DialogoTrova(Me, True).Show(FindForm())
        End Sub

        ''' <summary>
        ''' Cerca dopo la selezione, poi ricomincia dall'inizio; seleziona quel che trova.
        ''' </summary>
        Friend Function TrovaSuccessivo(cerca As String, maiuscole As Boolean) As Boolean
            If cerca = "" Then Return False
            Dim testo As String = String.Join(vbLf, righe)
            Dim da, a As Place
            selezione.Estremi(da, a)
            Dim confronto As StringComparison = If(maiuscole, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            Dim k As Integer = testo.IndexOf(cerca, Indice(a), confronto)
            If k < 0 Then k = testo.IndexOf(cerca, 0, confronto)
            If k < 0 Then Return False
            selezione.Imposta(Posto(k + cerca.Length), Posto(k))
            SelezioneCambiata()
            Return True
        End Function

        ''' <summary>
        ''' Se la selezione è il testo cercato lo sostituisce, poi cerca il successivo.
        ''' </summary>
        Friend Function SostituisciSuccessivo(cerca As String, con As String, maiuscole As Boolean) As Boolean
            If cerca <> "" AndAlso String.Equals(SelectedText, cerca, If(maiuscole, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)) Then
                InsertText(con)
            End If
            Return TrovaSuccessivo(cerca, maiuscole)
        End Function

        Friend Function SostituisciTutti(cerca As String, con As String, maiuscole As Boolean) As Integer
            If cerca = "" Then Return 0
            Dim quanti As Integer = 0
            Dim nuovo As String = Regex.Replace(Text, Regex.Escape(cerca),
                Function(m)
                    quanti += 1
                    Return con
                End Function, If(maiuscole, RegexOptions.None, RegexOptions.IgnoreCase))
            If quanti > 0 Then Text = nuovo
            Return quanti
        End Function

        Private Function Indice(p As Place) As Integer
            Dim k As Integer = p.iChar
            For i = 0 To p.iLine - 1
                k += righe(i).Length + 1
            Next
            Return k
        End Function

        Private Function Posto(k As Integer) As Place
            Dim i As Integer = 0
            While i < righe.Count - 1 AndAlso k > righe(i).Length
                k -= righe(i).Length + 1
                i += 1
            End While
            Return New Place(k, i)
        End Function

#End Region

    End Class

End Namespace
