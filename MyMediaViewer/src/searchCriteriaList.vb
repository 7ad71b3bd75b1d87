''' <summary>
''' The tag categories (searchCrit): one VB Collection per category. Item 1 of each is the header
''' "flag code" UDELIM category (keyed by the category), the tag values follow from item 2 on
''' (doRebuildPageTagValuesByCategory). Length is the number of categories, as for the array the
''' callers also pass it as.
''' </summary>
<Serializable()> Public Class searchCriteriaList
    Inherits List(Of Microsoft.VisualBasic.Collection)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal categories As IEnumerable(Of Microsoft.VisualBasic.Collection))
        MyBase.New(categories)
    End Sub

    Public ReadOnly Property Length As Integer
        Get
            Return Me.Count
        End Get
    End Property

    Public Shared Widening Operator CType(ByVal list As searchCriteriaList) As Microsoft.VisualBasic.Collection()
        If IsNothing(list) Then Return Nothing
        Return list.ToArray
    End Operator

    Public Shared Widening Operator CType(ByVal categories As Microsoft.VisualBasic.Collection()) As searchCriteriaList
        If IsNothing(categories) Then Return Nothing
        Return New searchCriteriaList(categories)
    End Operator
End Class
