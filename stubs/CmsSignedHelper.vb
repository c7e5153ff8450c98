' Stand-in for BouncyCastle's CmsSignedHelper, which the BouncyCastle 1.8.1 package keeps Friend.
' Only the member that MainForm.doDigest calls, handed on to BouncyCastle's DigestUtilities.
Namespace Global.Org.BouncyCastle.Cms
    Public Class CmsSignedHelper
        Public Function GetDigestInstance(ByVal digestName As String) As Org.BouncyCastle.Crypto.IDigest
            Return Org.BouncyCastle.Security.DigestUtilities.GetDigest(digestName)
        End Function
    End Class
End Namespace
