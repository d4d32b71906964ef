Imports System.Text.RegularExpressions

''' <summary>
''' Validates one script line at a time. check sends the trimmed line to syntax, which classifies it
''' by matching whole-line patterns. It then goes to semantic, which splits it into fields with
''' semantic_String and checks operand types (checkTipo), the jump target and note (semanticIN),
''' date values, and RV/VP indexes (Warn_Check). Every problem found is appended to the three
''' parallel lists below, so one entry in each describes one problem. Nothing in this module clears
''' them, so they keep growing across calls until cleared from outside.
''' </summary>
Module Checker
    Public vociusate As New ArrayList
    ''' <summary>
    ''' The first apostrophe outside a quoted literal, where a line's note starts; Split(riga, 2)
    ''' gives the statement and the whole note. Parser and the editor split lines with it too.
    ''' </summary>
    Public inizioNota As New Regex("(?<=^(?:[^""]|""[^""]*"")*)'")
    ''' <summary>
    ''' Text of each recorded problem; entry k belongs with entry k of posizioneErrori and of
    ''' Error_Warning.
    ''' </summary>
    Public descrizioneErrori As New ArrayList
    ''' <summary>
    ''' The indice passed in for each recorded problem, used as the line position of the message.
    ''' </summary>
    Public posizioneErrori As New ArrayList
    ''' <summary>
    ''' Kind of each recorded problem: "E" for an error, "A" for a warning (avviso), "" for the
    ''' blank-line case in syntax.
    ''' </summary>
    Public Error_Warning As New ArrayList
    ''' <summary>
    ''' Highest line number a GOTO target may name; semanticIN rejects larger numeric targets, so it
    ''' must be set before lines are checked.
    ''' </summary>
    Public numeroRiga As Integer
    ''' <summary>
    ''' Indexes accepted for RV and VP references by Warn_Check. It is never created here, so it
    ''' must be assigned before a line that uses RV or VP is checked; otherwise IndexOf runs on
    ''' Nothing and the handler in semantic shows a message box.
    ''' </summary>
    Public vociInUso As List(Of Integer)
    ''' <summary>
    ''' Returns True only when syntax classifies the line as one of the four statement kinds and
    ''' semantic then accepts it. CoVo is passed through to Warn_Check, where it is one more index
    ''' accepted for an RV destination. A line classified as comment or blank matches no Case, so
    ''' result stays False and nothing is recorded.
    ''' </summary>
    Public Function check(ByVal indice As Integer, ByVal riga As String, Optional ByVal CoVo As Integer = 0) As Boolean
        Dim result As Boolean = False
        riga = riga.Trim
        Select Case syntax(indice, riga)
            Case "Confronto"
                result = semantic(indice, riga, "Confronto", CoVo)
            Case "Azzera"
                result = semantic(indice, riga, "Azzera", CoVo)
            Case "Arrotonda"
                result = semantic(indice, riga, "Arrotonda", CoVo)
            Case "Assegnamento"
                result = semantic(indice, riga, "Assegnamento", CoVo)
            ' syntax has already recorded its own entry before returning "Errore".
            Case "Errore"
                result = False
        End Select
        Return result
    End Function
    ''' <summary>
    ''' Classifies a line by testing anchored regular expressions built from the fragments below, in
    ''' the order comment, comparison, reset, rounding, assignment; the first match names the kind.
    ''' A line that matches nothing gets an "E" entry whose text ends with the hint from
    ''' spiegaErrori.
    ''' </summary>
    Public Function syntax(ByVal indice As String, ByVal riga As String) As String
        riga = riga.Trim
        ' Kinds that may be assigned to; dest21 limits their index to 1 to 4 digits, so DP(12345)
        ' fails as a destination.
        Dim dest11 = "(DP|KA|KK|KD|RV|ST)"
        Dim dest21 = "([0-9]{1,4})"
        ' A quoted value shaped dd/mm/yyyy; only the digit layout is checked here, and semantic
        ' checks whether the parts make a valid date.
        Dim dipData = "\""[0-9]{2}\/[0-9]{2}\/[0-9]{4}\"""
        ' Arguments accepted by the calendar, week and history functions: a quoted date, TD with 1
        ' to 2 digits, KD with 1 to 3, DP with 1 to 4, or AM with one digit.
        Dim destDip = dipData &
            "|TD\([0-9]{1,2}\)" &
            "|KD\([0-9]{1,3}\)" &
            "|DP\([0-9]{1,4}\)" &
            "|AM\([0-9]{1}\)"
        ' A quoted literal of at most 10 characters from the listed set, spaces included, or an
        ' empty pair of quotes; semantic_String protects the spaces so the literal stays one
        ' token.
        Dim stringa = "\""([A-Z a-z 0-9 \* \s \] \< \> \[ \( \) \! \£ \$ \% \& \/ \= \' \? \^ \@ \§ \; \: \, \.]{1,10}|)\"""
        ' Operands allowed on the left of a comparison or as the first source of an assignment: an
        ' indexed reference such as KK(12), an integer or decimal with optional minus, a literal,
        ' a date, the four named codes, TS(n.n), VP(n.d) with d from 0 to 5, ER with FS_SG or
        ' FS_MO, and RC, RR or RS applied to a date.
        Dim ope1 = "((AM|DP|KD|KA|KK|RV|ST|TC|TD|VM)\([0-9]{1,10}\)|-?[0-9]{1,10}|-?[0-9]+\.?[0-9]*|" & stringa &
        "|" & dipData &
        "|CodCategoria" &
        "|CodPercipiente" &
        "|TFRcoeff" &
        "|TFRriduz" &
        "|TS\([0-9]+\.?[0-9]*\)" &
        "|VP\([0-9]+\.[0-5]{1}\)" &
        "|ER\((\""FS_SG\""|\""FS_MO\"")\)" &
        "|(RC|RR|RS)\(" & dipData & "\))"
        ' Same alternatives as ope1 without ER and RC/RR/RS, so those can appear only as the first
        ' operand.
        Dim ope2 = "((AM|DP|KD|KA|KK|RV|ST|TC|TD|VM)\([0-9]{1,10}\)|-?[0-9]{1,10}|-?[0-9]+\.?[0-9]*|" & stringa &
        "|" & dipData &
        "|CodCategoria" &
        "|CodPercipiente" &
        "|TFRcoeff" &
        "|TFRriduz" &
        "|TS\([0-9]+\.?[0-9]*\)" &
        "|VP\([0-9]+\.[0-5]{1}\)" &
        ")"
        ' Jump clause: at least one space, then GOTO with exactly three digits, OUT or REP; GOTO
        ' 12 fails and GOTO 012 passes.
        Dim goTo1 = "(\s* (GOTO [0-9]{3}|OUT|REP))"
        ' Optional trailing note, starting at an apostrophe and running to the end of the line.
        Dim comm1 = "(\s*\'(.*[A-Z]*[a-z]*[0-9]*\s*)*){0,1}"
        Dim destype1 = dest11 & "\(" & dest21 & "\)"
        ' Storico(ref, arg): ref is DP, KK, KA, KD or RV with a 1 to 4 digit index, or ST(d.dddd)
        ' with d from 0 to 5, and arg is one of destDip.
        Dim destypeStorico1 = "Storico\(((DP|KK|KA|KD|RV)\([0-9]{1,4}\)|ST\([0-5]\.[0-9]{4}\)), (" & destDip & ")\)"
        ' One-argument functions wrapping a two-letter reference, as in ImpostaAnno(DP(301));
        ' semantic requires numeric types for all four.
        Dim comuns1 = "(AddComunaleA|AddComunaleS|ImpostaAnno|ImpostaMese)\([A-Z]{2}\([0-9]{1,4}\)\)"
        ' Two destDip arguments separated by a comma and one space, as in GGCalendario(TD(1),
        ' TD(2)).
        Dim ggcalendario1 = "GGCalendario\((" & destDip & "), (" & destDip & ")\)"
        Dim ggcalendarioInfraset1 = "GGCalendarioInfraSet\((" & destDip & "), (" & destDip & ")\)"
        Dim NumSet = "NumeroSettimana\((" & destDip & ")\)"
        Dim conversione1 = "Converti\(" & ope1 & "\)"
        Dim SIImp = "SIimponibile\((" & destDip & ")\)"
        Dim SIContr = "SIcontributi\((" & destDip & ")\)"
        Dim SIgg = "SIgiorni\((" & destDip & ")\)"
        Dim StoricoFunz = SIImp & "|" & SIContr & "|" & SIgg
        ' IF op1 cmp op2 followed by a mandatory jump, e.g. IF KK(5) >= 10 GOTO 120 'nota; single
        ' spaces around the comparison are required.
        Dim confronto1 = "IF " & ope1 & " (#|=|>|<|<=|>=) " & ope2 & goTo1 & comm1
        ' Azzera(XX(n)) or Azzera(XX(n, m)) with XX one of DP, KK, KA, KD; semantic_String reads n
        ' and m as the first and second index.
        Dim azzera1 = "Azzera\((DP|KK|KA|KD)\(" & dest21 & "(\, " & dest21 & "){0,1}\)\)" & goTo1 & "{0,1}" & comm1
        ' Rounding: destination = a rounding function such as Arrotonda, ArrotondaSup or
        ' ArrotondaInf, with a step of 1, 0.1, 0.01 and so on, and a value that is a number or a
        ' two-letter reference, e.g. DP(350) = ArrotondaSup(0.01, KK(12)).
        Dim arrotondamento1 = destype1 & " = (Arrotonda|ArrotondaSup|ArrotondaInf)\((0\.(0)*1|1), ([A-Z]{2}\(([0-9]+(\.?[0-9]*)|[0-9]{1,4})\)|[0-9]+(\.?[0-9]*))\)" & goTo1 & "{0,1}" & comm1
        ' Assignment: destination = op1 with an optional single step (+, -, X, x, :, %) and op2,
        ' or destination = one of the function forms. Tokens are separated by single spaces, which
        ' semantic_String relies on when it splits the line by position.
        Dim assegnazione1 = destype1 & " = ((" &
                ope1 &
                "( (\+|\-|X|x|\:|\%) " & ope2 & "){0,1})" &
                "|" & destypeStorico1 &
                "|" & ggcalendario1 &
                "|" & ggcalendarioInfraset1 &
                "|" & NumSet &
                "|" & comuns1 &
                "|" & conversione1 &
                "|" & StoricoFunz &
                ")" & goTo1 & "{0,1}" & comm1
        ' Empty text, whitespace alone or a note alone.
        Dim commento1 = "(|\s*" & "|" & comm1 & ")"
        ' Anchoring makes each pattern cover the whole line, so any extra text after a valid
        ' statement makes it fail.
        confronto1 = "^" & confronto1 & "$"
        azzera1 = "^" & azzera1 & "$"
        arrotondamento1 = "^" & arrotondamento1 & "$"
        assegnazione1 = "^" & assegnazione1 & "$"
        commento1 = "^" & commento1 & "$"
        Try
            ' Tested first so that a blank or note-only line never reaches the statement patterns.
            If Regex.IsMatch(riga, commento1) Then
                'commento o riga vuota (Se vuota viene cancellata alla fine)
                Return "RigaVuota_Commento"
            ElseIf Regex.IsMatch(riga, confronto1) Then
                Return "Confronto"
            ElseIf Regex.IsMatch(riga, azzera1) Then
                'azzera
                Return "Azzera"
            ElseIf Regex.IsMatch(riga, arrotondamento1) Then
                'arrotondamento
                Return "Arrotonda"
            ElseIf Regex.IsMatch(riga, assegnazione1) Then
                'assegnamento
                Return "Assegnamento"
            Else
                If riga = "" Then
                    Error_Warning.Add("")
                    posizioneErrori.Add(indice)
                    descrizioneErrori.Add("Riga vuota")
                    Return "Errore"
                Else
                    ' The description joins the line and the hint from spiegaErrori, which starts
                    ' with " - " even when no hint applies.
                    Error_Warning.Add("E")
                    posizioneErrori.Add(indice)
                    descrizioneErrori.Add("Errore di sintassi: " & riga & spiegaErrori(riga))
                    Return "Errore"
                End If
            End If
        Catch ex As Exception
            ' A regex exception shows a message box and yields "Errore" without adding anything to
            ' the lists.
            MsgBox(ex.Message, , "Errore In Checker - syntax")
            Return "Errore"
        End Try
    End Function
    ''' <summary>
    ''' Builds one hint for a line that failed syntax. Each later test overwrites error1, so only
    ''' the last applicable hint survives. Priority rises in this order: missing jump after IF, odd
    ''' quote count, unbalanced parentheses, literal longer than 10. For IF KA(1) = "ABC with no
    ''' jump, the single quote is an odd count and the parentheses balance, so the quote hint
    ''' replaces the IF hint.
    ''' </summary>
    Private Function spiegaErrori(ByVal riga As String) As String
        Dim parentesiA = CountCharacter(riga, "(")
        Dim parentesiC = CountCharacter(riga, ")")
        Dim apici = CountCharacter(riga, """")
        Dim error1 = ""
        ' Matches IF anywhere in the line, including inside a literal.
        If Regex.IsMatch(riga, "IF") Then
            If Not Regex.IsMatch(riga, "(.)*(GOTO [0-9]{3}|OUT|REP)[\s*\'(.)*]$") Then
                error1 = "La particella IF prevede un GOTO, un REP o un OUT"
            End If
        End If
        If apici Mod 2 = 1 Then
            error1 = "Il numero di apici è dispari"
        End If
        If parentesiA > parentesiC Then
            error1 = "Il numero di parentesi aperte è maggiore di quelle chiuse"
        ElseIf parentesiA < parentesiC Then
            error1 = "Il numero di parentesi chiuse è maggiore di quelle aperte"
        End If
        Dim Caratter = ""
        Dim rigap = riga
        ' Walks the quoted literals pair by pair. Caratter takes the text after the next quote and
        ' is cut at the following quote; rigap then resumes after that closing quote. A literal
        ' ABCDEFGHIJKL has 12 characters and sets the length hint. The loop stops at a literal of
        ' fewer than two characters or at a missing closing quote, because IndexOf then gives 0 or
        ' -1.
        While rigap.IndexOf("""") <> -1
            Caratter = rigap.Substring(rigap.IndexOf("""") + 1)
            If Caratter.IndexOf("""") - 1 > 0 Then
                Caratter = Caratter.Substring(0, Caratter.IndexOf(""""))
                If Caratter.Length > 10 Then
                    error1 = "Il massimo numero di caratteri consentito è 10"
                End If
                rigap = rigap.Substring(rigap.IndexOf(Caratter) + Caratter.Length + 1)
            Else
                Exit While
            End If
        End While
        Return " - " & error1
    End Function
    ''' <summary>
    ''' Counts exact matches of ch; callers pass one-character strings, which convert to Char.
    ''' </summary>
    Public Function CountCharacter(ByVal value As String, ByVal ch As Char) As Integer
        Dim cnt As Integer = 0
        For Each c In value
            If c = ch Then cnt += 1
        Next
        Return cnt
    End Function
    ''' <summary>
    ''' Splits a line already classified as tipo into fields by fixed token positions and fixed
    ''' prefix lengths. The fields are destination kind and index, first operand kind and value,
    ''' operator code, second operand kind and value, jump target and note. The single-space layout
    ''' enforced by syntax is therefore a precondition. Besides written operators, the codes S, NS,
    ''' CT, II, IC, IG, GC, GF, Z, &amp;, £, ! and $ mark function forms for semantic. On an
    ''' exception it shows a message box and returns Nothing.
    ''' </summary>
    Public Function semantic_String(ByVal riga As String, ByVal tipo As String) As String()
        Dim destPa = ""
        Dim destIndice = ""
        Dim operando1 = ""
        Dim operando1i = ""
        Dim operatore = ""
        Dim operando2 = ""
        Dim operando2i = ""
        Dim goTo1 = ""
        Dim comment1 = ""
        Try
            ' Everything after the first apostrophe outside a quoted literal becomes the note; r2(0)
            ' is the statement.
            Dim r2 = inizioNota.Split(riga, 2)
            r2(0) = r2(0).Trim()
            Dim spazio = False
            ' InStr positions are 1-based while Substring is 0-based, so Substring(prima, seconda
            ' - prima) runs from just after the first quote to the second quote inclusive. For IF
            ' KA(1) = "A B" OUT, prima is 12 and seconda 16, and the rebuilt line is IF KA(1) =
            ' "A§B" OUT. Without quotes, all positions are 0 and the line is rebuilt unchanged.
            Dim prima As Integer = InStr(r2(0), """", CompareMethod.Text)
            Dim seconda As Integer = InStr(prima + 1, r2(0), """", CompareMethod.Text)
            Dim terza As Integer = InStr(seconda + 1, r2(0), """", CompareMethod.Text)
            ' Closing position of a second literal, handled the same way.
            Dim terza1 As Integer = 0
            If terza > 0 Then
                terza1 = InStr(terza + 1, r2(0), """", CompareMethod.Text)
            End If
            Dim out = r2(0).Substring(prima, seconda - prima)
            out = out.Replace(" ", "§")
            r2(0) = r2(0).Substring(0, prima) & out & r2(0).Substring(seconda)
            If terza > 0 Then
                out = r2(0).Substring(terza, terza1 - terza)
                out = out.Replace(" ", "§")
                r2(0) = r2(0).Substring(0, terza) & out & r2(0).Substring(terza1)
            End If

            ' Splitting on whitespace now keeps each literal as one token; the § marks go back to
            ' spaces only in tokens that begin and end with a quote.
            Dim r1 = Regex.Split(r2(0), "\s+")
            If tipo <> "Errore" Then
                For i = 0 To r1.Count - 1
                    If r1(i).First = """" And r1(i).Last = """" Then
                        r1(i) = r1(i).Replace("§", " ")
                    End If
                Next
            End If
            Dim destype1 = ""
            Dim testoOperando1 = ""
            Dim testoOperando2 = ""
            Select Case tipo
                ' Tokens: IF, op1, comparison, op2, then either GOTO and a number or OUT/REP. The
                ' comparison goes straight into operatore; op1 and op2 are classified further down
                ' from testoOperando1 and testoOperando2.
                Case "Confronto"
                    testoOperando1 = r1(1)
                    operatore = r1(2)
                    testoOperando2 = r1(3)
                    If r1(4) = "GOTO" Then
                        goTo1 = r1(5)
                    Else
                        goTo1 = r1(4)
                    End If
                    If r2.Length > 1 Then
                        comment1 = r2(1)
                    End If
                ' Tokens: destination, =, then the source. A one-argument function keeps its whole
                ' call in r1(2), so the name plus its opening parenthesis is cut from the front
                ' and the closing parenthesis from the end. NumeroSettimana( is 16 characters, so
                ' NumeroSettimana(TD(3)) gives TD(3) and code NS.
                Case "Assegnamento"
                    destype1 = r1(0)
                    testoOperando1 = r1(2)
                    If Regex.IsMatch(testoOperando1, "NumeroSettimana\(") Then
                        testoOperando1 = testoOperando1.Substring(16)
                        testoOperando1 = testoOperando1.Substring(0, testoOperando1.Length - 1)
                        operatore = "NS"
                    ElseIf Regex.IsMatch(testoOperando1, "Converti\(") Then
                        testoOperando1 = testoOperando1.Substring(9)
                        testoOperando1 = testoOperando1.Substring(0, testoOperando1.Length - 1)
                        operatore = "CT"
                    ElseIf Regex.IsMatch(testoOperando1, "SIimponibile\(") Then
                        testoOperando1 = testoOperando1.Substring(13)
                        testoOperando1 = testoOperando1.Substring(0, testoOperando1.Length - 1)
                        operatore = "II"
                    ElseIf Regex.IsMatch(testoOperando1, "SIcontributi\(") Then
                        testoOperando1 = testoOperando1.Substring(13)
                        testoOperando1 = testoOperando1.Substring(0, testoOperando1.Length - 1)
                        operatore = "IC"
                    ElseIf Regex.IsMatch(testoOperando1, "SIgiorni\(") Then
                        testoOperando1 = testoOperando1.Substring(9)
                        testoOperando1 = testoOperando1.Substring(0, testoOperando1.Length - 1)
                        operatore = "IG"
                    End If
                    ' Token 3, when present, is a jump word, the second argument of a two-argument
                    ' function with its final parenthesis dropped, or the arithmetic operator. For
                    ' GGCalendario(TD(1), TD(2)), r1(2) is GGCalendario(TD(1), and r1(3) is
                    ' TD(2)). Cutting 13 characters and the comma gives TD(1), then TD(2) and code
                    ' GC; GGCalendarioInfraSet( is 21 characters.
                    If r1.Length > 3 Then
                        If Regex.IsMatch(r1(3), "(OUT|REP)") Then
                            goTo1 = r1(3)
                        ElseIf Regex.IsMatch(testoOperando1, "Storico\(((DP|KA|KK|KD|RV)\([0-9]{1,4}\)|ST\([0-9]\.[0-9]{4}\))") Then
                            ' testoOperando1 keeps the Storico( prefix here; the reference inside it
                            ' is parsed further down.
                            testoOperando2 = r1(3).Substring(0, r1(3).Length - 1)
                            operatore = "S"
                        ElseIf Regex.IsMatch(testoOperando1, "GGCalendarioInfraSet\(") Then
                            testoOperando1 = testoOperando1.Substring(21)
                            testoOperando1 = testoOperando1.Replace(",", "")
                            testoOperando2 = r1(3).Substring(0, r1(3).Length - 1)
                            operatore = "GF"
                        ElseIf Regex.IsMatch(testoOperando1, "GGCalendario\(") Then
                            testoOperando1 = testoOperando1.Substring(13)
                            testoOperando1 = testoOperando1.Replace(",", "")
                            testoOperando2 = r1(3).Substring(0, r1(3).Length - 1)
                            operatore = "GC"
                        ElseIf Regex.IsMatch(testoOperando1, "SIimponibile\(") Then
                            testoOperando1 = testoOperando1.Substring(13)
                            testoOperando1 = testoOperando1.Replace(",", "")
                            operatore = "II"
                        ElseIf Regex.IsMatch(testoOperando1, "SIcontributi\(") Then
                            testoOperando1 = testoOperando1.Substring(13)
                            testoOperando1 = testoOperando1.Replace(",", "")
                            operatore = "IC"
                        ElseIf Regex.IsMatch(testoOperando1, "SIgiorni\(") Then
                            testoOperando1 = testoOperando1.Substring(9)
                            testoOperando1 = testoOperando1.Replace(",", "")
                            operatore = "IG"
                        End If
                    End If
                    ' With five or more tokens: after GOTO the number is token 4. Otherwise, when
                    ' no function code was set, tokens 3 and 4 are the operator and op2, so
                    ' DP(350) = KK(12) + 5 gives operator + and testoOperando2 5.
                    If r1.Length > 4 Then
                        If Regex.IsMatch(r1(3), "GOTO") Then
                            goTo1 = r1(4)
                        ElseIf Regex.IsMatch(r1(4), "^(OUT|REP)$") Then
                            goTo1 = r1(4)
                        ElseIf operatore = "" Then
                            operatore = r1(3)
                            testoOperando2 = r1(4)
                        End If
                    End If
                    If r1.Length > 5 Then
                        If Regex.IsMatch(r1(5), "(OUT|REP)") Then
                            goTo1 = r1(5)
                        ElseIf Regex.IsMatch(r1(4), "GOTO") Then
                            goTo1 = r1(5)
                        End If
                    End If
                    ' Seven tokens means destination = op1 op op2 GOTO n, so DP(350) = KK(12) + 5
                    ' GOTO 120 gives goTo1 120.
                    If r1.Length > 6 Then
                        goTo1 = r1(6)
                    End If
                ' r1(0) is Azzera(XX(n)) or Azzera(XX(n, ; characters 7 and 8 are the kind and the
                ' text from 10 on is the index. Azzera(DP(10, 20)) gives DP and 10, and token 1,
                ' 20)), gives the second index 20 of the same kind.
                Case "Azzera"
                    operando1 = r1(0).Substring(7, 2)
                    operando1i = r1(0).Substring(10)
                    operando1i = operando1i.Replace(",", "")
                    operando1i = operando1i.Replace(")", "")
                    operatore = "Z"
                    If r1.Length > 1 Then
                        If Regex.IsMatch(r1(1), "(OUT|REP)") Then
                            goTo1 = r1(1)
                        Else
                            operando2 = operando1
                            operando2i = r1(1)
                            operando2i = operando2i.Replace(")", "")
                        End If
                    End If
                    If r1.Length > 2 Then
                        If r1(1) = "GOTO" Then
                            goTo1 = r1(2)
                        Else
                            operando2 = operando1
                            operando2i = r1(1)
                            operando2i = operando2i.Replace(")", "")
                            goTo1 = r1(2)
                        End If
                    End If
                    ' Four tokens: second index, GOTO and the number, e.g. Azzera(DP(10, 20)) GOTO
                    ' 120 gives goTo1 120.
                    If r1.Length > 3 Then
                        operando2 = operando1
                        operando2i = r1(1)
                        operando2i = operando2i.Replace(")", "")
                        goTo1 = r1(3)
                    End If
                ' Token 2 is the function name with the step, and token 3 the value with its
                ' closing parenthesis. Cutting ArrotondaSup( or ArrotondaInf( (13 characters) or
                ' Arrotonda( (10) leaves the step: ArrotondaSup(0.01, gives 0.01 and operator +.
                ' Inf gives - and the plain form X. The step is typed through the AR kind.
                Case "Arrotonda"
                    destype1 = r1(0)
                    operando1 = "AR"
                    If Not r1(2).IndexOf("ArrotondaSup") = -1 Then
                        operando1i = r1(2).Substring(13)
                        operando1i = operando1i.Replace(",", "")
                        operatore = "+"
                    ElseIf Not r1(2).IndexOf("ArrotondaInf") = -1 Then
                        operando1i = r1(2).Substring(13)
                        operando1i = operando1i.Replace(",", "")
                        operatore = "-"
                    Else
                        operando1i = r1(2).Substring(10)
                        operando1i = operando1i.Replace(",", "")
                        operatore = "X"
                    End If
                    ' The value token loses the function's closing parenthesis, so KK(12)) becomes
                    ' KK(12).
                    testoOperando2 = r1(3).Substring(0, r1(3).Length - 1)
                    If r1.Length > 4 Then
                        If r1(4) = "GOTO" Then
                            goTo1 = r1(5)
                        Else
                            goTo1 = r1(4)
                        End If
                    End If
            End Select
            ' Only a two-letter kind with a 1 to 4 digit index sets the destination, so Confronto
            ' and Azzera lines leave it empty; DP(350) gives DP and 350.
            If Regex.IsMatch(destype1, "(DP|KA|KK|KD|RV|ST)\(([0-9]{1,4})\)") Then
                destPa = destype1.Substring(0, 2)
                destIndice = destype1.Substring(3)
                destIndice = destIndice.Replace(")", "")
            End If
            ' Classifies the first source token, testing the function forms before the general
            ' reference pattern. AddComunaleA( is 13 characters, so AddComunaleA(DP(301)) yields
            ' kind DP and, after removing parentheses from the text at 16, value 301.
            If Regex.IsMatch(testoOperando1, "AddComunaleA\([A-Z]{2}\([0-9]{1,4}\)\)") Then
                operando1 = testoOperando1.Substring(13, 2)
                operando1i = testoOperando1.Substring(16)
                operando1i = operando1i.Replace(")", "")
                operatore = "&"
            ElseIf Regex.IsMatch(testoOperando1, "Storico\(((DP|KA|KK|KD|RV)\([0-9]{1,4}\)|ST\([0-9]\.[0-9]{4}\))") Then
                operando1 = testoOperando1.Substring(8, 2)
                operando1i = testoOperando1.Substring(11)
                operando1i = operando1i.Replace(")", "")
                operando1i = operando1i.Replace(",", "")
                operatore = "S"
            ElseIf Regex.IsMatch(testoOperando1, "AddComunaleS\([A-Z]{2}\([0-9]{1,4}\)\)") Then
                operando1 = testoOperando1.Substring(13, 2)
                operando1i = testoOperando1.Substring(16)
                operando1i = operando1i.Replace(")", "")
                operatore = "£"
            ElseIf Regex.IsMatch(testoOperando1, "ImpostaAnno\([A-Z]{2}\([0-9]{1,4}\)\)") Then
                operando1 = testoOperando1.Substring(12, 2)
                operando1i = testoOperando1.Substring(15)
                operando1i = operando1i.Replace(")", "")
                operatore = "!"
            ElseIf Regex.IsMatch(testoOperando1, "ImpostaMese\([A-Z]{2}\([0-9]{1,4}\)\)") Then
                operando1 = testoOperando1.Substring(12, 2)
                operando1i = testoOperando1.Substring(15)
                operando1i = operando1i.Replace(")", "")
                operatore = "$"
            ElseIf Regex.IsMatch(testoOperando1, "^(AM|DP|KD|KA|KK|RV|ST|TC|TD|VM)\([0-9]{1,10}\)$") Then
                operando1 = testoOperando1.Substring(0, 2)
                operando1i = testoOperando1.Substring(3)
                operando1i = operando1i.Replace(")", "")
            ElseIf Regex.IsMatch(testoOperando1, "VP\([0-9]+\.[0-5]{1}\)") Then
                operando1 = "VP"
                operando1i = testoOperando1.Substring(3)
                operando1i = operando1i.Replace("""", "")
                operando1i = operando1i.Replace(")", "")
            ElseIf Regex.IsMatch(testoOperando1, "TS\([0-9]+\.?[0-9]*\)") Then
                operando1 = "TS"
                operando1i = testoOperando1.Substring(3)
                operando1i = operando1i.Replace("""", "")
                operando1i = operando1i.Replace(")", "")
            ElseIf Regex.IsMatch(testoOperando1, "(RC|RR|RS)\(\""[0-9]{2}\/[0-9]{2}\/[0-9]{4}\""\)") Then
                operando1 = testoOperando1.Substring(0, 2)
                operando1i = testoOperando1.Substring(3)
                operando1i = operando1i.Replace("""", "")
                operando1i = operando1i.Replace(")", "")
            ElseIf Regex.IsMatch(testoOperando1, "CodCategoria") Then
                operando1 = "CC"
                operando1i = ""
            ElseIf Regex.IsMatch(testoOperando1, "CodPercipiente") Then
                operando1 = "CD"
                operando1i = ""
            ElseIf Regex.IsMatch(testoOperando1, "TFRcoeff") Then
                operando1 = "CO"
                operando1i = ""
            ElseIf Regex.IsMatch(testoOperando1, "TFRriduz") Then
                operando1 = "RI"
                operando1i = ""
            ElseIf Regex.IsMatch(testoOperando1, "ER\(\""(FS_SG|FS_MO)\""\)") Then
                operando1 = "ER"
                operando1i = testoOperando1.Substring(3)
                operando1i = operando1i.Replace(")", "")
                operando1i = operando1i.Replace("""", "")
            ElseIf Regex.IsMatch(testoOperando1, "\""[0-9]{2}\/[0-9]{2}\/[0-9]{4}\""") Then
                operando1 = "DA"
                operando1i = testoOperando1
                operando1i = operando1i.Replace("""", "")
            ElseIf Regex.IsMatch(testoOperando1, "\""([A-Z a-z 0-9 \* \s \] \< \> \[ \( \) \! \£ \$ \% \& \/ \= \' \? \^ \@ \§ \; \: \, \.]{1,10}|)\""") Then
                operando1 = "CA"
                operando1i = testoOperando1
                operando1i = operando1i.Replace("""", "")
                If operando1i = "" Then
                    operando1i = "*"
                End If
            ElseIf Regex.IsMatch(testoOperando1, "-?[0-9]{1,10}|-?[0-9]+\.?[0-9]*") Then
                operando1 = "CN"
                operando1i = testoOperando1
            End If
            ' The same classification for testoOperando2, filling the second operand; a function form
            ' here also replaces the operator code.
            If Regex.IsMatch(testoOperando2, "AddComunaleA\([A-Z]{2}\([0-9]{1,4}\)\)") Then
                operando2 = testoOperando2.Substring(13, 2)
                operando2i = testoOperando2.Substring(17)
                operando2i = operando2i.Replace(")", "")
                operatore = "&"
            ElseIf Regex.IsMatch(testoOperando2, "AddComunaleS\([A-Z]{2}\([0-9]{1,4}\)\)") Then
                operando2 = testoOperando2.Substring(13, 2)
                operando2i = testoOperando2.Substring(17)
                operando2i = operando2i.Replace(")", "")
                operatore = "£"
            ElseIf Regex.IsMatch(testoOperando2, "ImpostaAnno\([A-Z]{2}\([0-9]{1,4}\)\)") Then
                operando2 = testoOperando2.Substring(12, 2)
                operando2i = testoOperando2.Substring(16)
                operando2i = operando2i.Replace(")", "")
                operatore = "!"
            ElseIf Regex.IsMatch(testoOperando2, "ImpostaMese\([A-Z]{2}\([0-9]{1,4}\)\)") Then
                operando2 = testoOperando2.Substring(12, 2)
                operando2i = testoOperando2.Substring(16)
                operando2i = operando2i.Replace(")", "")
                operatore = "$"
            ElseIf Regex.IsMatch(testoOperando2, "(AM|DP|KD|KA|KK|RV|ST|TC|TD|VM)\([0-9]{1,10}\)") Then
                operando2 = testoOperando2.Substring(0, 2)
                operando2i = testoOperando2.Substring(3)
                operando2i = operando2i.Replace(")", "")
            ElseIf Regex.IsMatch(testoOperando2, "VP\([0-9]+\.[0-5]{1}\)") Then
                operando2 = "VP"
                operando2i = testoOperando2.Substring(3)
                operando2i = operando2i.Replace("""", "")
                operando2i = operando2i.Replace(")", "")
            ElseIf Regex.IsMatch(testoOperando2, "TS\([0-9]+\.?[0-9]*\)") Then
                operando2 = "TS"
                operando2i = testoOperando2.Substring(3)
                operando2i = operando2i.Replace("""", "")
                operando2i = operando2i.Replace(")", "")
            ElseIf Regex.IsMatch(testoOperando2, "CodCategoria") Then
                operando2 = "CC"
                operando2i = ""
            ElseIf Regex.IsMatch(testoOperando2, "CodPercipiente") Then
                operando2 = "CD"
                operando2i = ""
            ElseIf Regex.IsMatch(testoOperando2, "TFRcoeff") Then
                operando2 = "CO"
                operando2i = ""
            ElseIf Regex.IsMatch(testoOperando2, "TFRriduz") Then
                operando2 = "RI"
                operando2i = ""
            ElseIf Regex.IsMatch(testoOperando2, "\""[0-9]{2}\/[0-9]{2}\/[0-9]{4}\""") Then
                operando2 = "DA"
                operando2i = testoOperando2
                operando2i = operando2i.Replace("""", "")
            ElseIf Regex.IsMatch(testoOperando2, "\""([A-Z a-z 0-9 \* \s \] \< \> \[ \( \) \! \£ \$ \% \& \/ \= \' \? \^ \@ \§ \; \: \, \.]{1,10}|)\""") Then
                operando2 = "CA"
                operando2i = testoOperando2
                operando2i = operando2i.Replace("""", "")
                If operando2i = "" Then
                    operando2i = "*"
                End If
            ElseIf Regex.IsMatch(testoOperando2, "-?[0-9]{1,10}|-?[0-9]+\.?[0-9]*") Then
                operando2 = "CN"
                operando2i = testoOperando2
            End If
            ' The note comes from the text after the first apostrophe outside a literal for every
            ' kind of line.
            If r2.Length > 1 Then
                comment1 = r2(1)
            End If
            ' Fixed layout read by semantic by position: 0 destination kind, 1 its index, 2 and 3
            ' first operand kind and value, 4 operator code, 5 and 6 second operand, 7 jump, 8
            ' note; slot 9 stays Nothing.
            Dim output(9) As String
            output(0) = destPa
            output(1) = destIndice
            output(2) = operando1
            output(3) = operando1i
            output(4) = operatore
            output(5) = operando2
            output(6) = operando2i
            output(7) = goTo1
            output(8) = comment1
            Return output
        Catch ex As Exception
            MsgBox(ex.Message, , "Errore In Checker - syntax")
        End Try
    End Function
    ''' <summary>
    ''' Runs all checks for a classified line and records date errors itself. The type check, the
    ''' jump and note check and Warn_Check all run, so one line can add several entries. Warnings
    ''' do not affect the result. True comes only when the type and jump
    ''' checks pass and every date-shaped value is acceptable. On an exception it shows a message
    ''' box and returns False.
    ''' </summary>
    Public Function semantic(ByVal indice As Integer, ByVal riga As String, ByVal tipo As String, Optional ByVal Covo As Integer = 0) As Boolean
        Dim output() = semantic_String(riga, tipo)
        If output Is Nothing Then Return False
        Dim destPa = output(0)
        Dim destIndice = output(1)
        Dim operando1 = output(2)
        Dim operando1i = output(3)
        Dim operatore = output(4)
        Dim operando2 = output(5)
        Dim operando2i = output(6)
        Dim goTo1 = output(7)
        Dim comment = output(8)
        Dim semSalto, semTipi As Boolean
        Dim esisteData = True
        Try
            ' A dd/mm/yyyy value must pass IsDate or fit a form where 00 marks an unknown part.
            ' These are 00/00/0000, 00/00 with any year, day 00 with month 01 to 15, and month 00
            ' with year 0000. A valid day and month with year 0000 also fits, allowing 31 days for
            ' months 01, 03, 05, 07, 08, 10, 12, 30 for 04, 06, 09, 11 and 29 for 02. Day 31,
            ' month 04, year 0000 fits no form and fails IsDate, so the line gets "Non è stata
            ' inserita una data valida".
            If Regex.IsMatch(operando1i, "[0-9]{2}\/[0-9]{2}\/[0-9]{4}") Then
                esisteData = False
                If Regex.IsMatch(operando1i, "00\/00\/0000") Then
                    esisteData = True
                ElseIf Regex.IsMatch(operando1i, "00\/00\/[0-9]{4}") Then
                    esisteData = True
                ElseIf Regex.IsMatch(operando1i, "00\/(01|02|03|04|05|06|07|08|09|10|11|12|13|14|15)\/0000") Then
                    esisteData = True
                ElseIf Regex.IsMatch(operando1i, "(01|02|03|04|05|06|07|08|09|10|11|12|13|14|15|16|17|18|19|20|21|22|23|24|25|26|27|28|29|30|31)\/00\/0000") Then
                    esisteData = True
                ElseIf Regex.IsMatch(operando1i, "00\/(01|02|03|04|05|06|07|08|09|10|11|12|13|14|15)\/[0-9]{4}") Then
                    esisteData = True
                ElseIf Regex.IsMatch(operando1i, "(01|02|03|04|05|06|07|08|09|10|11|12|13|14|15|16|17|18|19|20|21|22|23|24|25|26|27|28|29|30|31)\/(01|03|05|07|08|10|12)\/0000") Then
                    esisteData = True
                ElseIf Regex.IsMatch(operando1i, "(01|02|03|04|05|06|07|08|09|10|11|12|13|14|15|16|17|18|19|20|21|22|23|24|25|26|27|28|29|30)\/(04|06|09|11)\/0000") Then
                    esisteData = True
                ElseIf Regex.IsMatch(operando1i, "(01|02|03|04|05|06|07|08|09|10|11|12|13|14|15|16|17|18|19|20|21|22|23|24|25|26|27|28|29)\/02\/0000") Then
                    esisteData = True
                ElseIf IsDate(operando1i) Then
                    esisteData = True
                End If
            End If
            ' The same rule applied to the second operand's value when the first one is acceptable.
            If esisteData And Regex.IsMatch(operando2i, "[0-9]{2}\/[0-9]{2}\/[0-9]{4}") Then
                esisteData = False
                If Regex.IsMatch(operando2i, "00\/00\/0000") Then
                    esisteData = True
                ElseIf Regex.IsMatch(operando2i, "00\/00\/[0-9]{4}") Then
                    esisteData = True
                ElseIf Regex.IsMatch(operando2i, "00\/(01|02|03|04|05|06|07|08|09|10|11|12|13|14|15)\/0000") Then
                    esisteData = True
                ElseIf Regex.IsMatch(operando2i, "(01|02|03|04|05|06|07|08|09|10|11|12|13|14|15|16|17|18|19|20|21|22|23|24|25|26|27|28|29|30|31)\/00\/0000") Then
                    esisteData = True
                ElseIf Regex.IsMatch(operando2i, "00\/(01|02|03|04|05|06|07|08|09|10|11|12|13|14|15)\/[0-9]{4}") Then
                    esisteData = True
                ElseIf Regex.IsMatch(operando2i, "(01|02|03|04|05|06|07|08|09|10|11|12|13|14|15|16|17|18|19|20|21|22|23|24|25|26|27|28|29|30|31)\/(01|03|05|07|08|10|12)\/0000") Then
                    esisteData = True
                ElseIf Regex.IsMatch(operando2i, "(01|02|03|04|05|06|07|08|09|10|11|12|13|14|15|16|17|18|19|20|21|22|23|24|25|26|27|28|29|30)\/(04|06|09|11)\/0000") Then
                    esisteData = True
                ElseIf Regex.IsMatch(operando2i, "(01|02|03|04|05|06|07|08|09|10|11|12|13|14|15|16|17|18|19|20|21|22|23|24|25|26|27|28|29)\/02\/0000") Then
                    esisteData = True
                ElseIf IsDate(operando2i) Then
                    esisteData = True
                End If
            End If
            ' Arguments follow the typed overload: kind and value pairs for destination and first
            ' operand, the operator code, then the pair for the second operand.
            semTipi = semantic(indice, destPa, destIndice, operando1, operando1i, operatore, operando2, operando2i, tipo)
            semSalto = semanticIN(indice, goTo1, comment)
            Warn_Check(Covo, indice, destPa, destIndice, operando1, operando1i, operatore, operando2, operando2i, tipo)
            ' A bad date adds its own entry; other failures were already recorded by the checks
            ' they came from.
            If semTipi = True And semSalto = True And esisteData = True Then
                Return True
            ElseIf esisteData = False Then
                Error_Warning.Add("E")
                posizioneErrori.Add(indice)
                descrizioneErrori.Add("Errore semantico: " & riga & " " & "Non è stata inserita una data valida")
                Return False
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, , "Errore In Checker - semantic")
        End Try
    End Function
    ''' <summary>
    ''' Adds "A" warnings, which never change a line's result, when an RV or VP reference uses an
    ''' index not found in vociInUso. An RV destination is also accepted when its index equals Covo.
    ''' For a VP operand only the part before the dot is looked up, so VP(12.3) checks 12.
    ''' </summary>
    Private Sub Warn_Check(ByVal Covo As Integer, ByVal indice As Integer, ByVal destPa As String, ByVal destIndice As String, ByVal operando1 As String, ByVal operando1i As String, ByVal op As String, ByVal operando2 As String, ByVal operando2i As String, ByVal tipo As String)
        If destPa = "RV" Then
            If vociInUso.IndexOf(destIndice) <> -1 Or destIndice = Covo Then
            Else
                Error_Warning.Add("A")
                posizioneErrori.Add(indice)
                descrizioneErrori.Add("Avviso semantico: ad " & destPa & " non può essere assegnato l'indice " & destIndice)
            End If
        ElseIf destPa = "VP" Then
            If vociInUso.IndexOf(destIndice.Split(".")(0)) <> -1 Then
                Error_Warning.Add("A")
                posizioneErrori.Add(indice)
                descrizioneErrori.Add("Avviso semantico: ad " & destPa & " non può essere assegnato l'indice " & destIndice)
            End If
        End If
        If operando1 = "RV" Then
            If vociInUso.IndexOf(operando1i) = -1 Then
                Error_Warning.Add("A")
                posizioneErrori.Add(indice)
                descrizioneErrori.Add("Avviso semantico: ad " & operando1 & " non può essere assegnato l'indice " & operando1i)
            End If
        ElseIf operando1 = "VP" Then
            If vociInUso.IndexOf(operando1i.Split(".")(0)) = -1 Then
                Error_Warning.Add("A")
                posizioneErrori.Add(indice)
                descrizioneErrori.Add("Avviso semantico: ad " & operando1 & " non può essere assegnato l'indice " & operando1i)
            End If
        End If
        If operando2 = "RV" Then
            If vociInUso.IndexOf(operando2i) = -1 Then
                Error_Warning.Add("A")
                posizioneErrori.Add(indice)
                descrizioneErrori.Add("Avviso semantico: ad " & operando2 & " non può essere assegnato l'indice " & operando2i)
            End If
        ElseIf operando2 = "VP" Then
            If vociInUso.IndexOf(operando2i.Split(".")(0)) = -1 Then
                Error_Warning.Add("A")
                posizioneErrori.Add(indice)
                descrizioneErrori.Add("Avviso semantico: ad " & operando2 & " non può essere assegnato l'indice " & operando2i)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Compares the types checkTipo gives each side, records one "E" entry on a mismatch and
    ''' returns False. Any message checkTipo returns instead of a type name differs from every type,
    ''' so an out-of-range index surfaces here as a mismatch. KK(1000) gives "ad KK non può essere
    ''' assegnato l'indice 1000", which then appears in the description. "Uguale" on any side waives
    ''' the comparison.
    ''' </summary>
    Public Function semantic(ByVal indice As Integer, ByVal destPa As String, ByVal destIndice As String, ByVal operando1 As String, ByVal operando1i As String, ByVal op As String, ByVal operando2 As String, ByVal operando2i As String, ByVal tipo As String) As Boolean
        Dim tipoOp2 As String = Nothing
        Try
            Dim tipoOp1 = checkTipo(operando1, operando1i)
            Select Case tipo
                Case "Azzera"
                    ' A single-index reset has no second operand. semantic_String always copies
                    ' the second kind from the first, so a two-index reset passes as well.
                    If operando2 = "" Then
                        Return True
                    End If
                    If operando1 = operando2 Then
                        Return True
                    Else
                        Error_Warning.Add("E")
                        posizioneErrori.Add(indice)
                        descrizioneErrori.Add("Incompatibilità di tipo ----   Operando 1:   " & operando1 & " <> Operando 2: " & operando2)
                        Return False
                    End If
                Case "Confronto"
                    tipoOp2 = checkTipo(operando2, operando2i)
                    ' Comparisons need only equal types: KA(1) against "A B" is Caratteri on both
                    ' sides and passes.
                    If tipoOp1 <> tipoOp2 And tipoOp1 <> "Uguale" And tipoOp2 <> "Uguale" Then
                        Error_Warning.Add("E")
                        posizioneErrori.Add(indice)
                        descrizioneErrori.Add("Incompatibilità di tipo ----   Operando 1: " & tipoOp1 & " <> Operando 2: " & tipoOp2)
                        Return False
                    Else
                        Return True
                    End If

                Case "Assegnamento"
                    Dim tipoDest = checkTipo(destPa, destIndice)
                    Select Case op
                        ' Plain copy: destination and source must have the same type.
                        Case ""
                            If tipoDest <> tipoOp1 And tipoDest <> "Uguale" And tipoOp1 <> "Uguale" Then
                                Error_Warning.Add("E")
                                posizioneErrori.Add(indice)
                                descrizioneErrori.Add("Incompatibilità di tipo ----   Destinazione: " & tipoDest & " <> Operando 1: " & tipoOp1)
                                Return False
                            Else
                                Return True
                            End If
                        ' Codes for AddComunaleA (&), AddComunaleS (£), ImpostaAnno (!) and
                        ' ImpostaMese ($): destination and argument must both be Numero.
                        Case "$", "&", "£", "!"
                            If (tipoDest <> "Numero" Or tipoOp1 <> "Numero" Or tipoDest <> tipoOp1) And tipoDest <> "Uguale" And tipoOp1 <> "Uguale" Then
                                Error_Warning.Add("E")
                                posizioneErrori.Add(indice)
                                descrizioneErrori.Add("La Funrione richiede tipi numerici ----   Destinazione: " & tipoDest & ", Operando 1: " & tipoOp1)
                                Return False
                            Else
                                Return True
                            End If
                        ' Arithmetic: all three types must agree, except that a Data destination
                        ' may take Data and Numero in either order. KD(1) = TD(2) + 30 gives Data,
                        ' Data, Numero and passes.
                        Case "+", "X", "-", ":", "%"
                            tipoOp2 = checkTipo(operando2, operando2i)
                            If (tipoOp1 <> tipoOp2 Or tipoDest <> tipoOp1) And tipoDest <> "Uguale" And tipoOp1 <> "Uguale" And tipoOp2 <> "Uguale" Then
                                If tipoDest = "Data" And ((tipoOp1 = "Data" And tipoOp2 = "Numero") Or (tipoOp2 = "Data" And tipoOp1 = "Numero")) Then
                                    Return True
                                Else
                                    Error_Warning.Add("E")
                                    posizioneErrori.Add(indice)
                                    descrizioneErrori.Add("Incompatibilità di tipo ----   Destinazione: " & tipoDest & " Operando 1: " & tipoOp1 & ", Operando 2: " & tipoOp2)
                                    Return False
                                End If
                            Else
                                Return True
                            End If
                        ' History lookup: the date argument must be Data and the destination must
                        ' have the same type as the referenced entry.
                        Case "S"
                            tipoOp2 = checkTipo(operando2, operando2i)
                            If tipoOp2 <> "Data" Or tipoDest <> tipoOp1 Then
                                Error_Warning.Add("E")
                                posizioneErrori.Add(indice)
                                descrizioneErrori.Add("Incompatibilità di tipo ----   Destinazione: " & tipoDest & ", Operando 1: " & tipoOp1 & ", Operando 2: " & tipoOp2)
                                Return False
                            Else
                                Return True
                            End If
                        ' SIimponibile, SIcontributi and SIgiorni need a Data argument and a
                        ' Numero destination.
                        Case "II", "IC", "IG"
                            If tipoOp1 <> "Data" Or tipoDest <> "Numero" Then
                                Error_Warning.Add("E")
                                posizioneErrori.Add(indice)
                                descrizioneErrori.Add("Incompatibilità di tipo ----   Destinazione: " & tipoDest & ", Operando 1: " & tipoOp1 & ", Operando 2: " & tipoOp2)
                                Return False
                            Else
                                Return True
                            End If
                        ' GGCalendario and GGCalendarioInfraSet need two Data arguments and a
                        ' Numero destination. TD(1) and TD(2) into DP(350) passes when trovaIndice
                        ' gives 0 for 350.
                        Case "GC", "GF"
                            tipoOp2 = checkTipo(operando2, operando2i)
                            If tipoOp2 <> "Data" Or tipoOp1 <> "Data" Or tipoDest <> "Numero" Then
                                Error_Warning.Add("E")
                                posizioneErrori.Add(indice)
                                descrizioneErrori.Add("Incompatibilità di tipo ----   Destinazione: " & tipoDest & ", Operando 1: " & tipoOp1 & ", Operando 2: " & tipoOp2)
                                Return False
                            Else
                                Return True
                            End If
                        Case "NS"
                            If tipoOp1 <> "Data" Or tipoDest <> "Numero" Then
                                Error_Warning.Add("E")
                                posizioneErrori.Add(indice)
                                descrizioneErrori.Add("Incompatibilità di tipo ----   Destinazione: " & tipoDest & ", Operando 1: " & tipoOp1)
                                Return False
                            Else
                                Return True
                            End If
                        ' Converti checks only the destination, which must be Caratteri; the
                        ' operand may have any type.
                        Case "CT"
                            If tipoDest <> "Caratteri" Then
                                Error_Warning.Add("E")
                                posizioneErrori.Add(indice)
                                descrizioneErrori.Add("Incompatibilità di tipo ----   Destinazione: " & tipoDest & ", Operando 1: " & tipoOp1)
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                ' Rounding: step (through AR), value and destination must all be Numero; a step
                ' such as 0.01 is numeric with at most 10 characters.
                Case "Arrotonda"
                    Dim tipoDest = checkTipo(destPa, destIndice)
                    tipoOp2 = checkTipo(operando2, operando2i)
                    If (tipoOp1 <> "Numero" Or tipoOp2 <> "Numero" Or tipoDest <> "Numero") And tipoDest <> "Uguale" And tipoOp1 <> "Uguale" And tipoOp2 <> "Uguale" Then
                        Error_Warning.Add("E")
                        posizioneErrori.Add(indice)
                        descrizioneErrori.Add("La Funrione di arrotondamento richiede tipi numerici ----   Destinazione: " & tipoDest & ", Operando 1: " & tipoOp1 & ", Operando 2: " & tipoOp2)
                        Return False
                    Else
                        Return True
                    End If
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, , "Errore In Checker - syntax")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Checks the jump target and the note. A numeric target above numeroRiga or MaxVoci gets "La
    ''' riga numero … non esiste", so GOTO 120 with numeroRiga at 100 fails. OUT, REP and a missing
    ''' jump pass. A note longer than 50 characters gets "Nota troppo lunga".
    ''' </summary>
    Public Function semanticIN(ByVal indice As Integer, ByVal istr As String, ByVal nota As String) As Boolean
        Dim riga1 = False
        Dim nota1 = False
        Try
            If IsNumeric(istr) Then
                If CDbl(istr) > numeroRiga Or CDbl(istr) > MaxVoci Then
                    Error_Warning.Add("E")
                    posizioneErrori.Add(indice)
                    descrizioneErrori.Add("La riga numero " & istr & " non esiste")
                    riga1 = False
                Else
                    If nota.Length > 50 Then
                        riga1 = False
                    Else
                        riga1 = True

                    End If
                End If
            ElseIf istr = "OUT" Or istr = "REP" Then
                riga1 = True
            ElseIf istr = "" Then
                riga1 = True
            End If
            If nota.Length > 50 Then
                Error_Warning.Add("E")
                posizioneErrori.Add(indice)
                descrizioneErrori.Add("Nota troppo lunga")
                nota1 = False
            Else
                nota1 = True
            End If
            If riga1 = True And nota1 = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, , "Errore In Checker - semanticIN")
        End Try
    End Function
    ''' <summary>
    ''' Maps a kind code and its value to one of the type names Numero, Caratteri, Data or Non
    ''' utilizzabili. Otherwise it returns an Italian message, which callers compare as if it were a
    ''' type. Length limits on the value text are tested before numeric ranges. On an exception it
    ''' shows a message box and returns Nothing.
    ''' </summary>
    Public Function checkTipo(ByVal operando As String, ByVal operandoI As String) As String
        Try
            Select Case operando
                ' AR (rounding step), CN (number literal) and VM need numeric text of at most 10
                ' characters.
                Case "AR"
                    If IsNumeric(operandoI) And operandoI.Length <= 10 Then
                        Return "Numero"
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                Case "CN"
                    If IsNumeric(operandoI) And operandoI.Length <= 10 Then
                        Return "Numero"
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                Case "VM"
                    If IsNumeric(operandoI) And operandoI.Length <= 10 Then
                        Return "Numero"
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                ' The literal's length excludes its quotes, which semantic_String removed.
                Case "CA"
                    If operandoI.Length <= 10 Then
                        Return "Caratteri"
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                Case "RS"
                    If operandoI.Length <= 10 Then
                        Return "Caratteri"
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                ' RC and RR of a date are numeric; RS of any value up to 10 characters is text.
                Case "RC"
                    If Regex.IsMatch(operandoI, "[0-9]{2}\/[0-9]{2}\/[0-9]{4}") Then
                        Return "Numero"
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                Case "RR"
                    If Regex.IsMatch(operandoI, "[0-9]{2}\/[0-9]{2}\/[0-9]{4}") Then
                        Return "Numero"
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                Case "DA"
                    If Regex.IsMatch(operandoI, "[0-9]{2}\/[0-9]{2}\/[0-9]{4}") Then
                        Return "Data"
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                ' semantic_String always sets an empty value for these codes, so they read as
                ' Numero.
                Case "CC", "CD", "CO", "RI"
                    If operandoI = "" Then
                        Return "Numero"
                    End If
                ' AM(1) is text, AM(2) to AM(5) dates and AM(6) to AM(40) numbers; AM(0) gets the
                ' message.
                Case "AM"
                    If IsNumeric(operandoI) And operandoI.Length <= 4 Then
                        If CDbl(operandoI) = 1 Then
                            Return "Caratteri"
                        ElseIf CDbl(operandoI) >= 2 And CDbl(operandoI) <= 5 Then
                            Return "Data"
                        ElseIf CDbl(operandoI) >= 6 And CDbl(operandoI) <= 40 Then
                            Return "Numero"
                        Else
                            Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                        End If
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                ' When trovaIndice gives 0, the index range decides: 0 to 100 Non utilizzabili,
                ' 101 to 250 Caratteri, 251 to 300 Data, 301 to 3000 Numero, so DP(350) is Numero.
                ' When it gives an entry whose column 3 holds D, C or N, that letter decides
                ' instead. A null or empty column 3 falls back to the ranges.
                Case "DP"
                    If IsNumeric(operandoI) And operandoI.Length <= 4 Then
                        Dim i = trovaIndice(dp, operandoI, 1)
                        If i = 0 Then
                            If CDbl(operandoI) >= 0 And CDbl(operandoI) <= 100 Then
                                Return "Non utilizzabili"
                            ElseIf CDbl(operandoI) >= 101 And CDbl(operandoI) <= 250 Then
                                Return "Caratteri"
                            ElseIf CDbl(operandoI) >= 251 And CDbl(operandoI) <= 300 Then
                                Return "Data"
                            ElseIf CDbl(operandoI) >= 301 And CDbl(operandoI) <= 2000 Then
                                Return "Numero"
                            ElseIf CDbl(operandoI) >= 2001 And CDbl(operandoI) <= 3000 Then
                                Return "Numero"
                            Else
                                Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                            End If
                        Else
                            If IsDBNull(dp(i, 3)) Or dp(i, 3) = "" Then
                                If CDbl(operandoI) >= 0 And CDbl(operandoI) <= 100 Then
                                    Return "Non utilizzabili"
                                ElseIf CDbl(operandoI) >= 101 And CDbl(operandoI) <= 250 Then
                                    Return "Caratteri"
                                ElseIf CDbl(operandoI) >= 251 And CDbl(operandoI) <= 300 Then
                                    Return "Data"
                                ElseIf CDbl(operandoI) >= 301 And CDbl(operandoI) <= 2000 Then
                                    Return "Numero"
                                ElseIf CDbl(operandoI) >= 2001 And CDbl(operandoI) <= 3000 Then
                                    Return "Numero"
                                Else
                                    Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                                End If
                            Else
                                Select Case dp(i, 3)
                                    Case "D"
                                        Return "Data"
                                    Case "C"
                                        Return "Caratteri"
                                    Case "N"
                                        Return "Numero"
                                End Select
                            End If
                        End If
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                Case "ER"
                    If operandoI = "FS_SG" Then
                        Return "Caratteri"
                    ElseIf operandoI = "FS_MO" Then
                        Return "Numero"
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                ' KD, KK and KA share the range 1 to 999 with at most three characters and differ
                ' only in type: Data, Numero and Caratteri.
                Case "KD"
                    If IsNumeric(operandoI) And operandoI.Length <= 3 Then
                        If CDbl(operandoI) >= 1 And CDbl(operandoI) <= 999 Then
                            Return "Data"
                        Else
                            Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                        End If
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                Case "KK"
                    If IsNumeric(operandoI) And operandoI.Length <= 3 Then
                        If CDbl(operandoI) >= 1 And CDbl(operandoI) <= 999 Then
                            Return "Numero"
                        Else
                            Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                        End If
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                Case "KA"
                    If IsNumeric(operandoI) And operandoI.Length <= 3 Then
                        If CDbl(operandoI) >= 1 And CDbl(operandoI) <= 999 Then
                            Return "Caratteri"
                        Else
                            Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                        End If
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                Case "RV"
                    If IsNumeric(operandoI) And operandoI.Length <= 4 Then
                        Return "Numero"
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                ' An ST value written as d.dddd is reduced to its first digit, so ST(3.1234) is
                ' read as 3 and gives Numero, while 5 gives Caratteri.
                Case "ST"
                    If IsNumeric(operandoI) Then
                        If Regex.IsMatch(operandoI, "[0-5]\.[0-9]{4}") Then
                            operandoI = operandoI(0)
                        End If
                        If CDbl(operandoI) >= 0 And CDbl(operandoI) <= 4 Then
                            Return "Numero"
                        ElseIf CDbl(operandoI) = 5 Then
                            Return "Caratteri"
                        Else
                            Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                        End If
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                ' TC(1) to TC(40) are numbers; TD(1) to TD(20) below are dates.
                Case "TC"
                    If IsNumeric(operandoI) And operandoI.Length <= 4 Then
                        If CDbl(operandoI) >= 1 And CDbl(operandoI) <= 40 Then
                            Return "Numero"
                        Else
                            Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                        End If
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                Case "TD"
                    If IsNumeric(operandoI) And operandoI.Length <= 4 Then
                        If CDbl(operandoI) >= 1 And CDbl(operandoI) <= 20 Then
                            Return "Data"
                        Else
                            Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                        End If
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                ' TS needs a decimal point with digits after it, an integer part up to 99 and a
                ' fractional part up to 20 read as a number. TS(12.5) passes; TS(12) and TS(12.)
                ' get the message. TS(12.25) fails because 25 > 20, and TS(12.05) passes because
                ' 05 reads as 5.
                Case "TS"
                    If IsNumeric(operandoI) And operandoI.Length <= 10 Then
                        Dim temp = operandoI.Split(".")
                        If temp.Length = 1 Then
                            Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                        ElseIf temp(1) = "" Then
                            Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                        ElseIf CDbl(temp(0)) <= 99 And CDbl(temp(1)) <= 20 Then
                            Return "Numero"
                        Else
                            Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                        End If
                    Else
                        Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                    End If
                ' The digit after the dot picks the type: 0 to 4 Numero, 5 Caratteri, as with ST.
                Case "VP"
                    Dim operandoI1 = operandoI.Split(".")
                    If IsNumeric(operandoI1(0)) And IsNumeric(operandoI1(1)) Then
                        If CDbl(operandoI1(1)) >= 0 And CDbl(operandoI1(1)) <= 4 Then
                            Return "Numero"
                        ElseIf CDbl(operandoI1(1)) = 5 Then
                            Return "Caratteri"
                        Else
                            Return "ad " & operando & " non può essere assegnato l'indice " & operandoI
                        End If
                    End If
                ' Unknown or empty kind codes give "… non esiste.", which never equals a type
                ' name.
                Case Else
                    Return operando & " non esiste."
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, , "Errore In Checker - syntax - checkTipo")
        End Try
    End Function
End Module
