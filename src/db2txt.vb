Imports System.Text.RegularExpressions

''' <summary>
''' Converts instruction records into script text, one record at a time. Three entry points share
''' one column layout: a DataTable row, a row of an Object grid, or a nine-element string array
''' copied into a one-row grid. Each ConvertR picks a shape from the destination and the middle
''' operator: a reset, a plain assignment, a computed assignment, a bare function call or an IF
''' comparison. It hands operand rendering to AssegnamentoS, AssegnamentoC, Funzione and Confronto,
''' then appends a jump from salto and the comment text. The ConvertV overloads run ConvertR over
''' every row and collect the results into an ArrayList in row order, while each helper catches its
''' own errors and shows a message box.
''' </summary>
Module db2txt

    ''' <summary>
    ''' Produces one entry per table row in row order, so a list index matches the Rows index it
    ''' came from.
    ''' </summary>
    Public Function ConvertV(ByVal datatable As DataTable) As ArrayList
        Dim r As DataRow
        Dim row As String = ""
        Dim istruzioni As New ArrayList
        For i = 0 To datatable.Rows.Count - 1
            r = datatable.Rows(i)
            If IsDBNull(r) Then
                row = ""
                istruzioni.Add(row)
            Else
                ' ConvertR writes empty strings back into null columns of the row, so this call
                ' changes the table's contents as well as reading them.
                row = ConvertR(r)
                istruzioni.Add(row)
            End If
        Next
        Return istruzioni
    End Function

    ''' <summary>
    ''' Reads columns by position: 2 is the row number, 3 and 4 the destination and its index, 5 and
    ''' 6 the first operand, 7 the operator, 8 and 9 the second operand, 10 the jump and 11 the
    ''' comment text.
    ''' </summary>
    Public Function ConvertR(ByVal datarow As DataRow) As String
        '  0      1        2     3         4         5           6         7       8         9        10          11
        'Num -Progr-RigaIstr-DEST(sx)-Ind dest(sx)-Oper(1°anello)-Ind-dx--Op inter--Operando(2°anello)-Ind-dx--Oper(3°anello)-Ind-dx--Op inter--Operando(4°anello)-Ind-dx--Salto-Commento
        Dim stringa As String
        ' Read before the Try, so a null or non-numeric row number is thrown to the caller instead
        ' of reaching the message box.
        Dim row As Integer = datarow.Item(2)
        'controllo che nessun campo risulti dbnull, non fa differenza tra campi stringa e numerici
        'mette tutto a stringa vuota
        For j = 3 To 11
            ' Replacing nulls with "" lets the String assignments below succeed and lets every
            ' branch test against the empty string.
            If IsDBNull(datarow.Item(j)) Then datarow.Item(j) = ""
        Next

        Dim DEST As String = datarow.Item(3)
        Dim IndDEST As String = datarow.Item(4)
        Dim Oper1 As String = datarow.Item(5)
        Dim Ind1 As String = datarow.Item(6)
        Dim opinter1 As String = datarow.Item(7)
        Dim Oper2 As String = datarow.Item(8)
        Dim Ind2 As String = datarow.Item(9)
        Dim istrSalto As String = datarow.Item(10)
        Dim commento As String = datarow.Item(11)

        ' The alternation is unanchored, so IsMatch succeeds when the operator contains #, <, > or
        ' = anywhere; "<>", ">=" and "=" therefore all take the comparison branch.
        Dim patternConfronto As String = "#|<|>|=<|=>|="

        Try
            ' The comment column is not tested, so a row holding only a comment skips every branch
            ' and yields just " 'comment"; with no comment either, stringa stays Nothing and that
            ' is returned.
            If (DEST = "" And IndDEST = "" And Oper1 = "" And Ind1 = "" And Oper2 = "" And Ind2 = "" And opinter1 = "" And istrSalto = "") Then

            Else
                ' An "AZ" destination means reset: Oper1 "PA" with Ind1 "3" gives Azzera(PA(3)),
                ' and operator "R" with Ind2 "9" gives the range form Azzera(PA(3, 9)).
                If (DEST = "AZ") Then
                    stringa = "Azzera(" & Oper1
                    If (opinter1 = "") Then
                        stringa = stringa & "(" & Ind1 & "))"
                    ElseIf opinter1 = "R" Then
                        stringa = stringa & "(" & Ind1 & ", " & Ind2 & "))"
                    End If
                Else

                    'caso assegnamento semplice
                    'controlla se prima dell'operazione "=vuoto"
                    If (opinter1 = "") Then
                        ' An empty operator means a direct copy of the first operand, for example
                        ' DEST "PA", IndDEST "5", Oper1 "CN", Ind1 "100" gives PA(5) = 100.
                        stringa = AssegnamentoS(row, DEST, IndDEST, Oper1, Ind1)

                    Else 'caso con =*= o >*< o uguale per tutti gli operatori diversi da uguale
                        ' Empty operators were already handled above, so only non-empty operators
                        ' reach the pattern test.
                        If (Not Regex.IsMatch(opinter1, patternConfronto)) Then
                            If (DEST = "") Then 'solo calcolo senza assegnamento
                                ' With no destination the row is a standalone call such as
                                ' ImpostaMese(PA(1)), with no assignment written.
                                stringa = Funzione(row, Oper1, Ind1, opinter1, Oper2, Ind2)
                            Else 'caso standard con assegnamento calcolo

                                ' Writes the left-hand side first: destination PB, index 1
                                ' followed by PA 3 * CN 2 gives PB(1) = PA(3) * 2.
                                stringa = AssegnamentoC(row, DEST, IndDEST)

                                stringa = stringa & Funzione(row, Oper1, Ind1, opinter1, Oper2, Ind2)
                            End If
                        Else ' caso confronto

                            ' Comparisons never assign, so the destination columns are ignored on
                            ' this path.
                            stringa = Confronto(row, Oper1, Ind1, opinter1, Oper2, Ind2)

                        End If

                    End If

                End If
                ' The jump goes after every shape, resets included, so a comparison line ends as
                ' in IF PA(2) > 0 GOTO 40.
                stringa = stringa & salto(row, istrSalto)
            End If

            ' The leading apostrophe makes the stored text a trailing comment in the script.
            If (commento <> "") Then stringa = stringa & " '" & commento

            Return stringa
        Catch ex As Exception
            ' The function ends without a Return here, so the caller receives Nothing in place of
            ' the line.
            MsgBox(ex.Message, , "Errore in OperationAnalysis")
        End Try
    End Function

    ''' <summary>
    ''' Rows are the first dimension of the grid, and the columns keep the same positions as in the
    ''' DataRow overload.
    ''' </summary>
    Public Function ConvertV(ByVal matrice(,) As Object) As ArrayList
        Dim i = 0
        Dim indice = 0
        Dim rigaprec = ""
        Dim istruzioni As New ArrayList

        Try

            ' An empty grid returns the empty list here, since these reads would throw on it.
            If matrice.GetLength(0) = 0 Then Return istruzioni
            Dim rigaist As Integer = matrice(i, 0)
            Dim numero As Integer = matrice(i, 1)


            For i = 0 To matrice.GetLength(0) - 1
                ' Each row is converted on its own, and the results keep grid order.
                istruzioni.Add(ConvertR(matrice, i))

                If rigaprec = "" Then
                    rigaprec = ConvertR(matrice, i)
                Else
                    rigaprec = rigaprec & vbCrLf & ConvertR(matrice, i)
                End If

            Next

            Return istruzioni

        Catch ex As Exception
            MsgBox(ex.Message, , "Errore in db2txt - ConvertV")
        End Try
    End Function

    ''' <summary>
    ''' Array positions 0 to 8 map to grid columns 3 to 11, so array(7) becomes the jump and
    ''' array(8) the comment. The array needs at least nine elements, or the copy throws outside any
    ''' Try.
    ''' </summary>
    Public Function ConvertR(ByVal array() As String) As String
        ' Bounds 1 and 12 give two rows of thirteen columns, and only row 0 is filled and
        ' converted.
        Dim matrice(,) As Object = New Object(1, 12) {}
        matrice(0, 0) = 0
        matrice(0, 1) = 0

        ' Row number zero is passed to the helpers, but the text they produce does not depend on
        ' it.
        matrice(0, 2) = 0   'istruzione
        matrice(0, 3) = array(0)  'destinazione semp
        matrice(0, 4) = array(1)  'ind dest semp
        matrice(0, 5) = array(2)    'operando1
        matrice(0, 6) = array(3)  'comando1
        matrice(0, 7) = array(4)  'op inter1
        matrice(0, 8) = array(5) 'operando2
        matrice(0, 9) = array(6)  'comando2
        matrice(0, 10) = array(7)  'salto
        matrice(0, 11) = array(8)  'commento
        Return ConvertR(matrice, 0)
    End Function


    ''' <summary>
    ''' Unlike the DataRow overload, there is no null normalisation. Cells left as Nothing compare
    ''' equal to "" under Visual Basic string comparison, so they take the same branches as empty
    ''' text, the all-empty test included.
    ''' </summary>
    Public Function ConvertR(ByVal matrice As Object(,), ByVal i As Integer) As String
        '  0      1        2     3         4         5           6         7       8         9        10          11
        'Num -Progr-RigaIstr-DEST(sx)-Ind dest(sx)-Oper(1°anello)-Ind-dx--Op inter--Operando(2°anello)-Ind-dx--Oper(3°anello)-Ind-dx--Op inter--Operando(4°anello)-Ind-dx--Salto-Commento
        Dim stringa As String
        ' These conversions run before the Try, so a cell that cannot become an Integer or String
        ' is thrown to the caller.
        Dim row As Integer = matrice(i, 2)
        Dim DEST As String = matrice(i, 3)
        Dim IndDEST As String = matrice(i, 4)
        Dim Oper1 As String = matrice(i, 5)
        Dim Ind1 As String = matrice(i, 6)
        Dim opinter1 As String = matrice(i, 7)
        Dim Oper2 As String = matrice(i, 8)
        Dim Ind2 As String = matrice(i, 9)
        Dim istrSalto As String = matrice(i, 10)
        Dim commento As String = matrice(i, 11)
        Dim patternConfronto As String = "#|<|>|=<|=>|="

        Try
            If (DEST = "" And IndDEST = "" And Oper1 = "" And Ind1 = "" And Oper2 = "" And Ind2 = "" And opinter1 = "" And istrSalto = "") Then

            ElseIf DEST = "AZ" Then
                stringa = "Azzera(" & Oper1
                If (opinter1 = "" Or IsNothing(opinter1)) Then
                    stringa = stringa & "(" & Ind1 & "))"
                ElseIf opinter1 = "R" Then
                    stringa = stringa & "(" & Ind1 & ", " & Ind2 & "))"
                End If
            Else
                'caso assegnamento semplice
                'controlla se prima dell'operazione "=vuoto"
                If (opinter1 = "") Then
                    stringa = AssegnamentoS(row, DEST, IndDEST, Oper1, Ind1)

                Else 'caso con =*= o >*< o uguale per tutti gli operatori diversi da uguale
                    If (Not Regex.IsMatch(opinter1, patternConfronto)) Then
                        If (DEST = "") Then 'solo calcolo senza assegnamento
                            stringa = Funzione(row, Oper1, Ind1, opinter1, Oper2, Ind2)
                        Else 'caso standard con assegnamento calcolo

                            stringa = AssegnamentoC(row, DEST, IndDEST)

                            stringa = stringa & Funzione(row, Oper1, Ind1, opinter1, Oper2, Ind2)
                        End If

                    Else ' caso confronto

                        stringa = Confronto(row, Oper1, Ind1, opinter1, Oper2, Ind2)

                    End If

                End If

            End If
            stringa = stringa & salto(row, istrSalto)

            If (commento <> "") Then stringa = stringa & " '" & commento

            Return stringa
        Catch ex As Exception
            MsgBox(ex.Message, , "Errore in OperationAnalysis")
        End Try
    End Function

    ''' <summary>
    ''' Numeric text becomes a jump target, so "40" gives " GOTO 40". OUT and REP pass through with
    ''' a leading space, and anything else, empty included, adds nothing.
    ''' </summary>
    Private Function salto(ByVal numeroRiga As Integer, ByVal istr As String) As String
        Try
            ' caso in cui ci sia un'IF finale
            If (IsNumeric(istr)) Then
                salto = " GOTO " & istr
            ElseIf (istr = "OUT" Or istr = "REP") Then
                salto = " " & istr
            Else
                salto = ""
            End If
        Catch ex As Exception
            MsgBox(ex.Message, , "Errore in Salto")
        End Try
    End Function

    ''' <summary>
    ''' Returns only the left-hand side, for example "PB(1) = ", which callers join to an expression
    ''' from Funzione.
    ''' </summary>
    Private Function AssegnamentoC(ByVal numeroRiga As Integer, ByVal destPa As String, ByVal destIndice As String) As String
        Try
            AssegnamentoC = destPa
            AssegnamentoC = AssegnamentoC & "(" & destIndice & ") = "


        Catch ex As Exception
            MsgBox(ex.Message, , "Errore in AssegnamentoC")
        End Try
    End Function

    Private Function Funzione(ByVal numeroRiga As Integer, ByVal operando1 As String, ByVal operando1i As String, ByVal op As String, ByVal operando2 As String, ByVal operando2i As String) As String
        Try

            ' Known codes map to engine functions, and any other operator is written as an infix
            ' operator between the two rendered operands.
            Select Case op
                Case "II" 'imponibile
                    Funzione = "SIimponibile("
                    ' Operand kind DA emits its index text as a quoted string literal instead of a
                    ' name(index) reference.
                    If (operando1 = "DA") Then
                        Funzione = Funzione & """" & operando1i & """"
                    Else
                        Funzione = Funzione & operando1 & "(" & operando1i & ")"
                    End If
                    Funzione = Funzione & ")"
                Case "IC" 'contributi
                    Funzione = "SIcontributi("
                    If (operando1 = "DA") Then
                        Funzione = Funzione & """" & operando1i & """"
                    Else
                        Funzione = Funzione & operando1 & "(" & operando1i & ")"
                    End If
                    Funzione = Funzione & ")"
                Case "IG" 'Anno 360gg.
                    Funzione = "SIgiorni("
                    If (operando1 = "DA") Then
                        Funzione = Funzione & """" & operando1i & """"
                    Else
                        Funzione = Funzione & operando1 & "(" & operando1i & ")"
                    End If
                    Funzione = Funzione & ")"

                ' CT, $, !, & and £ use only the first operand and never test for DA, so it is
                ' always written as name(index).
                Case "CT" 'converte
                    Funzione = "Converti(" & operando1 & "(" & operando1i & "))"
                ' GC and GF write two arguments separated by ", ", each being either a quoted DA
                ' literal or name(index).
                Case "GC"
                    Funzione = "GGCalendario("
                    If (operando1 = "DA") Then
                        Funzione = Funzione & """" & operando1i & """" & ", "
                    Else
                        Funzione = Funzione & operando1 & "(" & operando1i & ")" & ", "
                    End If

                    If (operando2 = "DA") Then
                        Funzione = Funzione & """" & operando2i & """"
                    Else
                        Funzione = Funzione & operando2 & "(" & operando2i & ")"
                    End If

                    Funzione = Funzione & ")"
                Case "GF" 'Calcolo GG mesi finanziari
                    Funzione = "GGCalendarioInfraSet("
                    If (operando1 = "DA") Then
                        Funzione = Funzione & """" & operando1i & """" & ", "
                    Else
                        Funzione = Funzione & operando1 & "(" & operando1i & ")" & ", "
                    End If

                    If (operando2 = "DA") Then
                        Funzione = Funzione & """" & operando2i & """"
                    Else
                        Funzione = Funzione & operando2 & "(" & operando2i & ")"
                    End If

                    Funzione = Funzione & ")"
                Case "NS" 'num settimana
                    Funzione = "NumeroSettimana("
                    If (operando1 = "DA") Then
                        Funzione = Funzione & """" & operando1i & """"
                    Else
                        Funzione = Funzione & operando1 & "(" & operando1i & ")"
                    End If
                    Funzione = Funzione & ")"
                Case "$" ' Mese liquidaz.
                    Funzione = "ImpostaMese(" & operando1 & "(" & operando1i & "))"
                Case "!" ' Anno liquidaz.
                    Funzione = "ImpostaAnno(" & operando1 & "(" & operando1i & "))"
                Case "&" 'aggiunta a C comunale di impV
                    Funzione = "AddComunaleA(" & operando1 & "(" & operando1i & "))"
                Case "£" 'aggiunta a C comunale di impS
                    Funzione = "AddComunaleS(" & operando1 & "(" & operando1i & "))"
                Case "Z" 'Azzeramento
                    ' A second index gives the range form Azzera(PA(3, 9)); without one, a single
                    ' element is reset.
                    If (operando2i = "") Then
                        Funzione = "Azzera(" & operando1 & "(" & operando1i & "))"
                    Else
                        Funzione = "Azzera(" & operando1 & "(" & operando1i & ", " & operando2i & "))"
                    End If
                Case "S" 'storico
                    ' ST indexes are padded to four decimals, so "12.5" splits into "12" and "5",
                    ' x is 3, and the result is "12.5000". An index without a dot gets one first,
                    ' so "3" becomes "3.0000".
                    If (operando1 = "ST") Then 'vedo se ho il 4 decimale
                        If (operando1i.IndexOf(".") = -1) Then operando1i = operando1i & "."
                        If (operando1i.Split(".")(1).Length < 4) Then
                            Dim x As Integer = 4 - operando1i.Split(".")(1).Length
                            operando1i = operando1i.Split(".")(0) & "." & operando1i.Split(".")(1) & New String("0"c, x)
                        End If
                    End If



                    ' The second operand decides how the second argument is written: DA as a
                    ' quoted literal, and the listed kinds as name(index).
                    Select Case operando2
                        Case "DA" ' data caricamento automatico o manuale

                            Funzione = "Storico(" & operando1 & "(" & operando1i & "), """ & operando2i & """)"

                        Case "DP", "TD", "KD", "AM" ' data passaggio, template data, data caricamento dato calcolato, corrente
                            Funzione = "Storico(" & operando1 & "(" & operando1i & "), " & operando2 & "(" & operando2i & "))"


                    End Select
                Case Else
                    ' Funzione is still unassigned here, and & treats it as empty, so the text
                    ' starts with the first operand.
                    Select Case operando1
                        Case "CN" ' costante numerica
                            Funzione = Funzione & operando1i

                        Case "CA" ' costante alfanumerica
                            ' "*" stands for the empty string and is written as a pair of quotes;
                            ' any other value is wrapped in quotes.
                            If (operando1i = "*") Then
                                Funzione = Funzione & """"""
                            Else
                                Funzione = Funzione & """" & operando1i & """"
                            End If

                        Case "DA"
                            Funzione = Funzione & """" & operando1i & """"

                        ' CC, CD, CO and RI ignore the index and emit a fixed engine variable
                        ' name.
                        Case "CC"
                            Funzione = Funzione & "CodCategoria"

                        Case "CD"
                            Funzione = Funzione & "CodPercipiente"

                        Case "CO"
                            Funzione = Funzione & "TFRcoeff"

                        Case "RI"
                            Funzione = Funzione & "TFRriduz"

                        ' AR turns the operator into a rounding direction, with + rounding up, -
                        ' rounding down and anything else plain, and the operator symbol itself is
                        ' then not written.
                        Case "AR"
                            Select Case op
                                Case "+" '"Arr. da ..."
                                    Funzione = Funzione & "ArrotondaSup(" & operando1i & ", "
                                Case "-"
                                    Funzione = Funzione & "ArrotondaInf(" & operando1i & ", "
                                Case Else
                                    Funzione = Funzione & "Arrotonda(" & operando1i & ", "
                            End Select

                        Case Else
                            Funzione = Funzione & operando1
                            Funzione = Funzione & "(" & operando1i & ")"
                    End Select

                    ' For example, PA 3 with "*" and CN 2 gives PA(3) * 2.
                    If (operando1 <> "AR") Then Funzione = Funzione & " " & op & " "

                    Select Case operando2
                        Case "CN" ' costante numerica
                            Funzione = Funzione & operando2i

                        Case "CA" ' costante alfanumerica
                            If (operando2i = "*") Then
                                Funzione = Funzione & """"""
                            Else
                                Funzione = Funzione & """" & operando2i & """"
                            End If

                        Case "DA"
                            Funzione = Funzione & """" & operando2i & """"

                        Case "CC"
                            Funzione = Funzione & "CodCategoria"

                        Case "CD"
                            Funzione = Funzione & "CodPercipiente"

                        Case "CO"
                            Funzione = Funzione & "TFRcoeff"

                        Case "RI"
                            Funzione = Funzione & "TFRriduz"

                        Case Else
                            Funzione = Funzione & operando2
                            Funzione = Funzione & "(" & operando2i & ")"
                    End Select
                    ' Closes the rounding call, so AR "2" with "+" and PA "4" gives
                    ' ArrotondaSup(2, PA(4)).
                    If (operando1 = "AR") Then Funzione = Funzione & ")"

            End Select

            Return Funzione

        Catch ex As Exception
            MsgBox(ex.Message, , "Errore in Funzione")
        End Try
    End Function


    ''' <summary>
    ''' Builds "IF left op right" with the operator text copied unchanged; PA 2 with "&gt;" and CN 0
    ''' gives IF PA(2) &gt; 0, and ConvertR then appends the jump.
    ''' </summary>
    Private Function Confronto(ByVal numeroRiga As Integer, ByVal operando1 As String, ByVal operando1i As String, ByVal op As String, ByVal operando2 As String, ByVal operando2i As String) As String
        Try
            Confronto = "IF "

            Select Case operando1
                Case "CN" ' costante numerica
                    Confronto = Confronto & operando1i

                Case "CA" ' costante alfanumerica
                    If (operando1i = "*") Then
                        Confronto = Confronto & """"""
                    Else
                        Confronto = Confronto & """" & operando1i & """"
                    End If

                Case "DA"
                    Confronto = Confronto & """" & operando1i & """"

                ' ER operands quote their index inside the parentheses, as in ER("X1"), unlike the
                ' plain name(index) form.
                Case "ER"
                    Confronto = Confronto & operando1
                    Confronto = Confronto & "(""" & operando1i & """)"

                Case Else
                    Confronto = Confronto & operando1
                    Confronto = Confronto & "(" & operando1i & ")"
            End Select

            Confronto = Confronto & " " & op & " "

            Select Case operando2
                Case "CN" ' costante numerica
                    Confronto = Confronto & operando2i

                Case "CA" ' costante alfanumerica
                    If (operando2i = "*") Then
                        Confronto = Confronto & """"""
                    Else
                        Confronto = Confronto & """" & operando2i & """"
                    End If

                Case "DA"
                    Confronto = Confronto & """" & operando2i & """"

                Case "ER"
                    Confronto = Confronto & operando2
                    Confronto = Confronto & "(""" & operando2i & """)"

                Case Else
                    Confronto = Confronto & operando2
                    Confronto = Confronto & "(" & operando2i & ")"
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, , "Errore in OpConfronto")
        End Try
    End Function

    ''' <summary>
    ''' Writes "destPa(destIndice) = " followed by a single operand, using the same operand kinds as
    ''' Funzione plus the kinds whose index is quoted.
    ''' </summary>
    Private Function AssegnamentoS(ByVal numeroRiga As Integer, ByVal destPa As String, ByVal destIndice As String, ByVal operando1 As String, ByVal operando1i As String) As String
        Try
            AssegnamentoS = destPa
            AssegnamentoS = AssegnamentoS & "(" & destIndice & ") = "

            Select Case operando1
                Case "CN" ' costante numerica
                    AssegnamentoS = AssegnamentoS & operando1i

                Case "DA"
                    AssegnamentoS = AssegnamentoS & """" & operando1i & """"

                Case "CA" ' costante alfanumerica
                    If (operando1i = "*") Then
                        AssegnamentoS = AssegnamentoS & """"""
                    Else
                        AssegnamentoS = AssegnamentoS & """" & operando1i & """"
                    End If

                Case "CC"
                    AssegnamentoS = AssegnamentoS & "CodCategoria"

                Case "CD"
                    AssegnamentoS = AssegnamentoS & "CodPercipiente"

                Case "CO"
                    AssegnamentoS = AssegnamentoS & "TFRcoeff"

                Case "RI"
                    AssegnamentoS = AssegnamentoS & "TFRriduz"

                ' These kinds take a text key, so the index is quoted: RC with "X1" gives
                ' RC("X1").
                Case "RC", "RR", "RS", "ER"
                    AssegnamentoS = AssegnamentoS & operando1
                    AssegnamentoS = AssegnamentoS & "(""" & operando1i & """)"

                Case Else
                    AssegnamentoS = AssegnamentoS & operando1
                    AssegnamentoS = AssegnamentoS & "(" & operando1i & ")"

            End Select
        Catch ex As Exception
            MsgBox(ex.Message, , "Errore in AssegnamentoS")
        End Try
    End Function

End Module
