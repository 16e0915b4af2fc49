Public Class HelpTests
    <Fact>
    Public Sub HelpHandsThePageOfEachLanguage()
        Arrenca()
        ' A browser first on PATH that writes down the path it is handed.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "fenviRio-navegador")
        Dim rebut As String = dir & "/rebut.txt"
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(dir & "/IExplore.exe", "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > """ & rebut & ".tmp"" && mv """ & rebut & ".tmp"" """ & rebut & """" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & dir & "/IExplore.exe").WaitForExit()
        Dim path As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", dir & ":" & path)
        Dim idiomaInici As String = Idioma
        Try
            For Each pagina() As String In {New String() {"ESPAÑOL", "ayuda.html"}, New String() {"ENGLISH", "help.html"}, New String() {"CATALA", "ajuda.html"}}
                IO.File.Delete(rebut)
                Idioma = pagina(0)
                Comença(Sub() General.ajuda())
                Espera(Function() IO.File.Exists(rebut))
                Dim fitxer As String = IO.File.ReadAllText(rebut).Replace("\", "/")
                Assert.Equal(ruta & "ajuda/" & pagina(1), fitxer)
                Assert.True(IO.File.Exists(fitxer))
            Next
        Finally
            Idioma = idiomaInici
            Environment.SetEnvironmentVariable("PATH", path)
        End Try
    End Sub
End Class
