''' <summary>
''' Each crea* helper turns one field pair of a rule line into Italian text, with descriptions
''' pulled from the CaricamentoTabelle tables. traduci then joins those fragments in a layout chosen
''' by the rule type that Checker.syntax reports for the raw line.
''' </summary>
Module Legenda

    ''' <summary>
    ''' rigaMat must hold at least nine fields in fixed positions: destination type, destination
    ''' index, operand-1 type, operand-1 index, operator, operand-2 type, operand-2 index,
    ''' instruction and comment. riga is the unsplit line, used only for classification. The result
    ''' is the type heading, then the optional bracketed comment, then the body. If an exception is
    ''' caught, the message box is shown and retResult is returned without having been assigned,
    ''' which is Nothing.
    ''' </summary>
    Public Function traduci(rigaMat() As String, riga As String) As String

        Dim retResult As String
        Dim testo As String = ""

        Dim destPA As String = rigaMat(0)
        Dim destIndice As String = rigaMat(1)
        Dim operando1 As String = rigaMat(2)

        ' Double quotes are stripped so constants appear without their quotes, and so CInt in the
        ' Azzera branch can parse the start index.
        Dim operando1i As String = rigaMat(3).Replace("""", "")
        Dim Op As String = rigaMat(4)

        Dim operando2 As String = rigaMat(5)
        ' Quotes are stripped for the same reasons as operando1i: this value is the end index of
        ' an Azzera range.
        Dim operando2i As String = rigaMat(6).Replace("""", "")

        Dim istru As String = rigaMat(7)

        Dim commento As String = rigaMat(8)

        ' All five fragments are built before the type is known, so every helper runs for every
        ' line. An unrecognised code leaves its fragment Nothing, which concatenates as empty
        ' text.
        Dim bdest As String = creaBDest(destPA, destIndice)
        Dim bop1f As String = creaBOP1(operando1, operando1i)
        Dim bof As String = creaBO(Op)
        Dim bop2f As String = creaBOP2(operando2, operando2i)
        Dim istrf As String = creaIST(istru)

        Try
            ' The comment goes first here, and the type heading is prepended only at the end. The
            ' final order is therefore heading, comment, then the body.
            If commento <> "" Then testo = "[" & commento & "]" & vbCrLf

            Dim tipoDirect As String
            ' The branches below compare this result with the exact strings "Arrotonda",
            ' "Confronto", "Assegnamento", "Azzera" and "RigaVuota_Commento". Any other value
            ' produces just the heading and the comment.
            tipoDirect = Checker.syntax(0, riga)

            ' bof is the creaBO text, and "+" and "-" fall through to its Case Else, which returns
            ' the symbol unchanged. Op "+" therefore matches here and yields "Arrotonda per
            ' eccesso". The rounding body itself is appended by the later Arrotonda block, after
            ' the other branches.
            If tipoDirect = "Arrotonda" Then
                If bof = "+" Then
                    testo &= tipoDirect & " per eccesso " & vbCrLf
                ElseIf bof = "-" Then
                    testo &= tipoDirect & " per difetto " & vbCrLf
                Else
                    testo &= tipoDirect & vbCrLf
                End If

            End If


            ' A comparison reads top to bottom as SE, operand 1, operator words, operand 2, then
            ' the action. For example, operator ">" with instruction "OUT" yields the lines
            ' MAGGIORE DI and ESCE DALLA VOCE around the two operands.
            If tipoDirect = "Confronto" Then
                testo &= vbNewLine
                testo &= "SE" & vbCrLf
                testo &= vbTab & bop1f
                testo &= vbCrLf
                testo &= bof
                testo &= vbCrLf
                testo &= vbTab & bop2f
                testo &= vbCrLf
                testo &= istrf

            End If

            ' An assignment is printed as destination, "=", operand 1, with an optional operator
            ' and operand 2 below.
            If tipoDirect = "Assegnamento" Then
                testo &= vbCrLf
                testo &= vbTab & bdest
                testo &= vbCrLf
                testo &= "="
                testo &= vbCrLf
                testo &= vbTab & bop1f

                ' For these operators only the operator description follows operand 1, and operand
                ' 2 is never printed here even if the line carries one.
                If Op = "&" Or Op = "$" Or Op = "!" Or Op = "£" Or Op = "NS" Or Op = "IC" Or Op = "IG" Or Op = "II" Then
                    testo &= vbCrLf
                    testo &= bof
                Else
                    ' For other operators, the operator and operand 2 appear only when an
                    ' operand-2 type is present. A plain copy therefore shows just destination =
                    ' operand 1.
                    If operando2 <> "" Then
                        testo &= vbCrLf
                        testo &= bof
                        testo &= vbCrLf
                        testo &= vbTab & bop2f
                    End If

                End If

                ' The action line is added only when an instruction code exists. Otherwise creaIST
                ' would contribute an empty line.
                If istru <> "" Then
                    testo &= vbCrLf
                    testo &= istrf
                End If


            End If

            ' A reset prints a raw header built from the codes and indexes, for example "DA DP(3)
            ' A DP(5)", followed by one described line per target.
            If tipoDirect = "Azzera" Then
                testo &= vbCrLf
                testo &= vbTab & "DA " & operando1 & "(" & operando1i & ")" & " A " & operando2 & "(" & operando2i & ")"
                testo &= vbCrLf
                testo &= vbCrLf
                ' With an end index, every index in the range is listed using the operand-1 type
                ' operando1 for all of them. Both indexes must be integer text, or CInt throws and
                ' the catch shows the error.
                If operando2i <> "" Then
                    ' The bounds are swapped so the loop always ascends. For example, start "5"
                    ' and end "3" become 3 to 5 and produce three lines for indexes 3, 4 and 5.
                    If CInt(operando1i) > CInt(operando2i) Then
                        Dim appo As Integer = operando1i
                        operando1i = operando2i
                        operando2i = appo
                    End If

                    ' The loop bounds are strings converted implicitly to Integer. The counter i
                    ' is converted back to text when creaBAzz receives it.
                    For i As Integer = operando1i To operando2i
                        testo &= vbTab & creaBAzz(operando1, i)
                        testo &= vbCrLf
                    Next
                Else
                    ' With no end index, the single target is described by creaBOP1 from the same
                    ' type and start index.
                    testo &= vbTab & bop1f
                End If

            End If

            ' This rounding body follows the direction line written earlier. It always prints
            ' operator and operand 2, even when they are empty.
            If tipoDirect = "Arrotonda" Then
                testo &= vbCrLf
                testo &= vbTab & bdest
                testo &= vbCrLf
                testo &= "="
                testo &= vbCrLf
                testo &= vbTab & bop1f
                testo &= vbCrLf
                testo &= bof

                testo &= vbCrLf
                testo &= vbTab & bop2f

                If istru <> "" Then
                    testo &= vbCrLf
                    testo &= istrf
                End If


            End If

            ' The name is changed only for display, after all branch tests have run, so no branch
            ' ever sees the new text.
            If tipoDirect = "RigaVuota_Commento" Then
                tipoDirect = "Riga vuota o Commento"
            End If


            ' The heading is prepended last, so it stays the first line whatever the branches
            ' appended.
            testo = tipoDirect & vbCrLf & testo


            retResult = testo


        Catch ex As Exception
            ' The error is shown to the user instead of being rethrown, so callers always get a
            ' return value, possibly Nothing.
            MsgBox(ex.Message, , "Errore In Legenda - traduci")
        End Try

        Return retResult

    End Function

    ''' <summary>
    ''' Only DP, KD, KK and KA targets are described. Any other type leaves the result Nothing, and
    ''' its line in the reset list appears empty apart from the tab.
    ''' </summary>
    Private Function creaBAzz(operando As String, operandoi As String) As String

        Dim retResult As String
        Dim testo As String


        Try



            Select Case operando
                Case "DP"
                    ' DP targets use the three-argument trovaValore form on the dp table with 2.
                    ' The other types only echo the index.
                    testo &= "DP(" & operandoi & ") - " & Operation.trovaValore(CaricamentoTabelle.dp, operandoi, 2)
                Case "KD"
                    testo &= "VAR. INTERNA DATA (" & operandoi & ")"
                Case "KK"
                    testo &= "VAR. INTERNA NUMERO (" & operandoi & ")"
                Case "KA"
                    testo &= "VAR. INTERNA CARATTERI (" & operandoi & ")"
            End Select
            retResult = testo
        Catch ex As Exception
            MsgBox(ex.Message, , "Errore In Legenda - creaBAzz")
        End Try

        Return retResult


    End Function

    ''' <summary>
    ''' ERR, OUT and REP map to fixed actions. Any other non-empty code is treated as a target line
    ''' number, so "40" becomes "VA ALLA RIGA (40)". An empty code returns Nothing.
    ''' </summary>
    Private Function creaIST(istr As String) As String

        Dim retResult As String
        Dim testo As String


        Try

            If istr <> "" Then
                Select Case istr
                    Case ""
                    Case "ERR"
                        testo &= UCase("provoca errore e termina elaborazione percipiente")
                    Case "OUT"
                        testo &= UCase("esce dalla voce")
                    Case "REP"
                        testo &= UCase("ripete la voce")
                    Case Else
                        testo &= UCase("va alla riga (" & istr & ")")
                End Select
            End If

            retResult = testo


        Catch ex As Exception
            MsgBox(ex.Message, , "Errore In Legenda - creaIST")
        End Try

        Return retResult

    End Function

    ''' <summary>
    ''' This mirrors creaBOP1 for the second operand but has no AR, ER, RR, RC or RS cases, and it
    ''' handles "*" for alphanumeric constants.
    ''' </summary>
    Private Function creaBOP2(operando2 As String, operando2i As String) As String

        Dim retResult As String
        Dim testo As String


        Try

            Select Case operando2
                Case "AM"
                    testo &= "AUSILIARIA MESE(" & operando2i & ") "
                    ' The description is read from CaricamentoTabelle.am using the index and 2, so
                    ' the index must be valid for that table.
                    testo &= CaricamentoTabelle.am(operando2i, 2)
                Case "CA"
                    ' "*" marks an empty text constant and is shown as ("") rather than as an
                    ' asterisk.
                    If operando2i = "*" Then
                        testo &= "COSTANTE ALFANUMERICA (""""" & ")"
                    Else
                        testo &= "COSTANTE ALFANUMERICA (" & operando2i & ")"
                    End If

                Case "CC"
                    testo &= "CODICE CATEGORIA"
                Case "CD"
                    testo &= "CODICE PERCIPIENTE"
                Case "CN"
                    testo &= "COSTANTE NUMERICA (" & operando2i & ")"
                Case "CO"
                    testo &= "COEFFICIENTE T.F.R."
                Case "DA"
                    testo &= "COSTANTE DATA (" & operando2i & ")"
                Case "DP"
                    testo &= "DP(" & operando2i & ") - " & Operation.trovaValore(CaricamentoTabelle.dp, operando2i, 2)
                Case "KD"
                    testo &= "VAR. INTERNA DATA (" & operando2i & ")"
                Case "KK"
                    testo &= "VAR. INTERNA NUMERO (" & operando2i & ")"
                Case "KA"
                    testo &= "VAR. INTERNA CARATTERI (" & operando2i & ")"
                Case "RI"
                    testo &= "RIDUZIONE T.F.R."
                Case "RV"
                    ' RV, like VM, is described from the vm table via the four-argument
                    ' trovaValore form.
                    testo &= "RV(" & operando2i & ") - " & Operation.trovaValore(CaricamentoTabelle.vm, operando2i, 1, 2)

                Case "ST"
                    testo &= "CAMPO DI STAMPA (" & operando2i & ")"

                Case "TC"
                    testo &= "TABELLA CATEGORIA (" & operando2i & ") - " & Operation.trovaValore(CaricamentoTabelle.tc, operando2i, 1, 2)

                Case "TD"
                    testo &= "TABELLA DATE (" & operando2i & ") - " & Operation.trovaValore(CaricamentoTabelle.td, operando2i, 1, 2)

                Case "TS"

                    ' A service-table index may be "row" or "row.column". For example, "12.3"
                    ' gives a line for 12 from tsRi and a line for 3 from tsDa, looked up with
                    ' both parts. "12" or "12." describes only the row.
                    Dim arValori() As String = operando2i.Split(".")
                    If arValori.Length = 1 Then
                        testo &= "TABELLA SERVIZIO (" & operando2i & ") "
                        testo &= vbCrLf
                        testo &= vbTab & arValori(0) & " - " & Operation.trovaValore(CaricamentoTabelle.tsRi, arValori(0), 1, 2)

                    Else
                        If arValori(1) = "" Then
                            testo &= "TABELLA SERVIZIO (" & operando2i & ") "
                            testo &= vbCrLf
                            testo &= vbTab & arValori(0) & " - " & Operation.trovaValore(CaricamentoTabelle.tsRi, arValori(0), 1, 2)
                        Else
                            testo &= "TABELLA SERVIZIO (" & operando2i & ") "
                            testo &= vbCrLf
                            testo &= vbTab & arValori(0) & " - " & Operation.trovaValore(CaricamentoTabelle.tsRi, arValori(0), 1, 2)
                            testo &= vbCrLf
                            testo &= vbTab & arValori(1) & " - " & Operation.trovaInTSDa(CaricamentoTabelle.tsDa, arValori(0), arValori(1))
                        End If
                    End If
                Case "VM"
                    testo &= "VM(" & operando2i & ") - " & Operation.trovaValore(CaricamentoTabelle.vm, operando2i, 1, 2)

                Case "VP"

                    ' The index must contain a dot. Without one, vpValori(1) throws, and the catch
                    ' shows the message and leaves the result unset.
                    Dim vpValori() As String = operando2i.Split(".")
                    testo &= "VOCE PRECEDENTE (" & vpValori(0) & ") - " & Operation.trovaValore(CaricamentoTabelle.vm, vpValori(0), 1, 2)
                    testo &= vbCrLf


                    ' The part after the dot selects a print field, 0 to 4. Any other value adds
                    ' nothing after the line break.
                    Select Case vpValori(1)
                        Case "0"
                            testo &= "ST(0) - DESCRIZIONE"
                        Case "1"
                            testo &= "ST(1) - NUMERO"
                        Case "2"
                            testo &= "ST(2) - COMPENSO UNITARIO"
                        Case "3"
                            testo &= "ST(3) - "
                        Case "4"
                            testo &= "ST(4) - COMPONENTE RETRIBUZIONE"
                    End Select


            End Select

            retResult = testo


        Catch ex As Exception
            MsgBox(ex.Message, , "Errore In Legenda - creaBOP2")
        End Try

        Return retResult


    End Function

    ''' <summary>
    ''' This maps operator symbols to uppercase Italian words. Symbols not listed, including "=",
    ''' "+" and "-", come back as the symbol itself through Case Else.
    ''' </summary>
    Private Function creaBO(op As String) As String

        Dim retResult As String
        Dim testo As String


        Try

            If op <> "" Then

                Select Case op
                    Case ""
                    Case "#"
                        testo &= UCase("diverso da")
                    Case ">"
                        testo &= UCase("maggiore di")
                    Case "<"
                        testo &= UCase("minore di")
                    Case ">="
                        testo &= UCase("maggiore o uguale di")
                    Case "<="
                        testo &= UCase("minore o uguale di")
                    Case "$"
                        testo &= UCase("imposta (mese)")
                    Case "!"
                        testo &= UCase("imposta (anno)")
                    Case "&"
                        testo &= UCase("imposta add. comunale")
                    Case "£"
                        testo &= UCase("imposta add. comunale (CUD)")
                    Case "S"
                        testo &= UCase("Preleva valore da storico _ periodo:")
                    Case "GC"
                        testo &= UCase("differenza tra le due date")
                    Case "GF"
                        testo &= UCase("differenza tra le due date escluse le domeniche")
                    Case "NS"
                        testo &= UCase("numero della settimana")
                    Case "CT"
                        testo &= UCase("conversione di tipo")
                    Case "II"
                        testo &= UCase("calcolo imponibile sala incisione")
                    Case "IC"
                        testo &= UCase("calcolo contributi sala incisione")
                    Case "IG"
                        testo &= UCase("numero di giorni per calcolo contributi")
                    Case Else
                        testo &= UCase(op)
                End Select
            End If

            retResult = testo


        Catch ex As Exception
            MsgBox(ex.Message, , "Errore In Legenda - creaBO")
        End Try

        Return retResult


    End Function

    ''' <summary>
    ''' This covers the first-operand types. Beyond creaBOP2, it handles AR, ER and the residence
    ''' codes RR, RC and RS, which take a date index.
    ''' </summary>
    Private Function creaBOP1(operando1 As String, operando1i As String) As String

        Dim retResult As String
        Dim testo As String


        Try

            Select Case operando1
                Case "AM"
                    testo &= "AUSILIARIA MESE(" & operando1i & ") "
                    testo &= CaricamentoTabelle.am(operando1i, 2)
                Case "AR"
                    testo &= "ARROTONDAMENTO (" & operando1i & ")"
                Case "CA"
                    testo &= "COSTANTE ALFANUMERICA (" & operando1i & ")"
                Case "CC"
                    testo &= "CODICE CATEGORIA"
                Case "CD"
                    testo &= "CODICE PERCIPIENTE"
                Case "CN"
                    testo &= "COSTANTE NUMERICA (" & operando1i & ")"
                Case "CO"
                    testo &= "COEFFICIENTE T.F.R."
                Case "DA"
                    testo &= "COSTANTE DATA (" & operando1i & ")"
                Case "DP"
                    testo &= "DP(" & operando1i & ") - " & Operation.trovaValore(CaricamentoTabelle.dp, operando1i, 2)
                Case "ER"
                    ' The ER description depends on DescrizioneValoreErogante. Unknown codes leave
                    ' the text after the dash empty.
                    testo &= "ER(" & operando1i & ") - " & DescrizioneValoreErogante(operando1i)
                Case "KD"
                    testo &= "VAR. INTERNA DATA (" & operando1i & ")"
                Case "KK"
                    testo &= "VAR. INTERNA NUMERO (" & operando1i & ")"
                Case "KA"
                    testo &= "VAR. INTERNA CARATTERI (" & operando1i & ")"
                Case "RI"
                    testo &= "RIDUZIONE T.F.R."
                Case "RR"
                    testo &= "CODICE REGIONE DI RESIDENZA AL ("

                    ' A valid date is shown as given. A zero day, or zero day and month, is
                    ' replaced with 01 so that "00/00/yyyy" shows as "01/01/yyyy" and "00/mm/yyyy"
                    ' as "01/mm/yyyy". The six-character test must come first, because "00/00/"
                    ' also starts with "00/" and would otherwise give "01/00/yyyy". If nothing
                    ' matches, the parentheses stay empty.
                    Select Case True
                        Case IsDate(operando1i)
                            testo &= operando1i
                        Case Left(operando1i, 6) = "00/00/"
                            operando1i = "01/01/" & Mid(operando1i, 7)
                            testo &= operando1i
                        Case Left(operando1i, 3) = "00/"
                            operando1i = "01/" & Mid(operando1i, 4)
                            testo &= operando1i
                    End Select

                    testo &= ")"

                Case "RC"
                    testo &= "CODICE COMUNE DI RESIDENZA AL ("

                    ' This uses the same date handling as RR, in the same order, for the town
                    ' code.
                    Select Case True
                        Case IsDate(operando1i)
                            testo &= operando1i
                        Case Left(operando1i, 6) = "00/00/"
                            operando1i = "01/01/" & Mid(operando1i, 7)
                            testo &= operando1i
                        Case Left(operando1i, 3) = "00/"
                            operando1i = "01/" & Mid(operando1i, 4)
                            testo &= operando1i
                    End Select

                    testo &= ")"

                Case "RS"
                    testo &= "SIGLIA REGIONE DI RESIDENZA AL ("

                    ' This uses the same date handling again, for the region abbreviation.
                    Select Case True
                        Case IsDate(operando1i)
                            testo &= operando1i
                        Case Left(operando1i, 6) = "00/00/"
                            operando1i = "01/01/" & Mid(operando1i, 7)
                            testo &= operando1i
                        Case Left(operando1i, 3) = "00/"
                            operando1i = "01/" & Mid(operando1i, 4)
                            testo &= operando1i
                    End Select

                    testo &= ")"

                Case "RV"
                    testo &= "RV(" & operando1i & ") - " & Operation.trovaValore(CaricamentoTabelle.vm, operando1i, 1, 2)
                Case "ST"
                    testo &= "CAMPO DI STAMPA (" & operando1i & ")"

                Case "TC"
                    testo &= "TABELLA CATEGORIA (" & operando1i & ") - " & Operation.trovaValore(CaricamentoTabelle.tc, operando1i, 1, 2)

                Case "TD"
                    testo &= "TABELLA DATE (" & operando1i & ") - " & Operation.trovaValore(CaricamentoTabelle.td, operando1i, 1, 2)

                Case "TS"

                    ' This splits the service-table index the same way creaBOP2 does: the row is
                    ' described from tsRi, and the optional part after the dot is described from
                    ' tsDa.
                    Dim arValori() As String = operando1i.Split(".")
                    If arValori.Length = 1 Then
                        testo &= "TABELLA SERVIZIO (" & operando1i & ") "
                        testo &= vbCrLf
                        testo &= vbTab & arValori(0) & " - " & Operation.trovaValore(CaricamentoTabelle.tsRi, arValori(0), 1, 2)

                    Else
                        If arValori(1) = "" Then
                            testo &= "TABELLA SERVIZIO (" & operando1i & ") "
                            testo &= vbCrLf
                            testo &= vbTab & arValori(0) & " - " & Operation.trovaValore(CaricamentoTabelle.tsRi, arValori(0), 1, 2)
                        Else
                            testo &= "TABELLA SERVIZIO (" & operando1i & ") "
                            testo &= vbCrLf
                            testo &= vbTab & arValori(0) & " - " & Operation.trovaValore(CaricamentoTabelle.tsRi, arValori(0), 1, 2)
                            testo &= vbCrLf
                            testo &= vbTab & arValori(1) & " - " & Operation.trovaInTSDa(CaricamentoTabelle.tsDa, arValori(0), arValori(1))
                        End If
                    End If


                Case "VM"
                    testo &= "VM(" & operando1i & ") - " & Operation.trovaValore(CaricamentoTabelle.vm, operando1i, 1, 2)

                Case "VP"

                    ' As in creaBOP2, the VP index needs a dot. The part before it is described
                    ' from the vm table, and the part after it picks the print field.
                    Dim vpValori() As String = operando1i.Split(".")
                    testo &= "VOCE PRECEDENTE (" & vpValori(0) & ") - " & Operation.trovaValore(CaricamentoTabelle.vm, vpValori(0), 1, 2)
                    testo &= vbCrLf


                    Select Case vpValori(1)
                        Case "0"
                            testo &= "ST(0) - DESCRIZIONE"
                        Case "1"
                            testo &= "ST(1) - NUMERO"
                        Case "2"
                            testo &= "ST(2) - COMPENSO UNITARIO"
                        Case "3"
                            testo &= "ST(3) - "
                        Case "4"
                            testo &= "ST(4) - COMPONENTE RETRIBUZIONE"
                    End Select


            End Select
            retResult = testo
        Catch ex As Exception
            MsgBox(ex.Message, , "Errore In Legenda - creaBOP1")
        End Try

        Return retResult
    End Function

    ''' <summary>
    ''' Every dot is replaced with a comma, and the resulting text is converted to Int16 on return.
    ''' </summary>
    Private Function PuntoToVirgola(operando1i As String) As Int16
        Return operando1i.Replace(".", ",")
    End Function

    ''' <summary>
    ''' Only FS_MO and FS_SG have descriptions. Any other code reaches End Function without a
    ''' Return, so the function yields Nothing.
    ''' </summary>
    Private Function DescrizioneValoreErogante(operando1i As String) As String
        Try

            If operando1i = "FS_MO" Then
                Return "Media Occupazionale"
            ElseIf operando1i = "FS_SG" Then
                Return "Soggetto a Fondo di solidar. Resid."
            End If

        Catch ex As Exception
            MsgBox(ex.Message, , "Errore In Legenda - DescrizioneValoreErogante")
        End Try

    End Function

    ''' <summary>
    ''' Only DP, KD, KK, KA, RV and ST are valid destinations. Any other type returns Nothing, and
    ''' the assignment then shows an empty destination line.
    ''' </summary>
    Private Function creaBDest(destPa As String, destIndice As String) As String

        Dim retResult As String
        Dim testo As String

        Try


            Select Case destPa

                Case "DP"
                    Dim descDP As String
                    descDP = Operation.trovaValore(CaricamentoTabelle.dp, destIndice, 2)

                    testo &= "DP(" & destIndice & ") - " & descDP
                Case "KD"
                    testo &= "VAR. INTERNA DATA (" & destIndice & ")"
                Case "KK"
                    testo &= "VAR. INTERNA NUMERO (" & destIndice & ")"
                Case "KA"
                    testo &= "VAR. INTERNA CARATTERI (" & destIndice & ")"
                Case "RV"
                    ' Unlike the operand helpers, an RV destination shows only its index, with no
                    ' table lookup.
                    testo &= "RV(" & destIndice & ")"
                Case "ST"
                    testo &= "CAMPO DI STAMPA (" & destIndice & ")"
            End Select
            retResult = testo
        Catch ex As Exception
            MsgBox(ex.Message, , "Errore In Legenda - creaBDest")
        End Try

        Return retResult


    End Function

End Module
