''' <summary>
''' Work of the quick-search suggestion worker (bgwQuickSearch): the typed filter, the keyword combo
''' items (cmbo) and the suggestion list built from them and the tags (sortlist, lower-cased key to
''' text), the result as the body of a JavaScript array (vPageHTML) and the result command (cmd: 99
''' nothing to show, ezfpQuickSearchSuggestionParams.ezfpQSS_ADD suggestions to add).
''' </summary>
Public Class quickSearchDropDownParams
    Public filter As String = ""
    Public cmd As Integer
    Public cmbo As Microsoft.VisualBasic.Collection
    Public sortlist As Dictionary(Of String, String)
    Public vPageHTML As System.Text.StringBuilder
End Class
