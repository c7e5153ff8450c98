Imports System.Drawing
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' The main window's jobs, run through its buttons and menus as a user runs them.
''' </summary>
Public Class MainFormTests
    ' SHA-256 of data/doc.txt, the file that data/doc.p7s signs without signed attributes.
    Private ReadOnly resumenDoc As String = BitConverter.ToString(SHA256.Create().ComputeHash(File.ReadAllBytes(Dato("doc.txt")))).Replace("-", "")

    ''' <summary>
    ''' The same signature is loaded as raw DER, as line-wrapped Base64 and as PEM armour around
    ''' that Base64, and every encoding must give the same signer, algorithm and digest.
    ''' </summary>
    <Fact>
    Sub CargarFirma_DerBase64YPem()
        ' InsertLineBreaks breaks the Base64 every 76 characters, so the loader must accept line
        ' breaks inside the encoded text, not only one unbroken line.
        Dim base64 As String = Convert.ToBase64String(File.ReadAllBytes(Dato("doc.p7s")), Base64FormattingOptions.InsertLineBreaks)
        Dim rutas As String() = {Dato("doc.p7s"), Temporal("base64.p7s", base64),
                                 Temporal("pem.p7s", "-----BEGIN PKCS7-----" & vbLf & base64 & vbLf & "-----END PKCS7-----" & vbLf)}
        ConVentana(Sub(f)
                       For Each ruta As String In rutas
                           Cargar(f, ruta)
                           Assert.Contains("Firmado por: Firmante", f.MainBox.Text)
                           Assert.NotEqual("", f.SignatureBox.Text)
                           Assert.Equal("RSA", f.SignatureAlgBox.Text)
                           ' doc.p7s carries no signed attributes, so the digest decrypted from
                           ' its RSA signature is the SHA-256 of doc.txt itself and can be checked
                           ' against resumenDoc.
                           Assert.Equal(resumenDoc, f.HashBox.Text)
                           Assert.Equal("SHA-256", f.HashAlgBox.Text)
                           ' The path is the assertion message, so a failure names the encoding
                           ' that broke.
                           Assert.True(f.CompareButton.Enabled AndAlso f.ShowCertButton.Enabled, ruta)
                       Next
                   End Sub)
    End Sub

    <Fact>
    Sub CargarFirma_ArchivoQueNoEsFirmaDaAvisoYSigue()
        ' An empty file passes as Base64, a text file as raw bytes, and certs.p7b holds no signer.
        Dim rutas As String() = {Temporal("vacio.p7s", ""), Temporal("texto.p7s", "Esto no es una firma"), Dato("certs.p7b")}
        ConVentana(Sub(f)
                       For Each ruta As String In rutas
                           Dim avisos As New List(Of String)
                           Cargar(f, ruta, avisos)
                           ' A one-item array checks both the exact wording and that exactly one
                           ' message box was answered: Responder stops after its second action.
                           Assert.Equal({"El archivo indicado no contiene una firma PKCS7 válida"}, avisos)
                           ' OrElse fails the check if either button is on after a bad file.
                           Assert.False(f.SaveCertButton.Enabled OrElse f.CompareButton.Enabled, ruta)
                       Next
                       ' A signature made without its signer's certificate is not checked.
                       Dim sinCertificado As New List(Of String)
                       ' This message differs from the malformed-file one, so a signature without
                       ' its signer's certificate must be told apart from a file that is not a
                       ' signature.
                       Cargar(f, Dato("sincert.p7s"), sinCertificado)
                       Assert.Equal({"El archivo indicado no contiene el certificado del firmante"}, sinCertificado)
                       Assert.False(f.SaveCertButton.Enabled OrElse f.CompareButton.Enabled)
                       ' No aviso list is passed because a good load shows no message; Cargar then
                       ' waits only for SaveCertButton, which also shows the window still works
                       ' after three failures.
                       Cargar(f, Dato("doc.p7s"))
                       Assert.Equal(resumenDoc, f.HashBox.Text)
                   End Sub)
    End Sub

    <Fact>
    Sub CargarFirma_VariosFirmantes()
        ConVentana(Sub(f)
                       ' Trusts the last signer, whose certificate the program saves.
                       Cargar(f, Dato("dos.p7s"))
                       Dim ruta As String = Temporal("sur.crt")
                       ' Responder is armed before the click because the save dialog is modal and
                       ' blocks this thread until the timer answers it.
                       Responder(Elegir(ruta))
                       f.SaveCertButton.PerformClick()
                       Using raices As New X509Store(StoreName.Root, StoreLocation.CurrentUser)
                           raices.Open(OpenFlags.ReadWrite)
                           raices.Add(New X509Certificate2(ruta))
                       End Using
                       ' The report names every signer, and the untrusted first one sets the colour.
                       Cargar(f, Dato("dos.p7s"))
                       Assert.Contains("Firmado por: Otro firmante", f.MainBox.Text)
                       Assert.Contains("Firmado por: Firmante {Sur}", f.MainBox.Text)
                       Assert.Equal(Color.Yellow, f.MainBox.BackColor)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Neither case yields a digest: for DSA comprobacionesExtra returns without setting digest,
    ''' and for a damaged RSA signature the PKCS#1 decryption throws, giving resultado.Fallo.
    ''' </summary>
    <Fact>
    Sub CargarFirma_SinResumenQueMostrar()
        ConVentana(Sub(f)
                       ' A DSA signature keeps the digest hidden but still allows a comparison.
                       Dim avisos As New List(Of String)
                       Cargar(f, Dato("dsa.p7s"), avisos)
                       ' Single() also fails if no message or more than one was shown.
                       Assert.StartsWith("Se ha empleado DSA", avisos.Single())
                       Assert.Equal("DSA", f.SignatureAlgBox.Text)
                       Assert.Equal("", f.HashBox.Text)
                       Assert.True(f.CompareButton.Enabled)
                       ' A signature that the certificate's key does not decrypt shows no signature.
                       Dim firma As Byte() = File.ReadAllBytes(Dato("doc.p7s"))
                       ' With no unsigned attributes, the signer's signature is the last DER
                       ' field, so the final byte belongs to it; XOR 1 alters the signature value
                       ' while the CMS structure still parses.
                       firma(firma.Length - 1) = firma(firma.Length - 1) Xor CByte(1)
                       Dim alterada As String = Temporal("alterada.p7s")
                       File.WriteAllBytes(alterada, firma)
                       Cargar(f, alterada)
                       ' The signer is still reported because parsing and the certificate check
                       ' succeed; only the RSA decryption fails.
                       Assert.Contains("Firmante", f.MainBox.Text)
                       Assert.Equal("", f.SignatureBox.Text)
                       Assert.False(f.CompareButton.Enabled)
                   End Sub)
    End Sub

    ''' <summary>
    ''' The digest of a chosen file is compared with the signature's: doc.txt matches, while any
    ''' other file, here dsa.p7s, gives another SHA-256 and the comparison fails.
    ''' </summary>
    <Fact>
    Sub ObtenerResumen_ComparaConElDeLaFirma()
        ConVentana(Sub(f)
                       Cargar(f, Dato("doc.p7s"))
                       Comparar(f, Dato("doc.txt"))
                       Assert.Equal(resumenDoc, f.HashFileBox.Text)
                       Assert.StartsWith("La comparación ha sido exitosa.", f.SuccessBox.Text)
                       Assert.Equal(Color.LightGreen, f.HashFileBox.BackColor)
                       Comparar(f, Dato("dsa.p7s"))
                       Assert.StartsWith("La comparación ha sido FALLIDA.", f.SuccessBox.Text)
                       Assert.Equal(Color.OrangeRed, f.HashFileBox.BackColor)
                   End Sub)
    End Sub

    ''' <summary>
    ''' A 300 MiB file makes hashing long enough for the wait window to show progress before the job
    ''' ends.
    ''' </summary>
    <Fact>
    Sub ObtenerResumen_ArchivoGrandeMuestraProgreso()
        Dim grande As String = Temporal("grande.bin")
        Using flujo As FileStream = File.Create(grande)
            flujo.SetLength(300 * 1024 * 1024) ' disperso: no ocupa disco
        End Using
        Try
            ConVentana(Sub(f)
                           Cargar(f, Dato("doc.p7s"))
                           Dim progreso As Integer = 0
                           Responder(Elegir(grande))
                           f.CompareButton.PerformClick()
                           ' The wait window closes when the job ends, so each poll samples every
                           ' visible WaitForm and keeps the highest bar value; CompareButton
                           ' turning on again marks the end.
                           Esperar(Function()
                                       For Each espera As WaitForm In Application.OpenForms.OfType(Of WaitForm)()
                                           If espera.Visible Then progreso = Math.Max(progreso, espera.ProgressBar1.Value)
                                       Next
                                       Return f.CompareButton.Enabled
                                   End Function)
                           ' At least one progress report must have reached the bar through the
                           ' form's thread before the result arrived.
                           Assert.InRange(progreso, 1, 100)
                           Assert.False(Application.OpenForms.OfType(Of WaitForm)().Any(Function(v) v.Visible))
                           ' The file's bytes all read as zero, so its digest differs from
                           ' doc.txt's and the comparison fails.
                           Assert.StartsWith("La comparación ha sido FALLIDA.", f.SuccessBox.Text)
                       End Sub)
        Finally
            ' The 300 MiB file is deleted even when the test fails.
            File.Delete(grande)
        End Try
    End Sub

    <Fact>
    Sub Certificado_GuardarYVer()
        ConVentana(Sub(f)
                       Cargar(f, Dato("doc.p7s"))
                       Dim ruta As String = Temporal("firmante.crt")
                       Responder(Elegir(ruta))
                       f.SaveCertButton.PerformClick()
                       Dim der As Byte() = File.ReadAllBytes(ruta)
                       Dim certificado As New X509Certificate2(der)
                       ' RawData equals the file's bytes only if the certificate was saved as DER,
                       ' not as PEM or Base64.
                       Assert.Equal(certificado.RawData, der)
                       Assert.Equal("CN=Firmante", certificado.Subject)

                       Dim avisos As New List(Of String)
                       Responder(Aceptar(avisos))
                       f.ShowCertButton.PerformClick()
                       Assert.Contains("CN=Firmante", avisos.Single())
                       Assert.Contains(certificado.NotAfter.ToString("dd/MM/yyyy"), avisos.Single())
                       ' After the message closes, the window stays shown and its button stays on.
                       Assert.True(f.ShowCertButton.Enabled AndAlso f.Visible)
                   End Sub)
    End Sub

    ''' <summary>
    ''' The welcome is turned off in the saved settings first, so the menu item has a change to
    ''' undo; a fresh settings object read afterwards must see it saved as True.
    ''' </summary>
    <Fact>
    Sub Menus_AcercaDeYVolverAMostrarBienvenida()
        Dim apagado As New My.MySettings
        apagado.VerExplicacion = False
        apagado.Save()
        ConVentana(Sub(f)
                       Dim textos As String = Nothing
                       Responder(Sub(acerca)
                                     ' The caption and every control's text, joined with "|", give
                                     ' one string whose start and end can be checked.
                                     textos = acerca.Text & "|" & String.Join("|", acerca.Controls.Cast(Of Control)().Select(Function(c) c.Text))
                                     DirectCast(acerca, AboutBox).OKButton.PerformClick()
                                 End Sub)
                       f.AcercaDeMelteDexFreeToolStripMenuItem.PerformClick()
                       Assert.StartsWith("Acerca de MelteDex|MelteDex|Versión ", textos)
                       ' "&Aceptar" is the OK button's text, its ampersand marking the access key.
                       Assert.EndsWith("|Comprueba firmas PKCS#7 y compara el resumen que contienen con el de un archivo.|&Aceptar", textos)

                       Dim avisos As New List(Of String)
                       Responder(Aceptar(avisos))
                       f.VolverMostrarBienvenidaToolStripMenuItem.PerformClick()
                       ' Exactly one message is expected for turning the welcome back on.
                       Assert.Single(avisos)
                   End Sub)
        Assert.True(New My.MySettings().VerExplicacion)
    End Sub

    ''' <summary>
    ''' CompareButton turns on again when the digest job has finished, so Comparar returns only once
    ''' the result is on screen.
    ''' </summary>
    Private Sub Comparar(ByVal f As MainForm, ByVal ruta As String)
        Responder(Elegir(ruta))
        f.CompareButton.PerformClick()
        Esperar(Function() f.CompareButton.Enabled)
    End Sub
End Class
