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
        Return AppDomain.CurrentDomain.ExecuteAssembly(Environ("XUNIT_CONSOLE"), argomenti.ToArray())
    End Function
End Module
