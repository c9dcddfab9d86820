''' <summary>
''' Keeps string settings in a dictionary mirrored to an XML file: the constructor loads the file if
''' it exists, and each changed value is written back at once. Keys are free strings or Key enum
''' members, which reach the same entries through ToString. The nested dictionary reads and writes
''' its own items/item/key/value layout.
''' </summary>
Public Class UserSettings
    Private SetupParameters As SerializableDictionary(Of String, String)

    Private FileName As String

    ''' <summary>
    ''' A missing file leaves the dictionary empty, and the file is first created by a SetParameter
    ''' call that changes a value.
    ''' </summary>
    Sub New(FileName As String)
        Me.FileName = FileName
        SetupParameters = New SerializableDictionary(Of String, String)
        If IO.File.Exists(FileName) Then LoadSetup()
    End Sub
    ''' <summary>
    ''' Routes through the string indexer, so Key.LogDir and "LogDir" test the same entry.
    ''' </summary>
    Default ReadOnly Property ContainsKey(ByVal UserSettingKey As Key) As Boolean
        Get
            Return Me(UserSettingKey.ToString)
        End Get
    End Property

    Default ReadOnly Property ContainsKey(ByVal key As String) As Boolean
        Get
            Return SetupParameters.ContainsKey(key)
        End Get
    End Property

    Sub SetParameter(UserSettingKey As Key, value As String)
        SetParameter(UserSettingKey.ToString, value)
    End Sub
    Sub SetParameter(Key As String, value As String)
        ' An absent key reads as String.Empty, so setting one to an empty string adds nothing and
        ' skips the save; any real change rewrites the whole file.
        If GetParameter(Key) <> value Then
            SetupParameters(Key) = value
            SaveSetup()
        End If
    End Sub
    Function GetParameter(UserSettingKey As Key) As String
        Return GetParameter(UserSettingKey.ToString)
    End Function
    Function GetParameter(key As String) As String
        If SetupParameters.ContainsKey(key) Then
            Return SetupParameters(key)
        Else
            ' An absent key and a key stored with an empty value read the same.
            Return String.Empty
        End If
    End Function

    Private Sub SaveSetup()
        Using _filewriter = Xml.XmlWriter.Create(FileName)
            SetupParameters.WriteXml(_filewriter)
        End Using

    End Sub

    Private Sub LoadSetup()
        ' Only parse errors are caught; a failure opening the file leaves the constructor as an
        ' exception. Items added before a parse error are discarded with the reset.
        Using _filereader = Xml.XmlReader.Create(FileName)
            Try
                SetupParameters.ReadXml(_filereader)
            Catch ex As Exception
                SetupParameters = New SerializableDictionary(Of String, String)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' SaveSetup calls WriteXml directly, so the XmlRoot name is never written and the file's top
    ''' element is items.
    ''' </summary>
    <System.Xml.Serialization.XmlRoot("dictionary")>
    Private Class SerializableDictionary(Of TKey, TValue)
        Inherits Dictionary(Of TKey, TValue)
        Implements System.Xml.Serialization.IXmlSerializable

        Public Function GetSchema() As System.Xml.Schema.XmlSchema Implements System.Xml.Serialization.IXmlSerializable.GetSchema
            Return Nothing
        End Function

        Public Sub ReadXml(reader As System.Xml.XmlReader) Implements System.Xml.Serialization.IXmlSerializable.ReadXml
            Dim keySerializer As New Xml.Serialization.XmlSerializer(GetType(TKey))
            Dim valueSerializer As New Xml.Serialization.XmlSerializer(GetType(TValue))

            ' Read before Read moves off the node, because afterwards the flag describes a
            ' different node.
            Dim wasEmpty As Boolean = reader.IsEmptyElement

            reader.Read()

            If wasEmpty Then Return

            reader.ReadStartElement("items")

            While reader.NodeType <> Xml.XmlNodeType.EndElement
                reader.ReadStartElement("item")

                reader.ReadStartElement("key")
                ' Each key and value is wrapped by its own XmlSerializer, so Key.LogEnabled set to
                ' "True" is stored as a string element holding LogEnabled inside key and one
                ' holding True inside value.
                Dim key As TKey = DirectCast(keySerializer.Deserialize(reader), TKey)
                reader.ReadEndElement()

                reader.ReadStartElement("value")
                Dim value As TValue = DirectCast(valueSerializer.Deserialize(reader), TValue)
                reader.ReadEndElement()

                ' A key repeated in the file throws here, and LoadSetup then resets all settings.
                Me.Add(key, value)

                reader.ReadEndElement()
                ' Skips whitespace, so the loop test sees the next item or the closing items tag.
                reader.MoveToContent()
            End While
            reader.ReadEndElement()
        End Sub

        Public Sub WriteXml(writer As System.Xml.XmlWriter) Implements System.Xml.Serialization.IXmlSerializable.WriteXml
            Dim keySerializer As New Xml.Serialization.XmlSerializer(GetType(TKey))
            Dim valueSerializer As New Xml.Serialization.XmlSerializer(GetType(TValue))

            writer.WriteStartElement("items")

            For Each key As TKey In Me.Keys
                writer.WriteStartElement("item")

                writer.WriteStartElement("key")
                keySerializer.Serialize(writer, key)
                writer.WriteEndElement()

                writer.WriteStartElement("value")
                Dim value As TValue = Me(key)
                valueSerializer.Serialize(writer, value)
                writer.WriteEndElement()

                writer.WriteEndElement()
            Next

            writer.WriteEndElement()
        End Sub
    End Class


    ''' <summary>
    ''' Member names are the stored keys, so renaming a member orphans values already saved under
    ''' the old name.
    ''' </summary>
    Public Enum Key


        ''' <summary>
        ''' Default folder when saving files
        ''' </summary>
        DefaultSaveDirectory

        ''' <summary>
        ''' SAP Date format
        ''' </summary>
        SAPDateFormat

        ''' <summary>
        ''' Is SAP Connection file
        ''' </summary>
        SAPConnections

        ''' <summary>
        ''' Turn logging on or off
        ''' </summary>
        LogEnabled

        ''' <summary>
        ''' Log files directory
        ''' </summary>
        LogDir

        UseClassicRFC

        UseNETCon

        DisableRecording

        ProductName

        InitializeConnectionFile
    End Enum
End Class
