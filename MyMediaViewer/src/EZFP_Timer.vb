''' <summary>
''' Windows Forms timer with two public integer fields; counter starts at zero.
''' </summary>
Public Class EZFP_Timer
    Inherits System.Windows.Forms.Timer

    Public increment As Integer
    Public counter As Integer = 0

End Class
