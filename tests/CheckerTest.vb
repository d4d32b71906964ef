Public Class CheckerTest

    <Fact>
    Public Sub RigaDiCommentoEAccettata()
        Assert.NotEqual("E", Checker.syntax(1, "' commento"))
    End Sub

End Class
