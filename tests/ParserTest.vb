''' <summary>
''' I nove campi che Gestione Formule salva in Z_SCaRi per ogni tipo di riga.
''' </summary>
Public Class ParserTest

    ''' <summary>
    ''' Each case gives a source line, the line type handed straight to the parser, and the expected
    ''' fields joined by "|". An empty field leaves two pipes side by side. For example,
    ''' Azzera(DP(301)) GOTO 050 leaves the second range bound empty, and AddComunaleA,
    ''' AddComunaleS, ImpostaAnno and ImpostaMese each show up only as a symbol in the operator
    ''' field.
    ''' </summary>
    <Theory>
    <InlineData("IF KA(1) = ""A B"" GOTO 050 'nota", "Confronto", "||KA|1|=|CA|A B|050|nota")>
    <InlineData("KK(1) = TS(12.5) X KK(2) OUT", "Assegnamento", "KK|1|TS|12.5|X|KK|2|OUT|")>
    <InlineData("KK(1) = Storico(DP(350), ""00/00/2020"")", "Assegnamento", "KK|1|DP|350|S|DA|00/00/2020||")>
    <InlineData("DP(350) = NumeroSettimana(TD(3))", "Assegnamento", "DP|350|TD|3|NS||||")>
    <InlineData("Azzera(DP(301, 303)) GOTO 050", "Azzera", "||DP|301|Z|DP|303|050|")>
    <InlineData("Azzera(DP(301)) GOTO 050", "Azzera", "||DP|301|Z|||050|")>
    <InlineData("KK(1) = KK(2) + AddComunaleA(DP(12))", "Assegnamento", "KK|1|KK|2|&|DP|12||")>
    <InlineData("KK(1) = KK(2) + AddComunaleS(DP(12))", "Assegnamento", "KK|1|KK|2|£|DP|12||")>
    <InlineData("KK(1) = KK(2) + ImpostaAnno(DP(12))", "Assegnamento", "KK|1|KK|2|!|DP|12||")>
    <InlineData("KK(1) = KK(2) + ImpostaMese(DP(12))", "Assegnamento", "KK|1|KK|2|$|DP|12||")>
    <InlineData("DP(350) = ArrotondaInf(0.1, 5)", "Arrotonda", "DP|350|AR|0.1|-|CN|5||")>
    <InlineData("' solo una nota", "RigaVuota_Commento", "|||||||| solo una nota")>
    <InlineData("KA(1) = ""L'ALBA"" 'dell'anno", "Assegnamento", "KA|1|CA|L'ALBA|||||dell'anno")>
    Public Sub ParsaRigaDaINoveCampi(riga As String, tipo As String, campi As String)
        ' Only the first nine fields are compared, so any later elements of parsa_riga's result
        ' are ignored. The type comes from the test data, not from Checker.syntax.
        Assert.Equal(campi, String.Join("|", Parser.parsa_riga(riga, tipo).Take(9)))
    End Sub

End Class
