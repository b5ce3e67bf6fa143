Imports AuthorIT.Extensibility
Imports System.IO
Imports AuthorIT.API.Dto
Imports AuthorIT.API

''' <summary>
''' Shared helpers for the plug-in: log file set-up and clean-up, start-up logging, host version
''' check, licence check and small string and form utilities.
''' </summary>
Module General


    Public ProgressForm As frmProgress
    Public OptionsForm As dlgOptions
    Public HelpForm As frmHelp
    Const DeleteLogFilesAfterDays As Integer = 30
    ''' <summary>
    ''' Logs the plug-in header and returns False on a Cloud/On Premises mismatch or a failed host
    ''' version check. Everything is still logged on failure, so the log shows why the plug-in
    ''' stopped.
    ''' </summary>
    Public Function LogPluginInformation() As Boolean
        Dim retVal As Boolean = True

        Logs.WriteLogDebug(1, "************")
        Logs.WriteLogDebug(1, "Plugin Name: " & sysvars.APP_NAME)
        Logs.WriteLogDebug(1, "Debug Level: " & Logs.DEBUG_LEVEL)

        If Logs.DEBUG_LEVEL < 1 Then
            Logs.WriteLogDebug(1, "NOT LOGGING TO FILE. Set the Debug Level to greater than zero. See " & CommonSysVars.HELP_URL & "aitextrapi-options")
        Else
            Logs.WriteLogDebug(1, "Logging to: " & Logs.FullLogFileName(Logs.strLogFileName))
        End If

        Logs.WriteLogDebug(1, "Build Date: " & CommonSysVars.BUILD_DATE)
        Logs.WriteLogDebug(1, "Plugin Version Number: " & sysvars.PLUGIN_VERSION)
        Logs.WriteLogDebug(1, "Base Version Number: " & CommonSysVars.BASE_VERSION)
        Logs.WriteLogDebug(1, "Author-it Edition: " & Help.AUTHORIT_EDITION)

        Logs.WriteLogDebug(1, "Compiled for Cloud?: " & CommonSysVars.CLOUD_VERSION)
        Logs.WriteLogDebug(1, CommonSysVars.COPYRIGHT)

        ' CLOUD_VERSION is fixed when the plug-in is built, while AUTHORIT_EDITION is set in Help.
        ' Either combination that disagrees means this build cannot run in this host.
        If (CommonSysVars.CLOUD_VERSION And Help.AUTHORIT_EDITION = "On Premises") Or (Not CommonSysVars.CLOUD_VERSION And Help.AUTHORIT_EDITION = "Cloud") Then
            'Compiled for Cloud, but updating On Premises version or vice versa
            Logs.WriteLogDebug(1, "ERROR: COMPILATION ERROR. Cloud and On Premises modules mismatch.")
            retVal = False
        End If

        ' Only On Premises builds check the host version. Cloud builds skip the check.
        If Not CommonSysVars.CLOUD_VERSION Then
            If Not CheckAuthorItVersion() Then
                retVal = False
            End If
        End If


        Return retVal

    End Function

    ''' <summary>
    ''' Writes the general header first so the library lines follow it in the log. The result of the
    ''' base overload is returned unchanged.
    ''' </summary>
    Public Function LogPluginInformation(ByVal libraryInformation As LibraryInformation) As Boolean
        Dim retVal As Boolean = LogPluginInformation()
        Logs.WriteLogDebug(1, "Library Name: " & libraryInformation.Name)
        Logs.WriteLogDebug(1, "Library Path: " & libraryInformation.Path)
        Logs.WriteLogDebug(1, "Library Company: " & libraryInformation.Company)
        Return retVal
    End Function

    ''' <summary>
    ''' Update the settings file from the prior version
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpgradeSettings()

        ' The settings are copied from the prior version only while the flag is set. Clearing and
        ' saving the flag afterwards makes the upgrade run once, not on every start.
        If My.Settings.UpgradeSettings Then
            My.Settings.Upgrade()
            My.Settings.Reload()
            My.Settings.UpgradeSettings = False
            My.Settings.Save()
        End If

    End Sub

    ''' <summary>
    ''' Set the file name
    ''' </summary>
    ''' <param name="LogFileName"></param>
    ''' <param name="AitEventArgs"></param>
    ''' <returns>False if plugin is to be closed immediately</returns>
    ''' <remarks></remarks>
    Public Function SetLogFile(ByVal LogFileName As String, ByVal AitEventArgs As AuthoritEventArgs) As Boolean

        ' Returning False will cause the plugin to abort immediately.
        Dim RetVal As Boolean = True

        ' Create the file name for log information

        Dim BaseFileName As String = Path.GetFileNameWithoutExtension(LogFileName)
        Dim NewFileName As String = BaseFileName & "_" & AitEventArgs.Username & "_" & Now.ToString("yyyy-MM-dd") & ".log"
        NewFileName = EscapeFileName(NewFileName)

        'Get the log folder. In the Cloud it is stored in the Plugin.Config file.
        Dim LogFolder As String = ""

        ' A LogPath in the plug-in config takes precedence in both editions. Settings and then the
        ' registry are consulted only when it is empty, and only On Premises.
        LogFolder = Config.GetConfigValue("LogPath")

        If String.IsNullOrEmpty(LogFolder) Then
            If (CommonSysVars.CLOUD_VERSION) Then 'Cloud
                MsgBox("Contact Author-it support to have the Log Folder set up in the plugin.config file.", MsgBoxStyle.Critical, sysvars.APP_NAME)
                RetVal = False
                Return RetVal
                'It is On Premises then->
            ElseIf My.Settings.LogFileFolderV2 = "" Then
                LogFolder = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Author-it Software\Author-it\5.0\Library", "LogsLocation", ""))
            Else
                LogFolder = My.Settings.LogFileFolderV2
            End If
        End If
        'If a folder path was retrieved from the plugin.config file
        'or from the My.Settings. then check that it exists
        If Not My.Computer.FileSystem.DirectoryExists(LogFolder) Then
            If (CommonSysVars.CLOUD_VERSION) Then 'Cloud
                MsgBox("Invalid log folder. Contact Author-it support to have the Log Folder set up correclty in the plugin.config file.", MsgBoxStyle.Critical, sysvars.APP_NAME)
                RetVal = False
                Return RetVal
            End If
            ' On Premises the user is asked to set the folder in the options dialog instead of the
            ' plug-in stopping here.
            OptionsForm = New dlgOptions
            MsgBox("Please set the log folder location in the Plug-in options.", MsgBoxStyle.Critical, sysvars.APP_NAME)
            OptionsForm.ShowDialog()
            LogFolder = My.Settings.LogFileFolderV2
        End If
        If LogFolder = "" Or Not My.Computer.FileSystem.DirectoryExists(LogFolder) Then
            RetVal = False
        Else
            ' Old logs are removed before the new name is assigned. Removal matches the base name
            ' only, so every user's logs share the same age limit.
            DeleteOldLogFiles(LogFolder, BaseFileName, DeleteLogFilesAfterDays)
            Logs.LogDir = LogFolder
            ' LogDir is not empty at this point. strLogFileName gets a leading backslash only when
            ' LogDir lacks a trailing one, so there is exactly one separator between them.
            If Mid(Logs.LogDir, Len(Logs.LogDir), 1) = "\" Then
                Logs.strLogFileName = NewFileName
            Else
                Logs.strLogFileName = "\" & NewFileName
            End If
            ' The error and warning counts restart for each log file set up.
            Logs.ErrorCount = 0
            Logs.WarningCount = 0
        End If

        Return RetVal

    End Function

    ''' <summary>
    ''' Delete log files that are more than NumberOfDays old.
    ''' </summary>
    ''' <param name="LogFolder"></param>
    ''' <param name="NumberOfDays"></param>
    ''' <remarks></remarks>
    Public Sub DeleteOldLogFiles(ByVal LogFolder As String, ByVal BaseFileName As String, ByVal NumberOfDays As Integer)
        ' Deletes every file in the folder matching "<base>*.log", for all users and days,
        ' including other names that start with the same base.
        Dim Log As New DirectoryInfo(LogFolder)

        For Each File As FileInfo In Log.GetFiles(BaseFileName & "*.log")
            ' TimeSpan.Days counts whole days only. With NumberOfDays = 30, a file written 30 days
            ' and 23 hours ago gives 30 and is kept, while one 31 days old is deleted.
            If (Now() - File.LastWriteTime).Days > NumberOfDays Then
                File.Delete()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Check that the Settings licence key is valid
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckLicence(ByVal applicationContext As ApplicationContext, ByRef ApplicationLicence As Licence) As Boolean

        ' Counts active users without listing them for the check. Only on failure is the count
        ' fetched again with True, to write the list of active users to the log. That second value
        ' is not used for the result.
        Dim RetVal As Boolean

        Dim CompanyName As String = CommonAuthorITProcs.GetCompanyName(applicationContext)
        Dim LibraryName As String = CommonAuthorITProcs.GetLibraryName(applicationContext)
        Dim numberActiveUsers As Integer = CommonAuthorITProcs.GetNumberOfActiveUsers(applicationContext, False)

        If Not ApplicationLicence.IsValidKey(CompanyName, LibraryName, numberActiveUsers) Then
            'Log number of active integration users
            Logs.WriteLogDebug(1, "ACTIVE USERS:")
            numberActiveUsers = CommonAuthorITProcs.GetNumberOfActiveUsers(applicationContext, True)
            RetVal = False
        Else
            RetVal = True
        End If

        Return RetVal


    End Function

    ''' <summary>
    ''' Finds the host executable among the modules loaded in this process and accepts it only if
    ''' its product version starts with AIT_VERSION.
    ''' </summary>
    Public Function CheckAuthorItVersion() As Boolean

        Dim retVal As Boolean = False

        Dim proccess As Process = Process.GetCurrentProcess()
        For Each module_name As ProcessModule In proccess.Modules
            Dim file_name As String = module_name.FileName
            ' InStr returns the position of the match, and any non-zero position counts as True.
            ' The loop returns at the first matching module.
            If InStr(file_name, "Authorit.exe") Then

                Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(file_name)
                Logs.WriteLogDebug(1, "Author-it Version: " & fvi.ProductVersion)
                Logs.WriteLogDebug(1, "This plug-in is for Author-it Version: " & CommonSysVars.AIT_ITIL_VERSION & " (" & CommonSysVars.AIT_VERSION & ")")
                'If the Author-it product version does not start with AIT_VERSION then
                'Stop the plugin.
                If fvi.ProductVersion.StartsWith(CommonSysVars.AIT_VERSION) Then
                    retVal = True
                    Return retVal
                Else

                    Logs.WriteLogDebug(1, "Incompatible plug-in version for this version of Author-it.")
                    retVal = False
                    Return retVal

                End If
            End If

        Next

        ' Reached only when no loaded module matched, and the result is then False.
        Logs.WriteLogDebug(1, "ERROR: Could not get Author-it version number.")

        Return retVal

    End Function

    Public Function IsBrinevanPC() As Boolean
        Return (UCase(Environment.UserDomainName) = "DEVBOX001")
    End Function

    ''' <summary>
    ''' Make sure Form is on screen
    ''' </summary>
    ''' <param name="ThisForm"></param>
    ''' <remarks></remarks>
    Public Sub PutFormOnScreen(ByVal ThisForm As Form)
        Dim ResolutionSize As Size = My.Computer.Screen.WorkingArea.Size

        If ThisForm.Right > ResolutionSize.Width Then
            ' If right side off screen, move to left side of screen
            ThisForm.Location = New Point(0, 0)
        End If
        If ThisForm.Top > ResolutionSize.Height Then
            ' If top of form off the bottom of screen, move to top left of screen
            ThisForm.Location = New Point(0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Returns the enum value's Description attribute if it has one, otherwise its name.
    ''' </summary>
    Public Function GetEnumDescription(ByVal EnumConstant As [Enum]) As String
        Dim fi As System.Reflection.FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())

        Dim attr() As System.ComponentModel.DescriptionAttribute = _
           CType(fi.GetCustomAttributes(GetType(System.ComponentModel.DescriptionAttribute), False),  _
               System.ComponentModel.DescriptionAttribute())

        If attr.Length > 0 Then
            Return attr(0).Description
        Else
            Return EnumConstant.ToString()
        End If
    End Function

    ''' <summary>
    ''' Get the reserved characters from the WINDOWS GetInvalidFileNameChars function
    ''' and replace the characters with %XX, where XX is the hex value of the character
    ''' </summary>
    ''' <param name="FileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function EscapeFileName(ByVal FileName As String) As String
        ' Each invalid character becomes "%" plus four upper-case hex digits, so ':' (0x3A) gives
        ' "%003A".
        Dim InvalidChars() As Char = Path.GetInvalidFileNameChars()

        'Need to replace % with %0025 to avoid false positives
        FileName = FileName.Replace("%", "%0025")
        For Each c As Char In InvalidChars
            FileName = FileName.Replace(c.ToString(), String.Format("%{0,4:X}", Convert.ToInt16(c)).Replace(" ", "0"))
        Next

        Return FileName

    End Function

    ''' <summary>
    ''' take a string of values separated by Delimiter and replace with 
    ''' a comma surrounded by zero or more spaces (Delimiter is usually a comma). 
    ''' So for example  'apple , banana ,kiwi,'  will be 'apple,banana,kiwi,'
    ''' </summary>
    ''' <param name="StringToSplit"></param>
    ''' <param name="Delimiter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TrimCSVString(ByVal StringToSplit As String, ByVal Delimiter As String) As String
        Dim NewDelimiter As String = ","
        Dim NewString As String

        Dim listOfTerms() As String = StringToSplit.Split(Delimiter)

        Dim query = From term In listOfTerms
                    Select term.Trim()

        Dim AnotherlistOfTerms As List(Of String) = query.ToList()

        NewString = String.Join(NewDelimiter, AnotherlistOfTerms)

        Return NewString

    End Function
    ''' <summary>
    ''' Returns the folder of this plug-in assembly, not of the host executable.
    ''' </summary>
    Public Function GetDLLPath()
        Return IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

End Module
