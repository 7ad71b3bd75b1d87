''' <summary>
''' Holds the back and forward navigation keys as a pair. The constructor goes through setMyKeys, so
''' both fields are always assigned together, and a later setMyKeys call replaces both at once.
''' </summary>
Public Class EZFP_NavigationMouseKeys
    Public backNavigation As System.Windows.Forms.Keys
    Public forwardNavigation As System.Windows.Forms.Keys

    Public Sub New(ByVal _backNavigation As System.Windows.Forms.Keys, ByVal _forwardNavigation As System.Windows.Forms.Keys)
        setMyKeys(_backNavigation, _forwardNavigation)
    End Sub

    Public Sub setMyKeys(ByVal _backNavigation As System.Windows.Forms.Keys, ByVal _forwardNavigation As System.Windows.Forms.Keys)
        Me.backNavigation = _backNavigation
        Me.forwardNavigation = _forwardNavigation
    End Sub

End Class
