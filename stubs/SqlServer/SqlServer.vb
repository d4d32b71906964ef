' Stands in for SQL Server, for the Galrira tests and the start command. It listens on
' 127.0.0.1 and speaks the part of TDS 7.4 that System.Data.SqlClient (Mono 6.8) uses: PRELOGIN
' without encryption, LOGIN7 (any login is accepted), SQL batches and sp_executesql RPCs (the
' Server setting carries Enlist=false, so no transaction requests come). The T-SQL goes, translated
' by Traduttore, to SQLite: one file per catalog, <cartellaDati>/<CATALOGO>.db, whose schema
' scripts run when the file is new.
'
' Uso: SqlServer <porta> <cartellaDati> [<cartellaScript> ...]
' For each script folder, in order, a new catalog runs <CATALOGO>.sql, or else (any catalog other
' than APWGEN) Lavoro.sql. Scripts are T-SQL with GO lines between batches.

''' <summary>Starts the listener and serves every client connection on its own thread.</summary>
Public Module SqlServer

    ''' Catalogs attached to every connection under their own names, so that APWGEN..Tabella works.
    Public ReadOnly CataloghiNoti As String() = {"APWGEN", "APWCORRENTE", "APWTMP", "APWCUD"}
    Public CartellaDati As String
    Public ReadOnly CartelleScript As New List(Of String)
    Private ReadOnly bloccoCreazione As New Object

    Sub Main(args As String())
        If args.Length < 2 Then
            Console.Error.WriteLine("Uso: SqlServer <porta> <cartellaDati> [<cartellaScript> ...]")
            Environment.Exit(2)
        End If
        CartellaDati = Path.GetFullPath(args(1))
        Directory.CreateDirectory(CartellaDati)
        CartelleScript.AddRange(args.Skip(2))
        Dim ascolto As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        ascolto.Start()
        Console.WriteLine("SqlServer in ascolto su 127.0.0.1," & args(0) & ", dati in " & CartellaDati)
        Do
            Dim client = ascolto.AcceptTcpClient()
            Dim filo As New Thread(Sub() Call New Connessione(client).Servi())
            filo.IsBackground = True
            filo.Start()
        Loop
    End Sub

    Public Function FileCatalogo(catalogo As String) As String
        Return Path.Combine(CartellaDati, catalogo & ".db")
    End Function

    ''' <summary>
    ''' Opens the SQLite file of a catalog as main database, with the other known catalogs attached.
    ''' </summary>
    Public Function Collega(catalogo As String) As SqliteConnection
        Dim db As New SqliteConnection("Data Source=" & FileCatalogo(catalogo) & ";Default Timeout=30;Pooling=False")
        db.Open()
        Esegui(db, "PRAGMA busy_timeout = 30000")
        For Each altro In CataloghiNoti
            If altro <> catalogo Then Esegui(db, "ATTACH DATABASE '" & FileCatalogo(altro).Replace("'", "''") & "' AS " & altro)
        Next
        Return db
    End Function

    Private Sub Esegui(db As SqliteConnection, sql As String)
        Using cmd = db.CreateCommand()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Makes sure that the known catalogs and this one exist, then opens this one. A catalog is new
    ''' until its table __procedure exists: then its schema scripts run, in one transaction.
    ''' </summary>
    Public Function ApriCatalogo(catalogo As String) As SqliteConnection
        SyncLock bloccoCreazione
            For Each nomeCatalogo In CataloghiNoti.Concat({catalogo}).Distinct()
                PreparaCatalogo(nomeCatalogo)
            Next
        End SyncLock
        Return Collega(catalogo)
    End Function

    Private Sub PreparaCatalogo(catalogo As String)
        Using db = Collega(catalogo)
            Using cmd = db.CreateCommand()
                cmd.CommandText = "SELECT count(*) FROM main.sqlite_master WHERE name = '__procedure'"
                If CLng(cmd.ExecuteScalar()) > 0 Then Return
            End Using
            Console.WriteLine("Creazione del catalogo " & catalogo)
            Esegui(db, "PRAGMA main.journal_mode = WAL")
            Esegui(db, "BEGIN")
            Esegui(db, "CREATE TABLE __procedure (nome TEXT PRIMARY KEY COLLATE NOCASE, parametri TEXT, corpo TEXT)")
            Dim esecutore As New Connessione(db, catalogo)
            For Each cartella In CartelleScript
                Dim script = Path.Combine(cartella, catalogo & ".sql")
                If Not File.Exists(script) AndAlso catalogo <> "APWGEN" Then script = Path.Combine(cartella, "Lavoro.sql")
                If Not File.Exists(script) Then Continue For
                Console.WriteLine("  " & script)
                Try
                    For Each batch In DividiBatch(File.ReadAllText(script))
                        For Each istruzione In Dividi(batch)
                            esecutore.EseguiIstruzione(istruzione, New Dictionary(Of String, Object), &HFD)
                        Next
                    Next
                Catch ex As Exception
                    Esegui(db, "ROLLBACK")
                    Throw New Exception(script & ": " & ex.Message, ex)
                End Try
            Next
            Esegui(db, "COMMIT")
        End Using
    End Sub

End Module

''' <summary>
''' One client connection: reads its TDS messages, runs them on its own SQLite connection and
''' writes the answers (tokens collected in uscita, sent in packets of at most 4096 bytes).
''' </summary>
Public Class Connessione

    ' Token types and DONE status bits.
    Const TK_DONE As Byte = &HFD, TK_DONEPROC As Byte = &HFE, TK_DONEINPROC As Byte = &HFF
    Const ST_ALTRO As UShort = &H1, ST_ERRORE As UShort = &H2, ST_CONTEGGIO As UShort = &H10

    ' Data types used in COLMETADATA, ROW and RPC parameters.
    Const INTN As Byte = &H26, BITN As Byte = &H68, FLTN As Byte = &H6D, DATETIMN As Byte = &H6F,
          NVARCHAR As Byte = &HE7, BIGVARBINARY As Byte = &HA5

    ''' SQL_Latin1_General_CP1_CI_AS (code page 1252), sent at login and with every text column.
    Private ReadOnly collazione As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Private ReadOnly client As TcpClient
    Private ReadOnly rete As Stream
    Private db As SqliteConnection
    Private catalogo As String = "APWGEN"
    Private ReadOnly uscita As New MemoryStream
    Private ReadOnly w As New BinaryWriter(uscita, Encoding.Unicode)

    Public Sub New(client As TcpClient)
        Me.client = client
        rete = client.GetStream()
    End Sub

    ''' <summary>A connection without client, for the schema scripts of a new catalog.</summary>
    Public Sub New(db As SqliteConnection, catalogo As String)
        Me.db = db
        Me.catalogo = catalogo
    End Sub

    Public Sub Servi()
        Try
            Do
                Dim tipo As Byte
                Dim dati = LeggiMessaggio(tipo)
                If dati Is Nothing Then Exit Do
                Select Case tipo
                    Case &H12 : Prelogin()
                    Case &H10 : Login(dati)
                    Case &H1 : Batch(dati)
                    Case &H3 : Rpc(dati)
                End Select
                Invia()
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString())
        Finally
            db?.Dispose()
            client.Close()
        End Try
    End Sub

#Region "Pacchetti"

    ''' <summary>Reads the packets of one message; Nothing when the client has gone.</summary>
    Private Function LeggiMessaggio(ByRef tipo As Byte) As Byte()
        Dim dati As New MemoryStream
        Dim intestazione(7) As Byte
        Do
            If Not LeggiEsatti(intestazione, 8) Then Return Nothing
            tipo = intestazione(0)
            Dim lunghezza = intestazione(2) * 256 + intestazione(3) - 8
            Dim corpo(lunghezza - 1) As Byte
            If Not LeggiEsatti(corpo, lunghezza) Then Return Nothing
            dati.Write(corpo, 0, lunghezza)
        Loop Until (intestazione(1) And 1) = 1
        Return dati.ToArray()
    End Function

    Private Function LeggiEsatti(buffer As Byte(), quanti As Integer) As Boolean
        Dim letti = 0
        While letti < quanti
            Dim n = rete.Read(buffer, letti, quanti - letti)
            If n = 0 Then Return False
            letti += n
        End While
        Return True
    End Function

    ''' <summary>Sends what is in uscita as one reply message (packet type 4).</summary>
    Private Sub Invia()
        w.Flush()
        Dim dati = uscita.ToArray()
        uscita.SetLength(0)
        If dati.Length = 0 Then Return
        Dim pos = 0
        Dim numero As Byte = 1
        Do
            Dim n = Math.Min(4096 - 8, dati.Length - pos)
            Dim ultimo = pos + n >= dati.Length
            Dim intestazione As Byte() = {4, CByte(If(ultimo, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), 0, 51, numero, 0}
            rete.Write(intestazione, 0, 8)
            rete.Write(dati, pos, n)
            pos += n
            numero = CByte((numero + 1) Mod 256)
        Loop Until pos >= dati.Length
    End Sub

#End Region

#Region "Login"

    Private Sub Prelogin()
        ' Options VERSION, ENCRYPTION (2 = not supported), INSTOPT, THREADID, MARS, then their data.
        Dim opzioni = {(0, 6), (1, 1), (2, 1), (3, 4), (4, 1)}
        Dim posizione = opzioni.Length * 5 + 1
        For Each o In opzioni
            w.Write(CByte(o.Item1))
            w.Write(CByte(posizione >> 8)) : w.Write(CByte(posizione And &HFF))
            w.Write(CByte(0)) : w.Write(CByte(o.Item2))
            posizione += o.Item2
        Next
        w.Write(CByte(&HFF))
        w.Write(New Byte() {16, 0, 0, 0, 0, 0, 2, 0, 0, 0, 0, 0, 0})
    End Sub

    ''' <summary>Accepts any login; the database field of LOGIN7 is the catalog.</summary>
    Private Sub Login(dati As Byte())
        Dim posDb = BitConverter.ToUInt16(dati, 68)
        Dim lungDb = BitConverter.ToUInt16(dati, 70)
        If lungDb > 0 Then catalogo = Encoding.Unicode.GetString(dati, posDb, lungDb * 2).Trim("["c, "]"c).ToUpperInvariant()
        Try
            db = ApriCatalogo(catalogo)
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            Errore("Impossibile aprire il database " & catalogo & ": " & ex.Message, 4060)
            Done(TK_DONE, ST_ERRORE, 0, 0)
            Return
        End Try
        EnvChange(1, Testo(catalogo), Testo("master"))
        EnvChange(7, collazione, {})
        EnvChange(2, Testo("us_english"), {})
        Dim programma = "Microsoft SQL Server"
        w.Write(CByte(&HAD))
        w.Write(CUShort(1 + 4 + 1 + programma.Length * 2 + 4))
        w.Write(CByte(1))
        w.Write(New Byte() {&H74, 0, 0, 4})
        BVarchar(programma)
        w.Write(New Byte() {16, 0, 0, 1})
        EnvChange(4, Testo("4096"), Testo("4096"))
        Done(TK_DONE, 0, 0, 0)
    End Sub

