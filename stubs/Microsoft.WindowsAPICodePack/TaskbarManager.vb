' Stands in for Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager and TaskbarProgressBarState:
' the progress shown on the program's taskbar button. There is no such button here, so the state
' and value are only kept.

Namespace Microsoft.WindowsAPICodePack.Taskbar

    Public Enum TaskbarProgressBarState
        NoProgress = 0
        Normal = 2
    End Enum

    Public Class TaskbarManager

        Private Shared ReadOnly _instance As New TaskbarManager()
        Private _state As TaskbarProgressBarState = TaskbarProgressBarState.NoProgress
        Private _value As Integer
        Private _maximum As Integer

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Instance As TaskbarManager
            Get
                Return _instance
            End Get
        End Property

        Public Sub SetProgressState(state As TaskbarProgressBarState)
            _state = state
        End Sub

        ''' <summary>
        ''' currentValue out of maximumValue, e.g. 30 and 120 for a quarter.
        ''' </summary>
        Public Sub SetProgressValue(currentValue As Integer, maximumValue As Integer)
            _value = currentValue
            _maximum = maximumValue
        End Sub

    End Class

End Namespace
