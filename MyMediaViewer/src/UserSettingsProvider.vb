Imports System.Configuration
Imports System.IO
Imports System.Xml.Linq

''' <summary>
''' Keeps the user settings of My.Settings (BypassDBPrompt, defaultUserDatabase, DPIScaling...).
''' Under Mono the framework's LocalFileSettingsProvider does not write a changed value whose
''' setting also has a value in the program's .config, and every setting has one there, so a
''' change was gone at the next start. Under Mono the values are therefore kept in user.config in
''' the program's data folder, in the layout of a user.config; elsewhere the framework's provider
''' keeps them as before.
''' </summary>
Public Class UserSettingsProvider
    Inherits LocalFileSettingsProvider

    Private Shared ReadOnly onMono As Boolean = Not IsNothing(Type.GetType("Mono.Runtime"))

    Public Shared Function getUserSettingsFile() As String
        Return Path.Combine(LocalAppDataFolder, "user.config")
    End Function

    Public Overrides Function GetPropertyValues(context As SettingsContext, collection As SettingsPropertyCollection) As SettingsPropertyValueCollection
        ' The application settings, and the defaults, as the program's .config gives them.
        Dim values As SettingsPropertyValueCollection = MyBase.GetPropertyValues(context, collection)
        If Not onMono Then Return values

        Dim saved As Dictionary(Of String, XElement) = readSettings()
        For Each value As SettingsPropertyValue In values
            Dim s As XElement = Nothing
            If isUserSetting(value.Property) AndAlso saved.TryGetValue(value.Name, s) Then
                If value.Property.SerializeAs = SettingsSerializeAs.Xml Then
                    value.SerializedValue = String.Concat(s.Element("value").Nodes)
                Else
                    value.SerializedValue = s.Element("value").Value
                End If
                value.IsDirty = False
            End If
        Next
        Return values
    End Function

    Public Overrides Sub SetPropertyValues(context As SettingsContext, collection As SettingsPropertyValueCollection)
        If Not onMono Then
            MyBase.SetPropertyValues(context, collection)
            Exit Sub
        End If

        Dim saved As Dictionary(Of String, XElement) = readSettings()
        ' Only changed values are written: Mono serializes a value it has not read yet as empty.
        For Each value As SettingsPropertyValue In collection
            If Not value.IsDirty OrElse Not isUserSetting(value.Property) Then Continue For
            Dim serialized As Object = value.SerializedValue
            If IsNothing(serialized) Then
                saved.Remove(value.Name)
                Continue For
            End If
            Dim e As New XElement("value")
            If value.Property.SerializeAs = SettingsSerializeAs.Xml Then
                If CStr(serialized) <> "" Then e.Add(XElement.Parse(CStr(serialized)))
            ElseIf value.Property.SerializeAs = SettingsSerializeAs.Binary Then
                e.Value = Convert.ToBase64String(CType(serialized, Byte()))
            Else
                e.Value = CStr(serialized)
            End If
            saved(value.Name) = New XElement("setting", New XAttribute("name", value.Name), New XAttribute("serializeAs", value.Property.SerializeAs.ToString), e)
        Next

        Dim section As New XElement(GetType(My.MySettings).FullName, saved.Values)
        Dim doc As New XDocument(New XElement("configuration", New XElement("userSettings", section)))
        ' Written under another name first, so a crash never leaves half a file.
        Dim tmpFile As String = getUserSettingsFile() & ".tmp"
        doc.Save(tmpFile)
        If File.Exists(getUserSettingsFile()) Then File.Delete(getUserSettingsFile())
        File.Move(tmpFile, getUserSettingsFile())
    End Sub

    Private Shared Function isUserSetting(ByVal prop As SettingsProperty) As Boolean
        Return prop.Attributes.Contains(GetType(UserScopedSettingAttribute))
    End Function

    ''' <summary>
    ''' The saved settings by name (their setting elements); none when there is no file. A damaged
    ''' file is reported as the framework reports a damaged user.config, so that frmSplash offers
    ''' to delete it.
    ''' </summary>
    Private Shared Function readSettings() As Dictionary(Of String, XElement)
        Dim saved As New Dictionary(Of String, XElement)
        If Not File.Exists(getUserSettingsFile()) Then Return saved
        Try
            For Each s As XElement In XDocument.Load(getUserSettingsFile()).Descendants("setting")
                If Not IsNothing(s.Attribute("name")) AndAlso Not IsNothing(s.Element("value")) Then saved(s.Attribute("name").Value) = s
            Next
        Catch ex As Exception
            Throw New ConfigurationErrorsException("Configuration system failed to initialize", New ConfigurationErrorsException(ex.Message, ex, getUserSettingsFile(), 0))
        End Try
        Return saved
    End Function
End Class

Namespace My
    <SettingsProvider(GetType(UserSettingsProvider))>
    Partial Friend NotInheritable Class MySettings
    End Class
End Namespace
