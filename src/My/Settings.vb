' Stand-in for the settings store that is seen to fail under Mono: Mono keeps the user settings
' in another file than the one that ConfigurationManager.OpenExeConfiguration names (which the
' settings backup reads and writes), writes a setting that still holds its default as empty,
' misses changes made inside a StringCollection, and its Reset keeps the stored values. This
' provider keeps every user setting in the file that OpenExeConfiguration names.
Imports System.Configuration

Namespace My
    <SettingsProvider(GetType(UserConfigSettingsProvider))>
    Partial Friend NotInheritable Class MySettings
        ''' <summary>
        ''' Shadows replaces Reset only for calls made through MySettings. Each property is set to
        ''' the value built from its declared default, and Save then writes those values through the
        ''' provider, overwriting the stored ones.
        ''' </summary>
        Public Shadows Sub Reset()
            For Each Setting As SettingsProperty In Properties
                Me(Setting.Name) = New SettingsPropertyValue(Setting).PropertyValue
            Next
            Save()
        End Sub
    End Class

    Friend Class UserConfigSettingsProvider
        Inherits SettingsProvider

        Public Overrides Property ApplicationName As String

        ''' <summary>
        ''' The passed name is ignored; the base is always initialised under
        ''' "UserConfigSettingsProvider".
        ''' </summary>
        Public Overrides Sub Initialize(ByVal name As String, ByVal config As Global.System.Collections.Specialized.NameValueCollection)
            MyBase.Initialize("UserConfigSettingsProvider", config)
        End Sub

        ''' <summary>
        ''' Returns the App.My.MySettings section, creating the userSettings group and the section
        ''' in memory when they are absent. MachineToLocalUser allows the section to be defined in
        ''' the user-level file, and nothing is written until Save.
        ''' </summary>
        Private Shared Function UserSection(ByVal config As Global.System.Configuration.Configuration) As ClientSettingsSection
            Dim Section As ClientSettingsSection = TryCast(config.GetSection("userSettings/App.My.MySettings"), ClientSettingsSection)
            If Section Is Nothing Then
                Dim Group As ConfigurationSectionGroup = config.SectionGroups("userSettings")
                If Group Is Nothing Then
                    Group = New UserSettingsGroup()
                    config.SectionGroups.Add("userSettings", Group)
                End If
                Section = New ClientSettingsSection()
                Section.SectionInformation.AllowExeDefinition = ConfigurationAllowExeDefinition.MachineToLocalUser
                Group.Sections.Add("App.My.MySettings", Section)
            End If
            Return Section
        End Function

        Public Overrides Function GetPropertyValues(ByVal context As SettingsContext, ByVal properties As SettingsPropertyCollection) As SettingsPropertyValueCollection
            ' Reads from the per-user file of OpenExeConfiguration, the same one that
            ' SetPropertyValues saves to.
            Dim Section As ClientSettingsSection = UserSection(ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoamingAndLocal))
            Dim Values As New SettingsPropertyValueCollection()
            For Each Setting As SettingsProperty In properties
                Dim Value As New SettingsPropertyValue(Setting)
                Dim Element As SettingElement = Section.Settings.Get(Setting.Name)
                ' A setting with no stored element gets no serialized value, so its default
                ' applies.
                If Element IsNot Nothing Then
                    ' XML-serialized settings are kept as child markup of the value element, all
                    ' others as its text.
                    Value.SerializedValue = If(Setting.SerializeAs = SettingsSerializeAs.Xml, Element.Value.ValueXml.InnerXml, Element.Value.ValueXml.InnerText)
                    Value.IsDirty = False
                End If
                Values.Add(Value)
            Next
            Return Values
        End Function

        Public Overrides Sub SetPropertyValues(ByVal context As SettingsContext, ByVal values As SettingsPropertyValueCollection)
            Dim Config As Global.System.Configuration.Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoamingAndLocal)
            Dim Section As ClientSettingsSection = UserSection(Config)
            Dim Document As New Xml.XmlDocument()
            For Each Value As SettingsPropertyValue In values
                ' Assigning PropertyValue to itself marks the value as changed, so SerializedValue
                ' is rebuilt from the current object, including edits made inside a collection.
                Value.PropertyValue = Value.PropertyValue
                Dim Element As New SettingElement(Value.Name, Value.Property.SerializeAs)
                Element.Value.ValueXml = Document.CreateElement("value")
                If Value.Property.SerializeAs = SettingsSerializeAs.Xml Then
                    Dim Serialized As New Xml.XmlDocument()
                    ' The serialized XML is parsed and its root element is stored inside the value
                    ' element, which is the shape GetPropertyValues reads back with InnerXml.
                    Serialized.LoadXml(CStr(Value.SerializedValue))
                    Element.Value.ValueXml.InnerXml = Serialized.DocumentElement.OuterXml
                ElseIf CStr(Value.SerializedValue) <> "" Then
                    Element.Value.ValueXml.InnerText = CStr(Value.SerializedValue)
                End If
                ' Remove then Add replaces any element of the same name, so each setting appears
                ' once in the section.
                Section.Settings.Remove(Element)
                Section.Settings.Add(Element)
            Next
            ' All settings are saved in one write after the loop.
            Config.Save()
        End Sub
    End Class
End Namespace
