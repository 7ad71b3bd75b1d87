''' <summary>
''' Holds an RSA key pair as two XML strings, each defaulting to empty. CreateNewKeys generates a
''' fresh key with RSACryptoServiceProvider and exports it twice: with private parameters into
''' Privatekey, and public-only into Publickey. On any exception it shows the message and returns
''' Nothing.
''' </summary>
Public Class Keypair
    Public Property Publickey() As String
        Get
            Return _Publickey
        End Get
        Set(ByVal value As String)
            _Publickey = value
        End Set
    End Property
    Private _Publickey As String = String.Empty
    Public Property Privatekey() As String
        Get
            Return _Privatekey
        End Get
        Set(ByVal value As String)
            _Privatekey = value

        End Set
    End Property
    Private _Privatekey As String = String.Empty
    '// Create a new set of keys
    Public Shared Function CreateNewKeys() As Keypair
        Try
            Using crypto As New System.Security.Cryptography.RSACryptoServiceProvider
                Dim dmy As New Keypair
                dmy.Privatekey = crypto.ToXmlString(True)
                dmy.Publickey = crypto.ToXmlString(False)
                Return dmy
            End Using

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function
End Class
