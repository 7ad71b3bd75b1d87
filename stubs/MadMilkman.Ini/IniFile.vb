' Stands in for MadMilkman.Ini.IniFile: loads an INI file ([section] lines, name=value keys,
' ; and # comments) so that ini.Sections("96").Keys("name").Value reads a value. A missing
' section or key gives Nothing, as the library's collections do; names match without case.

Public Class IniFile

    Public ReadOnly Property Sections As New IniItemCollection(Of IniSection)

    Public Sub Load(filePath As String)
        Sections.Clear()
        Dim current As IniSection = Nothing
        For Each rawLine As String In IO.File.ReadAllLines(filePath)
            Dim line As String = rawLine.Trim()
            If line.Length = 0 OrElse line.StartsWith(";") OrElse line.StartsWith("#") Then Continue For
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                current = New IniSection(line.Substring(1, line.Length - 2).Trim())
                Sections.Add(current)
            ElseIf current IsNot Nothing Then
                Dim eq As Integer = line.IndexOf("="c)
                If eq > 0 Then
                    current.Keys.Add(New IniKey(line.Substring(0, eq).Trim(), line.Substring(eq + 1).Trim()))
                End If
            End If
        Next
    End Sub

End Class

Public MustInherit Class IniItem

    Public ReadOnly Property Name As String

    Protected Sub New(name As String)
        Me.Name = name
    End Sub

End Class

Public Class IniSection
    Inherits IniItem

    Public ReadOnly Property Keys As New IniItemCollection(Of IniKey)

    Public Sub New(name As String)
        MyBase.New(name)
    End Sub

End Class

Public Class IniKey
    Inherits IniItem

    Public Property Value As String

    Public Sub New(name As String, value As String)
        MyBase.New(name)
        Me.Value = value
    End Sub

End Class

''' <summary>
''' Items in file order, looked up by name; the first item of a name wins.
''' </summary>
Public Class IniItemCollection(Of T As IniItem)
    Inherits System.Collections.ObjectModel.Collection(Of T)

    Default Public Overloads ReadOnly Property Item(name As String) As T
        Get
            For Each it As T In Me
                If String.Equals(it.Name, name, StringComparison.OrdinalIgnoreCase) Then Return it
            Next
            Return Nothing
        End Get
    End Property

End Class
