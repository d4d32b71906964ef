''' <summary>
''' parsa_riga splits one formula line into a ten-slot string array. Slots 0 and 1 hold the code and
''' number from the first token. Slots 2 and 3 hold the first operand's code and argument, slot 4
''' the operator or function tag, and slots 5 and 6 the second operand's code and value. Slot 7
''' holds the jump target and slot 8 the comment, while slot 9 is never set. The tipo string decides
''' how tokens are read by position. Two shared pattern chains then classify the first and second
''' operands.
''' </summary>
Module Parser


    'FUNZIONE COMPLETA
    Function parsa_riga(ByVal riga As String, ByVal tipo As String) As String()

        'variabili che conterranno le tre parti della riga
        Dim destPa As String = ""
        ' operando1 and dentro receive the first operand's two-letter code and argument, and
        ' tipoopA and opA receive the second operand's. Each one stays empty when nothing fills
        ' it, and the tipo step may set operando1 before the shared chain runs.
        Dim destIndice As String = ""
        Dim operando1 As String = ""

        'variabile che conterrà l'operatore
        Dim tipoopC As String = ""

        'variabili che conterranno le due parti dell'output
        Dim tipoopA As String = ""
        Dim opA As String = ""

        'variabile che conterrà il contenuto tra parentesi
        Dim dentro As String = ""

        'Nuove variabili create dal BoxFormula Box
        'L'oggetto Parsed elaborerà le stringhe e avremo dentro dei 
        Dim parsed(9) As String 'inizializzo un vettore di stringhe lungo 10
        ' The three parsed* strings carry tokens from the tipo-specific Select to the shared
        ' classification after it. All three are reset to empty first, so a tipo with no Case
        ' produces only empty slots plus the comment.
        Dim parsedDestinazione As String
        Dim parsedAssegnamento As String
        Dim parsedOutput As String
        Dim parsedGoto As String = ""
        Dim parsedCommento As String = ""

        'I commenti iniziano con odopo un Apice
        'Da questa RegEx mi elaboro la Condizione estrapolando Commento e Azione
        Dim riga_divisa() As String = Checker.inizioNota.Split(riga, 2)

        'un apice dentro le virgolette non apre il commento, e quelli dopo il primo restano nel commento
        riga_divisa(0) = riga_divisa(0).Trim


        Dim riga_modif As Boolean = False

        'Se ci sono le virgolette e non è una riga vuota o di errore
        If (InStr(riga_divisa(0), """", CompareMethod.Text)) Then
            ' Errore and RigaVuota_Commento lines skip this protection. The restore step below
            ' skips them too, so no § is ever put back into them.
            If tipo <> "Errore" And tipo <> "RigaVuota_Commento" Then


                ' InStr positions are 1-based, so each one is also the 0-based index of the
                ' character right after that quote. Only the first four quotes are looked at.
                Dim prima_apice As Integer = InStr(riga_divisa(0), """", CompareMethod.Text)
                Dim seconda_apice As Integer = InStr(prima_apice + 1, riga_divisa(0), """", CompareMethod.Text)
                Dim terza_apice As Integer = InStr(seconda_apice + 1, riga_divisa(0), """", CompareMethod.Text)
                Dim quarta_apice As Integer = 0

                ' A fourth quote is searched for only when a third exists, so a line with a single
                ' constant leaves quarta_apice at 0.
                If (terza_apice > 0) Then
                    quarta_apice = InStr(terza_apice + 1, riga_divisa(0), """", CompareMethod.Text)
                End If

                ' Takes the text between the first two quotes. For `KA(1) = "A B"` the quotes are
                ' at 9 and 13, so Substring(9, 3) is "A B", which becomes "A§B".
                Dim primo_parametro As String = riga_divisa(0).Substring(prima_apice, seconda_apice - prima_apice - 1)
                primo_parametro = primo_parametro.Replace(" ", "§")
                ' Rebuilds the line. Substring(0, 9) keeps everything up to and including the
                ' opening quote, and Substring(12) resumes at the closing quote. The length does
                ' not change, so terza_apice and quarta_apice still point at the right characters.
                riga_divisa(0) = riga_divisa(0).Substring(0, prima_apice) + primo_parametro + riga_divisa(0).Substring(seconda_apice - 1)

                If (terza_apice > 0) Then
                    ' Here the length also covers the closing quote, which holds no space, and
                    ' Substring(quarta_apice) resumes just after it.
                    Dim secondo_parametro As String = riga_divisa(0).Substring(terza_apice, quarta_apice - terza_apice)
                    secondo_parametro = secondo_parametro.Replace(" ", "§")
                    riga_divisa(0) = riga_divisa(0).Substring(0, terza_apice) + secondo_parametro + riga_divisa(0).Substring(quarta_apice)
                End If

            End If

        End If


        ' Tokens are separated by any run of whitespace, so repeated spaces never produce empty
        ' tokens between words.
        Dim array() As String = Text.RegularExpressions.Regex.Split(riga_divisa(0), "\s+")
        'Ripristino gli spazi negli apici (facevano parte di costanti da inserire al posto giusto)
        If tipo <> "Errore" And tipo <> "RigaVuota_Commento" Then

            ' Only tokens that both start and end with a quote get their § turned back into
            ' spaces. The token "A§B" in quotes becomes "A B" again, and every other token is left
            ' unchanged.
            For i As Integer = 0 To array.Count - 1
                If (array(i).First) = """" And (array(i).Last = """") Then
                    array(i) = array(i).Replace("§", " ")
                End If
            Next

        End If

        '******* NUOVO BOXFORMULA *******
        ' le variabili parsed vengono estrapolate dalla linea che sta nel box priam di
        ' continuare con il Giusto case del parsing. apc,apS, etc...
        'Interessante: TipoOpc (1_OP_2) ***

        parsedDestinazione = ""
        parsedAssegnamento = ""
        parsedOutput = ""



        ' Each tipo reads its tokens at fixed positions, so the line must have at least as many
        ' tokens as the highest index its Case reads without a length check.
        Select Case tipo
            'CONFRONTO
            Case "Confronto"
                ' In Confronto, array(0) is skipped and array(1) and array(3) are the two
                ' operands. array(2) is the operator and is copied unchanged into tipoopC. The
                ' jump target is array(5) after a literal GOTO and array(4) otherwise, so at least
                ' five tokens are needed.
                parsedAssegnamento = array(1)
                tipoopC = array(2)
                parsedOutput = array(3)
                If (array(4) = "GOTO") Then
                    parsedGoto = array(5)
                Else
                    parsedGoto = array(4)
                End If
                If riga_divisa.Length > 1 Then
                    parsedCommento = riga_divisa(1)
                End If
                '***************



                'ASSEGNAMENTO *INIZIO*
            Case "Assegnamento"
                ' In Assegnamento, array(0) is the assigned item and array(2) is the expression,
                ' while array(1) is not read. A one-argument wrapper is stripped by cutting its
                ' prefix and final character. "NumeroSettimana(DP(12))" loses its 16-character
                ' prefix and last ")", leaving "DP(12)" with tag "NS".
                parsedDestinazione = array(0)
                parsedAssegnamento = array(2)
                If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "NumeroSettimana\(") Then
                    'Remove ")" 
                    parsedAssegnamento = parsedAssegnamento.Substring(16)
                    parsedAssegnamento = parsedAssegnamento.Substring(0, parsedAssegnamento.Length - 1)
                    tipoopC = "NS"
                Else
                    ' The offsets 9, 13, 13 and 9 are the lengths of "Converti(", "SIimponibile(",
                    ' "SIcontributi(" and "SIgiorni(", each counting its parenthesis. In a
                    ' two-argument call the first token ends in "," rather than ")", so dropping
                    ' the last character removes the comma.
                    If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "Converti\(") Then
                        parsedAssegnamento = parsedAssegnamento.Substring(9)
                        parsedAssegnamento = parsedAssegnamento.Substring(0, parsedAssegnamento.Length - 1)
                        tipoopC = "CT"

                    Else
                        If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "SIimponibile\(") Then
                            parsedAssegnamento = parsedAssegnamento.Substring(13)
                            parsedAssegnamento = parsedAssegnamento.Substring(0, parsedAssegnamento.Length - 1)
                            tipoopC = "II"
                        Else
                            If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "SIcontributi\(") Then
                                parsedAssegnamento = parsedAssegnamento.Substring(13)
                                parsedAssegnamento = parsedAssegnamento.Substring(0, parsedAssegnamento.Length - 1)
                                tipoopC = "IC"
                            Else
                                If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "SIgiorni\(") Then
                                    parsedAssegnamento = parsedAssegnamento.Substring(9)
                                    parsedAssegnamento = parsedAssegnamento.Substring(0, parsedAssegnamento.Length - 1)
                                    tipoopC = "IG"
                                End If

                            End If
                        End If
                    End If
                End If

                ' A fourth token is either a jump marker (any token containing OUT or REP
                ' anywhere) or the second argument of a two-argument call. The call's first token
                ' was split at the space after the comma, so this argument still ends in ")" and
                ' loses its last character.
                If array.Length > 3 Then
                    If Text.RegularExpressions.Regex.IsMatch(array(3), "(OUT|REP)") Then
                        parsedGoto = array(3)
                    Else

                        ' For "Storico(DP(12), 3)" the tokens are "Storico(DP(12)," and "3)".
                        ' parsedOutput becomes "3" and the tag "S". The Storico text itself is
                        ' taken apart further down.
                        If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "Storico\(((DP|KA|KK|KD|RV)\([0-9]{1,4}\)|ST\([0-5]\.[0-9]{4}\))") Then
                            parsedOutput = array(3).Substring(0, array(3).Length - 1)
                            tipoopC = "S"
                        Else
                            ' 13 and 21 are the lengths of "GGCalendario(" and
                            ' "GGCalendarioInfraSet(". The first pattern cannot match the longer
                            ' name because it needs "(" right after "GGCalendario". Commas are
                            ' removed here instead of cutting the last character.
                            If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "GGCalendario\(") Then
                                parsedAssegnamento = parsedAssegnamento.Substring(13)
                                parsedAssegnamento = parsedAssegnamento.Replace(",", "")
                                parsedOutput = array(3).Substring(0, array(3).Length - 1)
                                tipoopC = "GC"
                            Else
                                If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "GGCalendarioInfraSet\(") Then
                                    parsedAssegnamento = parsedAssegnamento.Substring(21)
                                    parsedAssegnamento = parsedAssegnamento.Replace(",", "")
                                    parsedOutput = array(3).Substring(0, array(3).Length - 1)
                                    tipoopC = "GF"
                                Else
                                    ' tipoopC still holds the tag set by the wrapper step above,
                                    ' so II and IC lines take their second argument from array(3).
                                    If Text.RegularExpressions.Regex.IsMatch(tipoopC, "II") Then
                                        parsedOutput = array(3).Substring(0, (array(3).Length - 1))

                                    Else
                                        If Text.RegularExpressions.Regex.IsMatch(tipoopC, "IC") Then
                                            parsedOutput = array(3).Substring(0, (array(3).Length - 1))

                                        Else
                                            If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "SIimponibile\(") Then
                                                parsedAssegnamento = parsedAssegnamento.Substring(13)
                                                parsedAssegnamento = parsedAssegnamento.Replace(",", "")
                                                tipoopC = "II"
                                            Else
                                                If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "SIcontributi\(") Then
                                                    parsedAssegnamento = parsedAssegnamento.Substring(13)
                                                    parsedAssegnamento = parsedAssegnamento.Replace(",", "")
                                                    tipoopC = "IC"
                                                Else
                                                    If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "SIgiorni\(") Then
                                                        parsedAssegnamento = parsedAssegnamento.Substring(9)
                                                        parsedAssegnamento = parsedAssegnamento.Replace(",", "")
                                                        tipoopC = "IG"
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                End If
                ' With five or more tokens there are three cases. After GOTO in array(3), the
                ' label follows it. A marker in array(4) is the jump. Otherwise, if no tag was
                ' set, array(3) is a binary operator and array(4) the second operand, so "KA(1) =
                ' DP(2) + DP(3)" gives tipoopC "+" and parsedOutput "DP(3)".
                If array.Length > 4 Then
                    If Text.RegularExpressions.Regex.IsMatch(array(3), "GOTO") Then
                        parsedGoto = array(4)
                    Else
                        If Text.RegularExpressions.Regex.IsMatch(array(4), "(OUT|REP)") Then
                            parsedGoto = array(4)
                        Else
                            If tipoopC = "" Then
                                tipoopC = array(3)
                                parsedOutput = array(4)
                            End If
                        End If
                    End If

                End If
                ' For "KA(1) = Storico(DP(12), 3) GOTO 10", array(4) is GOTO, so the label "10"
                ' comes from array(5). The tag "S" prevents array(3) from being taken as an
                ' operator.
                If array.Length > 5 Then
                    If Text.RegularExpressions.Regex.IsMatch(array(5), "(OUT|REP)") Then
                        parsedGoto = array(5)
                    End If

                    If Text.RegularExpressions.Regex.IsMatch(array(4), "GOTO") Then
                        parsedGoto = array(5)
                    End If
                End If
                ' A seventh token is always the jump, as with "10" in "KA(1) = DP(2) + DP(3) GOTO
                ' 10".
                If array.Length > 6 Then
                    parsedGoto = array(6)
                End If


                '*****************
                '*****************

                'AZZERA
            Case "Azzera"
                ' The first Azzera token is read at fixed offsets: seven characters of prefix, a
                ' two-letter code at 7, "(" at 9 and the argument from 10. A token ending in
                ' "DP(12)," gives operando1 "DP" and dentro "12".
                operando1 = array(0).Substring(7, 2)
                'Rimuovo la parentesi
                dentro = array(0).Substring(10)
                dentro = dentro.Replace(",", "")
                dentro = dentro.Replace(")", "")
                tipoopC = "Z"

                ' A second token is a jump marker, the GOTO before a label, or a second argument
                ' with the same code operando1, so "20)" gives opA "20".
                If array.Length > 1 Then
                    If Text.RegularExpressions.Regex.IsMatch(array(1), "(OUT|REP)") Then
                        parsedGoto = array(1)
                    ElseIf array(1) <> "GOTO" Then
                        tipoopA = operando1
                        opA = array(1)
                        opA = opA.Replace(")", "")
                    End If
                End If
                ' With three tokens the last one is the jump, whether GOTO comes before it or the
                ' second argument does.
                If array.Length > 2 Then
                    If array(1) = "GOTO" Then
                        parsedGoto = array(2)
                    Else
                        tipoopA = operando1
                        opA = array(1)
                        opA = opA.Replace(")", "")
                        parsedGoto = array(2)
                    End If
                End If
                ' Four tokens mean second argument, GOTO and label. The label in array(3)
                ' overwrites the "GOTO" text stored just above.
                If array.Length > 3 Then
                    tipoopA = operando1
                    opA = array(1)
                    opA = opA.Replace(")", "")
                    parsedGoto = array(3)
                End If

            Case "Arrotonda"
                ' In Arrotonda, array(0) is the rounded item and array(2) is the rounding call,
                ' whose name selects tag "+" for ArrotondaSup, "-" for ArrotondaInf and "X"
                ' otherwise. 13 and 10 are the prefix lengths including "(", so
                ' "ArrotondaSup(DP(3)," leaves dentro "DP(3)" once the comma is removed.
                parsedDestinazione = array(0)
                operando1 = "AR"
                If array(2).IndexOf("ArrotondaSup") <> -1 Then
                    dentro = array(2).Substring(13)
                    dentro = dentro.Replace(",", "")
                    tipoopC = "+"
                Else
                    If array(2).IndexOf("ArrotondaInf") <> -1 Then
                        dentro = array(2).Substring(13)
                        dentro = dentro.Replace(",", "")
                        tipoopC = "-"
                    Else
                        dentro = array(2).Substring(10)
                        dentro = dentro.Replace(",", "")
                        tipoopC = "X"
                    End If
                End If
                ' The second argument still ends in ")", so its last character is dropped and "2)"
                ' becomes "2", which is later classified as CN. operando1 stays "AR" because
                ' parsedAssegnamento is empty for this tipo and none of the chains below match an
                ' empty string.
                parsedOutput = array(3).Substring(0, array(3).Length - 1)

                If array.Length > 4 Then
                    If array(4) = "GOTO" Then
                        parsedGoto = array(5)
                    Else
                        parsedGoto = array(4)
                    End If
                End If

        End Select

        'NUOVO BOX FORMULA ****
        'Rinomino le variabili per gestire senza eventuali problemi il Form di Modifica dettaglio da Libmatricola --> Formula Calcolo
        If Text.RegularExpressions.Regex.IsMatch(parsedDestinazione, "(DP|KA|KK|KD|RV|ST)\(([0-9]{1,4})\)") Then
            destPa = parsedDestinazione.Substring(0, 2)
            destIndice = parsedDestinazione.Substring(3)
            'rimuovo la parentesi
            destIndice = destIndice.Replace(")", "")
        End If

        ' Classifies the first operand. Wrapper forms are tested before the bare code pattern
        ' because "AddComunaleA(DP(12))" and "Storico(DP(12)," also contain "DP(12)". A bare
        ' number is tested last because digits occur in almost every form. When nothing matches,
        ' operando1 and dentro keep whatever the tipo step put in them.
        If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "AddComunaleA\([A-Z]{2}\([0-9]{1,4}\)\)") Then
            'Devo selezionare solo ciò che è contenuto tra le parantesi
            'Lascio inalterata la parte restante*****
            operando1 = parsedAssegnamento.Substring(13, 2)
            ' 13 is the length of "AddComunaleA(", so "AddComunaleA(DP(12))" gives operando1 "DP" and then
            ' dentro "12" once the parentheses are removed. tipoopC is replaced with "&",
            ' overriding any earlier tag.
            dentro = parsedAssegnamento.Substring(16)
            dentro = dentro.Replace(")", "")
            tipoopC = "&"
        Else
            If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "Storico\(((DP|KA|KK|KD|RV)\([0-9]{1,4}\)|ST\([0-5]\.[0-9]{4}\))") Then
                ' 8 and 11 are the lengths of "Storico(" and "Storico(DP(", so "Storico(DP(12),"
                ' yields operando1 "DP" and dentro "12".
                operando1 = parsedAssegnamento.Substring(8, 2)
                dentro = parsedAssegnamento.Substring(11)
                dentro = dentro.Replace(")", "")
                dentro = dentro.Replace(",", "")
                tipoopC = "S"
            Else
                If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "AddComunaleS\([A-Z]{2}\([0-9]{1,4}\)\)") Then
                    operando1 = parsedAssegnamento.Substring(13, 2)
                    dentro = parsedAssegnamento.Substring(16)
                    dentro = dentro.Replace(")", "")
                    tipoopC = "£"
                Else
                    ' "ImpostaAnno(" and "ImpostaMese(" are 12 characters long, so the code starts
                    ' at 12 and the number at 15.
                    If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "ImpostaAnno\([A-Z]{2}\([0-9]{1,4}\)\)") Then
                        operando1 = parsedAssegnamento.Substring(12, 2)
                        dentro = parsedAssegnamento.Substring(15)
                        dentro = dentro.Replace(")", "")
                        tipoopC = "!"
                    Else
                        If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "ImpostaMese\([A-Z]{2}\([0-9]{1,4}\)\)") Then
                            operando1 = parsedAssegnamento.Substring(12, 2)
                            dentro = parsedAssegnamento.Substring(15)
                            dentro = dentro.Replace(")", "")
                            tipoopC = "$"
                        Else
                            If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "(AM|DP|KD|KA|KK|RV|ST|TC|TD|VM)\([0-9]{1,10}\)") Then
                                ' The code is read from the start of the string, so "VM(100)"
                                ' gives operando1 "VM" and dentro "100".
                                operando1 = parsedAssegnamento.Substring(0, 2)
                                dentro = parsedAssegnamento.Substring(3)
                                dentro = dentro.Replace(")", "")
                            Else
                                If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "(TS|VP)\([0-9]+\.?[0-9]*\)") Then
                                    ' TS and VP may carry a decimal, so "TS(1.5)" gives dentro
                                    ' "1.5".
                                    operando1 = parsedAssegnamento.Substring(0, 2)
                                    dentro = parsedAssegnamento.Substring(3)
                                    dentro = dentro.Replace("""", "")
                                    dentro = dentro.Replace(")", "")
                                Else
                                    If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "(RC|RS|RR)\(\""[0-9]{2}\/[0-9]{2}\/[0-9]{4}\""\)") Then
                                        ' A date inside RC, RS or RR is returned as plain
                                        ' dd/mm/yyyy text, without quotes or parenthesis.
                                        operando1 = parsedAssegnamento.Substring(0, 2)
                                        dentro = parsedAssegnamento.Substring(3)
                                        dentro = dentro.Replace("""", "")
                                        dentro = dentro.Replace(")", "")
                                    Else
                                        If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "CodCategoria") Then
                                            ' Named fields that take no argument get fixed
                                            ' two-letter codes and an empty dentro.
                                            operando1 = "CC"
                                            dentro = ""
                                        Else
                                            If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "CodPercipiente") Then
                                                operando1 = "CD"
                                                dentro = ""
                                            Else
                                                If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "TFRcoeff") Then
                                                    operando1 = "CO"
                                                    dentro = ""
                                                Else
                                                    If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "TFRriduz") Then
                                                        operando1 = "RI"
                                                        dentro = ""
                                                    Else
                                                        If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "ER\(\""(FS_SG|FS_MO)\""\)") Then
                                                            operando1 = "ER"
                                                            ' ER("FS_SG") yields dentro FS_SG once the
                                                            ' parenthesis and quotes are removed.
                                                            dentro = parsedAssegnamento.Substring(3)
                                                            dentro = dentro.Replace(")", "")
                                                            dentro = dentro.Replace("""", "")
                                                        Else
                                                            'Potrebbe essere Costante Data(dd/mm/yyyy)
                                                            If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "\""[0-9]{2}\/[0-9]{2}\/[0-9]{4}\""") Then
                                                                ' A quoted date constant is returned without its
                                                                ' quotes under code DA. It is tested before the
                                                                ' general quoted constant, whose character class
                                                                ' also accepts digits and "/" and would match it.
                                                                operando1 = "DA"
                                                                'devo togliere gli apici
                                                                dentro = parsedAssegnamento
                                                                dentro = dentro.Replace("""", "")
                                                            Else

                                                                ' Quoted text of up to ten characters from the
                                                                ' listed set, or an empty pair of quotes, is a
                                                                ' character constant. An empty constant becomes "*".
                                                                If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "\""([A-Z a-z 0-9 \* \s \] \< \> \[ \( \) \! \£ \$ \% \& \/ \= \' \? \^ \@ \§ \; \: \, \.]{1,10}|)\""") Then
                                                                    'è un COSTANTE CARATTERE
                                                                    operando1 = "CA"

                                                                    'Trasformo la costante da libmatricola in qualcosa compatibile con la formula calcolo
                                                                    dentro = parsedAssegnamento
                                                                    dentro = dentro.Replace("""", "")
                                                                    If dentro = "" Then
                                                                        dentro = "*"
                                                                    End If
                                                                Else
                                                                    If Text.RegularExpressions.Regex.IsMatch(parsedAssegnamento, "[0-9]{1,10}") Then
                                                                        ' Any digits left at this point make a numeric
                                                                        ' constant, and the whole string is kept, so "250"
                                                                        ' gives operando1 "CN" and dentro "250".
                                                                        operando1 = "CN"
                                                                        dentro = parsedAssegnamento
                                                                    End If


                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If


        ' Classifies the second operand into tipoopA and opA, testing the patterns in the same
        ' order as for the first operand. The wrapper forms here also replace tipoopC.
        If Text.RegularExpressions.Regex.IsMatch(parsedOutput, "AddComunaleA\([A-Z]{2}\([0-9]{1,4}\)\)") Then

            tipoopA = parsedOutput.Substring(13, 2)
            opA = parsedOutput.Substring(16)
            'rimuovo la parentesi
            opA = opA.Replace(")", "")
            tipoopC = "&"
        Else
            If Text.RegularExpressions.Regex.IsMatch(parsedOutput, "AddComunaleS\([A-Z]{2}\([0-9]{1,4}\)\)") Then
                tipoopA = parsedOutput.Substring(13, 2)
                opA = parsedOutput.Substring(16)
                'rimuovo la parentesi
                opA = opA.Replace(")", "")
                tipoopC = "£"
            Else
                If Text.RegularExpressions.Regex.IsMatch(parsedOutput, "ImpostaAnno\([A-Z]{2}\([0-9]{1,4}\)\)") Then
                    tipoopA = parsedOutput.Substring(12, 2)
                    opA = parsedOutput.Substring(15)
                    'rimuovo la parentesi
                    opA = opA.Replace(")", "")
                    tipoopC = "!"
                Else
                    If Text.RegularExpressions.Regex.IsMatch(parsedOutput, "ImpostaMese\([A-Z]{2}\([0-9]{1,4}\)\)") Then
                        tipoopA = parsedOutput.Substring(12, 2)
                        opA = parsedOutput.Substring(15)
                        'rimuovo la parentesi
                        opA = opA.Replace(")", "")
                        tipoopC = "$"
                    Else
                        If Text.RegularExpressions.Regex.IsMatch(parsedOutput, "(AM|DP|KD|KA|KK|RV|ST|TC|TD|VM)\([0-9]{1,10}\)") Then
                            tipoopA = parsedOutput.Substring(0, 2)
                            ' "DP(3)" gives tipoopA "DP" and opA "3".
                            opA = parsedOutput.Substring(3)
                            'rimuovo la parentesi
                            opA = opA.Replace(")", "")
                        Else
                            If Text.RegularExpressions.Regex.IsMatch(parsedOutput, "(VP|TS)\([0-9]+\.?[0-9]*\)") Then
                                tipoopA = parsedOutput.Substring(0, 2)
                                opA = parsedOutput.Substring(3)
                                opA = opA.Replace("""", "")
                                'rimuovo la parentesi
                                opA = opA.Replace(")", "")
                            Else
                                If Text.RegularExpressions.Regex.IsMatch(parsedOutput, "CodCategoria") Then
                                    tipoopA = "CC"
                                    opA = ""
                                Else
                                    If Text.RegularExpressions.Regex.IsMatch(parsedOutput, "CodPercipiente") Then
                                        tipoopA = "CD"
                                        opA = ""
                                    Else
                                        If Text.RegularExpressions.Regex.IsMatch(parsedOutput, "TFRcoeff") Then
                                            tipoopA = "CO"
                                            opA = ""
                                        Else
                                            If Text.RegularExpressions.Regex.IsMatch(parsedOutput, "TFRriduz") Then
                                                tipoopA = "RI"
                                                opA = ""
                                            Else
                                                'Potrebbe essere Costante Data(dd/mm/yyyy)
                                                If Text.RegularExpressions.Regex.IsMatch(parsedOutput, "\""[0-9]{2}\/[0-9]{2}\/[0-9]{4}\""") Then
                                                    tipoopA = "DA"
                                                    'devo togliere gli apici
                                                    opA = parsedOutput
                                                    opA = opA.Replace("""", "")
                                                Else

                                                    If Text.RegularExpressions.Regex.IsMatch(parsedOutput, "\""([A-Z a-z 0-9 \* \s \] \< \> \[ \( \) \! \£ \$ \% \& \/ \= \' \? \^ \@ \§ \; \: \, \.]{1,10}|)\""") Then
                                                        'è un COSTANTE CARATTERE
                                                        tipoopA = "CA"

                                                        'Trasformo la costante da libmatricola in qualcosa compatibile con la formula calcolo
                                                        opA = parsedOutput
                                                        opA = opA.Replace("""", "")
                                                        ' An empty quoted constant becomes "*", as for the
                                                        ' first operand.
                                                        If opA = "" Then
                                                            opA = "*"

                                                        End If

                                                    Else
                                                        ' In the Arrotonda example the output "2" gives
                                                        ' tipoopA "CN" and opA "2".
                                                        If Text.RegularExpressions.Regex.IsMatch(parsedOutput, "[0-9]{1,10}") Then
                                                            tipoopA = "CN"
                                                            opA = parsedOutput

                                                        End If


                                                    End If

                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' Everything after the first apostrophe outside a quoted constant becomes the comment. This
        ' assignment repeats the one in Confronto with the same text.
        If riga_divisa.Length > 1 Then
            parsedCommento = riga_divisa(1)
        End If


        ' Callers read the slots by position in this order. parsed(9) stays Nothing.
        parsed(0) = destPa
        parsed(1) = destIndice
        parsed(2) = operando1
        parsed(3) = dentro
        parsed(4) = tipoopC
        parsed(5) = tipoopA
        parsed(6) = opA
        parsed(7) = parsedGoto
        parsed(8) = parsedCommento


        Return parsed

    End Function


End Module
