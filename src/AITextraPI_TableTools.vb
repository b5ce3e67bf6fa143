Imports System
Imports System.IO
Imports System.Xml
Imports System.Collections.Generic

Imports AuthorIT.API.Services
Imports AuthorIT.API.Dto

Public Class aitextrap_table_toolsi
    Implements AuthorIT.Extensibility.IPlugin

    Dim AitAuth As AuthoritAuthentication
    Dim response As LoginResponse
    Public ApplicationLicence As Licence
    Private PublishingProfileFormat As AuthorIT.API.Dto.PublishType
    Private PublishingProfileReplacements As Dictionary(Of Long, Long)
    Private PublishingProfileOverrideTemplate As String
    Private AllMediaObjects As Dictionary(Of Long, Reference)

    Private _proxy As AuthorIT.Extensibility.AitApplicationProxy

    ''' <summary>
    ''' Registers one context-menu item that appears only when one or more objects, all Topics, are
    ''' selected. Clicks go to clickHandlerSetTableWidth.
    ''' </summary>
    Public Sub New(Proxy As AuthorIT.Extensibility.AitApplicationProxy)
        Me._proxy = Proxy

        General.UpgradeSettings()
        Logs.strLogFileName = "aitextra.log"

        ''' These lines define the location of the plugin   
        _proxy.AddPluginToObjectContextMenu(New AuthorIT.Extensibility.ContextMenuAddArgs() With
                             {.PluginName = "Adjust Table Width...",
                             .SelectedObjectsMin = 1,
                             .SelectedObjectsTypes = New AuthorIT.Extensibility.ObjectType() _
                             {AuthorIT.Extensibility.ObjectType.Topic},
                             .SelectedObjectsSameType = True,
                             .OnClick = AddressOf clickHandlerSetTableWidth})

    End Sub
    ''' <summary>
    ''' Example: description Intro with ID 123 gives 'Intro' (123).
    ''' </summary>
    Private Function GetObjectSummary(item As AuthorIT.API.Dto.ObjectBrief) As String
        Return String.Format("'{0}' ({1})", item.Description, item.ObjectId)
    End Function

    Private Sub UpdateUI(ObjectID As Integer, Reason As AuthorIT.Extensibility.RefreshType)
        Dim ObjRefreshArgs As New AuthorIT.Extensibility.ObjectRefreshArgs()
        ObjRefreshArgs.ObjectID = ObjectID 'The AuthorIT.API ObjectID of the object to refresh in the UI
        ObjRefreshArgs.Reason = Reason 'Reason to refresh the object. 
        _proxy.RefreshObject(ObjRefreshArgs)
    End Sub

    ''' <summary>
    ''' Handles the Click event of the Adjust Table Width menu item.
    ''' </summary>
    ''' <param name="sender">Identifies which particular menu item was
    ''' Clicked if there are several menu items tied to this routine.</param>
    ''' <param name="e">Parameter that contains the application ID and
    ''' A list of the selected objects. </param>
    Private Sub clickHandlerSetTableWidth(ByVal sender As Object, ByVal e As AuthorIT.Extensibility.AuthoritEventArgs)
        SetTableWidth(sender, e)
    End Sub

    ''' <summary>
    ''' This sub asks for a table width and sets every
    ''' table in the selected topics to that width.
    ''' </summary>
    Private Sub SetTableWidth(ByVal sender As Object, ByVal e As AuthorIT.Extensibility.AuthoritEventArgs)

        ' The following routine is a replacement for SUB Main() in a standalone app

        '-------------------------------------------------------------------------------------------------------------'
        ' Declare variables required for this routine  - use specific data types e.g. long, integer, bool, string... '
        '-------------------------------------------------------------------------------------------------------------'   
        Dim LibraryAlias As String = CommonSysVars.LIBRARY_ALIAS
        Dim libraryConfig = New AuthorIT.API.Configuration.LibraryConfigurationList(CommonAuthorITProcs.CreateLibraryConfig(LibraryAlias, e))

        Dim Context = New AuthorIT.API.ApplicationContext(libraryConfig)
        Dim authorITAuthenticationService = Context.GetServiceInstance(Of AuthorIT.API.Services.Authentication)()

#Region "Setup frmSetTableWidth for Form"
        Dim frmTableWidth As New frmSetTableWidth
#End Region

        ' Every Exit Sub below still passes through Finally, so Logout runs once per click,
        ' including when login or the checks fail.
        Try

            Dim tw As Long
            Dim rh As Long
            Dim twipsPerUnit As Long
            Dim twString As String
            Dim um As String

            ' An empty setting keeps the current Logs.DEBUG_LEVEL.
            If My.Settings.DebugLevel <> "" Then
                Logs.DEBUG_LEVEL = My.Settings.DebugLevel
            End If

            response = authorITAuthenticationService.Login(LibraryAlias, e.Username, e.Password)

            ' Stops before AitAuth is built, so the topic loop never runs without a successful
            ' login.
            If response.Result <> AuthorIT.API.Dto.LoginResult.Success Then
                MsgBox("Cannot connect: " & response.ToString, MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            Else
                AitAuth = New AuthoritAuthentication(Context, authorITAuthenticationService, LibraryAlias, e.Username, e.Password)
            End If

            Dim libraryService = Context.GetServiceInstance(Of AuthorIT.API.Services.Library)()
            Dim objectCommonService = Context.GetServiceInstance(Of AuthorIT.API.Services.ObjectCommon)()
            Dim hyperlinkService As AuthorIT.API.Services.Hyperlink = Context.GetServiceInstance(Of AuthorIT.API.Services.Hyperlink)()

            'Create the progress form
            General.ProgressForm = New frmProgress
            'Create Help form
            General.HelpForm = New frmHelp

            ' Create the Log File
            If Not (General.SetLogFile("aitextrapi_table_tools.log", e)) Then
                MsgBox("Could not create log file.", MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If

            ' Either empties the log or appends a separator line, so each run stays apart in a
            ' kept log.
            If My.Settings.ClearLogFile Then
                Logs.ClearLog()
            Else
                Logs.WriteLogDebug(1, "=======================================================================================")

            End If

            ' The progress form is not modal. Each later exit enables its Close button so the
            ' writer can dismiss it.
            General.ProgressForm.Show()

            If Not General.LogPluginInformation() Then
                MsgBox("ERROR: Plug-in checks failed. ", MsgBoxStyle.Exclamation, sysvars.APP_NAME)
                General.ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            ' The licence is checked before the width dialog opens, so no topic is changed without
            ' a valid licence.
            ApplicationLicence = New Licence(My.Settings.Key, CommonAuthorITProcs.GetLicenceFolder(Context))
            If Not General.CheckLicence(Context, ApplicationLicence) Then
                Logs.WriteLogDebug(1, "ERROR: Invalid Licence")
                MsgBox("ERROR: Invalid Licence", MsgBoxStyle.Exclamation, sysvars.APP_NAME)
                General.ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            Logs.WriteLogDebug(1, "Starting SetTableWidth...")
            Logs.WriteLogDebug(1, "Library Name: " & libraryService.GetInformation().Name)
            Logs.WriteLogDebug(1, "Library Path: " & libraryService.GetInformation().Path)

            Dim topicService As AuthorIT.API.Services.Topic = Context.GetServiceInstance(Of AuthorIT.API.Services.Topic)
            Dim myTopic As New ObjectBrief

            ' Briefs come from the selection. The menu rules make every one of them a Topic.
            Dim selectedTopics As IList(Of ObjectBrief) = objectCommonService.GetObjectBriefs(e.SelectedObjectIDs)

            If frmTableWidth.ShowDialog() = DialogResult.OK Then

                ' Twips: 567 per cm (1440 / 2.54, rounded) and 1440 per inch. 15 cm gives 8505, 6
                ' inches gives 8640. The text is converted to Double, and CLng rounds to the
                ' nearest whole twip. Only a ticked box's text is converted: validation has made
                ' it a number.
                If frmTableWidth.rdoCm.Checked Then
                    um = "cm"
                    twipsPerUnit = 567
                Else
                    twipsPerUnit = 1440
                    um = "inches"
                End If
                If frmTableWidth.chkAdjustWidth.Checked Then
                    tw = CLng(frmTableWidth.txtTableWidth.Text * twipsPerUnit)
                    Logs.WriteLogDebug(1, "Setting all tables in topic to width: " & frmTableWidth.txtTableWidth.Text & um & " -> " & tw & " TWIPs")
                End If
                If frmTableWidth.chkAdjustRowHeight.Checked Then
                    rh = CLng(frmTableWidth.txtRowHeight.Text * twipsPerUnit)
                    Logs.WriteLogDebug(1, "Setting all rows in topic to height: " & frmTableWidth.txtRowHeight.Text & um & " -> " & rh & " TWIPs")
                End If

                'Update each selected topic
                For Each item As ObjectBrief In selectedTopics
                    myTopic = objectCommonService.GetObjectBrief(item.ObjectId)
                    Logs.WriteLogDebug(1, "Topic Object ID: " & myTopic.ObjectId)
                    ' twString is filled ByRef for each topic, so it is reset to keep XML from
                    ' leaking between topics.
                    twString = ""
                    GoSetTableWidth(objectCommonService, topicService, myTopic, frmTableWidth.chkAdjustWidth.Checked, tw, frmTableWidth.chkAdjustRowHeight.Checked, rh, twString)
                    ' Runs after each topic, so any session renewal happens between saves and not
                    ' during one.
                    AitAuth.ReAuthenticateIfNecessary(response)
                Next
                Logs.WriteLogDebug(1, "Finished.")
            Else
                Logs.WriteLogDebug(1, "No topics updated.")
            End If

            'Enable the Close button
            General.ProgressForm.btnClose.Enabled = True

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '  COMPLETE: Done things with object Allow EXIT ONLY  '
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            General.ProgressForm.btnClose.Enabled = True

        Catch ex As Exception
            MsgBox("Plugin error: " & ex.Message, MsgBoxStyle.Exclamation, sysvars.APP_NAME)
            If General.ProgressForm IsNot Nothing Then General.ProgressForm.btnClose.Enabled = True
        Finally
            'Tidy up
            authorITAuthenticationService.Logout()
            frmTableWidth.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' TableWidth and RowHeight are in twips, each applied only when its Adjust flag is set.
    ''' UpdatedTopicXML is an output that receives the changed topic XML.
    ''' </summary>
    Public Sub GoSetTableWidth(ByVal objectService As AuthorIT.API.Services.ObjectCommon,
                                    ByVal topicService As AuthorIT.API.Services.Topic,
                                    ByRef ThisTopic As ObjectBrief,
                                    ByVal AdjustTableWidth As Boolean,
                                    ByRef TableWidth As Long,
                                    ByVal AdjustRowHeight As Boolean,
                                    ByRef RowHeight As Long,
                                    ByRef UpdatedTopicXML As String)

        ' Load the Topic XML and stored it in a string, modify it to give the table a known width
        ' and/or row height, Save the changed XML as a new topic version.

        Dim CurrentTopicXML As String = topicService.GetTopicTextXml(ThisTopic.ObjectId)
        Dim TableXML As String = ""
        Dim TopicUpdated As Boolean
        ' Tables.SetTableWidthAndRowHeight writes the new XML and whether it differs from the old.
        Tables.SetTableWidthAndRowHeight(CurrentTopicXML, UpdatedTopicXML, AdjustTableWidth, TableWidth, AdjustRowHeight, RowHeight, TopicUpdated)
        Logs.WriteLogDebug(3, TableXML)
        ' Topics with nothing changed are not saved, so they keep their current version.
        If TopicUpdated Then
            topicService.SaveTopicTextFromXml(ThisTopic.ObjectId, UpdatedTopicXML)
            Logs.WriteLogDebug(1, "    Topic saved.")
        Else
            Logs.WriteLogDebug(1, "    No rows updated. Topic not saved.")
        End If

    End Sub


End Class

''' <summary>
''' Holds one paragraph found in a topic. HyperlinkID is 0 when the paragraph has no href.
''' </summary>
Public Class Reference
    Private pTopicID As Long
    Private pHyperlinkID As Long
    Private pReferenceText As String
    Private pURL As String

    Public Property TopicID As Int64
        Get
            Return pTopicID
        End Get
        Set(value As Int64)
            pTopicID = value
        End Set
    End Property

    Public Property HyperlinkID As Int64
        Get
            Return pHyperlinkID
        End Get
        Set(value As Int64)
            pHyperlinkID = value
        End Set
    End Property

    Public Property ReferenceText As String
        Get
            Return pReferenceText
        End Get
        Set(value As String)
            pReferenceText = value
        End Set
    End Property

    Public Property URL As String
        Get
            Return pURL
        End Get
        Set(value As String)
            pURL = value
        End Set
    End Property
End Class
