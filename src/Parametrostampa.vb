Imports System.Data
Public Class clsStampeTemporanee

    ''' <summary>
    ''' Shared by all the methods below: the table loaded in the constructor gives the schema for
    ''' new rows, and drTempStampe is the one row being built. It stays Nothing until Addnew runs,
    ''' so AddField and UpdateDT must only be called after Addnew.
    ''' </summary>
    Private dtTmpStampe As AppGen.W_TmpStampaDataTable
    Private drTempStampe As AppGen.W_TmpStampaRow

    Public Property dataTable As DataTable
        Get
            Return dtTmpStampe
        End Get
        Set(value As DataTable)

        End Set
    End Property
    Public Property datarow As DataRow
        Get
            Return drTempStampe
        End Get
        Set(value As DataRow)

        End Set
    End Property

    Public Sub New()
        Dim ta As New AppGenTableAdapters.W_TmpStampaTableAdapter

        ' The connection string is assigned before GetData so the load uses the program's general
        ' connection rather than the adapter's own setting.
        ta.Connection.ConnectionString = sc_SisCalc.GlobConnStringGen
        dtTmpStampe = ta.GetData


    End Sub
    ''' <summary>
    ''' Each call replaces the row held in drTempStampe, so a row that UpdateDT has not saved yet is
    ''' dropped.
    ''' </summary>
    Public Sub Addnew(Optional Erogante As Long = 0, Optional Percipiente As Long = 0, Optional modello As Integer = 0, Optional Quadro As Integer = 0, Optional Pagina As Integer = 0)

        Dim ta As New AppGenTableAdapters.W_TmpStampaTableAdapter

        ta.Connection.ConnectionString = sc_SisCalc.GlobConnStringGen
        drTempStampe = dtTmpStampe.NewRow()
        drTempStampe.BeginEdit()

        ' Defaults are chosen by column position, so the loop depends on the column order of
        ' W_TmpStampa.
        For i As Integer = 0 To dtTmpStampe.Columns.Count - 1

            Select Case i

                ' The cases are tested in order. Column 3 gets 0, column 7 misses the first case
                ' and gets "", and column 212 falls through to the third case and gets 0. Any
                ' column past 258 keeps its schema default.
                Case Is <= 6


                    drTempStampe(dtTmpStampe.Columns(i)) = 0
                Case Is <= 211


                    drTempStampe(dtTmpStampe.Columns(i)) = ""
                Case Is <= 258


                    drTempStampe(dtTmpStampe.Columns(i)) = 0


            End Select
        Next
        ' The key fields are set after the loop, so their placeholder zeros are replaced. IDUtente
        ' always comes from the current user, which is also the key Delete uses.
        drTempStampe.IDUtente = SistemaElaborazioneStart.GlobU.IDUtente
        drTempStampe.CodErogante = Erogante
        drTempStampe.CodDipendente = Percipiente
        drTempStampe.Modello = modello
        drTempStampe.Quadro = Quadro
        drTempStampe.Pagina = Pagina
        drTempStampe.EndEdit()


    End Sub
    ''' <summary>
    ''' The name must match a W_TmpStampa column, or the DataRow indexer throws. The value must also
    ''' convert to that column's type.
    ''' </summary>
    Public Sub AddField(nomeCampo As String, valore As Object)

        drTempStampe.BeginEdit()
        drTempStampe(nomeCampo) = valore
        drTempStampe.EndEdit()

    End Sub
    ''' <summary>
    ''' Saves by passing every field of the current row to InsertQuery rather than through the
    ''' DataTable. Each call sends one insert, so calling it twice without a new Addnew sends the
    ''' same values twice.
    ''' </summary>
    Public Sub UpdateDT()
        Dim ta As New AppGenTableAdapters.W_TmpStampaTableAdapter

        ta.Connection.ConnectionString = sc_SisCalc.GlobConnStringGen
        With drTempStampe
            ta.InsertQuery(.IDUtente, .CodErogante, .CodDipendente, .Pagina, .Modello, .Quadro, .Livello1, .Livello2, .Livello3, .TipoOrdinamento, .Ordinamento, .TMP001, .TMP002, .TMP003, .TMP004, .TMP005, .TMP006, .TMP007, .TMP008, .TMP009, .TMP010, .TMP011, .TMP012, .TMP013, .TMP014, .TMP015, .TMP016, .TMP017, .TMP018, .TMP019, .TMP020, .TMP021, .TMP022, .TMP023, .TMP024, .TMP025, .TMP026, .TMP027, .TMP028, .TMP029, .TMP030, .TMP031, .TMP032, .TMP033, .TMP034, .TMP035, .TMP036, .TMP037, .TMP038, .TMP039, .TMP040, .TMP041, .TMP042, .TMP043, .TMP044, .TMP045, .TMP046, .TMP047, .TMP048, .TMP049, .TMP050, .TMP051, .TMP052, .TMP053, .TMP054, .TMP055, .TMP056, .TMP057, .TMP058, .TMP059, .TMP060, .TMP061, .TMP062, .TMP063, .TMP064, .TMP065, .TMP066, .TMP067, .TMP068, .TMP069, .TMP070, .TMP071, .TMP072, .TMP073, .TMP074, .TMP075, .TMP076, .TMP077, .TMP078, .TMP079, .TMP080, .TMP081, .TMP082, .TMP083, .TMP084, .TMP085, .TMP086, .TMP087, .TMP088, .TMP089, .TMP090, .TMP091, .TMP092, .TMP093, .TMP094, .TMP095, .TMP096, .TMP097, .TMP098, .TMP099, .TMP100, .TMP101, .TMP102, .TMP103, .TMP104, .TMP105, .TMP106, .TMP107, .TMP108, .TMP109, .TMP110, .TMP111, .TMP112, .TMP113, .TMP114, .TMP115, .TMP116, .TMP117, .TMP118, .TMP119, .TMP120, .TMP121, .TMP122, .TMP123, .TMP124, .TMP125, .TMP126, .TMP127, .TMP128, .TMP129, .TMP130, .TMP131, .TMP132, .TMP133, .TMP134, .TMP135, .TMP136, .TMP137, .TMP138, .TMP139, .TMP140, .TMP141, .TMP142, .TMP143, .TMP144, .TMP145, .TMP146, .TMP147, .TMP148, .TMP149, .TMP150, .TMP151, .TMP152, .TMP153, .TMP154, .TMP155, .TMP156, .TMP157, .TMP158, .TMP159, .TMP160, .TMP161, .TMP162, .TMP163, .TMP164, .TMP165, .TMP166, .TMP167, .TMP168, .TMP169, .TMP170, .TMP171, .TMP172, .TMP173, .TMP174, .TMP175, .TMP176, .TMP177, .TMP178, .TMP179, .TMP180, .TMP181, .TMP182, .TMP183, .TMP184, .TMP185, .TMP186, .TMP187, .TMP188, .TMP189, .TMP190, .TMP191, .TMP192, .TMP193, .TMP194, .TMP195, .TMP196, .TMP197, .TMP198, .TMP199, .TMP200, .Note, .t01, .t02, .t03, .t04, .t05, .t06, .t07, .t08, .t09, .t10, .t11, .t12, .t13, .t14, .t15, .t16, .t17, .t18, .t19, .t20, .t21, .t22, .t23, .t24, .t25, .t26, .t27, .t28, .t29, .t30, .n01, .n02, .n03, .n04, .n05, .n06, .n07, .n08, .n09, .n10, .n11, .n12, .n13, .n14, .n15, .Logo)

        End With

    End Sub
    Public Sub Delete(Optional modello As Integer = 0)

        Dim ta As New AppGenTableAdapters.W_TmpStampaTableAdapter

        ta.Connection.ConnectionString = sc_SisCalc.GlobConnStringGen
        ' Zero, the default, calls DeleteQuery with the user alone. Any other modello calls
        ' DeleteQuery1 with both the user and the model.
        If modello <> 0 Then
            ta.DeleteQuery1(SistemaElaborazioneStart.GlobU.IDUtente, modello)
        Else
            ta.DeleteQuery(SistemaElaborazioneStart.GlobU.IDUtente)
        End If
    End Sub
