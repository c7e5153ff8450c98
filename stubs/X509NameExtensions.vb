' Stand-in for X509Name.GetValues(oid) and GetValues(), which the BouncyCastle 1.8.1 package no longer
' has; VerificadorCertificados calls them. Handed on to X509Name.GetValueList.
Imports System.Runtime.CompilerServices

Namespace Global.Org.BouncyCastle.Asn1.X509
    Public Module X509NameExtensions
        <Extension()> _
        Public Function GetValues(ByVal nombre As X509Name, ByVal oid As DerObjectIdentifier) As IList
            Return nombre.GetValueList(oid)
        End Function
        <Extension()> _
        Public Function GetValues(ByVal nombre As X509Name) As IList
            Return nombre.GetValueList()
        End Function
    End Module
End Namespace