#End Region

#Region "Batch e RPC"

    ''' <summary>SQL batch: ALL_HEADERS, then the text.</summary>
    Private Sub Batch(dati As Byte())
        Dim p = BitConverter.ToInt32(dati, 0)
        Dim sql = Encoding.Unicode.GetString(dati, p, dati.Length - p)
        If EseguiBatch(sql, New Dictionary(Of String, Object), TK_DONE) Then Done(TK_DONE, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' RPC: sp_executesql (ProcID 10) with the statement, the declarations and the named values.
    ''' The values go to SQLite as parameters of the same names.
    ''' </summary>
    Private Sub Rpc(dati As Byte())
        Dim p = BitConverter.ToInt32(dati, 0)
        ' 0xFFFF and ProcID 10, then the option flags.
        p += 6
        Dim valori As New List(Of KeyValuePair(Of String, Object))
        While p < dati.Length
            Dim lung = dati(p)
            Dim nome = Encoding.Unicode.GetString(dati, p + 1, lung * 2)
            p += 1 + lung * 2 + 1
            valori.Add(New KeyValuePair(Of String, Object)(nome, PerSqlite(LeggiValore(dati, p))))
        End While
        Dim parametri As New Dictionary(Of String, Object)
        For Each v In valori.Skip(2)
            parametri(v.Key) = v.Value
        Next
        Dim riuscito = EseguiBatch(CStr(valori(0).Value), parametri, TK_DONEINPROC)
        w.Write(CByte(&H79)) : w.Write(If(riuscito, 0, -6))
        Done(TK_DONEPROC, If(riuscito, 0US, ST_ERRORE), 0, 0)
    End Sub

    ''' <summary>
    ''' Runs the statements of a batch, each closed by a TK_DONE of the given kind with more to follow.
    ''' On the first error it writes the ERROR token and, in a plain batch, a TK_DONE with the error
    ''' bit, and returns False.
    ''' </summary>
    Private Function EseguiBatch(sql As String, parametri As Dictionary(Of String, Object), tipoDone As Byte) As Boolean
        Try
            For Each istruzione In Dividi(sql)
                EseguiIstruzione(istruzione, parametri, tipoDone)
            Next
            Return True
        Catch ex As Exception
            Errore(ex.Message)
            If tipoDone = TK_DONE Then Done(TK_DONE, ST_ERRORE, 0, 0)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs one T-SQL statement: CREATE PROCEDURE stores the procedure, EXEC runs one; anything
    ''' else is translated and run by SQLite.
    ''' </summary>
    Public Sub EseguiIstruzione(istruzione As String, parametri As Dictionary(Of String, Object), tipoDone As Byte)
        Dim parola = PrimaParola(istruzione)
        Select Case parola
            Case "EXEC"
                EseguiProcedura(istruzione, tipoDone)
                Return
            Case "CREATE"
                If SalvaProcedura(istruzione) Then
                    Done(tipoDone, ST_ALTRO, 0, 0)
                    Return
                End If
        End Select
        Using cmd = db.CreateCommand()
            cmd.CommandText = Traduci(istruzione)
            For Each p In parametri
                cmd.Parameters.AddWithValue(p.Key, If(p.Value, DBNull.Value))
            Next
            Using r = cmd.ExecuteReader()
                If r.FieldCount > 0 Then
                    ScriviRisultato(r, tipoDone)
                Else
                    Dim comando = Array.IndexOf({"", "INSERT", "DELETE", "UPDATE"}, parola)
                    If comando > 0 Then
                        Done(tipoDone, ST_ALTRO Or ST_CONTEGGIO, CUShort(&HC2 + comando), r.RecordsAffected)
                    Else
                        Done(tipoDone, ST_ALTRO, 0, 0)
                    End If
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' CREATE PROCEDURE nome @a tipo, @b tipo [= default] AS corpo: keeps the names of the
    ''' parameters and the body (T-SQL, translated when run) in the catalog's table __procedure.
    ''' </summary>
    Private Function SalvaProcedura(istruzione As String) As Boolean
        Dim letterali As New List(Of String)
        Dim testo = Proteggi(istruzione, letterali)
        Dim m = Regex.Match(testo, "^\s*CREATE\s+PROCEDURE\s+(\w+)(.*?)\bAS\b(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not m.Success Then Return False
        Dim nomeProcedura = Nome(m.Groups(1).Value)
        Dim nomiParametri = Regex.Matches(m.Groups(2).Value, "@\w+").Cast(Of Match)().Select(Function(x) x.Value)
        Dim corpo = Ripristina(m.Groups(3).Value, letterali).Trim()
        Using cmd = db.CreateCommand()
            cmd.CommandText = "INSERT OR REPLACE INTO __procedure (nome, parametri, corpo) VALUES (@nome, @parametri, @corpo)"
            cmd.Parameters.AddWithValue("@nome", nomeProcedura)
            cmd.Parameters.AddWithValue("@parametri", String.Join(",", nomiParametri))
            cmd.Parameters.AddWithValue("@corpo", corpo)
            cmd.ExecuteNonQuery()
        End Using
        Return True
    End Function

    ''' <summary>
    ''' EXEC nome arg1, arg2, ...: the positional arguments are worked out by SQLite
    ''' (SELECT arg1, arg2, ...) and bound to the procedure's @names in each statement of its body;
    ''' the missing ones are NULL.
    ''' </summary>
    Private Sub EseguiProcedura(istruzione As String, tipoDone As Byte)
        Dim letterali As New List(Of String)
        Dim testo = Proteggi(istruzione, letterali)
        Dim m = Regex.Match(testo, "^\s*EXEC\s+(\w+)\s*(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Dim nomeProcedura = Nome(m.Groups(1).Value)
        Dim nomiParametri As String() = Nothing, corpo As String = Nothing
        Using cmd = db.CreateCommand()
            cmd.CommandText = "SELECT parametri, corpo FROM main.__procedure WHERE nome = @nome"
            cmd.Parameters.AddWithValue("@nome", nomeProcedura)
            Using r = cmd.ExecuteReader()
                If Not r.Read() Then Throw New Exception("Could not find stored procedure '" & nomeProcedura & "'.")
                nomiParametri = r.GetString(0).Split(","c, StringSplitOptions.RemoveEmptyEntries)
                corpo = r.GetString(1)
            End Using
        End Using
        Dim argomenti As New Dictionary(Of String, Object)
        For Each n In nomiParametri
            argomenti(n) = Nothing
        Next
        Dim elenco = Ripristina(m.Groups(2).Value, letterali).Trim()
        Using cmd = db.CreateCommand()
            cmd.CommandText = Traduci("SELECT " & elenco)
            Using r = cmd.ExecuteReader()
                r.Read()
                For i = 0 To Math.Min(r.FieldCount, nomiParametri.Length) - 1
                    argomenti(nomiParametri(i)) = If(r.IsDBNull(i), Nothing, r.GetValue(i))
                Next
            End Using
        End Using
        For Each istr In Dividi(corpo)
            EseguiIstruzione(istr, argomenti, tipoDone)
        Next
    End Sub

#End Region

#Region "Valori"

    ''' <summary>Reads one RPC parameter value (TYPE_INFO then the value); Nothing for NULL.</summary>
    Private Function LeggiValore(d As Byte(), ByRef p As Integer) As Object
        Dim tipo = d(p) : p += 1
        Select Case tipo
            Case INTN, BITN, FLTN, DATETIMN
                p += 1
                Dim l = d(p) : p += 1
                If l = 0 Then Return Nothing
                Dim v = New Byte(l - 1) {}
                Array.Copy(d, p, v, 0, l) : p += l
                Select Case tipo
                    Case INTN
                        Select Case l
                            Case 1 : Return CInt(v(0))
                            Case 2 : Return CInt(BitConverter.ToInt16(v, 0))
                            Case Else : Return BitConverter.ToInt32(v, 0)
                        End Select
                    Case BITN : Return v(0) <> 0
                    Case FLTN : Return BitConverter.ToDouble(v, 0)
                    Case DATETIMN
                        Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(v, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(v, 4) * 10 / 3.0))
                End Select
            Case NVARCHAR, &HA7, &HAF
                ' nvarchar, varchar, char: 2-byte maximum, collation and length.
                p += 2 + 5
                Dim l = BitConverter.ToUInt16(d, p) : p += 2
                If l = &HFFFF Then Return Nothing
                Dim v = New Byte(l - 1) {}
                Array.Copy(d, p, v, 0, l) : p += l
                Return Decodifica(tipo, v)
            Case &H63, &H22
                ' ntext, image: 4-byte maximum and length.
                p += 4
                If tipo <> &H22 Then p += 5
                Dim l = BitConverter.ToInt32(d, p) : p += 4
                If l < 0 Then Return Nothing
                Dim v = New Byte(l - 1) {}
                Array.Copy(d, p, v, 0, l) : p += l
                Return Decodifica(tipo, v)
        End Select
        Throw New Exception("Tipo di parametro non gestito: 0x" & tipo.ToString("X2"))
    End Function

    Private Function Decodifica(tipo As Byte, v As Byte()) As Object
        Select Case tipo
            Case NVARCHAR, &H63 : Return Encoding.Unicode.GetString(v)
            Case &HA7, &HAF : Return Encoding.Latin1.GetString(v)
        End Select
        Return v
    End Function

    ''' <summary>A parameter value as SQLite keeps it: bit as 0/1, dates as text.</summary>
    Private Function PerSqlite(v As Object) As Object
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
        Return v
    End Function

#End Region

#Region "Risultati"

    ''' <summary>TDS type of a result column.</summary>
    Private Class Colonna
        Public Nome As String
        Public Tipo As Byte
        Public Lunghezza As Byte
    End Class

    ''' <summary>
    ''' Writes a result set: COLMETADATA, the ROWs and a TK_DONE with the count. The type of a column
    ''' comes from its declared type (a smallint column arrives as Int16, a bit as Boolean, a datetime
    ''' as DateTime) or, for an expression, from the type SQLite gives its first value; an
    ''' expression without one (no rows, or NULL first) is text.
    ''' </summary>
    Private Sub ScriviRisultato(r As SqliteDataReader, tipoDone As Byte)
        Dim n = r.FieldCount
        Dim dichiarati(n - 1) As String
        For i = 0 To n - 1
            Try
                dichiarati(i) = r.GetDataTypeName(i)
            Catch
                dichiarati(i) = ""
            End Try
        Next
        Dim righe As New List(Of Object())
        While r.Read()
            Dim riga(n - 1) As Object
            r.GetValues(riga)
            righe.Add(riga)
        End While
        Dim colonne(n - 1) As Colonna
        For i = 0 To n - 1
            colonne(i) = TipoColonna(r.GetName(i), dichiarati(i))
        Next

        w.Write(CByte(&H81))
        w.Write(CUShort(n))
        For Each c In colonne
            w.Write(0UI)
            w.Write(CUShort(1))
            w.Write(c.Tipo)
            Select Case c.Tipo
                Case NVARCHAR
                    w.Write(UShort.MaxValue)
                    w.Write(collazione)
                Case BIGVARBINARY
                    w.Write(UShort.MaxValue)
                Case Else
                    w.Write(c.Lunghezza)
            End Select
            BVarchar(c.Nome)
        Next
        For Each riga In righe
            w.Write(CByte(&HD1))
            For i = 0 To n - 1
                ScriviValore(colonne(i), riga(i))
            Next
        Next
        Done(tipoDone, ST_ALTRO Or ST_CONTEGGIO, &HC1, righe.Count)
    End Sub

    Private Function TipoColonna(nome As String, dichiarato As String) As Colonna
        Dim c As New Colonna With {.Nome = nome, .Lunghezza = 8}
        Dim d = If(dichiarato, "").Split("("c)(0).Trim().ToLowerInvariant()
        Select Case d
            Case "int", "integer" : c.Tipo = INTN : c.Lunghezza = 4
            Case "smallint" : c.Tipo = INTN : c.Lunghezza = 2
            Case "tinyint" : c.Tipo = INTN : c.Lunghezza = 1
            Case "bit" : c.Tipo = BITN : c.Lunghezza = 1
            Case "float" : c.Tipo = FLTN
            Case "datetime" : c.Tipo = DATETIMN
            Case "varchar", "nvarchar", "text", "ntext" : c.Tipo = NVARCHAR
            Case "image" : c.Tipo = BIGVARBINARY
            Case Else
                ' An expression without a value to type it (no rows, or NULL first): text.
                c.Tipo = NVARCHAR
        End Select
        Return c
    End Function

    Private Sub ScriviValore(c As Colonna, v As Object)
        Dim nullo = v Is DBNull.Value
        Dim ic = CultureInfo.InvariantCulture
        Select Case c.Tipo
            Case NVARCHAR, BIGVARBINARY
                If nullo Then
                    w.Write(UInt64.MaxValue)
                    Return
                End If
                Dim b As Byte()
                If TypeOf v Is Byte() Then
                    b = CType(v, Byte())
                Else
                    b = Encoding.Unicode.GetBytes(Convert.ToString(v, ic))
                End If
                w.Write(CULng(b.Length))
                If b.Length > 0 Then
                    w.Write(b.Length)
                    w.Write(b)
                End If
                w.Write(0)
                Return
        End Select
        If nullo Then
            w.Write(CByte(0))
            Return
        End If
        Select Case c.Tipo
            Case INTN
                w.Write(c.Lunghezza)
                Select Case c.Lunghezza
                    Case 1 : w.Write(Convert.ToByte(v, ic))
                    Case 2 : w.Write(Convert.ToInt16(v, ic))
                    Case Else : w.Write(Convert.ToInt32(v, ic))
                End Select
            Case BITN
                w.Write(CByte(1))
                w.Write(CByte(If(Convert.ToDouble(v, ic) <> 0, 1, 0)))
            Case FLTN
                w.Write(CByte(8))
                w.Write(Convert.ToDouble(v, ic))
            Case DATETIMN
                Dim data = DateTime.Parse(CStr(v), ic)
                w.Write(CByte(8))
                w.Write((data.Date - New DateTime(1900, 1, 1)).Days)
                w.Write(CUInt(Math.Round(data.TimeOfDay.TotalMilliseconds * 0.3)))
        End Select
    End Sub

