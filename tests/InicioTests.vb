Imports System.Diagnostics
Imports System.Threading

''' <summary>
''' The start and Archivo > Salir as a user sees them: the program runs in a process of its own,
''' driven with xdotool, since leaving its main window ends the process.
''' </summary>
Public Class InicioTests
    Private ReadOnly ajustes As String = Path.Combine(Carpeta, "inicio")

    <Fact>
    Sub Inicio_BienvenidaSaltarYNoVolverAMostrar()
        If Directory.Exists(ajustes) Then Directory.Delete(ajustes, True)
        ' Continuar steps through the five pages, then opens the main window.
        Sesion(Sub()
                   For pagina As Integer = 1 To 5
                       Pulsar("Continuar")
                   Next
               End Sub)
        Sesion(Sub() Pulsar("Saltar"))
        ' With the box ticked, Continuar saves the choice: the next start opens the main window.
        Sesion(Sub()
                   Pulsar("No volver a mostrar al inicio")
                   Pulsar("Continuar")
               End Sub)
        Sesion(Sub() Assert.Equal("", Xdotool("search", "--onlyvisible", "--name", "^Bienvenido$")))
    End Sub

    ' Starts the program, runs pasos, waits for the main window and leaves through Archivo > Salir.
    Private Sub Sesion(ByVal pasos As Action)
        Dim inicio As New ProcessStartInfo("mono", """" & Path.Combine(Salida, "MelteDex.exe") & """") With {.UseShellExecute = False}
        inicio.EnvironmentVariables("XDG_DATA_HOME") = ajustes
        Using programa As Process = Process.Start(inicio)
            Try
                Ventana("Bienvenido|MelteDex")
                pasos()
                Xdotool("windowfocus", Ventana("MelteDex"))
                Xdotool("key", "alt+a")
                Thread.Sleep(300)
                Xdotool("key", "Down", "Return")
                Assert.True(programa.WaitForExit(10000), "Salir no cierra el programa")
                Assert.Equal(0, programa.ExitCode)
            Finally
                If Not programa.HasExited Then programa.Kill()
            End Try
        End Using
    End Sub

    ' Waits for a visible window (a form or a button) named so, and gives its id.
    Private Function Ventana(ByVal nombre As String) As String
        Dim limite As Date = Date.Now.AddSeconds(20)
        Do
            Dim id As String = Xdotool("search", "--onlyvisible", "--name", "^(" & nombre & ")$")
            If id <> "" Then Return id.Split(CChar(vbLf))(0)
            Assert.True(Date.Now < limite, "no aparece " & nombre)
            Thread.Sleep(200)
        Loop
    End Function

    Private Sub Pulsar(ByVal boton As String)
        Xdotool("mousemove", "--window", Ventana(boton), "5", "5", "click", "1")
        Thread.Sleep(300)
    End Sub

    Private Function Xdotool(ByVal ParamArray argumentos As String()) As String
        Dim orden As New ProcessStartInfo("xdotool", String.Join(" ", argumentos.Select(Function(a) """" & a & """"))) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using xdo As Process = Process.Start(orden)
            Dim salida As String = xdo.StandardOutput.ReadToEnd()
            xdo.WaitForExit()
            Return salida.Trim()
        End Using
    End Function
End Class
