Imports System
Imports System.Data
Imports System.Drawing
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports Org.BouncyCastle.Cms
Imports Org.BouncyCastle.Asn1

''' <summary>
''' Main window. It loads a PKCS#7 signature file and shows the verification result, signature and
''' signed digest. It also hashes a chosen file to compare with that digest.
''' </summary>
Public Class MainForm
    Private digest As Org.BouncyCastle.Crypto.IDigest
    Private digestName As String
    Private instanciaVerificacion As VerificadorCertificados = New VerificadorCertificados
    Private output As Byte()
    Private PKCS7Data As Byte() 'Contendrá los datos firmados (el contenido) recuperado del archivo

    'Declaramos una variable de tipo WaitForm
    Private Wait As WaitForm 'No la instanciamos, ya que la mostraremos un instante y la ocultaremos
    'Declaramos la variable de planificación del tratamiento en otro HILO
    Private llamada As TratamientoBack
    'Declaramos variables auxiliares
    Dim stateTemp As Boolean
    Dim stateWait As Boolean
    'Para acceder a la configuraciones del usuario
    Dim configuracion As My.MySettings = New My.MySettings
    'Declaramos una variable privada para emplear los eventos del timer
    Private WithEvents tmrEspera As New System.Windows.Forms.Timer()
    'Declaramos una variable privada para decidir si mostrar o no la ventana de espera
    Private activaBarra As Boolean = False
    'Declaramos una variable privada que guarda el valor de progreso en el proceso en 2do plano
    Private valor As Long
    'Declaramos una variable privada que guarda el archivo que se desea comparar
    Private archComp As OpenFileDialog
    'Declaramos una variable privada que guarda la ruta del archivo que contiene la firma
    Private rutaFirma As String

#Region "Tipos"
    ''' <summary>
    ''' Outcome of the verification. manejoPKCS7Data colours MainBox by it.
    ''' </summary>
    Public Enum colorpropio
        Valido = 0
        Problemas_Tiempo = 1
        Problemas_Tipo2 = 2
        Incierto = 3
        Invalido = 4
    End Enum
    ''' <summary>
    ''' Result of comprobacionesExtra. Fallo stops the display, and only RSA yields a shown digest.
    ''' </summary>
    Public Enum resultado
        RSA = 0
        DSA = 1 'No soporta desencriptado por BouncyCastle!
        Otros = 2
        Fallo = 3
    End Enum
#End Region

