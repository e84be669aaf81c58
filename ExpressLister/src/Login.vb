Imports System.Text
Imports System.Security
Imports System.Security.Cryptography
''' <summary>
''' Holds one set of credentials and two flags. Neither constructor sets Authorised to True, so it
''' only changes through the IsAuthorised setter.
''' </summary>
Public Class Login

    'local vars
    Private Username As String
    Private Password As String
    Private LocalLogin As Boolean
    Private Authorised As Boolean

    Public Property GetUserName() As String
        Get
            Return Username
        End Get
        Set(ByVal value As String)
            Username = value
        End Set

    End Property
    Public Property GetPassWord() As String
        Get
            Return Password
        End Get
        Set(ByVal value As String)
            Password = value
        End Set
    End Property
    Public Property IsLocalLogin() As Boolean
        Get
            Return LocalLogin
        End Get
        Set(ByVal value As Boolean)
            LocalLogin = value
        End Set
    End Property
    Public Property IsAuthorised() As Boolean
        Get
            Return Authorised
        End Get
        Set(ByVal value As Boolean)
            Authorised = value
        End Set
    End Property
    Public Sub New(ByVal Username As String, ByVal Password As String, ByVal LocalLogin As Boolean)
        Me.Username = Username
        Me.Password = Password
        Me.LocalLogin = LocalLogin
        Me.Authorised = False
    End Sub
    ''' <summary>
    ''' The default state is an empty username and password, a local login, and not authorised.
    ''' </summary>
    Public Sub New()
        Me.Username = ""
        Me.Password = ""
        Me.LocalLogin = True
        Me.Authorised = False
    End Sub
    ''' <summary>
    ''' Hashes the argument, not the stored Password. The text is ASCII-encoded, so each non-ASCII
    ''' character becomes '?' before hashing, and the 20-byte SHA-1 digest comes back as a
    ''' 40-character string.
    ''' </summary>
    Public Function GetHashedPassword(ByVal sPwd As String) As String
        Dim l As Byte
        Dim PwdBytes() As Byte = Encoding.ASCII.GetBytes(sPwd)
        Dim objCryptServiceProv As New Security.Cryptography.SHA1CryptoServiceProvider
        Dim Hash() As Byte = objCryptServiceProv.ComputeHash(PwdBytes)
        Dim s As Object = ""
        For Each l In Hash
            ' Each byte gives exactly two uppercase hex digits, e.g. 10 becomes "0A" and 255
            ' becomes "FF".
            s &= CStr(String.Format("{0,2:X2}", l))
        Next

        Return CStr(s)
    End Function

End Class
