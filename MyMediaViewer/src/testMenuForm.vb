''' <summary>
''' Form subclass of EZFPExtendedForm that adds no members of its own.
''' </summary>
Public Class testMenuForm
    Inherits EZFPExtendedForm

End Class
