' Stands in for SQL Server Compact 4.0 (System.Data.SqlServerCe.SqlCeProviderFactory): the provider
' registered as System.Data.SqlServerCe.4.0 in the program's App.config (DbProviderFactories). As an
' IServiceProvider it gives Entity Framework its DbProviderServices (SqlCeProviderServices).

Public NotInheritable Class SqlCeProviderFactory
    Inherits DbProviderFactory
    Implements IServiceProvider

    Public Shared ReadOnly Instance As New SqlCeProviderFactory

    Shared Sub New()
        ' Entity Framework takes the factory before it reads the model.
        SqlCeEntityResources.install()
    End Sub

    Private Sub New()
    End Sub

    Public Overrides Function CreateConnection() As DbConnection
        Return New SqlCeConnection
    End Function

    Public Overrides Function CreateCommand() As DbCommand
        Return New SqlCeCommand
    End Function

    Public Overrides Function CreateParameter() As DbParameter
        Return New SqlCeParameter
    End Function

    Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
        If serviceType Is GetType(DbProviderServices) Then Return SqlCeProviderServices.Instance
        Return Nothing
    End Function

End Class
