Imports System.IO

''' <summary>
''' Orders pictures by one property named by a string key, ascending or descending. Ties return 0.
''' </summary>
Public Class ImageSort
    Implements IComparer(Of pictures)

    Public Sub New(ByVal propertyToSort As String, ByVal sortOrder As SortOrder)
        ' Keys are lower-cased only here. A key set later through PropertyToSort must already be
        ' lower case, or it falls into Case Else and every pair compares equal.
        _propertyToSort = LCase(propertyToSort)
        _sortOrder = sortOrder

    End Sub

    Public Function Compare(ByVal x As pictures, ByVal y As pictures) As Integer Implements IComparer(Of pictures).Compare

        'If sort order is None, everything is equal.
        If Me.SortOrder = Windows.Forms.SortOrder.None Then
            Return 0
        End If

        Dim itemX As pictures = x
        Dim itemY As pictures = y

        ' Descending order comes from flipping the returned sign, not from swapping operands.
        ' Every case must invert both of its branches, or the two orders stop mirroring each
        ' other.
        Select Case Me.PropertyToSort
            Case "id"
                If itemX.ID > itemY.ID Then
                    '       ' Return of 1 means move x down in the sort order. i.e. y is ordered higher when compared to x
                    '       ' Therefore return 1 for ascending order ' Descending returns -1
                    If (Me.SortOrder = Windows.Forms.SortOrder.Ascending) Then
                        Return (1)
                    Else
                        Return (-1)
                    End If
                ElseIf itemX.ID < itemY.ID Then
                    '        ' Return of -1 means move x up in the sort order. i.e. x is ordered higher when compared to y
                    '        ' Therefore return -1 for ascending order ' Descending returns 1
                    If (Me.SortOrder = Windows.Forms.SortOrder.Ascending) Then
                        Return (-1)
                    Else
                        Return (1)
                    End If
                Else
                    Return (0)  ' Equal 
                End If
            Case "filedate"
                'date 
                If itemX.filedate > itemY.filedate Then
                    '       ' Return of 1 means move x down in the sort order. i.e. y is ordered higher when compared to x
                    '       ' Therefore return 1 for ascending order ' Descending returns -1
                    If (Me.SortOrder = Windows.Forms.SortOrder.Ascending) Then
                        Return (1)
                    Else
                        Return (-1)
                    End If
                ElseIf itemX.filedate < itemY.filedate Then
                    '        ' Return of -1 means move x up in the sort order. i.e. x is ordered higher when compared to y
                    '        ' Therefore return -1 for ascending order ' Descending returns 1
                    If (Me.SortOrder = Windows.Forms.SortOrder.Ascending) Then
                        Return (-1)
                    Else
                        Return (1)
                    End If
                Else
                    Return (0)  ' Equal 
                End If
            Case "fullpath"
                ' Paths are compared lower-cased, so two paths differing only in letter case tie.
                If LCase(itemX.fullpath) > LCase(itemY.fullpath) Then
                    '       ' Return of 1 means move x down in the sort order. i.e. y is ordered higher when compared to x
                    '       ' Therefore return 1 for ascending order ' Descending returns -1
                    If (Me.SortOrder = Windows.Forms.SortOrder.Ascending) Then
                        Return (1)
                    Else
                        Return (-1)
                    End If
                ElseIf LCase(itemX.fullpath) < LCase(itemY.fullpath) Then
                    '        ' Return of -1 means move x up in the sort order. i.e. x is ordered higher when compared to y
                    '        ' Therefore return -1 for ascending order ' Descending returns 1
                    If (Me.SortOrder = Windows.Forms.SortOrder.Ascending) Then
                        Return (-1)
                    Else
                        Return (1)
                    End If
                Else
                    Return (0)  ' Equal 
                End If
            Case "filename"
                ' Names are compared lower-cased, so two names differing only in letter case tie.
                If LCase(itemX.filename) > LCase(itemY.filename) Then
                    '       ' Return of 1 means move x down in the sort order. i.e. y is ordered higher when compared to x
                    '       ' Therefore return 1 for ascending order ' Descending returns -1
                    If (Me.SortOrder = Windows.Forms.SortOrder.Ascending) Then
                        Return (1)
                    Else
                        Return (-1)
                    End If
                ElseIf LCase(itemX.filename) < LCase(itemY.filename) Then
                    '        ' Return of -1 means move x up in the sort order. i.e. x is ordered higher when compared to y
                    '        ' Therefore return -1 for ascending order ' Descending returns 1
                    If (Me.SortOrder = Windows.Forms.SortOrder.Ascending) Then
                        Return (-1)
                    Else
                        Return (1)
                    End If
                Else
                    Return (0)  ' Equal 
                End If
            Case "filesize"
                If itemX.filesize > itemY.filesize Then
                    '       ' Return of 1 means move x down in the sort order. i.e. y is ordered higher when compared to x
                    '       ' Therefore return 1 for ascending order ' Descending returns -1
                    If (Me.SortOrder = Windows.Forms.SortOrder.Ascending) Then
                        Return (1)
                    Else
                        Return (-1)
                    End If
                ElseIf itemX.filesize < itemY.filesize Then
                    '        ' Return of -1 means move x up in the sort order. i.e. x is ordered higher when compared to y
                    '        ' Therefore return -1 for ascending order ' Descending returns 1
                    If (Me.SortOrder = Windows.Forms.SortOrder.Ascending) Then
                        Return (-1)
                    Else
                        Return (1)
                    End If
                Else
                    Return (0)  ' Equal 
                End If
            Case "rating"
                ' A missing rating counts as 0, so unrated pictures sort together with pictures
                ' rated zero.
                Dim pictureX As Integer = If(IsNothing(itemX.rating), 0, itemX.rating)
                Dim pictureY As Integer = If(IsNothing(itemY.rating), 0, itemY.rating)
                If pictureX > pictureY Then
                    '       ' Return of 1 means move x down in the sort order. i.e. y is ordered higher when compared to x
                    '       ' Therefore return 1 for ascending order ' Descending returns -1
                    If (Me.SortOrder = Windows.Forms.SortOrder.Ascending) Then
                        Return (1)
                    Else
                        Return (-1)
                    End If
                ElseIf pictureX < pictureY Then
                    '        ' Return of -1 means move x up in the sort order. i.e. x is ordered higher when compared to y
                    '        ' Therefore return -1 for ascending order ' Descending returns 1
                    If (Me.SortOrder = Windows.Forms.SortOrder.Ascending) Then
                        Return (-1)
                    Else
                        Return (1)
                    End If
                Else
                    Return (0)  ' Equal 
                End If
            Case "type"
                'file ext 
                If Path.GetExtension(LCase(itemX.filename)).Replace(".", "") > Path.GetExtension(LCase(itemY.filename)).Replace(".", "") Then
                    '       ' Return of 1 means move x down in the sort order. i.e. y is ordered higher when compared to x
                    '       ' Therefore return 1 for ascending order ' Descending returns -1
                    If (Me.SortOrder = Windows.Forms.SortOrder.Ascending) Then
                        Return (1)
                    Else
                        Return (-1)
                    End If
                ElseIf Path.GetExtension(LCase(itemX.filename)).Replace(".", "") < Path.GetExtension(LCase(itemY.filename)).Replace(".", "") Then
                    '        ' Return of -1 means move x up in the sort order. i.e. x is ordered higher when compared to y
                    '        ' Therefore return -1 for ascending order ' Descending returns 1
                    If (Me.SortOrder = Windows.Forms.SortOrder.Ascending) Then
                        Return (-1)
                    Else
                        Return (1)
                    End If
                Else
                    Return (0)  ' Equal 
                End If
            Case "dimensions"
                'dimension
                Dim sumItemX As Integer = If(IsNothing(itemX.width), 0, itemX.width) + If(IsNothing(itemX.height), 0, itemX.height)
                Dim sumItemY As Integer = If(IsNothing(itemY.width), 0, itemY.width) + If(IsNothing(itemY.height), 0, itemY.height)

                If sumItemX > sumItemY Then
                    If (Me.SortOrder = Windows.Forms.SortOrder.Ascending) Then
                        Return (1)
                    Else
                        Return (-1)
                    End If
                ElseIf sumItemX < sumItemY Then
                    If (Me.SortOrder = Windows.Forms.SortOrder.Ascending) Then
                        Return (-1)
                    Else
                        Return (1)
                    End If
                Else
                    Return (0)  ' Equal 
                End If
            Case Else
                ' An unknown key makes every pair equal, leaving the input order to the sort
                ' algorithm.
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Can be changed after construction. The next Compare call uses the new value.
    ''' </summary>
    Public Property SortOrder() As SortOrder
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As SortOrder)
            _sortOrder = value
        End Set
    End Property
    Private _sortOrder As SortOrder

    Public Property PropertyToSort() As String
        Get
            Return _propertyToSort
        End Get
        Set(ByVal value As String)
            _propertyToSort = value
        End Set
    End Property
    Private _propertyToSort As String

End Class