#End Region

#Region "Token"

    Private Sub Done(tipo As Byte, stato As UShort, comando As UShort, conteggio As Long)
        w.Write(tipo)
        w.Write(stato)
        w.Write(comando)
        w.Write(conteggio)
    End Sub

    ''' <summary>ERROR token (class 16) with the message; the client throws SqlException with it.</summary>
    Private Sub Errore(messaggio As String, Optional numero As Integer = 50000)
        Dim server = "SqlServer"
        w.Write(CByte(&HAA))
        w.Write(CUShort(4 + 1 + 1 + 2 + messaggio.Length * 2 + 1 + server.Length * 2 + 1 + 4))
        w.Write(numero)
        w.Write(CByte(1))
        w.Write(CByte(16))
        w.Write(CUShort(messaggio.Length))
        w.Write(Encoding.Unicode.GetBytes(messaggio))
        BVarchar(server)
        BVarchar("")
        w.Write(1)
    End Sub

    Private Sub EnvChange(tipo As Byte, nuovo As Byte(), vecchio As Byte())
        w.Write(CByte(&HE3))
        w.Write(CUShort(1 + 1 + nuovo.Length + 1 + vecchio.Length))
        w.Write(tipo)
        w.Write(CByte(If(tipo = 1 OrElse tipo = 2 OrElse tipo = 4, nuovo.Length \ 2, nuovo.Length)))
        w.Write(nuovo)
        w.Write(CByte(If(tipo = 1 OrElse tipo = 2 OrElse tipo = 4, vecchio.Length \ 2, vecchio.Length)))
        w.Write(vecchio)
    End Sub

    Private Function Testo(s As String) As Byte()
        Return Encoding.Unicode.GetBytes(s)
    End Function

    Private Sub BVarchar(s As String)
        w.Write(CByte(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

#End Region

End Class
