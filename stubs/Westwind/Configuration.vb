' Replaces Westwind.Utilities.Configuration (not served by the NuGet registry here): a settings
' object whose public properties a provider reads from and writes to an XML file.
' Written from its callers in src/.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Xml.Linq

Namespace Westwind.Utilities.Configuration

    Public Interface IConfigurationProvider
        Function Read(config As AppConfiguration) As Boolean
        Function Write(config As AppConfiguration) As Boolean
    End Interface

    ''' <summary>Settings object: its public read/write properties are the settings.</summary>
    Public MustInherit Class AppConfiguration
        Private mProvider As IConfigurationProvider

        ''' <summary>Binds the provider (the default one when none is given) and reads the stored settings.</summary>
        Public Sub Initialize(Optional provider As IConfigurationProvider = Nothing, Optional sectionName As String = Nothing, Optional configData As Object = Nothing)
            If String.IsNullOrEmpty(sectionName) Then sectionName = Me.GetType().Name
            mProvider = If(provider, OnCreateDefaultProvider(sectionName, configData))
            mProvider.Read(Me)
        End Sub

        Protected Overridable Function OnCreateDefaultProvider(sectionName As String, configData As Object) As IConfigurationProvider
            Return New ConfigurationFileConfigurationProvider(Of AppConfiguration)() With {.ConfigurationSection = sectionName}
        End Function

        ''' <summary>Saves every setting through the provider.</summary>
        Public Overridable Function Write() As Boolean
            Return mProvider IsNot Nothing AndAlso mProvider.Write(Me)
        End Function
    End Class

    ''' <summary>
    ''' Keeps the settings as &lt;add key="..." value="..."/&gt; entries of one section of an XML
    ''' file. A missing file leaves the defaults in place.
    ''' </summary>
    Public Class ConfigurationFileConfigurationProvider(Of T As AppConfiguration)
        Implements IConfigurationProvider

        Public Property ConfigurationSection As String
        Public Property ConfigurationFile As String
        ''' <summary>
        ''' This stub never uses EncryptionKey, so every value is stored as plain text; Westwind's
        ''' provider encrypts the properties named in PropertiesToEncrypt with this key.
        ''' </summary>
        Public Property EncryptionKey As String
        Public Property ErrorMessage As String = ""

        Private Shared Function Settings(config As AppConfiguration) As IEnumerable(Of PropertyInfo)
            Return config.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance).
                Where(Function(p) p.CanRead AndAlso p.CanWrite AndAlso p.GetIndexParameters().Length = 0)
        End Function

        Private Function SectionName() As String
            Return If(String.IsNullOrEmpty(ConfigurationSection), GetType(T).Name, ConfigurationSection)
        End Function

        Public Function Read(config As AppConfiguration) As Boolean Implements IConfigurationProvider.Read
            Try
                ' With no ConfigurationFile set, File.Exists gives False, so Read returns False
                ' and Write fails at Save and returns False. Westwind's provider falls back to the
                ' application's own .config file instead.
                If Not File.Exists(ConfigurationFile) Then Return False
                Dim section = XDocument.Load(ConfigurationFile).Root.Element(SectionName())
                If section Is Nothing Then Return False
                For Each p In Settings(config)
                    Dim entry = section.Elements("add").FirstOrDefault(Function(e) CStr(e.Attribute("key")) = p.Name)
                    If entry Is Nothing Then Continue For
                    Dim text = CStr(entry.Attribute("value"))
                    Dim type = p.PropertyType
                    p.SetValue(config, If(type.IsEnum, [Enum].Parse(type, text), Convert.ChangeType(text, type, CultureInfo.InvariantCulture)))
                Next
                ErrorMessage = ""
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function

        Public Function Write(config As AppConfiguration) As Boolean Implements IConfigurationProvider.Write
            Try
                Dim doc = If(File.Exists(ConfigurationFile), XDocument.Load(ConfigurationFile), New XDocument(New XElement("configuration")))
                Dim section = doc.Root.Element(SectionName())
                If section Is Nothing Then
                    section = New XElement(SectionName())
                    doc.Root.Add(section)
                End If
                section.RemoveNodes()
                For Each p In Settings(config)
                    section.Add(New XElement("add", New XAttribute("key", p.Name),
                                             New XAttribute("value", Convert.ToString(p.GetValue(config), CultureInfo.InvariantCulture))))
                Next
                doc.Save(ConfigurationFile)
                ErrorMessage = ""
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class

End Namespace
