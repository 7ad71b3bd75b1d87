' ToolStripButton that holds two tooltip strings and two text strings as designer-visible
' properties. It only stores them: nothing here applies them to the button's own Text or
' ToolTipText, so other code picks which pair to show.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class EZFP_ToolStripButton
    Inherits ToolStripButton

    ''' <summary>
    ''' All four backing strings start empty rather than Nothing, so readers can compare or assign
    ''' them without null checks.
    ''' </summary>
    Private _tooltip1 As String = ""
    Private _tooltip2 As String = ""

    Private _text1 As String = ""
    Private _text2 As String = ""

    ''' <summary>
    ''' Each of these properties is a plain pass-through to its field, with no validation or
    ''' repaint.
    ''' </summary>
    <Browsable(True)> _
    <Category("Default")> _
    <Description("Tooltip1.")> _
    Public Property Tooltip1 As String
        Get
            Return _tooltip1
        End Get
        Set(value As String)
            _tooltip1 = value
        End Set
    End Property
    <Browsable(True)> _
    <Category("Default")> _
    <Description("Tooltip2.")> _
    Public Property Tooltip2 As String
        Get
            Return _tooltip2
        End Get
        Set(value As String)
            _tooltip2 = value
        End Set
    End Property

    <Browsable(True)> _
    <Category("Default")> _
    <Description("Text1.")> _
    Public Property Text1 As String
        Get
            Return _text1
        End Get
        Set(value As String)
            _text1 = value
        End Set
    End Property
    <Browsable(True)> _
    <Category("Default")> _
    <Description("Text2.")> _
    Public Property Text2 As String
        Get
            Return _text2
        End Get
        Set(value As String)
            _text2 = value
        End Set
    End Property

End Class
