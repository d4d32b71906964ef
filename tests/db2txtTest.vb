''' <summary>
''' Una riga salvata da Gestione Formule (tipo da Checker.syntax, campi da Parser.parsa_riga) e
''' ricaricata con db2txt.ConvertV torna la riga scritta, già nella forma corretta dell'editor.
''' </summary>
Public Class db2txtTest

    <Theory>
    <InlineData("IF KA(1) = ""A B"" GOTO 050 'nota")>
    <InlineData("IF ER(""FS_SG"") = ""S"" OUT")>
    <InlineData("RV(5) = KK(1) 'risultato")>
    <InlineData("KA(1) = """"")>
    <InlineData("DP(350) = RC(""01/01/2020"")")>
    <InlineData("KK(1) = CodCategoria")>
    <InlineData("KK(1) = TS(12.5) X KK(2) GOTO 050")>
    <InlineData("KK(1) = Storico(DP(350), ""00/00/2020"")")>
    <InlineData("DP(350) = GGCalendario(TD(1), TD(2))")>
    <InlineData("DP(350) = ImpostaMese(DP(301))")>
    <InlineData("DP(350) = SIimponibile(TD(1))")>
    <InlineData("Azzera(KK(3)) OUT")>
    <InlineData("Azzera(DP(301, 303))")>
    <InlineData("DP(350) = ArrotondaSup(0.01, KK(12))")>
    Public Sub RigaSalvataTornaUguale(riga As String)
        Dim campi = Parser.parsa_riga(riga, Checker.syntax(1, riga))
        ' Le colonne di Z_SCaRi, lette da ConvertR per posizione: CodErogante, CoVo, Nuri e i nove campi.
        Dim tabella As New DataTable
        For Each colonna In {"CodErogante", "CoVo", "Nuri", "DePa", "Dein", "OpP1", "OpI1", "OpIn", "OpP2", "OpI2", "Salt", "Comm"}
            tabella.Columns.Add(colonna)
        Next
        tabella.Rows.Add(New Object() {"1", "1", "1"}.Concat(campi.Take(9)).ToArray())
        Assert.Equal(riga, db2txt.ConvertV(tabella)(0))
    End Sub

    ''' <summary>
    ''' Un indice ST senza punto decimale nei campi della riga si scrive con quattro decimali.
    ''' </summary>
    <Fact>
    Public Sub IndiceSTInteroSiScriveConQuattroDecimali()
        Dim riga As String = Nothing
        Assert.Empty(Ambiente.MessaggiDurante(Sub() riga = db2txt.ConvertR({"KK", "1", "ST", "3", "S", "DA", "00/00/2020", "", ""}), True))
        Assert.Equal("KK(1) = Storico(ST(3.0000), ""00/00/2020"")", riga)
    End Sub

End Class
