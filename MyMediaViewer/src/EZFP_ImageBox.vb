''' <summary>
''' Codes of the file lists handed to frmEZFPProcessFiles.doAddFileToList, whose mtype 1 means
''' picture files (the ID is looked up in the pictures table).
''' </summary>
Public Class EZFP_ImageBox
    Public Class ComboItems
        Public Enum FileOperation
            Copy = 1
        End Enum
    End Class
End Class
