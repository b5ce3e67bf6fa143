Imports System.IO
Imports aitextraspi_table_tools
Imports AuthorIT.API
Imports AuthorIT.Extensibility

Public Class TablesTests

    ''' <summary>
    ''' Runs the table rewrite on one topic's XML text and parses the result. Updated comes back
    ''' ByRef and is set by each call, as the reuse in the first test shows.
    ''' </summary>
    Private Shared Function Adjust(ByVal TopicText As String, ByVal AdjustWidth As Boolean, ByVal Width As Long, ByVal AdjustHeight As Boolean, ByVal Height As Long, ByRef Updated As Boolean) As XElement
        Dim Output As String = ""
        Tables.SetTableWidthAndRowHeight(TopicText, Output, AdjustWidth, Width, AdjustHeight, Height, Updated)
        Return XElement.Parse(Output)
    End Function

    <Fact>
    Public Sub LastCell_TakesWhatTheRowLeaves_OrKeepsItsWidthWithAWarning()
        NewLog()
        Logs.WarningCount = 0
        Dim Topic As String = "<Text><table><tr rowheight=""0""><td width=""2000"" /><td width=""3000"" /><td width=""1"" /></tr></table></Text>"
        Dim Updated As Boolean

        ' Only the last cell is resized: 9000 − 2000 − 3000 leaves 4000 for it.
        Dim Wider As XElement = Adjust(Topic, True, 9000, False, 0, Updated)
        Assert.True(Updated)
        Assert.Equal({"2000", "3000", "4000"}, Wider...<td>.Select(Function(td) td.@width))

        ' At 5000 the first two cells use the whole width, leaving nothing for the last. That cell
        ' keeps its width of 1, the row counts as not updated, and one warning is logged.
        Dim TooNarrow As XElement = Adjust(Topic, True, 5000, False, 0, Updated)
        Assert.False(Updated)
        Assert.Equal("1", TooNarrow...<td>.Last().@width)
        Assert.Equal(1, Logs.WarningCount)
    End Sub

    <Fact>
    Public Sub RowHeightAlone_SetsEveryRowAndLeavesTheWidths()
        NewLog()
        Dim Updated As Boolean
        ' Width is not adjusted here even though 9000 is passed. The cells keep 2000 and 3000,
        ' while both rows get 500 whatever their height was before.
        Dim Topic As XElement = Adjust("<Text><table><tr rowheight=""0""><td width=""2000"" /><td width=""3000"" /></tr><tr rowheight=""300""><td width=""2000"" /><td width=""3000"" /></tr></table></Text>", False, 9000, True, 500, Updated)

        Assert.True(Updated)
        Assert.All(Topic...<tr>, Sub(tr) Assert.Equal("500", tr.@rowheight))
        Assert.Equal({"2000", "3000", "2000", "3000"}, Topic...<td>.Select(Function(td) td.@width))
    End Sub

    <Fact>
    Public Sub TopicsWithTwoMergedCellsInARowOrNothingToChange_AreNotSaved()
        Dim Plugin As New aitextrap_table_toolsi(New AitApplicationProxy)
        Dim Log As String = NewLog()
        Dim Library As String = NewLibrary()
        Dim Context As ApplicationContext = LoggedIn(Library)
        Dim Topics As Services.Topic = Context.GetServiceInstance(Of Services.Topic)()
        Dim Objects As Services.ObjectCommon = Context.GetServiceInstance(Of Services.ObjectCommon)()
        ' The library file is read before and after, and identical text shows neither topic was
        ' saved.
        Dim Before As String = File.ReadAllText(Library)

        ' Topic 103 merges two cells of its first row down; topic 101's rows already add up to 9000.
        Plugin.GoSetTableWidth(Objects, Topics, Objects.GetObjectBrief(103), True, 10000, False, 0, "")
        Plugin.GoSetTableWidth(Objects, Topics, Objects.GetObjectBrief(101), True, 9000, False, 0, "")

        Assert.Equal(Before, File.ReadAllText(Library))
        ' One "not saved" line is logged per topic, and topic 103 also logs the merged-cell
        ' warning.
        Assert.Equal(2, Text.RegularExpressions.Regex.Matches(File.ReadAllText(Log), "No rows updated. Topic not saved.").Count)
        Assert.Contains("WARNING: Table has rows with more than one vertically merged cell.", File.ReadAllText(Log))
    End Sub

End Class
