Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Keeps a DataSet in an encrypted file: the DataSet's XML with its schema, encrypted with AES
''' under a key and IV derived from the two strings given. A file reads back only with the pair
''' it was written with.
''' </summary>
Public Class XMLEncryptor

    Private ReadOnly Key() As Byte
    Private ReadOnly IV() As Byte

    Public Sub New(ByVal sKey As String, ByVal sSalt As String)
        Dim derive As New Rfc2898DeriveBytes(sKey, Encoding.UTF8.GetBytes(sSalt), 1000)
        Key = derive.GetBytes(32)
        IV = derive.GetBytes(16)
    End Sub

    Public Function ReadEncryptedXML(ByVal sPath As String) As DataSet
        Dim ds As New DataSet
        Using aes As Aes = Aes.Create(), fs As New FileStream(sPath, FileMode.Open, FileAccess.Read), _
              cs As New CryptoStream(fs, aes.CreateDecryptor(Key, IV), CryptoStreamMode.Read)
            ds.ReadXml(cs, XmlReadMode.ReadSchema)
        End Using
        Return ds
    End Function

    Public Sub WriteEncryptedXML(ByVal ds As DataSet, ByVal sPath As String)
        Using aes As Aes = Aes.Create(), fs As New FileStream(sPath, FileMode.Create, FileAccess.Write), _
              cs As New CryptoStream(fs, aes.CreateEncryptor(Key, IV), CryptoStreamMode.Write)
            ds.WriteXml(cs, XmlWriteMode.WriteSchema)
        End Using
    End Sub

End Class
