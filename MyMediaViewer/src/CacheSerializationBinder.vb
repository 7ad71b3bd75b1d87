Imports System.Reflection
Imports System.Runtime.Serialization

''' <summary>
''' Binder of the BinaryFormatter that reads the program's cache files (*.bin, config.bin,
''' actordetails.bin): lets through only the types those files hold, which are the program's own
''' types, strings and primitives, DateTime, TimeSpan, Decimal, StringBuilder, the collections and
''' comparers of System.Collections and System.Collections.Generic, Microsoft.VisualBasic.Collection
''' and the CultureInfo (with its CompareInfo, TextInfo and SortVersion) that it and the culture
''' string comparers keep, with generic arguments and array elements checked alike. Any other
''' type throws a SerializationException; no other assembly is loaded to look a type up.
''' </summary>
Public Class CacheSerializationBinder
    Inherits SerializationBinder

    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
        Dim t As Type = Type.GetType(typeName & ", " & assemblyName, AddressOf knownAssembly, Nothing, False)
        If IsNothing(t) OrElse Not isAllowed(t) Then
            Throw New SerializationException("Type not allowed in a cache file: " & typeName & ", " & assemblyName)
        End If
        Return t
    End Function

    ''' <summary>The already loaded assembly of that name among those the allowed types live in, else Nothing.</summary>
    Private Shared Function knownAssembly(ByVal name As AssemblyName) As Assembly
        For Each a As Assembly In {GetType(CacheSerializationBinder).Assembly, GetType(String).Assembly, GetType(Uri).Assembly, GetType(Microsoft.VisualBasic.Collection).Assembly}
            If String.Equals(a.GetName().Name, name.Name, StringComparison.OrdinalIgnoreCase) Then Return a
        Next
        Return Nothing
    End Function

    Private Shared Function isAllowed(ByVal t As Type) As Boolean
        If t.IsArray Then Return isAllowed(t.GetElementType())
        If t.IsGenericType Then
            For Each arg As Type In t.GetGenericArguments()
                If Not isAllowed(arg) Then Return False
            Next
        End If
        If t.Assembly Is GetType(CacheSerializationBinder).Assembly OrElse t.IsPrimitive Then Return True
        If (t.Namespace = "System.Collections" OrElse t.Namespace = "System.Collections.Generic") AndAlso (t.Assembly Is GetType(String).Assembly OrElse t.Assembly Is GetType(Uri).Assembly) Then Return True
        If GetType(StringComparer).IsAssignableFrom(t) AndAlso t.Assembly Is GetType(String).Assembly Then Return True
        Return t Is GetType(String) OrElse t Is GetType(DateTime) OrElse t Is GetType(TimeSpan) OrElse t Is GetType(Decimal) OrElse
               t Is GetType(Text.StringBuilder) OrElse t Is GetType(Microsoft.VisualBasic.Collection) OrElse t Is GetType(Globalization.CultureInfo) OrElse
               t Is GetType(Globalization.CompareInfo) OrElse t Is GetType(Globalization.TextInfo) OrElse t Is GetType(Globalization.SortVersion)
    End Function
End Class
