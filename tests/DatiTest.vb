''' <summary>
''' Il data set AppEro contro il server sostitutivo: una riga di codice scritta come la scrive il
''' salvataggio di Gestione Formule (Checker.syntax, Parser.parsa_riga, Z_SCaRiTableAdapter.Insert)
''' si rilegge uguale come la carica l'editor (GetDataBy11, db2txt.ConvertV). Usa la voce 900
''' dell'erogante 001 e poi ne cancella le righe.
''' </summary>
Public Class DatiTest

    Public Sub New()
        Ambiente.Prepara()
    End Sub

    <Fact>
    Public Sub RigaScrittaConInsertSiRileggeUguale()
        Dim righe As New AppEroTableAdapters.Z_SCaRiTableAdapter
        righe.Connection.ConnectionString = GlobConnString
        Dim riga = "IF KA(1) = ""A B"" GOTO 004 'nota"
        Try
            Dim campi = Parser.parsa_riga(riga, Checker.syntax(1, riga))
            righe.Insert(1, 900, 1, campi(0), campi(1), campi(2), campi(3), campi(4), campi(5), campi(6), campi(7), campi(8))
            Assert.Equal(riga, db2txt.ConvertV(righe.GetDataBy11(1, 900))(0))
        Finally
            righe.DeleteRighe(1, 900)
        End Try
    End Sub

End Class
