Option Strict On
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text

<ClassInterface(ClassInterfaceType.AutoDual)> Public Class clsCommon

#Region "  CLASS- COMMON Class "
'====================================================================================
' Name      :  clsCommon
' Version   :  1.00
'
' Purpose   :  This class contains the routines that the whole system shares.
'====================================================================================

    Public Function Common_Encrypt(ByVal psText As String) As String
        '====================================================================================
        ' Name       : Common_Encrypt
        ' Purpose    : This function encrypts text (e.g. a password) for storage.  The same text
        '              always gives the same cipher text, which is Base64 and holds no quote.
        ' Parameters : psText - the plain text
        ' Returns    : the cipher text
        '====================================================================================
        Dim lpPlainText As Byte() = New UnicodeEncoding().GetBytes(psText)
        Dim lpDataStream As New MemoryStream()
        Dim lpStreamWriter As New CryptoStream(lpDataStream, Common_CreateCipher().CreateEncryptor(), CryptoStreamMode.Write)

        lpStreamWriter.Write(lpPlainText, 0, lpPlainText.Length)
        lpStreamWriter.FlushFinalBlock()

        Return Convert.ToBase64String(lpDataStream.ToArray())
    End Function

    Public Function Common_Decrypt(ByVal psText As String) As String
        '====================================================================================
        ' Name       : Common_Decrypt
        ' Purpose    : This function turns cipher text made by Common_Encrypt back into the
        '              plain text.  An empty value (nothing stored) stays empty.
        ' Parameters : psText - the cipher text
        ' Returns    : the plain text
        '====================================================================================
        If psText = "" Then
            Return ""
        End If

        Dim lpStreamReader As New CryptoStream(New MemoryStream(Convert.FromBase64String(psText)), _
            Common_CreateCipher().CreateDecryptor(), CryptoStreamMode.Read)
        Dim lpResultStream As New MemoryStream()

        lpStreamReader.CopyTo(lpResultStream)

        Return New UnicodeEncoding().GetString(lpResultStream.ToArray())
    End Function

    Private Function Common_CreateCipher() As TripleDESCryptoServiceProvider
        'the key and IV are derived from the key repository below, as BrireTo does
        Dim lpCipher As New TripleDESCryptoServiceProvider()

        '#################
        'KEY REPOSITORY
        Dim lpDeriveBytes As New Rfc2898DeriveBytes("PASSWORD_PLACEHOLDER", Encoding.ASCII.GetBytes("SALT_PLACEHOLDER"))
        '#################

        lpCipher.Key = lpDeriveBytes.GetBytes(24)
        lpCipher.IV = lpDeriveBytes.GetBytes(8)
        Return lpCipher
    End Function
#End Region

End Class
