Imports System.Data.SqlClient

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
        Assert.Equal("APWGEN", GlobGen.Database)
        Assert.Equal("APWCORRENTE", GlobEro.Database)
        ' A_TBConf SCEsteso = 1 sull'archivio corrente: voci fino a 9999.
        Assert.Equal(9999, MaxVoci)
        CaricamentoTabelle.dp = CaricamentoTabelle.CaricaDP(1)
        CaricamentoTabelle.vm = CaricamentoTabelle.CaricaVM(1)
        Assert.True(CaricamentoTabelle.dp.GetLength(0) > 0)
        Assert.Contains("PAGA BASE", Enumerable.Range(0, CaricamentoTabelle.vm.GetLength(0)).Select(Function(i) CStr(CaricamentoTabelle.vm(i, 2))))
    End Sub

    <Fact>
    Public Sub RegistraEventoLasciaLaSuaRiga()
        RegistraEvento(E_Eventi.Reg_ModificaSC, 1, 7)
        Using cmd As New SqlCommand("SELECT Descrizione FROM A_RegistroEventi WHERE Operazione = @op ORDER BY IDEvento DESC", GlobGen)
            cmd.Parameters.AddWithValue("@op", CInt(E_Eventi.Reg_ModificaSC))
            Assert.Equal("Erogante: 001 - Percipiente: 00007", cmd.ExecuteScalar())
        End Using
    End Sub

End Class
