' Part of the SQL Server stand-in (see SqlServer.vb): turns the T-SQL that Galrira and its schema
' scripts send into SQLite's dialect. Only the constructs that the project uses are translated:
' db..tabella, = ANY (subquery), ISNULL, GETDATE, SUBSTRING, CAST to varchar, + between text,
' dates gg/mm/aaaa compared, and in CREATE TABLE the IDENTITY key and the text columns.

''' <summary>
''' Splits T-SQL batches into statements and rewrites each statement for SQLite. String literals are
''' first set aside as marks (ChrW(1) & n & ChrW(1)), so that nothing inside them is rewritten, and
''' the text is cut into tokens (words, numbers, [names], marks, spaces, symbols).
''' </summary>
Public Module Traduttore

    Private ReadOnly reToken As New Regex("\x01\d+\x01|\s+|0x[0-9A-Fa-f]*|\d+(\.\d*)?([eE][+-]?\d+)?|\.\d+|[\p{L}_@#][\w@#$]*|\[[^\]]*\]|""[^""]*""|<=|>=|<>|!=|\|\||.", RegexOptions.Singleline)

    ''' Types that SQL Server compares as text: their columns get COLLATE NOCASE.
    Private ReadOnly tipiTesto As String() = {"VARCHAR", "NVARCHAR", "NTEXT"}

    ''' Functions whose result is text, for the rule that makes a + into a concatenation.
    Private ReadOnly funzioniTesto As String() = {"SUBSTRING"}

    ''' Words that start a new statement when T-SQL runs statements together without a semicolon.
    Private ReadOnly inizioIstruzione As String() = {"INSERT"}

