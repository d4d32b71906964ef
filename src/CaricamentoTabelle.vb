''' <summary>
''' Each loader builds a SELECT filtered by CodErogante = codE and returns the two-dimensional
''' Object array from Operation.ExtractionDB. If any exception occurs, it shows the message and
''' returns Nothing, so a caller must check for Nothing before indexing.
''' </summary>
Module CaricamentoTabelle
    ''' <summary>
    ''' Module-wide arrays of the same Object(,) shape the loaders return.
    ''' </summary>
    Public dp(,) As Object
    Public tc(,) As Object
    Public td(,) As Object
    Public tsRi(,) As Object
    Public tsDa(,) As Object
    Public vm(,) As Object
    Public am(,) As Object

    ' in questo modulo carico tutte le tabelle

    Public Function CaricaVM(codE As Integer) As Object(,)
        Try
            ' Takes only the provider code, item code and Devo columns, while every other loader
            ' takes all columns.
            Dim sql = "SELECT CodErogante, Covo, Devo "
            sql = sql & "FROM Z_SCaTe "
            sql = sql & "Where CodErogante = " & codE
            Return Operation.ExtractionDB(sql)

        Catch ex As Exception
            MsgBox(ex.Message, , "Errore in db2txt - LoadDP")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Data series table for the provider, with the same filter and error handling as CaricaVM.
    ''' </summary>
    Public Function CaricaTSda(codE As Integer) As Object(,)
        Try
            Dim sql = "SELECT * "
            sql = sql & "FROM Z_TabSerDati "
            sql = sql & "Where CodErogante = " & codE

            Return Operation.ExtractionDB(sql)

        Catch ex As Exception
            MsgBox(ex.Message, , "Errore in db2txt - LoadTSda")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Row series table, loaded the same way.
    ''' </summary>
    Public Function CaricaTSri(codE As Integer) As Object(,)
        Try
            Dim sql = "SELECT * "
            sql = sql & "FROM Z_TabSerRiga "
            sql = sql & "Where CodErogante = " & codE

            Return Operation.ExtractionDB(sql)

        Catch ex As Exception
            MsgBox(ex.Message, , "Errore in db2txt - LoadTSri")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Field table, loaded the same way.
    ''' </summary>
    Public Function CaricaDP(codE As Integer) As Object(,)
        Try
            Dim sql = "SELECT * "
            sql = sql & "FROM Z_CampiDP "
            sql = sql & "Where CodErogante = " & codE

            Return Operation.ExtractionDB(sql)

        Catch ex As Exception
            MsgBox(ex.Message, , "Errore in db2txt - LoadDP")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Category description table, loaded the same way.
    ''' </summary>
    Public Function CaricaTC(codE As Integer) As Object(,)
        Try
            Dim sql = "SELECT * "
            sql = sql & "FROM Z_TabCatDes "
            sql = sql & "Where CodErogante = " & codE

            Return Operation.ExtractionDB(sql)

        Catch ex As Exception
            MsgBox(ex.Message, , "Errore in db2txt - LoadTC")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Date table, loaded the same way.
    ''' </summary>
    Public Function CaricaTD(codE As Integer) As Object(,)
        Try
            Dim sql = "SELECT * "
            sql = sql & "FROM Z_TabDate "
            sql = sql & "Where CodErogante = " & codE

            Return Operation.ExtractionDB(sql)

        Catch ex As Exception
            MsgBox(ex.Message, , "Errore in db2txt - LoadTD")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Month description table, loaded the same way; on failure it also returns Nothing.
    ''' </summary>
    Public Function caricaAM(CodE As Integer) As Object(,)
        Try
            Dim sql = "SELECT * "
            sql = sql & "FROM Z_AusMeseDes "
            sql = sql & "Where CodErogante = " & CodE

            Return Operation.ExtractionDB(sql)

        Catch ex As Exception
            MsgBox(ex.Message, , "Errore in db2txt - LoadAM")
            Return Nothing
        End Try
    End Function
End Module
