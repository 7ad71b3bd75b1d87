' Stands in for SQL Server Compact 4.0's Entity Framework provider (System.Data.SqlServerCe.4.0). The
' SQL comes from the SQL Server provider inside System.Data.Entity (its manifest for "2008" serves
' the SQL CE store types nvarchar, int, bit, tinyint, image...); the command it builds is turned into a
' SqlCeCommand, whose text is translated for SQLite when it runs.
Imports System.Data.Common.CommandTrees
Imports System.Data.Metadata.Edm
Imports System.Reflection

Public NotInheritable Class SqlCeProviderServices
    Inherits DbProviderServices

    Friend Shared ReadOnly Instance As New SqlCeProviderServices

    Private Const SqlManifestToken As String = "2008"
    Private Shared _sqlServices As DbProviderServices

    Private Sub New()
    End Sub

    ''' <summary>System.Data.SqlClient.SqlProviderServices.Instance (not public).</summary>
    Private Shared ReadOnly Property sqlServices As DbProviderServices
        Get
            If _sqlServices Is Nothing Then
                Dim t As Type = GetType(DbProviderServices).Assembly.GetType("System.Data.SqlClient.SqlProviderServices", True)
                Dim flags As BindingFlags = BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
                Dim f As FieldInfo = t.GetField("Instance", flags)
                If f IsNot Nothing Then
                    _sqlServices = DirectCast(f.GetValue(Nothing), DbProviderServices)
                Else
                    _sqlServices = DirectCast(t.GetProperty("Instance", flags).GetValue(Nothing, Nothing), DbProviderServices)
                End If
            End If
            Return _sqlServices
        End Get
    End Property

    Protected Overrides Function GetDbProviderManifestToken(ByVal connection As DbConnection) As String
        Return "4.0"
    End Function

    Protected Overrides Function GetDbProviderManifest(ByVal manifestToken As String) As DbProviderManifest
        Return sqlServices.GetProviderManifest(SqlManifestToken)
    End Function

    Protected Overrides Function CreateDbCommandDefinition(ByVal providerManifest As DbProviderManifest, ByVal commandTree As DbCommandTree) As DbCommandDefinition
        Dim sqlCommand As DbCommand = sqlServices.CreateCommandDefinition(commandTree).CreateCommand
        Dim cmd As New SqlCeCommand(sqlCommand.CommandText)
        For Each sp As DbParameter In sqlCommand.Parameters
            Dim p As New SqlCeParameter
            p.ParameterName = sp.ParameterName
            p.DbType = sp.DbType
            p.Size = sp.Size
            p.Direction = sp.Direction
            p.IsNullable = sp.IsNullable
            p.Value = sp.Value
            cmd.Parameters.Add(p)
        Next
        Return CreateCommandDefinition(cmd)
    End Function

End Class
