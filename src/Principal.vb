''' <summary>
''' Entry point. It shows the welcome dialog or the main window, and ends the program.
''' </summary>
Module Principal
    <STAThread()> _
    Public Sub Main()
        ' Dialog1_Load sets it too, but Dialog1 is skipped once the welcome is turned off.
        MainForm.directorioAyuda.Text = Application.StartupPath
        If My.MySettings.Default.VerExplicacion Then
            Dialog1.ShowDialog()
        Else
            MainForm.ShowDialog()
        End If
    End Sub
    'Cerramos la aplicación
    Public Sub CerrarAplicacion()
        End
    End Sub
End Module
