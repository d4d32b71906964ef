''' <summary>
''' I test partono come la procedura AlaPagPlus avvia il programma: con "IDUtente,CodErogante" sulla
''' riga di comando (run.sh passa "1,1"), così SistemaElaborazione.init li legge con Command(). Il
''' runner di xunit gira nello stesso processo; il suo percorso e i suoi argomenti arrivano
''' dall'ambiente.
''' </summary>
Module Avvio
    Function Main() As Integer
        Dim argomenti As New List(Of String) From {GetType(Avvio).Assembly.Location, "-parallel", "none", "-noappdomain"}
        argomenti.AddRange(Environ("XUNIT_ARGS").Split({" "c}, StringSplitOptions.RemoveEmptyEntries))
        Dim esito = AppDomain.CurrentDomain.ExecuteAssembly(Environ("XUNIT_CONSOLE"), argomenti.ToArray())
        ' Le finestre rimaste si chiudono qui: lasciate ai finalizzatori dell'uscita, Mono le
        ' smonta in ordine sparso e può fallire dopo che i test sono finiti.
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Return esito
    End Function
End Module
