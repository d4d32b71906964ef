' Part of the SQL Server stand-in (see SqlServer.vb): turns the T-SQL that Galrira and its schema
' scripts send into SQLite's dialect. Only the constructs that the project uses are translated.

''' <summary>
''' Splits T-SQL batches into statements and rewrites each statement for SQLite. String literals are
''' first set aside as marks (ChrW(1) & n & ChrW(1)), so that nothing inside them is rewritten, and
''' the text is cut into tokens (words, numbers, [names], marks, spaces, symbols).
''' </summary>
Public Module Traduttore

    Private ReadOnly reToken As New Regex("\x01\d+\x01|\s+|0x[0-9A-Fa-f]*|\d+(\.\d*)?([eE][+-]?\d+)?|\.\d+|[\p{L}_@#][\w@#$]*|\[[^\]]*\]|""[^""]*""|<=|>=|<>|!=|\|\||.", RegexOptions.Singleline)

    ''' Types that SQL Server compares as text: their columns get COLLATE NOCASE, and a CAST or
    ''' CONVERT to one of them makes a + into a concatenation.
    Private ReadOnly tipiTesto As String() = {"VARCHAR", "NVARCHAR", "CHAR", "NCHAR", "TEXT", "NTEXT"}

    ''' Functions whose result is text, for the same + rule.
    Private ReadOnly funzioniTesto As String() = {"RIGHT", "LEFT", "SUBSTRING", "SUBSTR", "LTRIM", "RTRIM", "UPPER", "LOWER", "REPLACE", "STR", "SPACE", "REPLICATE"}

    ''' Words that start a new statement when T-SQL runs statements together without a semicolon.
    Private ReadOnly inizioIstruzione As String() = {"SELECT", "INSERT", "UPDATE", "DELETE", "SET", "CREATE", "DROP", "ALTER", "EXEC", "EXECUTE", "DECLARE", "USE", "PRINT", "TRUNCATE"}

#Region "Letterali e token"

    ''' <summary>
    ''' Replaces every 'literal' with a mark and drops -- and /* */ comments; the literals, with
    ''' their quotes, go into letterali in order.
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
            ElseIf c = "/"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "*"c Then
                Dim fine = sql.IndexOf("*/", i + 2)
                i = If(fine < 0, sql.Length, fine + 2)
                sb.Append(" "c)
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
        Dim primo = "", secondo = "", precedente = ""
        Dim livello = 0
        Dim haValori = False
        Dim chiudi = Sub()
                         Dim testo = Ripristina(corrente.ToString(), letterali).Trim()
                         If testo <> "" Then istruzioni.Add(testo)
                         corrente.Clear()
                         primo = "" : secondo = "" : precedente = "" : haValori = False
                     End Sub
        For Each tk In Tokens(Proteggi(sql, letterali))
            Dim procedura = primo = "CREATE" AndAlso (secondo = "PROC" OrElse secondo = "PROCEDURE")
            If tk = ";" AndAlso livello = 0 AndAlso Not procedura Then
                chiudi()
                Continue For
            End If
            If Parola(tk) Then
                Dim k = tk.ToUpperInvariant()
                If livello = 0 AndAlso primo <> "" AndAlso Not procedura AndAlso NuovaIstruzione(k, primo, precedente, haValori) Then chiudi()
                If primo = "" Then
                    primo = k
                ElseIf secondo = "" Then
                    secondo = k
                End If
                If k = "SELECT" OrElse k = "VALUES" Then haValori = True
            ElseIf tk = "(" Then
                livello += 1
            ElseIf tk = ")" Then
                livello -= 1
            End If
            If Not Spazio(tk) Then precedente = tk.ToUpperInvariant()
            corrente.Append(tk)
        Next
        chiudi()
        Return istruzioni
    End Function

    ''' <summary>Whether the word k, met outside parentheses, starts a new statement.</summary>
    Private Function NuovaIstruzione(k As String, primo As String, precedente As String, haValori As Boolean) As Boolean
        If Not inizioIstruzione.Contains(k) Then Return False
        Select Case k
            Case "SELECT"
                ' INSERT ... SELECT, UNION SELECT and CREATE VIEW ... AS SELECT go on.
                If {"UNION", "ALL", "EXCEPT", "INTERSECT", "AS"}.Contains(precedente) Then Return False
                Return Not (primo = "INSERT" AndAlso Not haValori)
            Case "INSERT", "UPDATE", "DELETE"
                ' Not the ON DELETE / ON UPDATE of a foreign key.
                Return Not (precedente = "ON" AndAlso (primo = "CREATE" OrElse primo = "ALTER"))
            Case "SET"
                Return primo <> "UPDATE"
        End Select
        Return True
    End Function

#End Region

#Region "Traduzione"

    ''' <summary>
    ''' Rewrites one T-SQL statement for SQLite. catalogo is the connection's own catalog, whose name
    ''' is dropped from qualified names (the others are attached under their names).
    ''' </summary>
    Public Function Traduci(istruzione As String, catalogo As String) As String
        Dim letterali As New List(Of String)
        Dim t = Tokens(Proteggi(istruzione, letterali))
        Dim trigger As String = ""

        ' N'...' is a plain literal; db..tabella, db.dbo.tabella and dbo.tabella lose dbo and,
        ' for the own catalog, the catalog too.
        Dim i = 0
        While i < t.Count
            If Nome(t(i)) = "N" AndAlso i + 1 < t.Count AndAlso Letterale(t(i + 1)) Then
                t.RemoveAt(i)
                Continue While
            End If
            If t(i) = "." AndAlso i + 1 < t.Count AndAlso t(i + 1) = "." Then
                t.RemoveAt(i + 1)
                Continue While
            End If
            If Nome(t(i)) = "DBO" AndAlso i + 1 < t.Count AndAlso t(i + 1) = "." Then
                t.RemoveRange(i, 2)
                If i > 0 AndAlso t(i - 1) = "." AndAlso i < t.Count AndAlso t(i) = "." Then t.RemoveAt(i)
                Continue While
            End If
            If Nome(t(i)) = catalogo AndAlso i + 1 < t.Count AndAlso t(i + 1) = "." AndAlso (i = 0 OrElse t(i - 1) <> ".") Then
                t.RemoveRange(i, 2)
                If i < t.Count AndAlso t(i) = "." Then t.RemoveAt(i)
                Continue While
            End If
            i += 1
        End While

        Concatenazioni(t)
        Funzioni(t)

        ' SELECT TOP n ... becomes ... LIMIT n at the end of that SELECT; TOP 100 PERCENT goes.
        i = 0
        While i < t.Count
            If Nome(t(i)) = "SELECT" Then
                Dim n = Succ(t, i)
                If n < t.Count AndAlso Nome(t(n)) = "DISTINCT" Then n = Succ(t, n)
                If n < t.Count AndAlso Nome(t(n)) = "TOP" Then
                    Dim v = Succ(t, n)
                    Dim ultimo = v
                    Dim limite As String
                    If t(v) = "(" Then
                        ultimo = Chiusa(t, v)
                        limite = String.Concat(t.Skip(v + 1).Take(ultimo - v - 1))
                    Else
                        limite = t(v)
                    End If
                    Dim p = Succ(t, ultimo)
                    Dim percento = p < t.Count AndAlso Nome(t(p)) = "PERCENT"
                    t.RemoveRange(n, If(percento, p, ultimo) - n + 1)
                    If Not percento Then
                        Dim fine = i
                        Dim livello = 0
                        While fine < t.Count
                            If t(fine) = "(" Then livello += 1
                            If t(fine) = ")" Then livello -= 1
                            If livello < 0 Then Exit While
                            fine += 1
                        End While
                        t.InsertRange(fine, {" ", "LIMIT", " ", limite, " "})
                    End If
                End If
            End If
            i += 1
        End While

        For i = 0 To t.Count - 1
            ' = ANY (subquery) is IN (subquery).
            If (Nome(t(i)) = "ANY" OrElse Nome(t(i)) = "SOME") Then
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

        If PrimaParola(istruzione) = "CREATE" Then trigger = Definizione(t)

        Return Ripristina(String.Concat(t), letterali) & trigger
    End Function

    ''' <summary>
    ''' Turns the + of a chain of operands into || when one of the operands is text: a literal, a
    ''' text function, a CAST/CONVERT to a text type, an ISNULL with a literal, or a parenthesis
    ''' holding a literal. Example: RIGHT('0000' + CAST(x AS varchar), 4) + ' - ' + Devo.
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

    ''' <summary>First token of the operand that ends at fine (a name before its parenthesis included).</summary>
    Private Function InizioOperando(t As List(Of String), fine As Integer) As Integer
        If t(fine) <> ")" Then Return fine
        Dim a = Aperta(t, fine)
        Dim p = Prec(t, a)
        If p >= 0 AndAlso Parola(t(p)) Then Return p
        Return a
    End Function

    ''' <summary>Last token of the operand that starts at inizio.</summary>
    Private Function FineOperando(t As List(Of String), inizio As Integer) As Integer
        If t(inizio) = "(" Then Return Chiusa(t, inizio)
        If Parola(t(inizio)) Then
            Dim n = Succ(t, inizio)
            If n < t.Count AndAlso t(n) = "(" Then Return Chiusa(t, n)
        End If
        Return inizio
    End Function

    Private Function OperandoTesto(t As List(Of String), inizio As Integer, fine As Integer) As Boolean
        If Letterale(t(inizio)) Then Return True
        If fine = inizio Then Return False
        Dim aperta = If(t(inizio) = "(", inizio, Succ(t, inizio))
        Dim elenco = Argomenti(t, aperta)
        If t(inizio) = "(" Then Return elenco.Any(Function(a) a.StartsWith(ChrW(1)))
        Select Case Nome(t(inizio))
            Case "CAST"
                Dim m = Regex.Match(elenco(0), "\bAS\s+(\w+)\s*(\([^)]*\))?\s*$", RegexOptions.IgnoreCase)
                Return m.Success AndAlso tipiTesto.Contains(m.Groups(1).Value.ToUpperInvariant())
            Case "CONVERT"
                Return tipiTesto.Contains(Regex.Replace(elenco(0), "\s*\(.*", "").ToUpperInvariant())
            Case "ISNULL", "IFNULL", "COALESCE"
                Return elenco.Any(Function(a) a.StartsWith(ChrW(1)))
        End Select
        Return funzioniTesto.Contains(Nome(t(inizio)))
    End Function

    ''' <summary>
    ''' Rewrites the T-SQL functions and variables that SQLite lacks: ISNULL, GETDATE, LEN,
    ''' SUBSTRING, RIGHT, LEFT, CAST and CONVERT to SQL Server types, SCOPE_IDENTITY, @@IDENTITY,
    ''' @@ROWCOUNT.
    ''' </summary>
    Private Sub Funzioni(t As List(Of String))
        Dim i = 0
        While i < t.Count
            Dim nomeT = Nome(t(i))
            If nomeT = "@@IDENTITY" Then t(i) = "last_insert_rowid()"
            If nomeT = "@@ROWCOUNT" Then t(i) = "changes()"
            Dim a = Succ(t, i)
            If Parola(t(i)) AndAlso a < t.Count AndAlso t(a) = "(" AndAlso (i = 0 OrElse t(i - 1) <> ".") Then
                Dim c = Chiusa(t, a)
                Select Case nomeT
                    Case "ISNULL"
                        t(i) = "IFNULL"
                    Case "GETDATE"
                        Sostituisci(t, i, c, "strftime('%Y-%m-%d %H:%M:%f', 'now', 'localtime')")
                    Case "SCOPE_IDENTITY", "IDENT_CURRENT"
                        Sostituisci(t, i, c, "last_insert_rowid()")
                    Case "LEN"
                        Sostituisci(t, i, c, "length(rtrim(" & String.Join(", ", Argomenti(t, a)) & "))")
                    Case "SUBSTRING"
                        t(i) = "substr"
                    Case "RIGHT"
                        Dim arg = Argomenti(t, a)
                        If arg.Count = 2 Then Sostituisci(t, i, c, "substr(" & arg(0) & ", -(" & arg(1) & "))")
                    Case "LEFT"
                        Dim arg = Argomenti(t, a)
                        If arg.Count = 2 Then Sostituisci(t, i, c, "substr(" & arg(0) & ", 1, " & arg(1) & ")")
                    Case "CONVERT"
                        Dim arg = Argomenti(t, a)
                        If arg.Count >= 2 Then Sostituisci(t, i, c, "CAST(" & arg(1) & " AS " & TipoSqlite(arg(0)) & ")")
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

    ''' <summary>The SQLite type for a CAST to a SQL Server type, e.g. varchar(10) gives TEXT.</summary>
    Private Function TipoSqlite(tipo As String) As String
        Select Case Regex.Replace(tipo, "\s*\(.*", "", RegexOptions.Singleline).Trim().ToUpperInvariant()
            Case "VARCHAR", "NVARCHAR", "CHAR", "NCHAR", "TEXT", "NTEXT", "DATETIME", "DATE", "DATETIME2", "SMALLDATETIME"
                Return "TEXT"
            Case "INT", "INTEGER", "SMALLINT", "TINYINT", "BIGINT", "BIT"
                Return "INTEGER"
            Case "FLOAT", "REAL", "MONEY", "DECIMAL", "NUMERIC"
                Return "REAL"
        End Select
        Return tipo
    End Function

    ''' <summary>
    ''' Cleans a CREATE TABLE or CREATE INDEX of what SQLite does not know (CLUSTERED, ON [PRIMARY],
    ''' WITH (...), COLLATE x, (max)), gives the text columns COLLATE NOCASE and turns an IDENTITY
    ''' column into INTEGER PRIMARY KEY AUTOINCREMENT. An IDENTITY column that is not the primary key
    ''' is filled from the rowid by a trigger, whose statement is returned ("" when none).
    ''' </summary>
    Private Function Definizione(t As List(Of String)) As String
        Dim i = 0
        While i < t.Count
            Dim n = Succ(t, i)
            Dim nomeT = Nome(t(i))
            If nomeT = "CLUSTERED" OrElse nomeT = "NONCLUSTERED" Then
                t(i) = ""
            ElseIf (nomeT = "ON" OrElse nomeT = "TEXTIMAGE_ON") AndAlso n < t.Count AndAlso Nome(t(n)) = "PRIMARY" Then
                t(i) = "" : t(n) = ""
            ElseIf nomeT = "COLLATE" AndAlso n < t.Count Then
                t(i) = "" : t(n) = ""
            ElseIf nomeT = "WITH" AndAlso n < t.Count AndAlso t(n) = "(" Then
                t.RemoveRange(i, Chiusa(t, n) - i + 1)
                Continue While
            ElseIf t(i) = "(" AndAlso n < t.Count AndAlso Nome(t(n)) = "MAX" AndAlso Succ(t, n) < t.Count AndAlso t(Succ(t, n)) = ")" Then
                t.RemoveRange(i, Succ(t, n) - i + 1)
                Continue While
            End If
            i += 1
        End While

        Dim parole = t.Where(Function(x) Not Spazio(x) AndAlso x <> "").Select(Function(x) Nome(x)).ToList()
        If parole.Count < 3 OrElse parole(1) <> "TABLE" Then Return ""
        Dim a = t.IndexOf("(")
        If a < 0 Then Return ""
        Dim c = Chiusa(t, a)
        Dim inizioNome = Succ(t, t.FindIndex(Function(x) Nome(x) = "TABLE"))
        Dim tabella = String.Concat(t.Skip(inizioNome).Take(a - inizioNome)).Trim()
        Dim definizioni = Argomenti(t, a)

        ' The IDENTITY column, and whether a table constraint makes it (alone) the primary key.
        Dim identita As String = Nothing
        Dim chiaveIdentita = False
        For Each d In definizioni
            Dim dt = Tokens(d).Where(Function(x) Not Spazio(x)).ToList()
            If dt.Any(Function(x) Nome(x) = "IDENTITY") Then identita = dt(0)
        Next
        For k = 0 To definizioni.Count - 1
            Dim m = Regex.Match(definizioni(k), "^(CONSTRAINT\s+\S+\s+)?PRIMARY\s+KEY\s*\(\s*([^,)]+?)(\s+(ASC|DESC))?\s*\)\s*$", RegexOptions.IgnoreCase)
            If identita IsNot Nothing AndAlso m.Success AndAlso Nome(m.Groups(2).Value) = Nome(identita) Then
                chiaveIdentita = True
                definizioni(k) = ""
            End If
        Next

        Dim nuove As New List(Of String)
        For Each d In definizioni
            If d = "" Then Continue For
            Dim dt = Tokens(d)
            Dim primo = dt.FindIndex(Function(x) Not Spazio(x))
            If {"CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK"}.Contains(Nome(dt(primo))) Then
                nuove.Add(d)
                Continue For
            End If
            If identita IsNot Nothing AndAlso Nome(dt(primo)) = Nome(identita) Then
                If chiaveIdentita OrElse Regex.IsMatch(d, "\bPRIMARY\s+KEY\b", RegexOptions.IgnoreCase) Then
                    nuove.Add(identita & " INTEGER PRIMARY KEY AUTOINCREMENT")
                Else
                    ' Not the key: it may be left NULL by the INSERT, and the trigger fills it.
                    Dim senza = Regex.Replace(d, "\bIDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)|\bNOT\s+NULL\b", "", RegexOptions.IgnoreCase)
                    nuove.Add(senza)
                End If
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

        If identita Is Nothing OrElse chiaveIdentita OrElse nuove.Any(Function(x) x.EndsWith("AUTOINCREMENT")) Then Return ""
        Dim nomeTrigger = "[" & Nome(tabella).Replace("[", "").Replace("]", "") & "_identita]"
        Return ";" & vbCrLf & "CREATE TRIGGER " & nomeTrigger & " AFTER INSERT ON " & tabella &
            " WHEN NEW." & identita & " IS NULL BEGIN UPDATE " & tabella & " SET " & identita &
            " = NEW.rowid WHERE rowid = NEW.rowid; END"
    End Function

#End Region

End Module