End Class
Public Class clsToolTip
    Private ToolTip1 As New C1.Win.C1SuperTooltip.C1SuperTooltip()
    ''' <summary>
    ''' Builds the same markup as CreateToolTip and attaches it through the one C1SuperTooltip of
    ''' this object. Null or empty text leaves the control unchanged.
    ''' </summary>
    Public Sub SetToolTip(oggetto As System.Windows.Forms.Control, testo As String)
        Dim s1 As String = ""
        Dim S2() As String = {}
        If Not String.IsNullOrEmpty(testo) Then
            ParseText(testo, s1, S2)
            Dim strSrc As String = String.Empty
            ' Prepara il testo del tooltip in HTML
            Dim str As New System.Text.StringBuilder()
            ' Only the title is HTML-encoded. The detail lines are appended as given, so they may
            ' carry markup.
            str.AppendFormat("<table><tr><td><img src='{0}'><td style='font:bold 10pt Tahoma'>{1}</table>", strSrc, System.Net.WebUtility.HtmlEncode(s1))
            ' ParseText always leaves S2 with at least one element. When the text has no '#', that
            ' element is Nothing, so the separator and the detail rows are skipped.
            If Not String.IsNullOrEmpty(S2(0)) Then
                str.Append("<hr noshade size=1 color=lightBlue>")
                For n As Integer = 0 To S2.Length - 1
                    ' Every detail line gets its own one-row table with the help icon.
                    str.AppendFormat("<table><tr><td><img src='{0}'><td>{1}</table>", "res://helpToolStripButton.Image", S2(n))
                Next
            End If
            ' Assegna il tooltip al C1SuperTooltip
            ToolTip1.IsBalloon = True
            ToolTip1.RoundedCorners = True
            ToolTip1.SetToolTip(oggetto, str.ToString())
        End If


    End Sub
    ''' <summary>
    ''' Returns the tooltip markup as a string for callers that own their tooltip component, such as
    ''' selettoreErog. Empty or null text yields "".
    ''' </summary>
    Public Function CreateToolTip(testo As String) As String

        Dim s1 As String = ""
        Dim S2() As String = {""}
        If Not String.IsNullOrEmpty(testo) Then
            ParseText(testo, s1, S2)
            Dim strSrc As String = String.Empty
            ' Prepara il testo del tooltip in HTML
            Dim str As New System.Text.StringBuilder()
            str.AppendFormat("<table><tr><td><img src='{0}'><td style='font:bold 10pt Tahoma'>{1}</table>", strSrc, System.Net.WebUtility.HtmlEncode(s1))
            If Not String.IsNullOrEmpty(S2(0)) Then
                str.Append("<hr noshade size=1 color=lightBlue>")
                For n As Integer = 0 To S2.Length - 1
                    str.AppendFormat("<table><tr><td><img src='{0}'><td>{1}</table>", "res://helpToolStripButton.Image", S2(n))
                Next
            End If

            Return str.ToString
        Else
            Return ""
        End If


    End Function
    ''' <summary>
    ''' Text before the first '#' becomes the title, and the text after it is split on '§' into
    ''' detail lines. For example, "Titolo#a§b" gives s1 = "Titolo" and s2 = {"a", "b"}. Anything
    ''' after a second '#' is ignored.
    ''' </summary>
    Private Sub ParseText(Testo As String, ByRef s1 As String, ByRef s2() As String)

        Dim Sstr() As String = Testo.Split("#"c)
        s1 = Sstr(0)
        If Sstr.Length > 1 Then
            s2 = Sstr(1).Split("§"c)
        Else
            ' This leaves one element holding Nothing, which the callers read as "no detail
            ' lines".
            ReDim s2(0)
        End If
    End Sub
End Class
