' Opens the program's SQL Server connections and offers helpers to run commands, copy query
' results into two-dimensional Object arrays, search those arrays, build SELECT text and cut tag
' contents out of XML strings. startConnection connects to the APWGEN catalog, looks up the user's
' working database and then opens GlobEro on that catalog. It then calls ImpostaLimiteVoci, which
' reads configuration through the first connection and depends on GlobU.DBLav already being set.
' Errors are shown in message boxes rather than thrown, so callers see Nothing, False, an empty
' string or a partial result instead of an exception.
Imports System.Data.SqlClient

Module Operation

    ''' <summary>
    ''' Returns a unless it is Nothing or DBNull, otherwise b; for example Nz(DBNull.Value, 0) gives
    ''' 0, and with b omitted the fallback is an empty string.
    ''' </summary>
    Public Function Nz(a As Object, Optional b As Object = "") As Object
        If Not IsNothing(a) And a IsNot DBNull.Value Then
            Return a
        Else
            Return b
        End If
    End Function

    Public Sub startConnection()
        ' instrazionamento connessioni
        Try
            Dim Request As String
            Dim rs As SqlClient.SqlDataReader = Nothing
            ' GetSetting reads the server name from the VB registry area for application
            ' ALAPAGPLUS, section Settings; if the key is absent the server is an empty string.
            GlobU.svr = GetSetting("ALAPAGPLUS", "Settings", "Server", "")
            GlobConnStringGen = "Data Source=" & GlobU.svr & ";"
            GlobConnStringGen = GlobConnStringGen & "Initial Catalog=APWGEN;"
            GlobConnStringGen = GlobConnStringGen & "User ID=" & GlobUID & ";"
            GlobConnStringGen = GlobConnStringGen & "Password=" & GlobPWD & ";"
            GlobGen = New SqlClient.SqlConnection(GlobConnStringGen)
            GlobGen.Open()
            ' User 0 skips the lookup and works on DBCorrente; other users take DBLavoro from
            ' A_Utenti, where a NULL becomes APWCORRENTE in SQL, and if no row exists DBLav keeps
            ' whatever value it already had.
            If GlobU.IDUtente = 0 Then
                GlobU.DBLav = DBCorrente
            Else
                Request = "SELECT ISNULL(DBLavoro, 'APWCORRENTE') FROM A_Utenti WHERE IDUtente = " & GlobU.IDUtente
                EseguiSQLRS(Request, rs, GlobGen)
                If (rs.Read()) Then
                    GlobU.DBLav = rs(0).ToString
                End If
                rs.Close()
            End If

            ' Must follow the DBLav lookup, because the catalog of the working connection is the
            ' database just resolved; server and credentials are the same as for GlobGen.
            GlobConnString = "Data Source=" & GlobU.svr & ";"
            GlobConnString = GlobConnString & "Initial Catalog=" & GlobU.DBLav & ";"
            GlobConnString = GlobConnString & "User ID=" & GlobUID & ";"
            GlobConnString = GlobConnString & "Password=" & GlobPWD & ";"
            GlobEro = New SqlClient.SqlConnection(GlobConnString)
            GlobEro.Open()

            ' Runs only after both connections are open, since it queries GlobGen and branches on
            ' GlobU.DBLav.
            ImpostaLimiteVoci()

        Catch ex As Exception
            ' Any failure skips every remaining step, so later connections may stay unopened and
            ' ImpostaLimiteVoci may not run.
            MsgBox(ex.ToString & " - Impossibile stabilire una connessione")
        End Try
    End Sub

    ''' <summary>
    ''' Hands the open reader back through the ByRef rs; callers read and then close it, as
    ''' startConnection and ImpostaLimiteVoci do, before using the connection again. If the command
    ''' fails, rs keeps the value it was passed in with.
    ''' </summary>
    Public Sub EseguiSQLRS(ByVal stSQL As String, ByRef rs As SqlClient.SqlDataReader, ByVal cn As SqlClient.SqlConnection)
        Try
            Dim Command As SqlClient.SqlCommand = cn.CreateCommand
            Command.CommandText = stSQL
            rs = Command.ExecuteReader
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Public Sub ImpostaLimiteVoci()
        Dim rs As SqlClient.SqlDataReader = Nothing
        ' 999 is the limit unless the SCEsteso setting raises it below.
        MaxVoci = 999

        Dim Request As String
        Request = "SELECT ISNULL(Valore, 0) FROM A_TBConf WHERE Chiave = 'SCEsteso'"
        EseguiSQLRS(Request, rs, GlobGen)

        If rs.Read Then
            Dim Valore As String = rs(0).ToString
            Dim iValore As Integer
            ' A non-numeric setting counts as 0, which leaves the limit at 999.
            If IsNumeric(Valore) Then
                iValore = CInt(Valore)
            Else
                iValore = 0
            End If

            ' Only the three named databases can raise the limit; any other DBLav keeps 999.
            Select Case GlobU.DBLav
                Case DBCorrente
                    ' And with -1 gives iValore unchanged, so any nonzero value such as 1 or 5 is
                    ' True and sets 9999, while 0 keeps 999.
                    If (iValore And -1) Then MaxVoci = 9999
                Case DBTemporaneo
                    If (iValore And -1) Then MaxVoci = 9999
                Case DBCUD
                    If (iValore And -1) Then MaxVoci = 9999
            End Select

        End If
        rs.Close()
    End Sub

    Public Function ExtractionDB(ByVal stSQL_CODE As String) As Object(,) 'in the database

        Dim sSQL As String = stSQL_CODE
        Dim nRows As Integer
        ' Reopens GlobEro if it was closed; the connection is left open when the function returns.
        ConnectionOpenDB()
        Try
            Dim cmd As SqlCommand = New SqlCommand(sSQL, GlobEro)
            Dim dr As SqlDataReader = cmd.ExecuteReader(CommandBehavior.Default)
            ' nCols is the last column index, so a query with two columns gives 1.
            Dim nCols As Integer = dr.FieldCount - 1
            ' The first pass only counts rows, so the array can be sized before the same command
            ' runs a second time to fill it; with 3 rows and 2 columns the array is (0 To 2, 0 To
            ' 1).
            While dr.Read
                nRows += 1
            End While
            Dim arrSQL(0 To nRows - 1, 0 To nCols) As Object
            dr.Close()

            Dim cmdRead As SqlDataReader = cmd.ExecuteReader(CommandBehavior.Default)
            Dim i As Short
            Dim iRow As Long = 0

            While cmdRead.Read

                For i = 0 To CShort(nCols)
                    ' Each cell is stored as text, with single quotes doubled and commas turned
                    ' into dots, so l'1,5 becomes l''1.5.
                    arrSQL(iRow, i) = cmdRead.GetValue(i).ToString
                    If arrSQL(iRow, i).IndexOf("'") > -1 Then
                        arrSQL(iRow, i) = Replace(CStr(arrSQL(iRow, i)), "'", "''")
                    End If
                    If arrSQL(iRow, i).IndexOf(",") > -1 Then
                        arrSQL(iRow, i) = Replace(CStr(arrSQL(iRow, i)), ",", ".")
                    End If
                Next i
                iRow += 1
            End While

            cmdRead.Close()

            Return arrSQL

        Catch ex As Exception
            MsgBox(ex.Message & " - in ExtractionDB", MsgBoxStyle.Exclamation)

            Return Nothing
        End Try
    End Function

    Public Sub ConnectionOpenDB()
        Try

            If Not (GlobEro.State = ConnectionState.Open) Then
                GlobEro.Open()
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " - in ConnectionOpenDB", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Public Sub ConnectionCloseDB()
        Try

            If Not (GlobEro.State = ConnectionState.Closed) Then
                GlobEro.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " - in ConnectionCloseDB", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' With False the connection passed as cn1 is closed if open, and a new, unopened connection
    ''' built from the current GlobConnString is returned. With True GlobConnString is first rebuilt
    ''' from the current server and DBLav, and a connection opened on it is returned; if opening
    ''' fails, the returned connection is unopened.
    ''' </summary>
    Public Function GetSQLcn(ByVal ApriChiudi As Boolean, Optional cn1 As SqlConnection = Nothing) As SqlConnection

        Dim cn As New SqlClient.SqlConnection(GlobConnString)
        Select Case ApriChiudi
            Case False
                If cn1.State = ConnectionState.Open Then
                    cn1.Close()
                End If
                cn1 = Nothing
            Case True
                Try
                    GlobConnString = "Data Source=" & GlobU.svr & ";"
                    GlobConnString = GlobConnString & "Initial Catalog=" & GlobU.DBLav & ";"
                    GlobConnString = GlobConnString & "User ID=" & GlobUID & ";"
                    GlobConnString = GlobConnString & "Password=" & GlobPWD & ";"
                    cn = New SqlClient.SqlConnection(GlobConnString)
                    cn.Open()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly, "sub GETSQLCN")
                End Try
        End Select
        Return cn
    End Function

    ''' <summary>
    ''' Overwrites the CommandText of the caller's command, so it runs on that command's connection
    ''' and any transaction already set on it; the result is True on success and False after a
    ''' failure is shown. Log only changes the wording of the message.
    ''' </summary>
    Public Function EseguiSQLNew(ByVal stSQL As String, ByVal command As SqlClient.SqlCommand, Optional Log As Boolean = False) As Boolean
        ' Esegue un comando SQL passato come argomento
        Try
            command.CommandText = stSQL
            command.ExecuteNonQuery()
            EseguiSQLNew = True
        Catch ex As Exception
            If Log Then
                MsgBox(ex.Message & " in EseguiSQLNew in mdlUtilDatabase")
            Else
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, "mdlUtilDatabase - EseguiSQLNew")
            End If
            EseguiSQLNew = False
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row whose cell in colonna equals valore; when no row matches, the function
    ''' result stays at its default of 0.
    ''' </summary>
    Public Function trovaIndice(ByVal tabella As Object(,), ByVal valore As Integer, ByVal colonna As Integer) As Integer
        ' data una tabella e il contenuto di una cella, questa funzione mi restituisce la riga di questa cella.
        ' la tabella lavora con un indice di colonna e di riga.
        Dim i As Integer
        For i = 0 To tabella.GetLength(0) - 1
            If tabella(i, colonna) = valore Then
                trovaIndice = i
                Exit For
            End If
        Next
    End Function

    Public Function trovaValore(tabella As Object(,), valore As Integer, colonnaValore As Integer) As String
        ' mi cerca il Valore in una tabella a congiunti di oggetti, la prima colonna è un codice di riferimento e la ricerca avviene nelle righe della tabella.
        Dim riga As Integer
        Dim colonna As Integer
        ' Scans every cell row by row and compares text, so with valore 7 a cell "7" in any column
        ' of row 4 returns tabella(4, colonnaValore); with no match the result is an empty string.
        For riga = 0 To tabella.GetLength(0) - 1
            For colonna = 0 To tabella.GetLength(1) - 1
                If tabella(riga, colonna).ToString = valore.ToString Then
                    Return tabella(riga, (colonnaValore))
                End If
            Next
        Next
        Return ""
    End Function

    ' trova valore mi cerca il contenuto di una cella in base al contenuto di un'altra cella appartenente alla medesima riga
    Public Function trovaValore(ByVal tabella As Object(,), ByVal valore As Integer, ByVal colonnaValore As Integer, ByVal colonnaRisultato As Integer) As String
        Dim i As Integer

        ' Looks only at column colonnaValore and returns the same row's colonnaRisultato as a
        ' string; with no match the result is Nothing rather than an empty string.
        For i = 0 To tabella.GetLength(0) - 1
            If tabella(i, colonnaValore) = valore Then
                trovaValore = CStr(tabella(i, colonnaRisultato))
                Exit For
            End If
        Next
    End Function

    Public Function trovaInTSDa(tabella As Object(,), valoreRi As Integer, valoreDA As Integer) As String
        'TS = tabella a 3 parametri
        Dim i As Integer
        ' Column 0 is never examined: the first row whose column 1 equals valoreRi and column 2
        ' equals valoreDA gives its column 3, otherwise an empty string.
        For i = 0 To tabella.GetLength(0) - 1
            If tabella(i, 1) = valoreRi Then
                If tabella(i, 2) = valoreDA Then
                    Return tabella(i, 3)
                End If
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' For example ("T", "A,B", "X=1") gives SELECT A,B FROM T WHERE X=1; an empty condition leaves
    ''' out the WHERE clause.
    ''' </summary>
    Public Function creaQuery(ByVal tabella As String, ByVal campo As String, Optional condizioni As String = "") As String
        Dim sT As String = ""
        'il primo parametro identifica la tabella, il secondo il tipo di informazione che voglio tirare fuori, il terzo le condizioni
        sT = "SELECT " & campo
        sT = sT & " FROM " & tabella
        If condizioni <> "" Then
            sT = sT & " WHERE " & condizioni
        End If
        Return sT
    End Function

    ''' <summary>
    ''' Takes the text between the first opening tag and the first closing tag and trims it, so
    ''' campo nome on &lt;a&gt;&lt;nome&gt; abc &lt;/nome&gt;&lt;/a&gt; gives abc. Only a bare tag
    ''' without attributes is matched.
    ''' </summary>
    Public Function xmlExtractorData(xml As String, campo As String)
    'la funzione va a cercare all'interno di un xml una determinata parola-chiave, ne veste una ristretta porzione
        Dim inizio As Integer
        Dim fine As Integer
        Dim aperturaTag As String = "<" & campo & ">"
        Dim chiusuraTag As String = "</" & campo & ">"
        Dim risposta As String = ""
        Try
            If (xml.IndexOf(aperturaTag) <> -1) Then
                inizio = xml.IndexOf(aperturaTag) + aperturaTag.Length
                ' If the closing tag is missing, the length here is negative, Substring throws and
                ' the catch returns an empty string.
                fine = xml.IndexOf(chiusuraTag) - inizio
                risposta = xml.Substring(inizio, fine)
                risposta = risposta.Trim
                Return risposta

            Else : Return "" ' il campo non è presente e gli diamo un valore vuoto
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " - in xmlExtractorData", MsgBoxStyle.Exclamation)
            Return "" ' errore di generazione al passaggio o al trattamento del contenuto XML
        End Try
    End Function

    ' questa funzione trova tutte le ricorrenze del campo all'interno dell'xml dato
    Public Function xmlExtractorDatas(xml As String, campo As String) As ArrayList
        Dim inizio As Integer
        Dim fine As Integer
        Dim aperturaTag As String = "<" & campo & ">"
        Dim chiusuraTag As String = "</" & campo & ">"
        Dim risposta As String = ""
        Dim arrTmp As New ArrayList
        Dim j As Integer = 0

        Try

            ' Collects each tag's trimmed contents in document order.
            While ((xml.IndexOf(aperturaTag) <> -1))
                inizio = xml.IndexOf(aperturaTag) + aperturaTag.Length
                fine = xml.IndexOf(chiusuraTag) - inizio
                risposta = xml.Substring(inizio, fine)
                risposta = risposta.Trim
                arrTmp.Add(risposta)
                j += 1
                ' Cuts xml to start three characters past the start of the first closing tag, so
                ' the next search only looks at later text.
                xml = xml.Substring(xml.IndexOf(chiusuraTag) + 3)

            End While
            Return arrTmp

        Catch ex As Exception
            MsgBox(ex.Message & " - in xmlExtractorData", MsgBoxStyle.Exclamation)
            Return arrTmp
        End Try
    End Function
End Module
