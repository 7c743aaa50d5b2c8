' Reads and writes string settings kept in an XML file as Section elements, each with a name
' attribute, a Key and a Value. Callers set XMLFile, and optionally ConfigurationFor, before
' calling GetValue or SetValue; both raise ClassInitError instead when the path is empty. A read
' finds one Key by XPath and returns the node after it. A write rebuilds the whole document from
' the current file, copying each section, replacing or appending the requested value, and saving
' over the file.
Imports System.Xml
Public Class clsXMLConfiguration

#Region "Class Related Constant"
    Public Event ClassInitError(ByVal msg As String) 'Event to communicate about errors
    Public Event FileError(ByVal msg As String) 'Event to communicate about file errors
    Const CON_CLASSVERSION As String = "1.0.20060803" 'utility class version
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' The file path shared by reads and writes; in VB a string that was never set compares equal
    ''' to "", so it is refused too.
    ''' </summary>
    Private t_XMLFile As String
    Private t_ConfigurationFor As String

    ReadOnly Property ClassVersion() As String
        Get
            Return CON_CLASSVERSION
        End Get
    End Property
    Property XMLFile() As String
        Get
            Return t_XMLFile
        End Get
        Set(ByVal Value As String)
            t_XMLFile = Value
        End Set
    End Property
    ''' <summary>
    ''' Used only as text in the header comment written when the file is rebuilt.
    ''' </summary>
    Property ConfigurationFor() As String
        Get
            Return t_ConfigurationFor
        End Get
        Set(ByVal Value As String)
            t_ConfigurationFor = Value
        End Set
    End Property
#End Region

    'published methods ======================================
    Public Sub New()
        Initialize()
    End Sub
    ''' <summary>
    ''' Returns the stored text. Returns "FALSE" when no path is set or the file cannot be loaded,
    ''' and Nothing when no Section/Key pair matches.
    ''' </summary>
    Public Function GetValue(ByVal section As String, ByVal Key As String) As String
        If t_XMLFile = "" Then
            RaiseEvent ClassInitError("Configuration file not define")
            Return "FALSE"
        End If
        GetValue = DoFileReading(section, Key)
        Exit Function
    End Function
    ''' <summary>
    ''' Returns True only after the rebuilt file has been saved.
    ''' </summary>
    Public Function SetValue(ByVal section As String, ByVal Key As String, ByVal value As String) As Boolean
        If t_XMLFile = "" Then
            RaiseEvent ClassInitError("Configuration file not define")
            Return False
        End If
        SetValue = WriteXMLFile(section, Key, value)
        Exit Function
    End Function
    'supporting functions ============================
    Private Sub Initialize()
    End Sub
    Private Function DoFileReading(ByVal section As String, ByVal Key As String) As String
        'reads the value of the key from the xml file
        Dim xmlDoc As New XmlDocument
        Dim xmlNode As XmlNode
        Dim objException As Exception
        Try
            ' Clearing the resolver stops Load from fetching external DTDs or entities.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(XMLFile)
            ' Matches a Section at any depth under Configuration whose name equals section, then
            ' its Key child whose text equals Key.
            xmlNode = xmlDoc.SelectSingleNode("//Configuration//Section[@name=" & clsXML.XPathLiteral(section) & "]" & "/Key[text()=" & clsXML.XPathLiteral(Key) & "]")
            ' The value is taken as the node right after Key, normally Value; with no match the
            ' function result stays Nothing.
            If Not xmlNode Is Nothing AndAlso Not xmlNode.NextSibling Is Nothing Then
                DoFileReading = xmlNode.NextSibling.InnerText
            End If
        Catch objException
            RaiseEvent FileError("Error Accessing Configuration File")
            Return "FALSE"
        End Try
    End Function
    Private Function WriteXMLFile(ByVal section As String, ByVal Key As String, ByVal value As String) As Boolean
        Dim xmlDocNow As New XmlDocument 'new xml document that is created
        Dim xmlDeclarationNow As XmlDeclaration
        Dim xmlCommentNow As XmlComment
        xmlDeclarationNow = xmlDocNow.CreateXmlDeclaration("1.0", "UTF-8", "yes")
        xmlCommentNow = xmlDocNow.CreateComment("Configuration File Created Using Mirolia Configuration Utility for " & ConfigurationFor)

        Dim xmlElementRootNow As XmlElement = xmlDocNow.CreateElement("Configuration")

        ' On a new document DocumentElement is Nothing, so the declaration is appended as the
        ' first child; the comment and root then follow it in that order.
        xmlDocNow.InsertBefore(xmlDeclarationNow, xmlDocNow.DocumentElement)
        xmlDocNow.InsertAfter(xmlCommentNow, xmlDeclarationNow)
        xmlDocNow.InsertAfter(xmlElementRootNow, xmlCommentNow)
        ' The file is rebuilt from scratch, one Key/Value pair per Section. A missing file is
        ' first written as this empty document; an unreadable one is not caught here, so the
        ' exception reaches the caller of SetValue.
        If Not IO.File.Exists(XMLFile) Then xmlDocNow.Save(XMLFile)
        Dim xmlTxtReader As New XmlTextReader(XMLFile)
        xmlTxtReader.XmlResolver = Nothing
        Dim MatchFound As Boolean
        MatchFound = False
        Dim SectionCount As Integer
        SectionCount = 0
        Dim xmlDocPrev As New XmlDocument 'previous document read from file
        xmlDocPrev.XmlResolver = Nothing
        xmlDocPrev.Load(XMLFile)
        Dim xmlNodePrev As XmlNode
        While xmlTxtReader.Read()
            ' These elements are created on every reader step but attached only when the node is a
            ' Section start tag; otherwise they are dropped.
            Dim xmlElementSectionNow As XmlElement = xmlDocNow.CreateElement("Section")
            Dim xmlElementKeyNow As XmlElement = xmlDocNow.CreateElement("Key")
            Dim xmlElementValueNow As XmlElement = xmlDocNow.CreateElement("Value")
            Dim xmlAttributeSectionNow As XmlAttribute = xmlDocNow.CreateAttribute("name")
            If xmlTxtReader.Name = "Section" AndAlso xmlTxtReader.NodeType = XmlNodeType.Element Then
                SectionCount = SectionCount + 1
                ' SectionCount is raised before use, so it gives the 1-based XPath position. The
                ' reader counts Section elements at any depth, and so does this selection.
                xmlNodePrev = xmlDocPrev.SelectSingleNode("(//Section)[" & SectionCount & "]") 'select the related node from the file
                ' FirstChild is read as the Key and LastChild as the Value. For example, with
                ' sections A/k1=1 and B/k2=2, SetValue("B","k2","9") copies A unchanged and writes
                ' B's Value as 9. SetValue("C","k3","3") copies both and then appends C below.
                If CType(xmlNodePrev, XmlElement).GetAttribute("name") = section AndAlso xmlNodePrev.FirstChild.InnerText = Key Then
                    xmlElementValueNow.InnerText = value
                    xmlElementKeyNow.InnerText = xmlNodePrev.FirstChild.InnerText
                    ' Every section that matches gets the new value, so duplicate pairs are all
                    ' updated and none is appended.
                    MatchFound = True
                Else
                    xmlElementValueNow.InnerText = xmlNodePrev.LastChild.InnerText
                    xmlElementKeyNow.InnerText = xmlNodePrev.FirstChild.InnerText
                End If
                xmlAttributeSectionNow.Value = CType(xmlNodePrev, XmlElement).GetAttribute("name")
                xmlElementSectionNow.AppendChild(xmlElementKeyNow)
                xmlElementSectionNow.AppendChild(xmlElementValueNow)
                xmlElementSectionNow.SetAttributeNode(xmlAttributeSectionNow)
                xmlElementRootNow.AppendChild(xmlElementSectionNow)
            End If
        End While
        ' The reader holds the file open, so it must be closed before Save overwrites the same
        ' path.
        xmlTxtReader.Close()
        ' An unmatched pair is added as a new Section after all copied ones.
        If MatchFound = False Then 'no matching variables found
            Dim xmlElementSectionNow As XmlElement = xmlDocNow.CreateElement("Section")
            Dim xmlElementKeyNow As XmlElement = xmlDocNow.CreateElement("Key")
            Dim xmlElementValueNow As XmlElement = xmlDocNow.CreateElement("Value")
            Dim xmlAttributeSectionNow As XmlAttribute = xmlDocNow.CreateAttribute("name")
            xmlAttributeSectionNow.Value = section
            xmlElementValueNow.InnerText = value
            xmlElementKeyNow.InnerText = Key
            xmlElementSectionNow.AppendChild(xmlElementKeyNow)
            xmlElementSectionNow.AppendChild(xmlElementValueNow)
            xmlElementSectionNow.SetAttributeNode(xmlAttributeSectionNow)
            xmlElementRootNow.AppendChild(xmlElementSectionNow)
        End If
        xmlDocPrev = Nothing
        Try
            xmlDocNow.Save(XMLFile)
            WriteXMLFile = True
        Catch objException As Exception
            ' A failed save shows a dialog, and the function returns its default False.
            MsgBox("Fail to write the configuration file")
        End Try
    End Function



End Class
