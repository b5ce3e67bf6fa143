' Adjusts table markup inside an XML topic string. The text is parsed into an XmlDocument, and the
' width pass then rewrites the width of the last td in each Text//table//tr so the row's cell
' widths add up to SetToWidth. The height pass then sets every row's rowheight attribute. Both
' passes work on the same document in that order, and the result is serialized back and compared
' with the input. Any exception, such as a missing width or rowheight attribute or a non-numeric
' value, goes to the catch, which shows a message box and leaves the output equal to the input.
Option Explicit On
Option Strict On
Imports System.Xml


Module Tables
    ''' <summary>
    ''' Sets each row's last cell to whatever width is left so the row adds up to SetToWidth. It can
    ''' also force every row to SetToRowHeight. Any error or abort returns the input text unchanged
    ''' with TopicUpdated False.
    ''' </summary>
    Sub SetTableWidthAndRowHeight(ByVal strInputTopicText As String, ByRef strOutputTopicText As String, ByRef AdjustTableWidth As Boolean, ByRef SetToWidth As Long, ByRef AdjustRowHeight As Boolean, ByRef SetToRowHeight As Long, ByRef TopicUpdated As Boolean)
        Dim out As XmlDocument
        Dim nsmgr As XmlNamespaceManager
        Dim node_tr As XmlNode
        Dim node_numCells As Integer
        Dim node_td As XmlNode
        Dim nodes_tr As XmlNodeList
        Dim nodes_td As XmlNodeList
        Dim find_string As String
        Dim numRowsUpdated As Integer
        Dim rowspanNode As XmlNode
        Dim rowspanCount As Integer
        Dim rowspanCellWidth As Long
        Dim rowspanThisRow As Boolean
        Dim cellCTR As Integer
        Dim cellWidth As Long
        Dim totalRows As Integer

        ' These defaults are set before the Try, so the early Exit Sub and the catch both leave
        ' the caller with the original text and TopicUpdated False.
        strOutputTopicText = strInputTopicText
        TopicUpdated = False

        Try
            Logs.WriteLogDebug(3, "Inside Tables.SetTableWidth()")

            ' load strInputTopicText into xmlDoc
            out = New XmlDocument
            nsmgr = New XmlNamespaceManager(out.NameTable)
            LoadXMLstring(strInputTopicText, out, nsmgr)

            find_string = "//*[@rowspan]|//*[@colspan]"
            Logs.WriteLogDebug(2, "Find String: " & find_string)
            nodes_tr = out.SelectNodes(find_string, nsmgr)

            totalRows = nodes_tr.Count

            If AdjustTableWidth Then
                ' find all rows in the topic
                find_string = "Text//table//tr"
                Logs.WriteLogDebug(2, "Find String: " & find_string)
                nodes_tr = out.SelectNodes(find_string, nsmgr)

                totalRows = nodes_tr.Count
                Logs.WriteLogDebug(2, "Processing " & totalRows & " rows in topic.")

                numRowsUpdated = 0
                ' The rowspan state is reset only here, so it carries across rows of every table
                ' the query returns.
                rowspanCount = 0
                rowspanCellWidth = 0
                For Each node_tr In nodes_tr
                    find_string = "td"
                    nodes_td = node_tr.SelectNodes(find_string, nsmgr)
                    node_numCells = nodes_td.Count
                    Logs.WriteLogDebug(2, "    Number of cells: " & node_numCells)

                    cellCTR = 0
                    ' cellWidth starts at the target and each earlier cell's width is subtracted,
                    ' so the last cell gets the remainder: with SetToWidth 9000 and earlier cells
                    ' of 2000 and 3000, the last cell becomes 4000.
                    cellWidth = SetToWidth
                    For Each node_td In nodes_td
                        cellCTR += 1
                        If cellCTR = node_numCells Then

                            Logs.WriteLogDebug(3, "Row Span This Row: " & rowspanThisRow)
                            Logs.WriteLogDebug(3, "Row Span Count: " & rowspanCount)
                            Logs.WriteLogDebug(3, "Row Span Width: " & rowspanCellWidth)

                            ' used to adjust to last td cell width to make table fill to edge of page
                            If rowspanCount > 0 Then
                                If rowspanThisRow Then
                                    rowspanThisRow = False
                                Else
                                    cellWidth = cellWidth - rowspanCellWidth
                                    rowspanCount -= 1
                                End If
                            End If
                            ' A remainder of zero or less leaves the last cell's existing width
                            ' untouched.
                            If cellWidth > 0 Then
                                Logs.WriteLogDebug(3, "        Setting width of cell " & cellCTR & " to " & cellWidth)
                                node_td.Attributes.GetNamedItem("width").Value = CStr(cellWidth)
                                numRowsUpdated += 1
                            Else
                                'can't make last cell any smaller
                                Logs.WriteLogDebug(1, "Warning: Can't make last cell any smaller.")
                            End If

                        Else
                            ' The attribute goes through CDbl so fractional widths parse, and CLng
                            ' then rounds the running remainder.
                            cellWidth = CLng(cellWidth - CDbl(node_td.Attributes.GetNamedItem("width").Value))

                            rowspanNode = node_td.Attributes.GetNamedItem("rowspan")
                            ' Only cells before the last one in a row are checked for rowspan.
                            If rowspanNode IsNot Nothing Then
                                'rowspan value is one less than total rows
                                If rowspanCount > 0 Then
                                    Logs.WriteLogDebug(1, "WARNING: Table has rows with more than one vertically merged cell. Not updating table.")
                                    numRowsUpdated = 0
                                    Exit Sub
                                Else
                                    Logs.WriteLogDebug(2, "Row Span: Rows: " & rowspanNode.Value & " Width: " & node_td.Attributes.GetNamedItem("width").Value)

                                    ' CDbl then CInt lets values such as "3.0" parse before the
                                    ' count is taken.
                                    rowspanCount = CInt(CDbl(rowspanNode.Value) - 1)
                                    rowspanCellWidth = CLng(node_td.Attributes.GetNamedItem("width").Value)
                                    rowspanThisRow = True
                                End If
                            End If
                        End If
                    Next

                Next
            End If

            ' adjust row height
            If AdjustRowHeight Then
                ' find all rows in the topic
                find_string = "Text//table//tr"
                Logs.WriteLogDebug(2, "Find String: " & find_string)

                nodes_tr = out.SelectNodes(find_string, nsmgr)
                totalRows = nodes_tr.Count
                Logs.WriteLogDebug(2, "Processing " & totalRows & " rows in topic.")

                For Each node_tr In nodes_tr
                    Logs.WriteLogDebug(3, "Setting height of row")
                    ' Rows already at the target height are skipped. numRowsUpdated also includes
                    ' cells changed by the width pass and is only logged.
                    If CDbl(node_tr.Attributes.GetNamedItem("rowheight").Value) <> SetToRowHeight Then
                        node_tr.Attributes.GetNamedItem("rowheight").Value = CStr(SetToRowHeight)
                        numRowsUpdated += 1
                    End If
                Next
            End If

            strOutputTopicText = out.OuterXml
            ' TopicUpdated depends on a textual difference between the input and the reserialized
            ' XML, not on the counter.
            TopicUpdated = (strInputTopicText <> strOutputTopicText)
            Logs.WriteLogDebug(2, "Number of rows updated: " & numRowsUpdated)
            Logs.WriteLogDebug(3, "Output XML: " & strOutputTopicText)

            nodes_tr = Nothing

        Catch ex As Exception
            MsgBox("Plugin error: " & ex.Message, MsgBoxStyle.Exclamation, APP_NAME)
        End Try




    End Sub

End Module
