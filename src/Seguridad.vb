Imports Org.BouncyCastle.Asn1
Imports Org.BouncyCastle.Asn1.X509
Imports Org.BouncyCastle.Cms
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Encodings
Imports Org.BouncyCastle.Crypto.Engines
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Security

''' <summary>
''' Reads the PKCS#7 signature for MainForm.manejoPKCS7Data: the signer's certificate check, and the
''' digest that the signature carries.
''' </summary>
Public Class Seguridad
    ''' <summary>
    ''' Reads datos as a CMS SignedData and has verificador check its signer. False, after a message,
    ''' when datos holds no SignedData with a signer, or lacks a signer's certificate.
    ''' </summary>
    Public Function procedimientoVerificacion(ByVal datos As Byte(), ByVal verificador As VerificadorCertificados, ByRef encabezado As SignerInformation, ByRef certificado As Org.BouncyCastle.X509.X509Certificate, ByRef colorAviso As MainForm.colorpropio, ByRef respuesta As String) As Boolean
        Dim firma As CmsSignedData
        Try
            firma = New CmsSignedData(datos)
            If firma.GetSignerInfos().Count = 0 Then Return Mensaje()
        Catch exc As Exception
            Return Mensaje()
        End Try
        verificador.VerificarCertificados(firma.GetCertificates("Collection"), firma.GetSignerInfos(), encabezado, certificado, colorAviso, respuesta)
        Return certificado IsNot Nothing
    End Function

    Private Function Mensaje() As Boolean
        MsgBox("El archivo indicado no contiene una firma PKCS7 válida", MsgBoxStyle.Exclamation, "Error de formato")
        Return False
    End Function

    ''' <summary>
    ''' Names the signature's algorithm and, for RSA, decrypts the signature to give the digest it
    ''' carries and that digest's algorithm.
    ''' </summary>
    Public Function comprobacionesExtra(ByVal encabezado As SignerInformation, ByVal certificado As Org.BouncyCastle.X509.X509Certificate, ByRef digest As Byte(), ByRef digestName As String, ByRef algFirma As String) As MainForm.resultado
        digestName = DigestUtilities.GetAlgorithmName(New DerObjectIdentifier(encabezado.DigestAlgOid))
        'El algoritmo de encriptación lo da la clave pública del firmante
        Dim clave As AsymmetricKeyParameter = certificado.GetPublicKey()
        If TypeOf clave Is DsaPublicKeyParameters Then
            algFirma = "DSA"
            Return MainForm.resultado.DSA
        ElseIf Not TypeOf clave Is RsaKeyParameters Then
            algFirma = If(SignerUtilities.GetEncodingName(New DerObjectIdentifier(encabezado.EncryptionAlgOid)), encabezado.EncryptionAlgOid)
            Return MainForm.resultado.Otros
        End If
        algFirma = "RSA"
        Try
            'Desencriptamos la firma con la clave pública del certificado (PKCS#1 v1.5)
            Dim descifrador As New Pkcs1Encoding(New RsaEngine())
            descifrador.Init(False, clave)
            Dim firma As Byte() = encabezado.GetSignature()
            Dim info As DigestInfo = DigestInfo.GetInstance(Asn1Object.FromByteArray(descifrador.ProcessBlock(firma, 0, firma.Length)))
            digest = info.GetDigest()
            digestName = DigestUtilities.GetAlgorithmName(info.AlgorithmID.Algorithm)
            Return MainForm.resultado.RSA
        Catch exc As Exception
            Return MainForm.resultado.Fallo
        End Try
    End Function
End Class
