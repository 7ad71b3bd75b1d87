' Stands in for SQL Server Compact 4.0's Entity Framework provider. Mono's System.Data.Entity is built
' without its embedded files (the .xsd that check csdl, ssdl and msl, and the SQL Server provider
' manifest this provider uses), so EF4 cannot load a model. When it asks for one of them, the runtime
' asks AppDomain.ResourceResolve, and the file is read from Entity Framework 6's assemblies (NuGet
' EntityFramework 6.4.4, copied beside the program), which carry the same files under the same names.
' EF6's SQL Server manifest also lists hierarchyid, which EF4 does not know; it is left out.
' On .NET Framework the files are found in System.Data.Entity itself and this is never asked.
Imports System.IO
Imports System.Reflection
Imports System.Xml.Linq

Friend NotInheritable Class SqlCeEntityResources
    Inherits [Assembly]

    Private Const ResourcePrefix As String = "System.Data.Resources."
    Private Const SqlClientPrefix As String = "System.Data.Resources.SqlClient."
    Private Const SqlManifest As String = "System.Data.Resources.SqlClient.SqlProviderServices.ProviderManifest.xml"

    Private Shared _installed As Boolean
    Private Shared _sqlManifest As Byte()

    Friend Shared Sub install()
        SyncLock GetType(SqlCeEntityResources)
            If _installed Then Return
            _installed = True
            AddHandler AppDomain.CurrentDomain.ResourceResolve, AddressOf resolve
        End SyncLock
    End Sub

    Private Shared Function resolve(ByVal sender As Object, ByVal e As ResolveEventArgs) As [Assembly]
        If e.Name Is Nothing OrElse Not e.Name.StartsWith(ResourcePrefix, StringComparison.Ordinal) Then Return Nothing
        If getEF6Resource(e.Name) Is Nothing Then Return Nothing
        Return New SqlCeEntityResources
    End Function

    Private Shared Function getEF6Resource(ByVal name As String) As Stream
        Dim asmName As String = If(name.StartsWith(SqlClientPrefix, StringComparison.Ordinal), "EntityFramework.SqlServer", "EntityFramework")
        Try
            Return [Assembly].Load(asmName & ", Version=6.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089").GetManifestResourceStream(name)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Overrides Function GetManifestResourceStream(ByVal name As String) As Stream
        If name <> SqlManifest Then Return getEF6Resource(name)
        SyncLock GetType(SqlCeEntityResources)
            If _sqlManifest Is Nothing Then
                Dim doc As XDocument
                Using s As Stream = getEF6Resource(name)
                    If s Is Nothing Then Return Nothing
                    doc = XDocument.Load(s)
                End Using
                Dim hierarchy = Function(x As XElement) x.DescendantsAndSelf.Any(Function(d) String.Equals(CStr(d.Attribute("Type")), "HierarchyId", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(CStr(d.Attribute("PrimitiveTypeKind")), "HierarchyId", StringComparison.Ordinal))
                doc.Root.Elements.SelectMany(Function(g) g.Elements).Where(hierarchy).ToList.ForEach(Sub(x) x.Remove())
                Using ms As New MemoryStream
                    doc.Save(ms)
                    _sqlManifest = ms.ToArray
                End Using
            End If
        End SyncLock
        Return New MemoryStream(_sqlManifest, False)
    End Function

    Public Overrides Function GetManifestResourceNames() As String()
        Return New String() {}
    End Function

End Class
