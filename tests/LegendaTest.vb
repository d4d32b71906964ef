''' <summary>
''' La descrizione di una riga nel pannello di Gestione Formule, costruita come fctbCodice_KeyUp:
''' syntax, parsa_riga e traduci. Nel testo atteso "|" sta per a capo e "»" per tabulazione.
''' </summary>
Public Class LegendaTest

    Public Sub New()
        ' Righe come le dà Operation.ExtractionDB (ogni valore String): Z_CampiDP (CodErogante, Campo,
        ' Descrizione, Tipo), Z_SCaTe (CodErogante, Covo, Devo) e Z_TabDate (CodErogante, Indice, Descrizione).
        CaricamentoTabelle.dp = New Object(,) {{"1", "350", "Imponibile", "N"}}
        CaricamentoTabelle.vm = New Object(,) {{"1", "5", "Paga base"}}
        CaricamentoTabelle.td = New Object(,) {{"1", "3", "Assunzione"}}
    End Sub

    <Theory>
    <InlineData("IF KK(5) >= 10 GOTO 050 'nota", "Confronto|[nota]||SE|»VAR. INTERNA NUMERO (5)|MAGGIORE O UGUALE DI|»COSTANTE NUMERICA (10)|VA ALLA RIGA (050)")>
    <InlineData("DP(350) = RV(5) + 5 OUT", "Assegnamento||»DP(350) - Imponibile|=|»RV(5) - Paga base|+|»COSTANTE NUMERICA (5)|ESCE DALLA VOCE")>
    <InlineData("DP(350) = NumeroSettimana(TD(3))", "Assegnamento||»DP(350) - Imponibile|=|»TABELLA DATE (3) - Assunzione|NUMERO DELLA SETTIMANA")>
    <InlineData("Azzera(KK(3, 5))", "Azzera||»DA KK(3) A KK(5)||»VAR. INTERNA NUMERO (3)|»VAR. INTERNA NUMERO (4)|»VAR. INTERNA NUMERO (5)|")>
    <InlineData("DP(350) = ArrotondaSup(0.01, KK(12))", "Arrotonda|Arrotonda per eccesso ||»DP(350) - Imponibile|=|»ARROTONDAMENTO (0.01)|+|»VAR. INTERNA NUMERO (12)")>
    <InlineData("' solo una nota", "Riga vuota o Commento|[ solo una nota]|")>
    Public Sub TraduciDescriveLaRiga(riga As String, testo As String)
        Dim campi = Parser.parsa_riga(riga, Checker.syntax(0, riga))
        Assert.Equal(testo, Legenda.traduci(campi, riga).Replace(vbCrLf, "|").Replace(vbTab, "»"))
    End Sub

End Class
