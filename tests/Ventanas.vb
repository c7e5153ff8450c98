Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test on a thread of its own with the main window shown, and answers the modal windows that
''' the program opens (file dialogs, messages, the about box), since each one blocks that thread.
''' </summary>
Module Ventanas
    Public ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), "MelteDex.Tests")
    Public ReadOnly Salida As String = AppDomain.CurrentDomain.BaseDirectory

    Sub New()
        ' The program's settings and Mono's certificate stores go to this folder, not to the user's.
        Directory.CreateDirectory(Carpeta)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Carpeta)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Carpeta)
    End Sub

    Function Dato(ByVal nombre As String) As String
        Return Path.Combine(Salida, "data", nombre)
    End Function

    Function Temporal(ByVal nombre As String, Optional ByVal texto As String = Nothing) As String
        Dim ruta As String = Path.Combine(Carpeta, nombre)
        File.Delete(ruta)
        If texto IsNot Nothing Then File.WriteAllText(ruta, texto)
        Return ruta
    End Function

    ' One thread runs every test's windows: under Mono the form thread's context posts to the thread
    ' that first created it.
    Private ReadOnly trabajos As New Concurrent.BlockingCollection(Of Action)
    Private hilo As Thread

    Sub ConVentana(ByVal prueba As Action(Of MainForm))
        Dim fallo As Exception = Nothing
        Dim hecho As New ManualResetEventSlim
        For intento As Integer = 1 To 3
            If hilo IsNot Nothing Then Exit For
            Dim listo As New ManualResetEventSlim
            Dim nuevo As New Thread(Sub()
                                        listo.Set()
                                        For Each trabajo As Action In trabajos.GetConsumingEnumerable()
                                            trabajo()
                                        Next
                                    End Sub)
            nuevo.IsBackground = True
            nuevo.SetApartmentState(ApartmentState.STA)
            Using ExecutionContext.SuppressFlow()
                nuevo.Start()
            End Using
            ' Under Mono a new thread now and then never runs: then another is started.
            If listo.Wait(5000) Then hilo = nuevo
        Next
        Assert.True(hilo IsNot Nothing, "el hilo de las ventanas no arranca")
        trabajos.Add(Sub()
                         Dim f As MainForm = Nothing
                         Try
                             f = New MainForm()
                             f.Show()
                             prueba(f)
                         Catch ex As Exception
                             fallo = ex
                         Finally
                             If f IsNot Nothing Then f.Dispose() ' Dispose, unlike Close, does not reach CerrarAplicacion
                             Application.DoEvents() ' the window leaves the screen
                             hecho.Set()
                         End Try
                     End Sub)
        Assert.True(hecho.Wait(60000), "la prueba quedó bloqueada")
        If fallo IsNot Nothing Then ExceptionDispatchInfo.Capture(fallo).Throw()
    End Sub

    Sub Esperar(ByVal condicion As Func(Of Boolean))
        Dim limite As Date = Date.Now.AddSeconds(20)
        While Not condicion()
            Assert.True(Date.Now < limite, "tiempo agotado")
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    ' Each action answers the next modal window that opens, in turn.
    Sub Responder(ByVal ParamArray acciones As Action(Of Form)())
        Dim anterior As Form = Nothing
        Dim paso As Integer = 0
        Dim reloj As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub()
                                   Dim modal As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(v) v.Modal AndAlso v.Visible)
                                   If modal Is Nothing OrElse modal Is anterior Then Return
                                   anterior = modal
                                   paso += 1
                                   If paso = acciones.Length Then reloj.Dispose()
                                   acciones(paso - 1)(modal)
                               End Sub
        reloj.Start()
    End Sub

    ' Types ruta as the file name in a file dialog and accepts it.
    Function Elegir(ByVal ruta As String) As Action(Of Form)
        Return Sub(dialogo)
                   dialogo.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = ruta
                   dialogo.AcceptButton.PerformClick()
               End Sub
    End Function

    ' Keeps the text of a message box in avisos and closes it.
    Function Aceptar(ByVal avisos As List(Of String)) As Action(Of Form)
        Return Sub(caja)
                   avisos.Add(CStr(caja.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(caja)))
                   caja.AcceptButton.PerformClick()
               End Sub
    End Function

    ' Loads a signature file through "Cargar archivo de firma", answering the messages it shows.
    Sub Cargar(ByVal f As MainForm, ByVal ruta As String, Optional ByVal avisos As List(Of String) = Nothing)
        If avisos Is Nothing Then
            Responder(Elegir(ruta))
        Else
            Responder(Elegir(ruta), Aceptar(avisos))
        End If
        f.LoadCertButton.PerformClick()
        Esperar(Function() f.SaveCertButton.Enabled OrElse (avisos IsNot Nothing AndAlso avisos.Count > 0))
    End Sub
End Module
