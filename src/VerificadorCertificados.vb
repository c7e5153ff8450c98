Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports Org.BouncyCastle.Asn1.X509
Imports System.Security.Cryptography.X509Certificates
Imports Org.BouncyCastle.X509
Imports Org.BouncyCastle.X509.Store
Imports Org.BouncyCastle.Utilities.Collections
Imports Org.BouncyCastle.Cms
Imports System
Public Class VerificadorCertificados
    ''' <summary>
    ''' Holds the .NET copy of the signer certificate most recently checked; it is replaced for each
    ''' signer and stays readable after VerificarCertificados returns.
    ''' </summary>
    Public X509_forVerify As New System.Security.Cryptography.X509Certificates.X509Certificate2

#Region "Verificar Certificados"

    ''' <summary>
    ''' Walks every signer in infoFirmas, finds its certificate in grupoCertificados, writes a RTF
    ''' report into cadena and a grade into gradoBondad; Siginfo and certificado are ByRef loop
    ''' outputs, so after the call they hold the last signer and its certificate, or Nothing for the
    ''' certificate if a signer's certificate is absent.
    ''' </summary>
    Public Sub VerificarCertificados(ByVal grupoCertificados As IX509Store, ByVal infoFirmas As SignerInformationStore, ByRef Siginfo As SignerInformation, ByRef certificado As Org.BouncyCastle.X509.X509Certificate, ByRef gradoBondad As MainForm.colorpropio, ByRef cadena As String)
        Try
            ' False makes the chain use the current user's certificate stores rather than the
            ' machine's.
            Dim chain As X509Chain = New X509Chain(False)
            chain.ChainPolicy.RevocationFlag = X509RevocationFlag.EntireChain
            chain.ChainPolicy.RevocationMode = X509RevocationMode.NoCheck
            chain.ChainPolicy.VerificationFlags = X509VerificationFlags.IgnoreNotTimeValid Or X509VerificationFlags.IgnoreCtlNotTimeValid Or X509VerificationFlags.IgnoreNotTimeNested

            ' The report holds every signer, and the grade is the worst of theirs.
            cadena = "{\rtf1\ansi "
            gradoBondad = MainForm.colorpropio.Valido
            For Each Siginfo In infoFirmas.GetSigners()
                Dim gradoAnterior As MainForm.colorpropio = gradoBondad
                ' Only the first matching certificate is used, whether one or several match.
                Dim lista As System.Collections.ArrayList = grupoCertificados.GetMatches(Siginfo.SignerID)
                If lista.Count > 1 Then
                    certificado = lista(0)
                ElseIf lista.Count = 1 Then
                    certificado = lista(0)
                Else
                    ' Leaves at once, so cadena keeps only the signers already written and
                    ' gradoBondad keeps their grade.
                    MsgBox("El archivo indicado no contiene el certificado del firmante", MsgBoxStyle.Exclamation, "Error de formato")
                    certificado = Nothing
                    Exit Sub
                End If
                ' A Nothing selector returns every certificate carried in the store.
                Dim Lista_certificados As System.Collections.ArrayList = grupoCertificados.GetMatches(Nothing)
                Dim Lista_aux As New System.Collections.ArrayList

                For i As Integer = 0 To Lista_certificados.Count - 1
                    Dim X As Org.BouncyCastle.X509.X509Certificate = Lista_certificados.Item(i)
                    If X.SubjectDN.ToString().Equals(certificado.SubjectDN.ToString()) Then

                    ElseIf X.SubjectDN.ToString().Equals(certificado.IssuerDN.ToString()) Then
                        Lista_aux.Add(X)
                    End If

                Next

                Try
                    ' Uses the first CN of the subject; if there is none, the first value of any
                    ' attribute; if both fail, the line is left out.
                    cadena = cadena & ("{\b Firmado por: }" & TextoRtf(certificado.SubjectDN.GetValues(X509Name.CN)(0)) & "\par" & System.Environment.NewLine)

                Catch ex As Exception

                    Try
                        cadena = cadena & ("{\b Firmado por: }" & TextoRtf(certificado.SubjectDN.GetValues()(0)) & "\par" & System.Environment.NewLine)
                    Catch ex2 As Exception

                    End Try

                End Try
                Try
                    cadena = cadena & ("{\b Avalado por: }" & TextoRtf(certificado.IssuerDN.GetValues(X509Name.CN)(0)) & "\par" & System.Environment.NewLine)
                Catch ex As Exception
                    Try
                        cadena = cadena & ("{\b Avalado por: }" & TextoRtf(certificado.IssuerDN.GetValues()(0)) & "\par" & System.Environment.NewLine)
                    Catch ex2 As Exception

                    End Try
                End Try

                cadena = cadena & "{\b Válido desde }"
                ' Dates are shown in local time as day/month/year.
                cadena &= certificado.NotBefore.ToLocalTime.ToString("dd/MM/yyyy")
                cadena &= " {\b hasta} " & certificado.NotAfter.ToLocalTime.ToString("dd/MM/yyyy") & "\par" & System.Environment.NewLine


                '--------------------------------------
                ' Validar

                X509_forVerify = New System.Security.Cryptography.X509Certificates.X509Certificate2(certificado.GetEncoded())

                ' Revocation is checked only against locally cached data, so missing data shows up
                ' as RevocationStatusUnknown or OfflineRevocation rather than a failure to reach
                ' the network.
                chain.ChainPolicy.RevocationMode = X509RevocationMode.Offline
                Dim validez As Boolean
                validez = chain.Build(X509_forVerify)

                Dim hayRevocacion As Boolean = False
                Dim soloRevocacion As Boolean = True

                For Each estado As X509ChainStatus In chain.ChainStatus
                    Select Case estado.Status
                        Case X509ChainStatusFlags.RevocationStatusUnknown, X509ChainStatusFlags.OfflineRevocation
                            hayRevocacion = True
                        Case X509ChainStatusFlags.NoError, X509ChainStatusFlags.NotTimeValid, X509ChainStatusFlags.CtlNotTimeValid, X509ChainStatusFlags.NotTimeNested
                        Case Else
                            soloRevocacion = False
                    End Select
                Next

                If chain.ChainStatus.Length > 0 Then
                    For indiceEstado As Integer = 0 To chain.ChainStatus.Length - 1
                        ' A partial chain is reported only if none of the candidate issuers can
                        ' build its own chain.
                        If chain.ChainStatus(indiceEstado).Status.ToString = "PartialChain" Then

                            Dim construir As Boolean = False
                            Dim parcial As Boolean = False
                            For indice_Lista_aux As Integer = 0 To Lista_aux.Count - 1
                                ' Converts the BouncyCastle certificate to .NET through its DER
                                ' encoding.
                                Dim x509 As System.Security.Cryptography.X509Certificates.X509Certificate2 = New System.Security.Cryptography.X509Certificates.X509Certificate2(CType(Lista_aux.Item(indice_Lista_aux).GetEncoded, Byte()))
                                Dim cad2 As X509Chain = New X509Chain
                                cad2.ChainPolicy.RevocationFlag = X509RevocationFlag.EntireChain
                                Dim resps As Boolean

                                resps = cad2.Build(x509)
                                If resps Then
                                    construir = True
                                    Exit For
                                Else
                                    For o As Integer = 0 To cad2.ChainStatus.Length - 1
                                        If cad2.ChainStatus(o).Status.ToString().Equals("PartialChain") Then
                                            parcial = True
                                            Exit For
                                        End If
                                    Next
                                    If Not parcial Then
                                        construir = True
                                        Exit For
                                    End If
                                End If
                            Next

                            If Not construir Then
                                cadena = cadena & "No se ha podido construir la cadena de certificación. \par" & System.Environment.NewLine & " Probablemente no tenga instalado el certificado raiz o algún certificado intermedio."
                                cadena = cadena & "\par" & System.Environment.NewLine
                            End If
                            '--------------------------------
                        Else
                            ' Other statuses add their system text as is, with a paragraph break
                            ' only when that text is not empty.
                            cadena = cadena & chain.ChainStatus(indiceEstado).StatusInformation
                            If chain.ChainStatus(indiceEstado).StatusInformation.ToString.Length > 0 Then
                                cadena = cadena & "\par" & System.Environment.NewLine
                            End If


                        End If

                    Next

                End If

                If validez Then
                    ' Build succeeded but statuses remain, which here means ignored time problems;
                    ' the expiry date decides which message is shown.
                    If chain.ChainStatus.Length > 0 Then
                        If certificado.NotAfter.ToLocalTime().CompareTo(System.DateTime.Now) < 0 Then
                            cadena = cadena & "{\b El certificado es válido pero ha caducado}"
                        Else
                            cadena = cadena & "{\b El certificado es válido pero no cumple los criterios de tiempo}"
                        End If
                        gradoBondad = MainForm.colorpropio.Problemas_Tiempo
                    Else
                        cadena = cadena & "{\b El certificado es válido}"
                        gradoBondad = MainForm.colorpropio.Valido
                    End If
                Else
                    ' A failure caused only by unavailable revocation data still grades Valido and
                    ' adds no warning.
                    If hayRevocacion AndAlso soloRevocacion Then
                        gradoBondad = MainForm.colorpropio.Valido
                    Else
                        cadena = cadena & "{\b No se puede asegurar la validez del certificado}"
                        gradoBondad = MainForm.colorpropio.Incierto
                    End If
                    For n As Integer = 0 To chain.ChainStatus.Length - 1
                        ' An untrusted root always leaves the signer Incierto.
                        If chain.ChainStatus(n).Status.ToString.Equals("UntrustedRoot") Then gradoBondad = MainForm.colorpropio.Incierto
                    Next
                End If
                ' Keeps the larger enum value, so a later signer can never lower the grade set by
                ' an earlier one.
                If gradoAnterior > gradoBondad Then gradoBondad = gradoAnterior
                cadena = cadena & "\par" & System.Environment.NewLine
            Next

            ' Reads the key usage of the last certificate processed in the loop; the result is
            ' Nothing when the certificate has no key usage extension.
            Dim usos As Boolean() = certificado.GetKeyUsage

            If Not usos Is Nothing Then
                ' Bit 0 of key usage is digitalSignature; without it the grade is forced to
                ' Incierto whatever the signers scored.
                If Not usos(0) Then
                    cadena = cadena & "{ Entre los propósitos del certificado firmante no se encuentra la firma de documentos}"
                    gradoBondad = MainForm.colorpropio.Incierto
                End If
            Else
                cadena = cadena & "{ El certificado firmante no tiene propósitos especificados}"
            End If

        Catch ex As Exception
            ' Any unexpected error shows two messages and then calls Principal.CerrarAplicacion.
            MsgBox("Ha ocurrido un error imprevisto en la verificacion de certificado. Saliendo de la aplicacion", MsgBoxStyle.Exclamation, "Error imprevisto")
            MsgBox(ex.Message)
            Principal.CerrarAplicacion()
        End Try
    End Sub

    ' Escapes RTF's control characters, so a certificate's names show as they are written.
    Private Shared Function TextoRtf(ByVal texto As String) As String
        ' Backslashes are escaped first so the ones added before braces are not doubled; "a{b}"
        ' becomes "a\{b\}".
        Return texto.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
    End Function
#End Region
End Class
