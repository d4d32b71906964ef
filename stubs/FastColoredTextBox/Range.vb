' Sostituisce FastColoredTextBoxNS.Range della libreria FastColoredTextBox.

Imports System.Text.RegularExpressions

Namespace FastColoredTextBoxNS

    ''' <summary>
    ''' Tratto di testo tra Start e End. Quello restituito da Selection è la selezione del
    ''' controllo: Start è il cursore, End l'altro capo. Assegnare Start sposta il cursore e
    ''' annulla la selezione.
    ''' </summary>
    Public Class Range
        Private ReadOnly tb As FastColoredTextBox
        Private inizio As Place
        Private fine As Place

        Public Sub New(tb As FastColoredTextBox)
            Me.tb = tb
        End Sub

        Friend Sub New(tb As FastColoredTextBox, inizio As Place, fine As Place)
            Me.tb = tb
            Me.inizio = inizio
            Me.fine = fine
        End Sub

        Public Property Start As Place
            Get
                Return inizio
            End Get
            Set(value As Place)
                inizio = value
                fine = value
                If tb.Selection Is Me Then tb.SelezioneCambiata()
            End Set
        End Property

        Public Property [End] As Place
            Get
                Return fine
            End Get
            Set(value As Place)
                fine = value
                If tb.Selection Is Me Then tb.SelezioneCambiata()
            End Set
        End Property

        ''' <summary>
        ''' Per il controllo: imposta cursore e altro capo senza avvisare il controllo.
        ''' </summary>
        Friend Sub Imposta(cursore As Place, capo As Place)
            inizio = cursore
            fine = capo
        End Sub

        ''' <summary>
        ''' I due capi ordinati e ricondotti dentro il testo.
        ''' </summary>
        Friend Sub Estremi(ByRef da As Place, ByRef a As Place)
            da = tb.Limita(inizio)
            a = tb.Limita(fine)
            If a.Prima(da) Then
                Dim t As Place = da
                da = a
                a = t
            End If
        End Sub

        ''' <summary>
        ''' Le righe sono unite da vbCrLf.
        ''' </summary>
        Public ReadOnly Property Text As String
            Get
                Dim posti As List(Of Place) = Nothing
                Return Testo(posti)
            End Get
        End Property

        ''' <summary>
        ''' Testo del tratto e, per ogni suo carattere, la posizione da cui viene (le interruzioni di
        ''' riga vanno a fine riga).
        ''' </summary>
        Private Function Testo(ByRef posti As List(Of Place)) As String
            Dim da, a As Place
            Estremi(da, a)
            Dim sb As New Text.StringBuilder
            posti = New List(Of Place)
            For i = da.iLine To a.iLine
                Dim riga As String = tb.GetLineText(i)
                Dim c1 As Integer = If(i = da.iLine, da.iChar, 0)
                Dim c2 As Integer = If(i = a.iLine, a.iChar, riga.Length)
                For c = c1 To c2 - 1
                    sb.Append(riga(c))
                    posti.Add(New Place(c, i))
                Next
                If i < a.iLine Then
                    sb.Append(vbCrLf)
                    posti.Add(New Place(riga.Length, i))
                    posti.Add(New Place(riga.Length, i))
                End If
            Next
            Return sb.ToString
        End Function

        ''' <summary>
        ''' Mette lo stile su ogni tratto che risponde all'espressione regolare.
        ''' </summary>
        Public Sub SetStyle(style As Style, regexPattern As String)
            Dim bit As Integer = tb.BitStile(style)
            Dim posti As List(Of Place) = Nothing
            Dim s As String = Testo(posti)
            For Each m As Match In Regex.Matches(s, regexPattern)
                For k = m.Index To m.Index + m.Length - 1
                    tb.CambiaStile(posti(k), bit, True)
                Next
            Next
            tb.Invalidate()
        End Sub

        ''' <summary>
        ''' Toglie gli stili dati dai caratteri del tratto.
        ''' </summary>
        Public Sub ClearStyle(ParamArray styles As Style())
            Dim bit As Integer = 0
            For Each st In styles
                bit = bit Or tb.BitStile(st)
            Next
            Dim posti As List(Of Place) = Nothing
            Testo(posti)
            For Each p In posti
                tb.CambiaStile(p, bit, False)
            Next
            tb.Invalidate()
        End Sub

        ''' <summary>
        ''' Mette lo stile su tutto il tratto (AppendText con stile).
        ''' </summary>
        Friend Sub ApplicaStile(style As Style)
            Dim bit As Integer = tb.BitStile(style)
            Dim posti As List(Of Place) = Nothing
            Testo(posti)
            For Each p In posti
                tb.CambiaStile(p, bit, True)
            Next
        End Sub

    End Class

End Namespace
