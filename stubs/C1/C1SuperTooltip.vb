' Sostituisce C1.Win.C1SuperTooltip della libreria ComponentOne.

Imports System.ComponentModel
Imports System.Text.RegularExpressions

Namespace C1.Win.C1SuperTooltip

    Public Enum BackgroundGradient
        Blue
    End Enum

    ''' <summary>
    ''' Suggerimento semplice: dell'HTML ricevuto mostra solo il testo, una riga per riga di tabella,
    ''' a capo o linea orizzontale. Sfondo, carattere e angoli restano solo memorizzati.
    ''' </summary>
    Public Class C1SuperTooltip
        Inherits ToolTip

        Public Property BackgroundGradient As BackgroundGradient
        Public Property Font As Font
        Public Property RightToLeft As RightToLeft
        Public Property RoundedCorners As Boolean

        Public Sub New()
        End Sub

        Public Sub New(contenitore As IContainer)
            MyBase.New(contenitore)
        End Sub

        Public Shadows Sub SetToolTip(control As Control, html As String)
            MyBase.SetToolTip(control, TestoSemplice(html))
        End Sub

        ''' <summary>
        ''' Toglie i tag, decodifica le entità e lascia le righe non vuote.
        ''' </summary>
        Private Shared Function TestoSemplice(html As String) As String
            If html Is Nothing Then Return ""
            Dim testo As String = Regex.Replace(html, "<(br|hr|tr|/table|/p|/div)\b[^>]*>", vbLf, RegexOptions.IgnoreCase)
            ' La cella che segue un'altra sulla stessa riga resta separata da uno spazio
            testo = Regex.Replace(testo, "<td\b[^>]*>", " ", RegexOptions.IgnoreCase)
            testo = System.Net.WebUtility.HtmlDecode(Regex.Replace(testo, "<[^>]*>", ""))
            Dim righe = testo.Split(ControlChars.Lf).Select(Function(r) r.Trim()).Where(Function(r) r <> "")
            Return String.Join(vbCrLf, righe)
        End Function
    End Class

End Namespace