#Region "Botones"
    Private Sub LoadCertButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LoadCertButton.Click
        Dim dlgAbrir As OpenFileDialog = New OpenFileDialog()
        dlgAbrir.Filter = "Archivo de firma PKCS7 (*.p7b; *.p7s; *.p7m)|*.p7b; *.p7s; *.p7m"
        If (dlgAbrir.ShowDialog <> DialogResult.OK) Then Exit Sub 'Chequeamos q. no le haya dado a cancelar

        'Limpiamos los cuadros de texto y desactivamos botones
        CompareButton.Enabled = False
        SaveCertButton.Enabled = False
        ShowCertButton.Enabled = False
        HashBox.Text = ""
        HashFileBox.Text = ""
        HashAlgBox.Text = ""
        SignatureBox.Text = ""
        SignatureAlgBox.Text = ""
        Me.Refresh()

        'Realizaremos las tareas de forma planificada para que se actualice progresivamente el RichTextBox
        Dim datInit As TratamientoBack.InicioTratamiento = New TratamientoBack.InicioTratamiento(AddressOf leerPKCS7Data) 'Creamos una referencia al delegado
        Dim datCallBack As TratamientoBack.RetornaTratamiento = New TratamientoBack.RetornaTratamiento(AddressOf manejoPKCS7Data)
        'Definimos una variable que tendrá la ruta del archivo de firma (sólo por si fuera el formato TXT o si se va a leer en la llamada)
        rutaFirma = dlgAbrir.FileName
        ' leerPKCS7Data closes this stream once it has read it.
        Dim flujo As Stream = dlgAbrir.OpenFile
        Dim llamadaLectura As TratamientoBack = New TratamientoBack(datInit, datCallBack, flujo) 'Creamos el objeto para la ejecución en segundo plano
        llamadaLectura.Start()
        Me.Refresh()
    End Sub
    Private Sub SaveCertButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveCertButton.Click
        Dim dlgGuardar As SaveFileDialog = New SaveFileDialog()
        dlgGuardar.Filter = "Archivo de certificado X509 (*.crt)|*.crt"
        If (dlgGuardar.ShowDialog <> DialogResult.OK) Then Exit Sub 'Chequeamos q. no le haya dado a cancelar

        Dim flujo As Stream = dlgGuardar.OpenFile
        ' X509ContentType.Cert exports the certificate alone in DER form.
        Dim datos As Byte() = instanciaVerificacion.X509_forVerify.Export(X509ContentType.Cert)
        flujo.Write(datos, 0, datos.Length)
        flujo.Close()
    End Sub
    Private Sub ShowCertButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowCertButton.Click
        X509Certificate2UI.DisplayCertificate(instanciaVerificacion.X509_forVerify)
    End Sub
    Private Function leerPKCS7Data(ByVal fileId As Object) As Object
        Dim datos As Byte() = Nothing
        Dim datosPEM As Byte() = Nothing
        Dim textoFirma As String
        Dim flujoArchivo As Stream = CType(fileId, Stream)
        ' The buffer covers the whole file, whose length must fit in an Integer. An empty file
        ' gives an empty array and skips the read loop.
        ReDim PKCS7Data(CInt(flujoArchivo.Length - 1))
        Dim numBytesToRead As Integer = PKCS7Data.Length
        'Chequeamos el número de bytes a leer
        If (numBytesToRead > 20000) Then
            MsgBox("Se está tratando de abrir un archivo de gran extensión, podría producirse algún retardo", MsgBoxStyle.Information, "Información")
        End If

        Dim numBytesRead As Integer = 0
        Dim n As Integer
        Try
            ' Read may return fewer bytes than asked, so reading continues at offset numBytesRead
            ' until the array is full or the stream ends.
            While numBytesToRead > 0
                n = CInt(fileId.Read(PKCS7Data, numBytesRead, numBytesToRead)) 'Leemos a través del tamaño
                If n = 0 Then Exit While 'Llegamos al final y no hay datos escritos!
                numBytesRead = numBytesRead + n
                numBytesToRead = numBytesToRead - n
            End While
            fileId.Close() 'Cerramos el flujo
        Catch exc As Exception
            MsgBox("Ha ocurrido un error al leer los datos firmados", MsgBoxStyle.Exclamation, "Error imprevisto")
            End
        End Try

        'Leemos el PKCS7 en formato Base64
        Try
            Me.UseWaitCursor = True
            Dim codificacion As ASCIIEncoding = New ASCIIEncoding()
            ' ASCII decoding turns the bytes into text for the Base64 and PEM tests; bytes above
            ' 127 become "?".
            textoFirma = codificacion.GetString(PKCS7Data)
        Catch exc As Exception
            MsgBox("Problemas al intentar leer el archivo de firma indicado. Puede ser debido al gran tamaño", MsgBoxStyle.Information, "Error imprevisto")
            Me.UseWaitCursor = False
            Return Nothing 'Salimos -> Fallo parcial prematuro <--------------------------------------------
        End Try
        Me.UseWaitCursor = False

        Dim bFormatoB64 As Boolean = False
        Dim bFormatoPEM As Boolean = False
        Try
            ' Convert.FromBase64String skips spaces and line breaks, so plain Base64 split over
            ' lines is accepted here. PEM armour lines contain dashes and fail here, which sends
            ' them to the PEM parser below.
            datos = Convert.FromBase64String(textoFirma)
            bFormatoB64 = True 'Es formato CRUDO y puede ser DER
        Catch exc As Exception
            bFormatoB64 = False
        End Try

        'Si no se estableció el DER, intentamos acceder como si fuera PEM (podría darse el caso q. no hubiéramos podido con la codificación anterior)
        If (bFormatoB64 = False) Then
            Try 'Si falla, seguimos como originalmente: con la codificación ASN.1 DER (original) sobre el array completo
                Dim encodedStream As StringBuilder = New StringBuilder
                Dim cerrado As Boolean = False 'a false
                ' The PEM text is read again from rutaFirma because the stream was closed above.
                ' rutaFirma must still name the file chosen in LoadCertButton_Click.
                Using objStr As New StreamReader(rutaFirma)

                    Do
                        Dim linePEM As String = objStr.ReadLine
                        If linePEM Is Nothing Then cerrado = True
                        ' At end of file linePEM is Nothing, so IsMatch throws and the Catch below
                        ' clears bFormatoPEM; a file without a BEGIN/END pair therefore ends up as the
                        ' raw bytes. Only the label PKCS7 with at least three dashes on each side is
                        ' recognised.
                        If System.Text.RegularExpressions.Regex.IsMatch(linePEM, "^[\s]*[-]{3,}BEGIN PKCS7[-]{3,}[\s]*$") Then
                            bFormatoPEM = True
                            ' A later BEGIN line discards what was collected, so the block kept is the
                            ' one just before the first END.
                            encodedStream = New StringBuilder 'Reinicializamos la cadena
                        ElseIf System.Text.RegularExpressions.Regex.IsMatch(linePEM, "^[\s]*[-]{3,}END PKCS7[-]{3,}[\s]*$") And (bFormatoPEM = True) Then
                            cerrado = True : Exit Do 'Hemos terminado de almacenar la cadena
                        ElseIf bFormatoPEM = True Then
                            encodedStream.Append(linePEM) : encodedStream.AppendLine() 'Añadimos los datos
                        End If
                        If cerrado = True Then Exit Do
                    Loop
                End Using
                If (bFormatoPEM = True) Then
                    Dim dato As String = encodedStream.ToString
                    datosPEM = Convert.FromBase64String(dato) : End If
            Catch exc As Exception
                bFormatoPEM = False
            End Try
        End If

        'Devolvemos el formato
        If (bFormatoPEM = True) Then
            Return datosPEM
        ElseIf (bFormatoB64 = True) Then
            Return datos
        Else : Return PKCS7Data
        End If

    End Function
    Private Sub manejoPKCS7Data(ByVal O As Object)
        '---- COMPROBAMOS EL PKCS7 EN CONJUNTO -----
        Dim colorAviso As colorpropio
        Dim verificado As Boolean
        Dim Seg As Seguridad = New Seguridad()
        Dim encabezado As SignerInformation = Nothing
        Dim respuesta As String = Nothing
        Dim certificado As Org.BouncyCastle.X509.X509Certificate = Nothing
        'Entrega de resultados (en HILO PRINCIPAL aquí) -> Verificación general del sellado digital, en relación con el árbol de certificación
        Try
            verificado = Seg.procedimientoVerificacion(O, instanciaVerificacion, encabezado, certificado, colorAviso, respuesta) 'encabezado y certificado no se inicia
            'Mostramos resultados
            If (verificado = True) Then
                MainBox.Clear()
                'Manejo del color de la advertencia
                Select Case colorAviso
                    Case colorpropio.Valido
                        MainBox.BackColor = Color.FromArgb(200, 235, 200)
                    Case colorpropio.Problemas_Tiempo
                        MainBox.BackColor = Color.Orange
                    Case colorpropio.Incierto
                        MainBox.BackColor = Color.Yellow
                End Select
                MainBox.Rtf = respuesta
                SaveCertButton.Enabled = True
                ShowCertButton.Enabled = True
            Else : Exit Sub 'Salimos del procedimiento si no salió bien
            End If
            'Verificaciones básicas adicionales
            Dim algFirma As String = Nothing
            ' This local hides the field Me.digest. doDigest uses the field and shares only
            ' digestName with this method.
            Dim digest As Byte() = Nothing
            'Realizamos las comprobaciones extra respecto al Hash (es posible que no les de tiempo a darnos nada!)
            Dim res As resultado = Seg.comprobacionesExtra(encabezado, certificado, digest, digestName, algFirma)
            If (res <> resultado.Fallo) Then
                'Mostramos los resultados en pantalla
                SignatureBox.Text = ToHex(encabezado.GetSignature())
            Else : Exit Sub 'Salimos de la rutina de inmediato si no se pudo establecer la firma
            End If
            SignatureAlgBox.Text = algFirma
            ' For DSA and Otros HashBox stays empty, so showDigest cannot report a match for any
            ' file, although CompareButton is still enabled below.
            Select Case res
                Case resultado.RSA
                    HashBox.Text = ToHex(digest)
                    HashAlgBox.Text = digestName
                Case resultado.DSA
                    MsgBox("Se ha empleado DSA como algoritmo de encriptación, por lo que no podemos mostrar el resumen desencriptado", MsgBoxStyle.Information, "Aviso informativo")
                Case resultado.Otros
                    MsgBox("No se ha empleado RSA como algoritmo de encriptación, por lo que no podemos mostrar el resumen desencriptado", MsgBoxStyle.Information, "Aviso informativo")
            End Select
            'Estado final de los controles
            CompareButton.Enabled = True
        Catch exc As Exception
            MsgBox("Ha ocurrido un error imprevisto", MsgBoxStyle.Exclamation, "Error imprevisto")
            Exit Sub 'Salimos del procedimiento si no salió bien
        End Try
    End Sub
    Private Function doDigest(ByVal fileId As Object) As Object
        '-> DECODIFICAMOS EL ÁRBOL COMPLETO, EN PRIMER PLANO, DE LA FANTÁSTICA FORMA PROPUESTA EN BOUNCYCASTLE (por partes)
        Dim cad As Org.BouncyCastle.Cms.CmsSignedHelper = New CmsSignedHelper()
        'Instanciamos el digester (un array de bytes random donde se almacena la extracción y la operación de hashing que escogimos con el digestName -> string)
        Me.digest = cad.GetDigestInstance(digestName) ' el digestName se hereda del proceso de verificación original
        ' Sized to the chosen hash's output length; showDigest reads this field after DoFinal.
        Me.output = New Byte(digest.GetDigestSize - 1) {}
        Dim n As Long

        'Variables necesarias para la ventana de espera
        Dim longitud As Long = CLng(fileId.Length)
        If longitud = 0 Then longitud = 1
        Dim r As Long = 0
        Dim totalByte As Integer
        Dim temp As Integer = 0

        'Leemos el archivo con la longitud siguiente
        Dim numBytesToRead As Integer = 65536 '--> Byte[] => (64 K)
        Dim fileData As Byte() = New Byte(numBytesToRead - 1) {}

        'Reinicializamos y manejamos el Digester
        digest.Reset()
        Do
            n = CLng(fileId.Read(fileData, 0, fileData.Length)) 'Llenamos el flujo desde el inicio
            If (n > 0) Then
                r = r + n
                digest.BlockUpdate(fileData, 0, CInt(n)) 'Almacenamos los datos
            End If
            'Cálculo para la ventana de espera
            totalByte = CInt(((r * 100) / longitud))
            ' Only a rise is reported, so at most 100 progress calls are made however large the
            ' file is.
            If (temp < totalByte) Then
                llamada.Report(AddressOf comunicacion, totalByte)
                temp = totalByte
            End If
        Loop Until n = 0
        digest.DoFinal(output, 0) 'Guardamos en la salida estática

        Return output
    End Function
    Private Sub showDigest(ByVal O As Object)
        Dim hashFichero As String = ToHex(output)
        'True, comparamos el Hash del certificado con el del archivo que hemos abierto para ver si coinciden (True o False)
        CompareButton.Enabled = True
        Me.UseWaitCursor = False
        'Mostramos el resultado de la comparación
        HashFileBox.Text = hashFichero
        'Comparamos los hash s.b.
        If (hashFichero = HashBox.Text) Then
            HashFileBox.BackColor = Color.LightGreen
            SuccessBox.Text = "La comparación ha sido exitosa." & Environment.NewLine & _
            "El archivo """ & archComp.FileName & """ corresponde a esta firma digital." 'Por si acaso
            SuccessBox.ForeColor = Color.Black
        Else
            HashFileBox.BackColor = Color.OrangeRed
            SuccessBox.Text = "La comparación ha sido FALLIDA." & Environment.NewLine & _
            "El archivo """ & archComp.FileName & """ no se corresponde a esta firma digital o se ha alterado el archivo de firma."
            SuccessBox.ForeColor = Color.Maroon
        End If
    End Sub
    Private Sub CompareButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompareButton.Click
        '-> LEEMOS EL ARCHIVO DE DATOS PARA COMPROBAR
        Dim fileComp As OpenFileDialog = New OpenFileDialog()
        fileComp.Filter = "Todos los archivos (*.*)|*.*"
        If (fileComp.ShowDialog <> DialogResult.OK) Then Exit Sub 'Chequeamos q. no le haya dado a cancelar

        Wait = New WaitForm    '-> Instanciamos la ventana que necesitamos en pantalla, las secundarias las instanciaremos en el Formulario Principal
        Wait.FormBorderStyle = FormBorderStyle.FixedDialog '-> Definimos el formborder de la ventana de espera
        ' Resets the wait-window flags so comunicacion treats the next report as the start of a
        ' new run.
        stateTemp = False : stateWait = False '-> Sólo la previsión
        archComp = fileComp '-> Definimos la variable global con los datos del archivo que leeremos
        Dim flujo As Stream = fileComp.OpenFile() '-> Recuperamos el flujo completo del archivo en formato STREAM
        'Deshabilitamos el botón hasta que termine este proceso
        CompareButton.Enabled = False
        llamada = New TratamientoBack(AddressOf doDigest, AddressOf showDigest, flujo)
        Me.UseWaitCursor = True
        llamada.Start()
        Me.Refresh() ' Formulario, no pantalla
    End Sub
    Private Sub comunicacion(ByVal O As Object)
        valor = CInt(O)
        ' The first report of a run starts a one-second timer. The wait window appears only after
        ' it fires, so short hashes never show it.
        If stateTemp = False Then
            stateTemp = True
            activaBarra = False
            iniciaTimer()
        End If

        If activaBarra = True Then
            Dim iniX As Integer = CInt((Me.Width / 2) + Me.Location.X - (Wait.Width / 2))
            ' Dividing by 2.2 instead of 2 puts the window slightly above the form's centre.
            Dim iniY As Integer = CInt((Me.Height / 2.2) + Me.Location.Y - (Wait.Height / 2))
            Wait.Location = New Point(iniX, iniY)
            ' If the run is past 60% when the timer fires, the window is not shown, though its bar
            ' still gets the value.
            If valor < 61 Then Wait.Show()
        End If

        If activaBarra = True Then
            Wait.ProgressBar1.Value = CInt(valor)
            ' At 100 the flags are reset for the next run and the window is closed. A closed form
            ' is disposed, so CompareButton_Click must create a new WaitForm for each run.
            If valor = 100 Then
                stateTemp = False : activaBarra = False
                Wait.Close()
            End If
        End If

    End Sub
    Public Sub iniciaTimer()
        tmrEspera.Interval = 1000
        tmrEspera.Enabled = True
        tmrEspera.Start()
    End Sub
    Private Sub tmrEspera_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrEspera.Tick
        ' The timer is one-shot: it stops on its first tick.
        tmrEspera.Enabled = False
        activaBarra = True
    End Sub
#End Region

    Private Function ToHex(ByVal datos As Byte()) As String
        Dim cadenaHex As StringBuilder = New StringBuilder(datos.Length * 2)
        For i As Integer = 0 To datos.Length - 1
            ' Each byte becomes two uppercase hex digits, high nibble first, so 10 gives "0A" and
            ' 255 gives "FF". showDigest compares these strings directly.
            cadenaHex.Append((datos(i) \ 16).ToString("X") + (datos(i) Mod 16).ToString("X"))
        Next i
        Return cadenaHex.ToString()
    End Function

    Private Sub AcercaDeMelteDexFreeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AcercaDeMelteDexFreeToolStripMenuItem.Click
        AboutBox.ShowDialog()
    End Sub
    'Cerrar el programa!
    Private Sub MainForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Principal.CerrarAplicacion()
    End Sub
    Private Sub SalirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripMenuItem.Click
        Principal.CerrarAplicacion()
    End Sub

    Private Sub AyudaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AyudaToolStripMenuItem1.Click
        Try
            'Ayuda no dinámica
            Dim directorioAyFin As String = (directorioAyuda.Text + "\Ayuda\AyudaXF.chm")
            Help.ShowHelp(Me, directorioAyFin)
        Catch exc2 As Exception
            MsgBox("No se ha podido mostrar la ayuda dinámica", MsgBoxStyle.Information, "Problema con la ayuda")
        End Try
    End Sub

    Private Sub VolverMostrarBienvenidaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolverMostrarBienvenidaToolStripMenuItem.Click
        configuracion.VerExplicacion = True
        configuracion.Save()
        MsgBox("La próxima vez que inicie la aplicación volverá a aparecer el diálogo de bienvenida", MsgBoxStyle.Information, "Información")
    End Sub

End Class
