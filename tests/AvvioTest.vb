' Checks startup: two tests run Galrira.exe under mono in its own process and find its windows
' with xdotool, and the third uses the main window shown in this process by Ambiente.Principale;
' Ambiente.Prepara runs first so the server and its Server setting exist.
Imports System.IO

''' <summary>
''' L'avvio come lo fa la procedura AlaPagPlus: Galrira.exe in un processo suo, sotto lo stesso Xvfb
''' dei test; le finestre si cercano con xdotool.
''' </summary>
Public Class AvvioTest

    Private Function Avvia(argomenti As String) As Process
        Ambiente.Prepara()
        ' argomenti goes right after the exe path, so callers begin it with a space.
        Return Process.Start(New ProcessStartInfo("mono", Path.Combine(Ambiente.Radice, "src", "bin", "Debug", "Galrira.exe") & argomenti) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
    End Function

    Private Function Cerca(nome As String) As String
        ' --sync waits for a matching window; after 30 seconds timeout ends it, nothing is printed
        ' and ReadLine gives Nothing.
        Dim ricerca = Process.Start(New ProcessStartInfo("timeout", "30 xdotool search --sync --name """ & nome & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim finestra = ricerca.StandardOutput.ReadLine()
        ricerca.WaitForExit()
        Return finestra
    End Function

    <Fact>
    Public Sub ConIDUtenteECodEroganteSiApreLaFinestraPrincipale()
        Dim p = Avvia(" ""1,1""")
        Try
            Assert.NotNull(Cerca("ALAPAGPLUS - Sistema di calcolo - "))
        Finally
            p.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub SenzaArgomentiAvvisaETermina()
        Dim p = Avvia("")
        ' Anchored at both ends, so only a window titled exactly Galrira matches.
        Dim avviso = Cerca("^Galrira$")
        Assert.NotNull(avviso)
        ' The notice holds the process open until Return is pressed.
        Assert.False(p.HasExited)
        Process.Start("xdotool", "windowfocus --sync " & avviso & " key Return").WaitForExit()
        Assert.True(p.WaitForExit(20000))
    End Sub

    <Fact>
    Public Sub LaFinestraPrincipaleMostraUtenteArchivioEdErogante()
        Dim f = Ambiente.Principale()
        Assert.Equal("Erogante : 001 - Alfa Costruzioni S.r.l.", f.txtEroganteMain.Text)
        Assert.EndsWith("Mario Rossi", f.rbnlblUtente.Text)
        Assert.Equal("ARCHIVIO CORRENTE", f.rbnlblArchivio.Text)
    End Sub

End Class
