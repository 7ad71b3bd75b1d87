''' <summary>
''' A Form subclass that adds four Boolean flags: focus, maximized state, hiding the resize grip and
''' bypassing the border highlight. Each property only stores and returns its value. The last two
''' appear in the designer's property grid under Behavior and Default, with descriptions, and both
''' default to False. The class is COM-visible and demands full trust through its permission
''' attribute.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(True)> _
<System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")>
Public Class EZFPExtendedForm
    Inherits Form
    Private _HasFocus As Boolean
    Private _AmIMaximized As Boolean
    Private _BypassBorderFocus As Boolean = False
    Private _NoResizeGrip As Boolean = False
    Public Property HasFocus As Boolean
        Get
            Return _HasFocus
        End Get
        Set(value As Boolean)
            _HasFocus = value
        End Set
    End Property
    Public Property AmIMaximized As Boolean
        Get
            Return _AmIMaximized
        End Get
        Set(value As Boolean)
            _AmIMaximized = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Category("Behavior")>
    <System.ComponentModel.Description("No resize grip.")>
    Public Property NoResizeGrip As Boolean
        Get
            Return _NoResizeGrip
        End Get
        Set(value As Boolean)
            _NoResizeGrip = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Category("Default")>
    <System.ComponentModel.Description("Bypass border highlight.")>
    Public Property BypassBorderFocus As Boolean
        Get
            Return _BypassBorderFocus
        End Get
        Set(value As Boolean)
            _BypassBorderFocus = value
        End Set
    End Property

End Class
