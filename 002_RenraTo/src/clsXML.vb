Imports System.IO
Imports System.Xml

'''<summary>
'''Utility to read/write XML File
'''</summary>
Public Class clsXML

    Const CON_CLASSVERSION As String = "1.1.20070919"

#Region " Private Declaration "
    Private t_XMLFile As String
    Private t_ConfigurationFor As String
    Private t_ErrorModeSilent As Boolean
#End Region

#Region " Events Declaration "

    '''<summary>
    '''Event raised when configuration file not found
    '''</summary>
    Public Event FileNotFound()

    '''<summary>
    '''Raised to display Error Message
    '''</summary>
    '''<param name="msg">Error message</param>
    Public Event ErrorHandler(ByVal msg As String)

#End Region

#Region " Properties "

    '''<summary>
    '''Get the class version implemented 
    '''</summary>
    Public ReadOnly Property ClassVersion() As String
        Get
            ClassVersion = CON_CLASSVERSION
        End Get
    End Property

    '''<summary>
    '''Set or Get XML or Configuration File
    '''</summary>
    Public Property ConfigurationFile() As String
        Get
            ConfigurationFile = t_XMLFile
        End Get
        Set(ByVal Value As String)
            t_XMLFile = Value
        End Set
    End Property

    '''<summary>
    '''Set or Get Application/Other associated with the XML File
    '''</summary>
    Public Property ConfigurationFor() As String
        Get
            ConfigurationFor = t_ConfigurationFor
        End Get
        Set(ByVal Value As String)
            t_ConfigurationFor = Value
        End Set
    End Property

    '''<summary>
    '''Set or get the mode reporting of error.
    '''</summary>
    '''<remarks>
    '''if set to <b>true</b> the error will not displayed by messagebox
    '''and error event will raised and if set to <b>false</b> the 
    '''error will be displayed on messagebox
    '''</remarks>
    Public Property ErrorModeSilent() As Boolean
        Get
            ErrorModeSilent = t_ErrorModeSilent
        End Get
        Set(ByVal Value As Boolean)
            t_ErrorModeSilent = Value
        End Set
    End Property
#End Region


#Region " Public Method "

    Sub New()
        ' ErrorModeSilent starts False, so errors show message boxes until the caller changes
        ' it.
        Initialize()
    End Sub

    '''<summary>
    '''Get Value from configuration file
    '''</summary>
    '''<param name="section">Name of the Section whose keyvalue is to get</param>
    '''<param name="Key">Name of the Key whose value is to get</param>
    '''<returns>A <see cref="string"/> value of requested Section, key pair</returns>
    Public Function GetValue(ByVal section As String, ByVal Key As String) As String
        ' In Visual Basic an unset (Nothing) path also equals "", so both cases raise
        ' FileNotFound without any message box.
        If t_XMLFile = "" Then
            RaiseEvent FileNotFound()
            Return "FALSE"
        Else
            If File.Exists(ConfigurationFile) = True Then
                Return DoFileReading(section, Key)
            Else
                RaiseEvent FileNotFound()
                Return "FALSE"
            End If
        End If
    End Function

    '''<summary>
    '''Set Value in configuration File
    '''</summary>
    '''<param name="section">Name of the Section where the key with value is to be created</param>
    '''<param name="Key">Name of the Key to be created</param>
    '''<param name="value">Value to be assigned</param>
    Public Function SetValue(ByVal section As String, ByVal Key As String, _
                        ByVal value As String) As Boolean
        ' The file's existence is not checked here. A missing file surfaces as a load error
        ' inside WriteXMLFile, which then returns False.
        If t_XMLFile = "" Then
            RaiseEvent FileNotFound()
            Return False
        Else
            Return WriteXMLFile(section, Key, value)
        End If
    End Function

    '''<summary>
    '''Create Empty configuration file
    '''</summary>
    Public Function CreateBlankConfigurationFile() As Boolean
        If ConfigurationFile = "" Then
            RaiseEvent ErrorHandler("Configuration file not define")
            If ErrorModeSilent = False Then
                MsgBox("Configuration file not define")
            End If
            Return False
        End If
        If File.Exists(ConfigurationFile) Then
            ' This confirmation is shown even when ErrorModeSilent is True. On Cancel nothing
            ' is written and the function returns its default False.
            If MsgBox("Old Configuration file already exists. Are you sure to overwrite that file?", MsgBoxStyle.OkCancel, ConfigurationFor) = MsgBoxResult.Ok Then
                'overwrite the content ....
                Try
                    ' If the delete fails, the error is reported and creation is still
                    ' attempted, with Save writing over the same path.
                    File.Delete(ConfigurationFile)
                Catch Ex As Exception
                    RaiseEvent ErrorHandler("Unable to delete old configuration file")
                    If ErrorModeSilent = False Then
                        MsgBox("Unable to delete old configuration file" + vbCrLf + Ex.Message)
                    End If
                End Try
                Return DoCreateConfigurationFile()
            End If
        Else
            Return DoCreateConfigurationFile()
        End If
    End Function
#End Region