#Region "Letterali e token"

    ''' <summary>
    ''' Replaces every 'literal' with a mark and drops -- comments; the literals, with their quotes,
    ''' go into letterali in order.
    ''' </summary>
    Public Function Proteggi(sql As String, letterali As List(Of String)) As String
        Dim sb As New StringBuilder
        Dim i = 0
        While i < sql.Length
            Dim c = sql(i)
            If c = "'"c Then
                Dim j = i + 1
                While j < sql.Length
                    If sql(j) = "'"c Then
                        If j + 1 < sql.Length AndAlso sql(j + 1) = "'"c Then
                            j += 2
                            Continue While
                        End If
                        Exit While
                    End If
                    j += 1
                End While
                Dim fine = Math.Min(j + 1, sql.Length)
                letterali.Add(sql.Substring(i, fine - i))
                sb.Append(ChrW(1)).Append(letterali.Count - 1).Append(ChrW(1))
                i = fine
            ElseIf c = "-"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "-"c Then
                While i < sql.Length AndAlso sql(i) <> vbLf
                    i += 1
                End While
            ElseIf c = "["c Then
                ' A bracketed name is copied whole: a quote inside it is not a literal.
                Dim fine = sql.IndexOf("]"c, i)
                If fine < 0 Then fine = sql.Length - 1
                sb.Append(sql, i, fine - i + 1)
                i = fine + 1
            Else
                sb.Append(c)
                i += 1
            End If
        End While
        Return sb.ToString()
    End Function

    ''' <summary>Puts the literals back in place of their marks.</summary>
    Public Function Ripristina(testo As String, letterali As List(Of String)) As String
        Return Regex.Replace(testo, "\x01(\d+)\x01", Function(m) letterali(CInt(m.Groups(1).Value)))
    End Function

    Public Function Tokens(testo As String) As List(Of String)
        Return reToken.Matches(testo).Cast(Of Match)().Select(Function(m) m.Value).ToList()
    End Function

    Private Function Parola(t As String) As Boolean
        Return t.Length > 0 AndAlso (Char.IsLetter(t(0)) OrElse t(0) = "_"c OrElse t(0) = "@"c OrElse t(0) = "#"c)
    End Function

    Private Function Spazio(t As String) As Boolean
        Return t.Length > 0 AndAlso Char.IsWhiteSpace(t(0))
    End Function

    Private Function Letterale(t As String) As Boolean
        Return t.Length > 0 AndAlso t(0) = ChrW(1)
    End Function

    Private Function Numero(t As String) As Boolean
        Return t.Length > 0 AndAlso (Char.IsDigit(t(0)) OrElse (t(0) = "."c AndAlso t.Length > 1))
    End Function

    ''' <summary>Upper-case name without brackets: [dbo] and dbo both give DBO.</summary>
    Public Function Nome(t As String) As String
        If t.StartsWith("[") AndAlso t.EndsWith("]") Then t = t.Substring(1, t.Length - 2)
        Return t.ToUpperInvariant()
    End Function

    ''' <summary>Index of the next token after i that is not a space, or t.Count.</summary>
    Private Function Succ(t As List(Of String), i As Integer) As Integer
        i += 1
        While i < t.Count AndAlso Spazio(t(i))
            i += 1
        End While
        Return i
    End Function

    ''' <summary>Index of the previous token before i that is not a space, or -1.</summary>
    Private Function Prec(t As List(Of String), i As Integer) As Integer
        i -= 1
        While i >= 0 AndAlso Spazio(t(i))
            i -= 1
        End While
        Return i
    End Function

    ''' <summary>Index of the ")" that closes the "(" at aperta (the last token if none does).</summary>
    Private Function Chiusa(t As List(Of String), aperta As Integer) As Integer
        Dim livello = 0
        For i = aperta To t.Count - 1
            If t(i) = "(" Then livello += 1
            If t(i) = ")" Then
                livello -= 1
                If livello = 0 Then Return i
            End If
        Next
        Return t.Count - 1
    End Function

    ''' <summary>Index of the "(" that opens the ")" at chiusaIn.</summary>
    Private Function Aperta(t As List(Of String), chiusaIn As Integer) As Integer
        Dim livello = 0
        For i = chiusaIn To 0 Step -1
            If t(i) = ")" Then livello += 1
            If t(i) = "(" Then
                livello -= 1
                If livello = 0 Then Return i
            End If
        Next
        Return 0
    End Function

    ''' <summary>The arguments of the call whose "(" is at aperta, as text, split at its own commas.</summary>
    Private Function Argomenti(t As List(Of String), aperta As Integer) As List(Of String)
        Dim risultato As New List(Of String)
        Dim corrente As New StringBuilder
        Dim livello = 0
        For i = aperta + 1 To Chiusa(t, aperta) - 1
            If t(i) = "(" Then livello += 1
            If t(i) = ")" Then livello -= 1
            If t(i) = "," AndAlso livello = 0 Then
                risultato.Add(corrente.ToString().Trim())
                corrente.Clear()
            Else
                corrente.Append(t(i))
            End If
        Next
        risultato.Add(corrente.ToString().Trim())
        Return risultato
    End Function

    ''' <summary>Replaces the tokens from inizio to fine with the tokens of testo.</summary>
    Private Sub Sostituisci(t As List(Of String), inizio As Integer, fine As Integer, testo As String)
        t.RemoveRange(inizio, fine - inizio + 1)
        t.InsertRange(inizio, Tokens(testo))
    End Sub

    ''' <summary>First word of a statement, in upper case ("" when there is none).</summary>
    Public Function PrimaParola(istruzione As String) As String
        Dim m = Regex.Match(istruzione, "^\s*([A-Za-z_]+)")
        Return If(m.Success, m.Groups(1).Value.ToUpperInvariant(), "")
    End Function

#End Region

#Region "Divisione"

    ''' <summary>Splits a script into its batches at the lines holding only GO.</summary>
    Public Function DividiBatch(script As String) As String()
        Return Regex.Split(script, "^\s*GO\s*;?\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Splits a batch into statements: at semicolons and at the words that start a statement (T-SQL
    ''' needs no separator), both outside parentheses. A CREATE PROCEDURE takes the rest of the batch.
    ''' Literals come back as they were.
    ''' </summary>
    Public Function Dividi(sql As String) As List(Of String)
        Dim letterali As New List(Of String)
        Dim istruzioni As New List(Of String)
        Dim corrente As New StringBuilder
        Dim primo = "", secondo = ""
        Dim livello = 0
        Dim chiudi = Sub()
                         Dim testo = Ripristina(corrente.ToString(), letterali).Trim()
                         If testo <> "" Then istruzioni.Add(testo)
                         corrente.Clear()
                         primo = "" : secondo = ""
                     End Sub
        For Each tk In Tokens(Proteggi(sql, letterali))
            Dim procedura = primo = "CREATE" AndAlso secondo = "PROCEDURE"
            If tk = ";" AndAlso livello = 0 AndAlso Not procedura Then
                chiudi()
                Continue For
            End If
            If Parola(tk) Then
                Dim k = tk.ToUpperInvariant()
                If livello = 0 AndAlso primo <> "" AndAlso Not procedura AndAlso inizioIstruzione.Contains(k) Then chiudi()
                If primo = "" Then
                    primo = k
                ElseIf secondo = "" Then
                    secondo = k
                End If
            ElseIf tk = "(" Then
                livello += 1
            ElseIf tk = ")" Then
                livello -= 1
            End If
            corrente.Append(tk)
        Next
        chiudi()
        Return istruzioni
    End Function

#End Region

#Region "Traduzione"

    ''' <summary>
    ''' Rewrites one T-SQL statement for SQLite. The other catalogs are attached under their names.
    ''' </summary>
    Public Function Traduci(istruzione As String) As String
        Dim letterali As New List(Of String)
        Dim t = Tokens(Proteggi(istruzione, letterali))

        ' db..tabella is db.tabella.
        Dim i = 0
        While i < t.Count
            If t(i) = "." AndAlso i + 1 < t.Count AndAlso t(i + 1) = "." Then
                t.RemoveAt(i + 1)
                Continue While
            End If
            i += 1
        End While

        Concatenazioni(t)
        Funzioni(t)

        For i = 0 To t.Count - 1
            ' = ANY (subquery) is IN (subquery).
            If Nome(t(i)) = "ANY" Then
                Dim p = Prec(t, i)
                If p >= 0 AndAlso t(p) = "=" Then
                    t(p) = "IN"
                    t(i) = ""
                End If
            End If
            ' A number against a word, as in "= 1AND Covo", gets its space.
            If Numero(t(i)) AndAlso i + 1 < t.Count AndAlso Parola(t(i + 1)) Then t(i) &= " "
            ' A date 'gg/mm/aaaa' compared with >=, <=, > or < is read as SQL Server in Italian
            ' reads it (dmy) and written as the stored text 'aaaa-mm-gg' that it is compared with.
            If Letterale(t(i)) AndAlso Prec(t, i) >= 0 AndAlso {">=", "<=", ">", "<"}.Contains(t(Prec(t, i))) Then
                Dim n = CInt(t(i).Trim(ChrW(1)))
                letterali(n) = Regex.Replace(letterali(n), "^'(\d{1,2})/(\d{1,2})/(\d{4})'$", Function(m) String.Format("'{0}-{1:00}-{2:00}'", m.Groups(3).Value, CInt(m.Groups(2).Value), CInt(m.Groups(1).Value)))
            End If
        Next

        If PrimaParola(istruzione) = "CREATE" Then Definizione(t)

        Return Ripristina(String.Concat(t), letterali)
    End Function

    ''' <summary>
    ''' Turns the + of a chain of operands into || when one of the operands is text: a literal or a
    ''' text function. Example: SUBSTRING(CAST(10000 + Covo AS varchar(5)), 2, 4) + ' - ' + Devo.
    ''' </summary>
    Private Sub Concatenazioni(t As List(Of String))
        Dim i = 0
        While i < t.Count
            If t(i) <> "+" Then
                i += 1
                Continue While
            End If
            Dim catena As New List(Of Integer) From {i}
            Dim testo = False
            ' The operand on the left (the chain starts here, as earlier + were already seen).
            Dim fineSx = Prec(t, i)
            If fineSx >= 0 Then testo = OperandoTesto(t, InizioOperando(t, fineSx), fineSx)
            Dim j = i
            Do
                Dim inizio = Succ(t, j)
                If inizio >= t.Count Then Exit Do
                Dim fine = FineOperando(t, inizio)
                testo = testo OrElse OperandoTesto(t, inizio, fine)
                Dim n = Succ(t, fine)
                If n < t.Count AndAlso t(n) = "+" Then
                    catena.Add(n)
                    j = n
                Else
                    Exit Do
                End If
            Loop
            If testo Then
                For Each k In catena
                    t(k) = "||"
                Next
            End If
            i = catena.Max() + 1
        End While
    End Sub

    ''' <summary>First token of the operand that ends at fine (the name of a call that ends there).</summary>
    Private Function InizioOperando(t As List(Of String), fine As Integer) As Integer
        If t(fine) <> ")" Then Return fine
        Return Prec(t, Aperta(t, fine))
    End Function

    ''' <summary>Last token of the operand that starts at inizio.</summary>
    Private Function FineOperando(t As List(Of String), inizio As Integer) As Integer
        If Parola(t(inizio)) Then
            Dim n = Succ(t, inizio)
            If n < t.Count AndAlso t(n) = "(" Then Return Chiusa(t, n)
        End If
        Return inizio
    End Function

    Private Function OperandoTesto(t As List(Of String), inizio As Integer, fine As Integer) As Boolean
        If Letterale(t(inizio)) Then Return True
        If fine = inizio Then Return False
        Return funzioniTesto.Contains(Nome(t(inizio)))
    End Function

    ''' <summary>
    ''' Rewrites the T-SQL functions that SQLite lacks: ISNULL, GETDATE, SUBSTRING and CAST to a
    ''' SQL Server type.
    ''' </summary>
    Private Sub Funzioni(t As List(Of String))
        Dim i = 0
        While i < t.Count
            Dim nomeT = Nome(t(i))
            Dim a = Succ(t, i)
            If Parola(t(i)) AndAlso a < t.Count AndAlso t(a) = "(" AndAlso (i = 0 OrElse t(i - 1) <> ".") Then
                Dim c = Chiusa(t, a)
                Select Case nomeT
                    Case "ISNULL"
                        t(i) = "IFNULL"
                    Case "GETDATE"
                        Sostituisci(t, i, c, "strftime('%Y-%m-%d %H:%M:%f', 'now', 'localtime')")
                    Case "SUBSTRING"
                        t(i) = "substr"
                    Case "CAST"
                        Dim arg = Argomenti(t, a)
                        Dim m = Regex.Match(arg(0), "^(.*)\bAS\s+(\w+\s*(\([^)]*\))?)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                        If arg.Count = 1 AndAlso m.Success Then
                            Sostituisci(t, i, c, "CAST(" & m.Groups(1).Value & "AS " & TipoSqlite(m.Groups(2).Value) & ")")
                        End If
                End Select
            End If
            i += 1
        End While
    End Sub

    ''' <summary>The SQLite type for a CAST to a SQL Server type: varchar(10) gives TEXT.</summary>
    Private Function TipoSqlite(tipo As String) As String
        Select Case Regex.Replace(tipo, "\s*\(.*", "", RegexOptions.Singleline).Trim().ToUpperInvariant()
            Case "VARCHAR"
                Return "TEXT"
        End Select
        Return tipo
    End Function

    ''' <summary>
    ''' Rewrites the columns of a CREATE TABLE: the text columns get COLLATE NOCASE, and the IDENTITY
    ''' column (the primary key in its own definition) becomes INTEGER PRIMARY KEY AUTOINCREMENT.
    ''' </summary>
    Private Sub Definizione(t As List(Of String))
        Dim parole = t.Where(Function(x) Not Spazio(x) AndAlso x <> "").Select(Function(x) Nome(x)).ToList()
        If parole.Count < 3 OrElse parole(1) <> "TABLE" Then Return
        Dim a = t.IndexOf("(")
        Dim c = Chiusa(t, a)
        Dim definizioni = Argomenti(t, a)

        ' The IDENTITY column.
        Dim identita As String = Nothing
        For Each d In definizioni
            Dim dt = Tokens(d).Where(Function(x) Not Spazio(x)).ToList()
            If dt.Any(Function(x) Nome(x) = "IDENTITY") Then identita = dt(0)
        Next

        Dim nuove As New List(Of String)
        For Each d In definizioni
            Dim dt = Tokens(d)
            Dim primo = dt.FindIndex(Function(x) Not Spazio(x))
            If Nome(dt(primo)) = "PRIMARY" Then
                nuove.Add(d)
                Continue For
            End If
            If identita IsNot Nothing AndAlso Nome(dt(primo)) = Nome(identita) Then
                nuove.Add(identita & " INTEGER PRIMARY KEY AUTOINCREMENT")
                Continue For
            End If
            Dim tipo = Succ(dt, primo)
            If tipo < dt.Count AndAlso tipiTesto.Contains(Nome(dt(tipo))) Then
                Dim dopo = tipo
                Dim p = Succ(dt, tipo)
                If p < dt.Count AndAlso dt(p) = "(" Then dopo = Chiusa(dt, p)
                dt.Insert(dopo + 1, " COLLATE NOCASE")
            End If
            nuove.Add(String.Concat(dt))
        Next
        t.RemoveRange(a + 1, c - a - 1)
        t.Insert(a + 1, vbCrLf & "    " & String.Join("," & vbCrLf & "    ", nuove) & vbCrLf)
    End Sub

#End Region

End Module
