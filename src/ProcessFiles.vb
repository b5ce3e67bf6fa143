' Loads XML from a file or a string into a caller-supplied XmlDocument, keeping whitespace. Some
' loaders also register the "ns" prefix on the caller's XmlNamespaceManager so XPath queries can
' address the Authorit namespace. SaveXMLFile writes the document back and logs the step.
Imports System.Threading.Thread
Imports System.Xml
Imports aitextraspi_table_tools.Logs
Imports aitextraspi_table_tools.General

Module ProcessFiles
    Public Sub LoadXMLFile(ByVal strFileName As String, ByRef oDoc As XmlDocument, ByRef nsmgr As XmlNamespaceManager)
        ' This is set before loading so whitespace nodes are kept and a later save reproduces the
        ' original layout.
        oDoc.PreserveWhitespace = True
        oDoc.Load(strFileName)
        SetNameSpace(nsmgr)
    End Sub
    ''' <summary>
    ''' Unlike the other loaders, this one does not register the "ns" prefix on nsmgr.
    ''' </summary>
    Public Sub LoadXMLstring(ByVal strXML As String, ByRef oDoc As XmlDocument, ByRef nsmgr As XmlNamespaceManager)
        oDoc.PreserveWhitespace = True
        oDoc.LoadXml(strXML)
    End Sub
    Public Sub LoadXMLstringWithNameSpace(ByVal strXML As String, ByRef oDoc As XmlDocument, ByRef nsmgr As XmlNamespaceManager)
        oDoc.PreserveWhitespace = True
        oDoc.LoadXml(strXML)
        SetNameSpace(nsmgr)
    End Sub
    Public Sub SaveXMLFile(ByVal oDoc As XmlDocument, ByVal strOutputFile As String)
        WriteLog("Outputting XML file...")
        oDoc.Save(strOutputFile)

        WriteLog("Output complete.")
    End Sub
    Public Sub SetNameSpace(ByRef nsmgr As XmlNamespaceManager)
        nsmgr.AddNamespace("ns", "http://www.authorit.com/xml/authorit")
    End Sub

End Module