#Region " Miscellaneous Method "

    Private Sub Initialize()
        ErrorModeSilent = False
    End Sub

    Private Function DoCreateConfigurationFile() As Boolean
        Dim xmlDoc As New XmlDocument()
        Dim XMLDeclaration As XmlDeclaration = _
                                xmlDoc.CreateXmlDeclaration("1.0", "utf-8", "yes")
        ' The document is still empty here, so DocumentElement is Nothing and the declaration
        ' becomes the first node. The comment and the root are then chained after it in that
        ' order.
        xmlDoc.InsertBefore(XMLDeclaration, xmlDoc.DocumentElement)
        Dim info As XmlComment = xmlDoc.CreateComment( _
               "Configuration File Created Using Contoso Configuration Utility for " + ConfigurationFor)
        xmlDoc.InsertAfter(info, XMLDeclaration)
        ' The element name must stay "Configuration", because every lookup starts from
        ' //Configuration.
        Dim root As XmlElement = xmlDoc.CreateElement("Configuration")
        xmlDoc.InsertAfter(root, info)

        Try
            xmlDoc.Save(ConfigurationFile)
            Return True
        Catch Ex As Exception
            RaiseEvent ErrorHandler("Unable to save the configuration file")
            If ErrorModeSilent = False Then
                MsgBox("Unable to save the configuration file." + vbCrLf + Ex.Message)
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' XPath 1.0 has no escape for quotes inside a literal, so the text is wrapped in whichever
    ''' quote it lacks. When it holds both kinds, it is split around each apostrophe and joined
    ''' with concat(). For example, ab'c"d becomes concat('ab', "'", 'c"d'). Nothing is treated
    ''' as ''.
    ''' </summary>
    Friend Shared Function XPathLiteral(ByVal text As String) As String
        If text Is Nothing Then text = ""
        If Not text.Contains("'") Then Return "'" + text + "'"
        If Not text.Contains("""") Then Return """" + text + """"
        Return "concat('" + text.Replace("'", "', ""'"", '") + "')"
    End Function

    Private Function DoFileReading(ByVal section As String, ByVal Key As String) As String
        Try
            Dim xmlDoc As New XmlDocument()
            Try
                xmlDoc.Load(ConfigurationFile)
            Catch ex As Exception
                RaiseEvent ErrorHandler("Unable to open Configuration File. Exception throw is" + vbCrLf + ex.Message)
                If ErrorModeSilent = False Then
                    MsgBox("Unable to open Configuration file.")
                End If
            End Try

            Dim n As XmlNode
            ' Matches the first Section whose name attribute equals section and that has a Key
            ' child whose text equals Key. Later duplicates are never read.
            n = xmlDoc.SelectSingleNode("//Configuration/Section[@name=" + XPathLiteral(section) + "][Key=" + XPathLiteral(Key) + "]")
            If Not n Is Nothing Then
                Return n.SelectSingleNode("Value").InnerText
            Else
                ' The string "FALSE" is returned both for a missing entry and for every
                ' failure path in GetValue.
                Return "FALSE"
            End If
        Catch ex As Exception
            ' This path raises ErrorHandler only and shows no message box, whatever
            ' ErrorModeSilent says.
            RaiseEvent ErrorHandler("An Exception has occcured while reading configuration. Exception is " + vbCrLf + ex.Message)
            Return "FALSE"
        End Try
    End Function

    Private Function WriteXMLFile(ByVal section As String, ByVal Key As String, ByVal value As String) As Boolean

        Dim xmlDoc As New XmlDocument
        Try
            xmlDoc.Load(ConfigurationFile)
        Catch ex As Exception
            RaiseEvent ErrorHandler("Unable to open Configuration File. Exception throw is" + vbCrLf + ex.Message)
            If ErrorModeSilent = False Then
                MsgBox("Unable to open Configuration file.")
            End If
            Return False
        End Try
        Dim xNode, n As XmlNode
        Dim nElement, kElement, valElement As XmlElement
        Dim nAttribute As XmlAttribute
        xNode = xmlDoc.SelectSingleNode("//Configuration")
        ' This is the same lookup as in reading. An existing pair has its Value replaced in
        ' place. Otherwise a new Section is appended, so each Section holds one Key and one
        ' Value, and a second key under the same section name gets its own Section element.
        n = xmlDoc.SelectSingleNode("//Configuration/Section[@name=" + XPathLiteral(section) + "][Key=" + XPathLiteral(Key) + "]")
        If Not n Is Nothing Then
            Dim vn As XmlNode = n.SelectSingleNode("Value")
            vn.InnerText = value
        Else
            nElement = xmlDoc.CreateElement("Section")
            kElement = xmlDoc.CreateElement("Key")
            valElement = xmlDoc.CreateElement("Value")
            nAttribute = xmlDoc.CreateAttribute("name")
            nAttribute.Value = section
            valElement.InnerText = value
            kElement.InnerText = Key
            nElement.AppendChild(kElement)
            nElement.AppendChild(valElement)
            nElement.SetAttributeNode(nAttribute)
            xNode.AppendChild(nElement)
        End If
        Try
            xmlDoc.Save(ConfigurationFile)
            ' True is set only after a successful save. Every other path leaves the default
            ' False.
            WriteXMLFile = True
        Catch ex As Exception
            RaiseEvent ErrorHandler("Fail to write the configuration file")
            If ErrorModeSilent = False Then
                MsgBox("Fail to write the configuration file " + vbCrLf + ex.Message)
            End If
        Finally
            xmlDoc = Nothing
        End Try

    End Function
#End Region

End Class
