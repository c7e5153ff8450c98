Namespace My.Resources
    ''' <summary>
    ''' Reads Resources.resx: Dialog1's welcome pages and the menu and banner art.
    ''' </summary>
    Friend Module Resources
        Friend ReadOnly Property ResourceManager As New Global.System.Resources.ResourceManager("MelteDex.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property saludo As String = ResourceManager.GetString("saludo")
        Friend ReadOnly Property saludo2 As String = ResourceManager.GetString("saludo2")
        Friend ReadOnly Property saludo3 As String = ResourceManager.GetString("saludo3")
        Friend ReadOnly Property saludo4 As String = ResourceManager.GetString("saludo4")
        Friend ReadOnly Property saludo5 As String = ResourceManager.GetString("saludo5")
        Friend ReadOnly Property volver As Global.System.Drawing.Bitmap = CType(ResourceManager.GetObject("volver"), Global.System.Drawing.Bitmap)
        Friend ReadOnly Property salir As Global.System.Drawing.Bitmap = CType(ResourceManager.GetObject("salir"), Global.System.Drawing.Bitmap)
        Friend ReadOnly Property ayuda As Global.System.Drawing.Bitmap = CType(ResourceManager.GetObject("ayuda"), Global.System.Drawing.Bitmap)
        Friend ReadOnly Property acercade As Global.System.Drawing.Bitmap = CType(ResourceManager.GetObject("acercade"), Global.System.Drawing.Bitmap)
        Friend ReadOnly Property cuadrobienvenida_firma As Global.System.Drawing.Bitmap = CType(ResourceManager.GetObject("cuadrobienvenida_firma"), Global.System.Drawing.Bitmap)
    End Module
End Namespace
