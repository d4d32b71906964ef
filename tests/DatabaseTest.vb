''' <summary>
''' La connessione come la apre il programma all'avvio, contro il server sostitutivo e i dati
''' d'esempio.
''' </summary>
Public Class DatabaseTest

    Public Sub New()
        Ambiente.Prepara()
    End Sub

    <Fact>
    Public Sub StartConnectionApreICataloghiEImpostaMaxVoci()
        Operation.startConnection()
        ' A_TBConf SCEsteso = 1 sull'archivio corrente: voci fino a 9999.
        Assert.Equal(9999, MaxVoci)
        CaricamentoTabelle.dp = CaricamentoTabelle.CaricaDP(1)
        CaricamentoTabelle.vm = CaricamentoTabelle.CaricaVM(1)
        Assert.True(CaricamentoTabelle.dp.GetLength(0) > 0)
        Assert.Contains("PAGA BASE", Enumerable.Range(0, CaricamentoTabelle.vm.GetLength(0)).Select(Function(i) CStr(CaricamentoTabelle.vm(i, 2))))
    End Sub

End Class
