Imports System.Reflection
Imports System.Xml

Public Module AppSettings
    Private m_xmlDocument As New XmlDocument
    Private m_Filename As String = "settings.xml"
    Private m_FilePath As String = IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
    Private m_AutoSave As Boolean = True

    Sub New()
        Load()
    End Sub

#Region " File Settings "

    ''' <summary>
    ''' Name of application settings file.
    ''' </summary>
    Public Property Filename() As String
        Get
            Return m_Filename
        End Get
        Set(ByVal value As String)
            If m_Filename <> value Then
                m_Filename = value
                Load()
            End If
        End Set
    End Property

    ''' <summary>
    ''' File path to application settings file.
    ''' </summary>
    Public Property Path() As String
        Get
            Return m_FilePath
        End Get
        Set(ByVal value As String)
            If IO.Directory.Exists(IO.Path.GetFullPath(value)) Then
                If value <> m_FilePath Then
                    m_FilePath = value
                    Load()
                End If
            Else
                Throw New Exception("Specified path does not exist")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets file path and filename combined.
    ''' </summary>
    Public ReadOnly Property FilenameWithPath() As String
        Get
            Return IO.Path.Combine(m_FilePath, m_Filename)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets a value whether or not XML data will automatically be saved to file 
    ''' whenever a setting is saved.
    ''' </summary>
    Public Property AutoSave() As Boolean
        Get
            Return m_AutoSave
        End Get
        Set(ByVal value As Boolean)
            m_AutoSave = value
        End Set
    End Property

#End Region

#Region " Core "

    ''' <summary>
    ''' Loads the Xml file into memory from file.
    ''' </summary>
    Public Sub Load()
        Try
            XmlDocument.Load(FilenameWithPath)
        Catch
            ' file may not exist yet, create an empty document; a file that exists but cannot be
            ' read is copied to .bak first, so the next save does not lose what it holds
            XmlDocument.LoadXml("<settings></settings>")
            If IO.File.Exists(FilenameWithPath) Then IO.File.Copy(FilenameWithPath, FilenameWithPath & ".bak", True)
        End Try
    End Sub

    ''' <summary>
    ''' Gets the Xml Document being used to store the settings.
    ''' </summary>
    Public ReadOnly Property XmlDocument() As XmlDocument
        Get
            Return m_xmlDocument
        End Get
    End Property

#End Region

#Region " String Setting Methods "

    ''' <summary>
    ''' Returns the user setting specified, returns an empty string if nothing could be found 
    ''' and no default was specified.
    ''' </summary>
    Public Function GetSetting(ByVal xPath As String) As String
        Return GetSetting(Of String)(xPath, String.Empty)
    End Function

    ''' <summary>
    ''' Returns the user setting specified, returns the default value if nothing could be found or could not be converted.
    ''' </summary>
    Public Function GetSetting(Of T)(ByVal xPath As String, ByVal defaultValue As T) As T
        Return GetSetting(SelectOrCreateXmlNode(xPath), defaultValue)
    End Function

    ''' <summary>
    ''' Returns the user setting specified, returns the default value if nothing is selected.
    ''' </summary>
    Public Function GetSetting(Of T)( _
        ByVal node As XmlNode, _
        ByVal defaultValue As T) As T

        If node IsNot Nothing AndAlso Not String.IsNullOrEmpty(node.InnerText) Then
            Try
                Return CType(System.ComponentModel.TypeDescriptor.GetConverter(GetType(T)).ConvertFromString(node.InnerText), T)
            Catch ex As Exception
                ' can't convert fall through
            End Try
        End If

        Return defaultValue
    End Function

    ''' <summary>
    ''' Saves the user setting specified.
    ''' </summary>
    Public Sub SaveSetting(ByVal xPath As String, ByVal value As Object)
        SaveSetting(SelectOrCreateXmlNode(xPath), value)
    End Sub

    ''' <summary>
    ''' Saves the user setting specified.
    ''' </summary>
    Public Sub SaveSetting(ByVal xmlNode As XmlNode, ByVal value As Object)
        ' a value that can't be converted throws, and nothing is saved
        xmlNode.InnerText = System.ComponentModel.TypeDescriptor.GetConverter(value.GetType).ConvertToString(value)

        If m_AutoSave Then Save()
    End Sub

    ''' <summary>
    ''' Saves the Xml document containing setting to file.
    ''' </summary>
    Public Sub Save()
        XmlDocument.Save(FilenameWithPath)
    End Sub

