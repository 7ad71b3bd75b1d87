''' <summary>
''' Menu item that carries an integer command code and a string payload, both plain stored
''' properties for code that handles the item to read.
''' </summary>
Public Class EZFP_ToolStripMenuItem
    Inherits System.Windows.Forms.ToolStripMenuItem

    Private _cmd As Integer
    Private _data As String

    Public Property cmd As Integer
        Get
            Return _cmd
        End Get
        Set(value As Integer)
            _cmd = value
        End Set
    End Property

    Public Property data As String
        Get
            Return _data
        End Get
        Set(value As String)
            _data = value
        End Set
    End Property

End Class
