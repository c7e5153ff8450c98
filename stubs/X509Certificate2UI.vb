' Stand-in for Windows' certificate dialog (X509Certificate2UI in System.Security.dll), which Mono
' leaves unimplemented. It shows the certificate's main fields in a modal message.
Namespace Global.System.Security.Cryptography.X509Certificates
    Public NotInheritable Class X509Certificate2UI
        Public Shared Sub DisplayCertificate(ByVal certificate As X509Certificate2)
            MsgBox("Sujeto: " & certificate.Subject & vbCrLf & _
                   "Emisor: " & certificate.Issuer & vbCrLf & _
                   "Válido desde: " & certificate.NotBefore.ToString("dd/MM/yyyy") & vbCrLf & _
                   "Válido hasta: " & certificate.NotAfter.ToString("dd/MM/yyyy") & vbCrLf & _
                   "Número de serie: " & certificate.SerialNumber & vbCrLf & _
                   "Huella digital: " & certificate.Thumbprint, MsgBoxStyle.Information, "Certificado")
        End Sub
    End Class
End Namespace
