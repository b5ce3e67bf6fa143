' Writes lines to a log file in LogDir, echoes most of them to ProgressForm's txtLog box, and
' counts entries whose text starts with "error:" or "warning:". LogDir and strLogFileName must be
' set before any call, because every file path is built from them. ClearLog deletes the file and
' resets the counters and the box. ClearOldAndLargeLog deletes the file only when it is stale or
' oversized. ShowFinishDialog reports the counts gathered since the last reset.
Imports System.IO

Public Module Logs

    Public strLogFileName As String
    Public LogDir As String
    Public DEBUG_LEVEL = 1
    Public ErrorCount As Integer = 0
    Public WarningCount As Integer = 0

    ''' <summary>
    ''' The two parts are joined with no separator, so LogDir needs its own trailing backslash:
    ''' "C:\logs\" and "run.log" give "C:\logs\run.log". The parameter hides the module field of the
    ''' same name.
    ''' </summary>
    Public Function FullLogFileName(ByVal strLogFileName As String)
        Return LogDir & strLogFileName
    End Function
    Public Sub ClearLog()
        If Not My.Computer.FileSystem.DirectoryExists(LogDir) Then My.Computer.FileSystem.CreateDirectory(LogDir)
        If My.Computer.FileSystem.FileExists(FullLogFileName(strLogFileName)) = True Then
            ' The file goes to the Recycle Bin, not permanent deletion. A dialog appears only if
            ' the delete fails.
            My.Computer.FileSystem.DeleteFile(FullLogFileName(strLogFileName), FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
        End If
        ErrorCount = 0
        WarningCount = 0
        ProgressForm.txtLog.Text = ""
    End Sub
    'Log housekeeping
    Public Sub ClearOldAndLargeLog(ByVal DaysOld As Integer, ByVal SizeLimit As Integer)
        Dim FileInfo As FileInfo
        If Not My.Computer.FileSystem.DirectoryExists(LogDir) Then My.Computer.FileSystem.CreateDirectory(LogDir)
        If My.Computer.FileSystem.FileExists(FullLogFileName(strLogFileName)) = True Then
            FileInfo = New FileInfo(FullLogFileName(strLogFileName))
            Dim d As Date = DateTime.Now.AddDays(DaysOld * -1)
            ' Only calendar dates are compared. With DaysOld 7 on the 10th, the cutoff is the 3rd,
            ' so a file last written on the 3rd or earlier is deleted.
            If FileInfo.LastWriteTime.Date <= d.Date Then
                My.Computer.FileSystem.DeleteFile(FullLogFileName(strLogFileName), FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
            Else
                ' SizeLimit is in megabytes. A value of 5 means anything over 5,242,880 bytes is
                ' deleted, but only if the file was not already removed as stale.
                If FileInfo.Length > (SizeLimit * 1024 * 1024) Then
                    My.Computer.FileSystem.DeleteFile(FullLogFileName(strLogFileName), FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                End If
            End If
        End If
    End Sub
    Public Sub WriteLogDebug(ByVal DebugLevel As Integer, ByVal strText As String)
        ' Messages at or below DEBUG_LEVEL go to the file and the screen. With DEBUG_LEVEL 1, a
        ' level-2 message is dropped.
        If DebugLevel <= DEBUG_LEVEL Then
            WriteLog(strText)
        ElseIf (DEBUG_LEVEL = 0) And (DebugLevel = 1) Then
            IncrementCounters(strText)
            ProgressForm.txtLog.AppendText(Now.ToShortTimeString() & vbTab & strText & vbNewLine)
        End If
    End Sub
    Public Sub WriteLogDebugWithException(ByVal DebugLevel As Integer, ByVal strText As String, ByVal ex As System.Exception)
        If DebugLevel <= DEBUG_LEVEL Then
            WriteLog(strText)
            ' The stack trace is logged as its own timestamped entry. The screen-only branch below
            ' leaves it out.
            WriteLog(ex.StackTrace)
        ElseIf (DEBUG_LEVEL = 0) And (DebugLevel = 1) Then
            IncrementCounters(strText)
            ProgressForm.txtLog.AppendText(Now.ToShortTimeString() & vbTab & strText & vbNewLine)
        End If
    End Sub
    Public Sub WriteLog(ByVal strText As String)
        ' Any failure is swallowed. If the file write throws, the counters and the screen are also
        ' skipped for that line.
        Try
            ' The file gets a sortable full timestamp, while the screen gets only the short time.
            My.Computer.FileSystem.WriteAllText(FullLogFileName(strLogFileName), Now.ToString("yyyy-MM-dd HH:mm:ss") & ": " & strText & vbNewLine, True)
            IncrementCounters(strText)
            If Not ProgressForm Is Nothing Then ProgressForm.txtLog.AppendText(Now.ToShortTimeString() & vbTab & strText & vbNewLine)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub WriteLogNoTime(ByVal strText As String)
        My.Computer.FileSystem.WriteAllText(FullLogFileName(strLogFileName), strText & vbNewLine, True)
        IncrementCounters(strText)
        ProgressForm.txtLog.AppendText(strText & vbNewLine)
    End Sub
    Public Sub WriteLogNoScreen(ByVal strText As String)
        ' The separator here is a space, not the ": " that WriteLog uses.
        My.Computer.FileSystem.WriteAllText(FullLogFileName(strLogFileName), Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & strText & vbNewLine, True)
        IncrementCounters(strText)
    End Sub
    ''' <summary>
    ''' Builds an in-memory text instead of writing the file, and leaves the counters untouched. A
    ''' newline goes only between entries, so an empty strLogText yields just "&lt;now&gt;: text".
    ''' </summary>
    Public Function AppendLog(ByVal strLogText As String, ByVal strAppendText As String) As String
        If strLogText <> "" Then
            strLogText &= vbNewLine
        End If
        Dim newLogText = strLogText & Now & ": " & strAppendText
        ProgressForm.txtLog.AppendText(Now & ": " & strAppendText & vbNewLine)
        Return newLogText
    End Function
    Public Sub WriteLogNoScreenNoTime(ByVal strText As String)
        My.Computer.FileSystem.WriteAllText(FullLogFileName(strLogFileName), strText & vbNewLine, True)
        IncrementCounters(strText)
    End Sub
    Private Sub IncrementCounters(ByVal strText As String)
        ' The prefix match ignores case, so "Error: x" counts but " error: x" does not. Mid
        ' returns a shorter string for short input rather than failing.
        If Mid(strText, 1, 6).ToLower = "error:" Then
            ErrorCount += 1
        ElseIf Mid(strText, 1, 8).ToLower = "warning:" Then
            WarningCount += 1
        End If
    End Sub
    Public Sub ShowFinishDialog(ByVal strMessage As String)
        ' These summary lines don't start with either prefix, so writing them leaves the counts
        ' unchanged.
        WriteLogDebug(1, "Number of Errors: " & ErrorCount)
        WriteLogDebug(1, "Number of Warnings: " & WarningCount)
        Dim DialogText As Object
        If strMessage = "" Then
            DialogText = APP_NAME & " has finished."
        Else
            DialogText = strMessage
        End If
        DialogText = DialogText & vbNewLine & vbNewLine & "Errors: " & ErrorCount & vbNewLine & "Warnings: " & WarningCount
        MsgBox(DialogText, vbOKOnly, APP_NAME)
    End Sub
End Module
