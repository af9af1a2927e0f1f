Imports System.Security.Cryptography

''' <summary>
''' Domaine d'emploi d'une clé : il entre dans la clé de chiffrement, un même code donne une clé
''' différente dans chaque domaine.
''' </summary>
Public Enum eDomaineCrypto
    Service_Utilisateur = 1
End Enum

''' <summary>
''' Chiffrement réversible d'un texte avec la clé donnée : AES-256 (CBC, vecteur aléatoire) et
''' HMAC-SHA256, clés tirées de SHA-256(domaine + clé). Le texte chiffré est en Base64 : imprimable,
''' sans fin de ligne ni "#". Un texte modifié ou chiffré avec une autre clé est refusé.
''' </summary>
Public Class ClaCryptographie

    Private Const LG_IV As Integer = 16
    Private Const LG_MAC As Integer = 32

    Private ReadOnly _Cle_Chiffrement As Byte()
    Private ReadOnly _Cle_Signature As Byte()

    Public ReadOnly Property ChaineEncryptee As String = ""
    Public ReadOnly Property ChaineDecryptee As String = ""

    Public Sub New(ByVal p_Domaine As eDomaineCrypto, ByVal p_Cle As String)
        Dim lSecret As Byte()
        Using lSha As SHA256 = SHA256.Create()
            lSecret = lSha.ComputeHash(Text.Encoding.UTF8.GetBytes(p_Domaine.ToString & ":" & p_Cle))
        End Using
        Using lHmac As New HMACSHA256(lSecret)
            _Cle_Chiffrement = lHmac.ComputeHash(Text.Encoding.ASCII.GetBytes("chiffrement"))
            _Cle_Signature = lHmac.ComputeHash(Text.Encoding.ASCII.GetBytes("signature"))
        End Using
    End Sub

    Public Function EncrypteChaine(ByVal p_Texte As String) As Boolean
        _ChaineEncryptee = ""
        Try
            Using lAes As Aes = Aes.Create()
                lAes.Key = _Cle_Chiffrement
                lAes.GenerateIV()
                Dim lClair As Byte() = Text.Encoding.UTF8.GetBytes(If(p_Texte, ""))
                Dim lChiffre As Byte()
                Using lEnc As ICryptoTransform = lAes.CreateEncryptor()
                    lChiffre = lEnc.TransformFinalBlock(lClair, 0, lClair.Length)
                End Using
                Dim lCorps As Byte() = lAes.IV.Concat(lChiffre).ToArray
                _ChaineEncryptee = Convert.ToBase64String(lCorps.Concat(f_Signature(lCorps)).ToArray)
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function DecrypteChaine(ByVal p_Texte As String) As Boolean
        _ChaineDecryptee = ""
        Try
            Dim lOctets As Byte() = Convert.FromBase64String(p_Texte)
            If lOctets.Length < LG_IV + 16 + LG_MAC Then Return False
            Dim lCorps As Byte() = lOctets.Take(lOctets.Length - LG_MAC).ToArray
            Dim lMac As Byte() = f_Signature(lCorps)
            Dim lEcart As Integer = 0
            For i As Integer = 0 To LG_MAC - 1
                lEcart = lEcart Or (lMac(i) Xor lOctets(lCorps.Length + i))
            Next
            If lEcart <> 0 Then Return False
            Using lAes As Aes = Aes.Create()
                lAes.Key = _Cle_Chiffrement
                lAes.IV = lCorps.Take(LG_IV).ToArray
                Using lDec As ICryptoTransform = lAes.CreateDecryptor()
                    _ChaineDecryptee = Text.Encoding.UTF8.GetString(lDec.TransformFinalBlock(lCorps, LG_IV, lCorps.Length - LG_IV))
                End Using
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Function f_Signature(ByVal p_Corps As Byte()) As Byte()
        Using lHmac As New HMACSHA256(_Cle_Signature)
            Return lHmac.ComputeHash(p_Corps)
        End Using
    End Function

End Class
