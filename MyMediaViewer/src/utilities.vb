Imports System.Security.Cryptography
Imports System.Text

Public Class RSA
    ''' <summary>
    ''' Text is encoded as UTF-16 (2 bytes per character), so RSAresult.AsString is the matching
    ''' way to read the text back after decryption. Any failure shows a message box and returns
    ''' Nothing.
    ''' </summary>
    Public Shared Function Encrypt(ByVal Data As String, ByVal Publickey As String) As RSAresult
        Try
            Return RSA.Encrypt(New UnicodeEncoding().GetBytes(Data), Publickey)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' False selects PKCS#1 v1.5 padding, which limits input to the key size in bytes minus 11.
    ''' A 1024-bit key takes at most 117 bytes, about 58 characters of text.
    ''' </summary>
    Public Shared Function Encrypt(ByVal Data() As Byte, ByVal Publickey As String) As RSAresult
        Try
            Using RSA As RSACryptoServiceProvider = New RSACryptoServiceProvider
                RSA.FromXmlString(Publickey)
                ' ExportParameters(False) keeps only the public part, so the XML may also hold a
                ' private key.
                Dim Result() As Byte = RSAEncrypt(Data, RSA.ExportParameters(False), False)
                If Result Is Nothing Then Return Nothing
                Return New RSAresult(Result)
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Data must have been encrypted with the same padding (False). If the XML has no private
    ''' key, ExportParameters(True) throws, and the outer handler shows the message.
    ''' </summary>
    Public Shared Function Decrypt(ByVal Data() As Byte, ByVal Privatekey As String) As RSAresult
        Try
            Using RSA As RSACryptoServiceProvider = New RSACryptoServiceProvider
                RSA.FromXmlString(Privatekey)
                ' If RSADecrypt fails, it returns Nothing after its own message box. Nothing is
                ' then returned here instead of an RSAresult.
                Dim Result() As Byte = RSADecrypt(Data, RSA.ExportParameters(True), False)
                If Result Is Nothing Then Return Nothing
                Return New RSAresult(Result)
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    Private Shared Function RSAEncrypt(ByVal DataToEncrypt() As Byte, ByVal RSAKeyInfo As RSAParameters, ByVal DoOAEPPadding As Boolean) As Byte()
        Try
            'Create a new instance of RSACryptoServiceProvider.
            Using RSA As RSACryptoServiceProvider = New RSACryptoServiceProvider()
                'Import the RSA Key information. This only needs
                '       to include the public key information.
                RSA.ImportParameters(RSAKeyInfo)

                'Encrypt the passed byte array and specify OAEP padding.  
                '       OAEP padding is only available on Microsoft Windows XP or
                '       later.  
                Return RSA.Encrypt(DataToEncrypt, DoOAEPPadding)
            End Using
        Catch ex As CryptographicException
            MsgBox(ex.Message)
        End Try
    End Function
    Private Shared Function RSADecrypt(ByVal DataToDecrypt() As Byte, ByVal RSAKeyInfo As RSAParameters, ByVal DoOAEPPadding As Boolean) As Byte()
        Try
            'Create a new instance of RSACryptoServiceProvider.
            Using RSA As RSACryptoServiceProvider = New RSACryptoServiceProvider()
                'Import the RSA Key information. This needs
                '       to include the private key information.
                RSA.ImportParameters(RSAKeyInfo)

                'Decrypt the passed byte array and specify OAEP padding.  
                '       OAEP padding is only available on Microsoft Windows XP or
                '       later.  
                Return RSA.Decrypt(DataToDecrypt, DoOAEPPadding)
            End Using
        Catch ex As CryptographicException
            MsgBox(ex.Message)
        End Try
    End Function
End Class
''' <summary>
''' Holds the output bytes as given. Nothing is copied or checked.
''' </summary>
Public Class RSAresult
    Private _Data As Byte()
    Public ReadOnly Property AsBytes As Byte()
        Get
            Return _Data
        End Get
    End Property
    Public ReadOnly Property AsString As String
        Get
            Return New UnicodeEncoding().GetString(_Data)
        End Get
    End Property
    Public ReadOnly Property AsBase64String As String
        Get
            Return Convert.ToBase64String(_Data)
        End Get
    End Property
    Sub New(ByVal Data() As Byte)
        _Data = Data
    End Sub
End Class
