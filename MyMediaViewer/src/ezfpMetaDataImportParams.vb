''' <summary>
''' Metadata import settings taken from frmSettings by doPopulateMetaDataNFOImportParams, named after
''' their controls (frmMain.g_ezfpMetaDataImportParams).
''' </summary>
Public Class ezfpMetaDataImportParams
    ''' <summary>The metadata fields to import as tags (setting "tagmetadata").</summary>
    Public txtMetadata As String = ""
End Class
