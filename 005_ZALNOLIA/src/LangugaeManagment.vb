' Reads a language XML file once into LangBufferHash, mapping each Name attribute to its element
' text, and can write the two write-buffer tables back out in the same Controls/Strings layout. It
' also declares the enums and classes that hold language data sent to or read from a device, with
' one shared instance in DeviceLangBuffer. LoadLangData must run before anything reads
' LangBufferHash, and it fills the table only while that table is empty.
Option Strict On
Option Explicit On
Imports System.Xml
Public Module LangugaeManagment
    Dim XMLFilePath As String
    Dim docXML As New XmlDocument

    Public LangBufferHash As New Hashtable
    Public LangWriteBufferControls As New Hashtable
    Public langWriteBufferStrings As New Hashtable

    ''' <summary>
    ''' The path is stored before the early return, so a later call with a new path updates
    ''' XMLFilePath but leaves the already loaded table unchanged.
    ''' </summary>
    Public Sub LoadLangData(ByVal filePath As String)
        XMLFilePath = filePath
        ' Once any entry exists, the file is not read again; LangBufferHash must be cleared before
        ' a reload will take effect.
        If LangBufferHash.Count > 0 Then Return
        If System.IO.File.Exists(XMLFilePath) Then
            Try
                ' With no resolver, external DTD or entity references in the file are not fetched
                ' while loading.
                docXML.XmlResolver = Nothing
                docXML.Load(XMLFilePath)
                ' Controls and Strings go into one table, so a Name that repeats within or across
                ' the two lists keeps only its first entry; later entries with that Name are skipped.
                Dim Controls As XmlNodeList = docXML.GetElementsByTagName("Controls")
                FillLangBufferWithNodeValues(Controls)
                Controls = docXML.GetElementsByTagName("Strings")
                FillLangBufferWithNodeValues(Controls)
            Catch ex As Exception
                ' Any load or parse error is rethrown as a plain Exception whose message carries
                ' the original error's full text.
                Throw New Exception("While Looading Langugae XML File :" & ex.ToString)
            End Try
        Else
            Throw New Exception("Language XML File is Missing!")
        End If
    End Sub
    ''' <summary>
    ''' Is public, so callers can merge further node lists into the same table under the same
    ''' first-entry-wins rule.
    ''' </summary>
    Public Sub FillLangBufferWithNodeValues(ByVal NodeList As XmlNodeList)
        For i As Integer = 0 To NodeList.Count - 1
            ' A node without a Name attribute is skipped, because Attributes("Name") returns
            ' Nothing.
            Dim nameAttr As XmlAttribute = NodeList(i).Attributes("Name")
            If nameAttr Is Nothing OrElse LangBufferHash.ContainsKey(nameAttr.InnerText) Then Continue For
            LangBufferHash.Add(nameAttr.InnerText, NodeList(i).InnerText)
        Next
    End Sub
    Private Sub CreateXMLLangData()
        ' The relative file name resolves against the process's current directory, and an existing
        ' file there is overwritten.
        Dim writer = New XmlTextWriter("SystemLang.xml", System.Text.Encoding.UTF8)
        writer.WriteStartDocument(True)
        writer.Formatting = Formatting.Indented
        writer.Indentation = 2

        writer.WriteStartElement("SystemLang")
        ' Each entry becomes one element; for example, key "btnOk" with value "OK" is written as
        ' Controls with Name="btnOk" and text OK. Hashtable order is not fixed, so element order
        ' can differ between runs.
        For Each item In LangWriteBufferControls
            Dim SessionName As DictionaryEntry = CType(item, DictionaryEntry)
            writer.WriteStartElement("Controls")
            writer.WriteStartAttribute("Name")
            writer.WriteString(SessionName.Key.ToString)
            writer.WriteEndAttribute()
            writer.WriteString(SessionName.Value.ToString)
            writer.WriteEndElement()
        Next
        ' Strings elements follow all Controls elements, giving the same layout LoadLangData
        ' reads.
        For Each item In langWriteBufferStrings
            Dim SessionName As DictionaryEntry = CType(item, DictionaryEntry)
            writer.WriteStartElement("Strings")
            writer.WriteStartAttribute("Name")
            writer.WriteString(SessionName.Key.ToString)
            writer.WriteEndAttribute()
            writer.WriteString(SessionName.Value.ToString)
            writer.WriteEndElement()
        Next


        ' This closes the SystemLang root, and Close flushes and releases the file.
        writer.WriteEndElement()
        writer.WriteEndDocument()
        writer.Close()

    End Sub


    Public Class LangDataItem
        Public Name As String = ""
        Public Text As String = ""
    End Class


#Region " Device Data Structure "
    Public Enum DeviceLangMessageType
        write
        read
        write32

    End Enum
    ''' <summary>
    ''' Numbering starts at 1, so FullRead is 1, Read1st is 3 and WriteFail is 12; a default value
    ''' of 0 matches no named state.
    ''' </summary>
    Public Enum DeviceLangRWState
        FullRead = 1
        FullWrite
        Read1st
        Write1st
        Read2nd
        Write2nd
        Read3rd
        Write3rd
        Read4th
        Write4th
        ReadFail
        WriteFail
    End Enum
    ''' <summary>
    ''' One module-wide instance, so all code using the module reads and changes the same
    ''' configuration.
    ''' </summary>
    Public DeviceLangBuffer As New DeviceLangDataConfiguration
    Public Class DeviceLangDataConfiguration
        Public MessageBodyLimit, LangDataItemsMaxLimit As Short
        ''' <summary>
        ''' The value 22 equals the length of LangBlockData, since New Byte(21) holds 22 bytes.
        ''' </summary>
        Public LangDataItemStringEnd As Short = 22
        Public isPackageRecieved As Boolean
        Public PackageState As DeviceLangRWState
        '------------------------------------------------------------------
        Public WriteResponceIndex As Short
        Public WriteTmpIndex As Short
        Public ReadLangDataForCheck As Boolean
        '------------------------------------------------------------------


        Public DataPack As IList(Of DeviceLangDataItem) = New List(Of DeviceLangDataItem)
        Public DataWriteResponce As IList(Of DeviceLangDataItem) = New List(Of DeviceLangDataItem)

        Public FirstLangBlock As IList(Of DeviceLangBlockDataItem) = New List(Of DeviceLangBlockDataItem)
        Public SecondLangBlock As IList(Of DeviceLangBlockDataItem) = New List(Of DeviceLangBlockDataItem)
        Public ThirdLangBlock As IList(Of DeviceLangBlockDataItem) = New List(Of DeviceLangBlockDataItem)
        Public FourthLangBlock As IList(Of DeviceLangBlockDataItem) = New List(Of DeviceLangBlockDataItem)
    'new 32kb addition
        Public RawData As Byte() = New Byte(32767) {}
    'new 32kb addition
    End Class
    Public Class DeviceLangDataItem
        Public index As Int32
        Public index_LByte As Byte
        Public index_HByte As Byte
        ''' <summary>
        ''' New Byte(63) gives a 64-byte body.
        ''' </summary>
        Public Messagebody As Byte() = New Byte(63) {}
        Public MessageBodyDynamicList As IList(Of Byte)
    End Class
    Public Class DeviceLangBlockDataItem
        Public index As Int32
        Public index_LByte As Byte
        Public index_HByte As Byte
        Public LangBlockData As Byte() = New Byte(21) {}
    End Class

#End Region
End Module