#End Region

#Region " XML Node "

    ''' <summary>
    ''' Select an Xml node in the structure. 
    ''' Will create a node if it does not exist.
    ''' </summary>
    Public Function SelectOrCreateXmlNode(ByVal xPath As String) As XmlNode
        ' format of string that will be accepted is 'some/group/setting'
        ' create individual key/node values by splitting string
        Dim keys() As String = xPath.Split(New Char() {"/"c})

        Dim xNode As XmlNode = Nothing  ' node being worked with
        Dim xParentNode As XmlNode = XmlDocument.SelectSingleNode("settings") ' last known parent node
        Dim xPathSoFar As String = xParentNode.Name ' track the xPath as we drill down through the structure

        ' Select/create a node for each key specified
        For Each key As String In keys
            ' add to our xml path
            xPathSoFar &= "/" & key
            xNode = XmlDocument.SelectSingleNode(xPathSoFar)

            ' create node if it could not be selected
            If xNode Is Nothing Then
                xParentNode = xParentNode.AppendChild(XmlDocument.CreateElement(key))
            Else
                xParentNode = xNode
            End If
        Next

        Return xParentNode
    End Function

#End Region

#Region " Object Setting Methods "

    ''' <summary>
    ''' Gets a serialized object setting from the specified xPath. Returns default value
    ''' if object could not be created.
    ''' </summary>
    ''' <param name="xPath">Xpath of setting to retrieve.</param>
    ''' <param name="defaultValue">Default value to return if object could not be deserialized.</param>
    Public Function GetSerializedSettingAs(ByVal xPath As String, ByVal defaultValue As Object) As Object
        Return GetSerializedSettingAs(SelectOrCreateXmlNode(xPath), defaultValue)
    End Function

    ''' <summary>
    ''' Gets a serialized object setting from the specified xPath. Returns default value
    ''' if object could not be created.
    ''' </summary>
    ''' <typeparam name="T">Object type to return and create.</typeparam>
    ''' <param name="xPath">Xpath of setting to retrieve.</param>
    Public Function GetSerializedSetting(Of T As {New})(ByVal xPath As String) As T
        Return DirectCast(GetSerializedSettingAs(SelectOrCreateXmlNode(xPath), New T), T)
    End Function

    ''' <summary>
    ''' Gets a serialized object setting from the specified xPath. Returns default value
    ''' if object could not be created.
    ''' </summary>
    ''' <typeparam name="T">Object type to return and create.</typeparam>
    ''' <param name="xmlNode">XmlNode of the setting to retrieve.</param>
    Public Function GetSerializedSetting(Of T As {New})(ByVal xmlNode As XmlNode) As T
        Return DirectCast(GetSerializedSettingAs(xmlNode, New T), T)
    End Function

    ''' <summary>
    ''' Gets a serialized object setting from the specified xPath. Returns default value
    ''' if object could not be created.
    ''' </summary>
    ''' <param name="xmlNode">XmlNode of setting to retrieve.</param>
    ''' <param name="defaultValue">Default value to return if object could not be deserialized.</param>
    Public Function GetSerializedSettingAs(ByVal xmlNode As XmlNode, ByVal defaultValue As Object) As Object
        If xmlNode Is Nothing OrElse xmlNode.InnerText.Length = 0 Then Return defaultValue

        Try
            Dim objData() As Byte = FromBase64(xmlNode.InnerText)
            Dim memStream As New IO.MemoryStream(objData)
            Dim gzStream As New IO.Compression.GZipStream(memStream, IO.Compression.CompressionMode.Decompress)
            Dim gzFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New SettingTypeBinder(defaultValue.GetType)}
            Dim obj As Object

            obj = Convert.ChangeType(gzFormatter.Deserialize(gzStream), defaultValue.GetType)
            gzStream.Close()
            gzStream.Dispose()

            Return obj
        Catch ex As Exception
            Return defaultValue
        End Try
    End Function

    ''' <summary>
    ''' Saves a serialized object to the specified xPath.
    ''' </summary>
    ''' <param name="xPath">XPath to save setting to.</param>
    ''' <param name="value">Setting to save.</param>
    ''' <returns>True if setting saved successfully, otherwise False.</returns>
    Public Function SaveSerializedSetting(ByVal xPath As String, ByVal value As Object) As Boolean
        Return SaveSerializedSetting(Of Object)(SelectOrCreateXmlNode(xPath), value)
    End Function

    ''' <summary>
    ''' Saves a serialized object to the specified xPath.
    ''' </summary>
    ''' <param name="node">XmlNode to save setting to.</param>
    ''' <param name="value">Setting to save.</param>
    ''' <returns>True if setting saved successfully, otherwise False.</returns>
    Public Function SaveSerializedSetting(Of T)(ByVal node As XmlNode, ByVal value As T) As Boolean
        If node Is Nothing Then Return False

        Try
            Dim fmt As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Dim objStream As New IO.MemoryStream
            Dim memStream As IO.MemoryStream
            Dim gzStream As IO.Compression.GZipStream
            Dim bytes As Byte()

            ' serialize object to stream
            fmt.Serialize(objStream, value)
            bytes = objStream.ToArray()

            ' compress serialized object
            memStream = New IO.MemoryStream()
            gzStream = New IO.Compression.GZipStream(memStream, IO.Compression.CompressionMode.Compress, True)
            gzStream.Write(bytes, 0, bytes.Length)
            gzStream.Close()

            ' save setting to xml
            SaveSetting(node, ToBase64(memStream.ToArray))
            gzStream.Dispose()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Converts an array of bytes to a base64 string.
    ''' </summary>
    Public Function ToBase64(ByVal data() As Byte) As String
        If data Is Nothing Then Throw New ArgumentNullException("data")
        Return System.Convert.ToBase64String(data)
    End Function

    ''' <summary>
    ''' Convert a base64 string to an array of bytes.
    ''' </summary>
    Public Function FromBase64(ByVal base64 As String) As Byte()
        If base64 Is Nothing Then Throw New ArgumentNullException("base64")
        Return System.Convert.FromBase64String(base64)
    End Function

    ''' <summary>
    ''' Lets the formatter build only the type of a setting's default value and the types it is
    ''' made of (its fields, array elements and generic arguments), so that a settings file edited
    ''' by someone else cannot make it create any other object.
    ''' </summary>
    Private Class SettingTypeBinder
        Inherits Runtime.Serialization.SerializationBinder

        Private m_Types As New Dictionary(Of String, Type)

        Public Sub New(ByVal settingType As Type)
            AddType(settingType)
        End Sub

        Private Sub AddType(ByVal settingType As Type)
            If settingType Is Nothing OrElse m_Types.ContainsKey(settingType.FullName) Then Exit Sub
            m_Types.Add(settingType.FullName, settingType)
            AddType(settingType.GetElementType)
            For Each argument As Type In settingType.GetGenericArguments
                AddType(argument)
            Next
            If settingType.IsSerializable Then
                For Each field As MemberInfo In Runtime.Serialization.FormatterServices.GetSerializableMembers(settingType)
                    AddType(DirectCast(field, FieldInfo).FieldType)
                Next
            End If
        End Sub

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            If m_Types.ContainsKey(typeName) Then Return m_Types(typeName)
            Throw New Runtime.Serialization.SerializationException("A setting may not hold " & typeName)
        End Function
    End Class

#End Region

End Module
