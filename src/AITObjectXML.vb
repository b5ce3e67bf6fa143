Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Collections.Generic

Imports AuthorIT.Extensibility
Imports AuthorIT.API.Services
Imports AuthorIT.API.Dto
Imports AuthorIT.API.Enums


Module AITObjectXML

    ''' <summary>
    ''' Adds one Reference to References for each non-blank paragraph under a Topic element. TopicID
    ''' is copied to every entry.
    ''' </summary>
    Public Sub GetReferencesFromTopic(ByRef ObjectXML As String, _
                                        ByVal TopicID As Integer, _
                                        ByVal References As List(Of Reference))

#Region "Variable Declarations"
        ' XML Document variables
        Dim pXMLDoc As XmlDocument = Nothing

        '  Declare an XML Namespace manager so we can get to the relevant elements
        Dim pNameSpaceMgr As XmlNamespaceManager

        'Used for looping through Element nodes
        Dim xnl As XmlNodeList
        Dim xml As XmlNodeList
        Dim xn As XmlNode

#End Region

        ' Load the topic XML here as a string
        pXMLDoc = New XmlDocument
        ' The manager uses the document's name table. The ns prefix used in the queries must be
        ' bound in it by the load call.
        pNameSpaceMgr = New XmlNamespaceManager(pXMLDoc.NameTable)
        ProcessFiles.LoadXMLstringWithNameSpace(ObjectXML, pXMLDoc, pNameSpaceMgr)

        'Get all the paragraphs in the Topic XML.
        'The ref text is the p text.  The href is in ns:href 0

        Dim QueryString As String = "//ns:Objects" _
                                       & "//ns:Topic//ns:p"
        ' The descendant axis also picks up paragraphs nested inside other elements, such as table
        ' cells.
        xnl = pXMLDoc.SelectNodes(QueryString, pNameSpaceMgr)
        Logs.WriteLogDebug(2, "Number of paragraphs: " & xnl.Count)
        For Each xn In xnl
            Logs.WriteLogDebug(2, "Text: " & xn.InnerText)
            ' Whitespace-only paragraphs are skipped and produce no Reference.
            If Trim(xn.InnerText) <> "" Then
                Dim r As New Reference
                r.ReferenceText = xn.InnerText
                r.TopicID = TopicID
                QueryString = "ns:href"
                ' Only direct child href elements count. An href nested deeper is not found.
                xml = xn.SelectNodes(QueryString, pNameSpaceMgr)
                Logs.WriteLogDebug(2, "   Number of HREFs: " & xml.Count)
                If xml.Count > 0 Then
                    Logs.WriteLogDebug(2, "       HREF ID: " & xml.Item(0).Attributes(0).Value)
                    ' Takes the first attribute of the first href. The string is converted to
                    ' Int64 and throws if it is not numeric.
                    r.HyperlinkID = xml.Item(0).Attributes(0).Value
                Else
                    r.HyperlinkID = 0
                End If
                References.Add(r)
            End If
        Next
        xnl = Nothing
        xn = Nothing
        xml = Nothing
        pXMLDoc = Nothing
        pNameSpaceMgr = Nothing

    End Sub

 
End Module
