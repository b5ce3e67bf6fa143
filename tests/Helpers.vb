Imports System.IO
Imports System.Reflection
Imports aitextraspi_table_tools
Imports AuthorIT.API
Imports AuthorIT.Extensibility

' The plug-in keeps its state in modules and settings, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Helpers

    Public ReadOnly Settings As aitextraspi_table_tools.My.MySettings = aitextraspi_table_tools.My.MySettings.Default

    ''' <summary>
    ''' A folder of its own for one test.
    ''' </summary>
    Function NewFolder() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "aitextra-tests", Path.GetRandomFileName())
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ''' <summary>
    ''' A fresh copy of the sample library, alone in its folder.
    ''' </summary>
    Function NewLibrary() As String
        Dim Library As String = Path.Combine(NewFolder(), "SampleLibrary.xml")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SampleLibrary.xml"), Library)
        Return Library
    End Function

    ''' <summary>
    ''' The click's arguments for the sample library.
    ''' </summary>
    Function ClickArgs(ByVal Library As String, ByVal Password As String, ParamArray Topics As Integer()) As AuthoritEventArgs
        Return New AuthoritEventArgs With {.LibraryPath = Library, .Username = "writer", .Password = Password, .SelectedObjectIDs = Topics.ToList()}
    End Function

    ''' <summary>
    ''' The services set up as the click sets them up, logged in as the sample's writer.
    ''' </summary>
    Function LoggedIn(ByVal Library As String) As ApplicationContext
        Dim Context As New ApplicationContext(New Configuration.LibraryConfigurationList(CommonAuthorITProcs.CreateLibraryConfig(CommonSysVars.LIBRARY_ALIAS, ClickArgs(Library, ""))))
        Context.GetServiceInstance(Of Services.Authentication)().Login(CommonSysVars.LIBRARY_ALIAS, "writer", "secret")
        Return Context
    End Function

    ''' <summary>
    ''' Points the log at a new file in a new folder, at debug level 1 with no progress window.
    ''' </summary>
    Function NewLog() As String
        General.ProgressForm = Nothing
        Logs.DEBUG_LEVEL = 1
        Logs.LogDir = NewFolder()
        Logs.strLogFileName = "/test.log"
        Return Logs.FullLogFileName(Logs.strLogFileName)
    End Function

    ''' <summary>
    ''' Runs Action while a timer answers each modal window that it opens with Answer. Returns what
    ''' each showed: a message box's caption and text, else the window's type name.
    ''' </summary>
    Function AnswerModals(ByVal Action As Action, ByVal Answer As Func(Of Form, DialogResult)) As List(Of String)
        Dim Shown As New List(Of String)
        Dim Answered As New HashSet(Of Form)
        Using Tick As New Timer With {.Interval = 50}
            AddHandler Tick.Tick,
                Sub()
                    For Each Modal As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso Answered.Add(f)).ToList()
                        Dim Text As FieldInfo = Modal.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                        Shown.Add(If(Text Is Nothing, Modal.GetType().Name, Modal.Text & ": " & CStr(Text.GetValue(Modal))))
                        Modal.DialogResult = Answer(Modal)
                    Next
                End Sub
            Tick.Start()
            Action()
        End Using
        Return Shown
    End Function

    Private ReadOnly OpenedFile As String = Path.Combine(NewFolder(), "opened.txt")

    ''' <summary>
    ''' Runs Action and returns the address it handed to the shell, which an xdg-open put first on
    ''' the PATH records.
    ''' </summary>
    Function OpenedAddress(ByVal Action As Action) As String
        Dim Bin As String = Path.GetDirectoryName(OpenedFile)
        If Not File.Exists(Path.Combine(Bin, "xdg-open")) Then
            File.WriteAllText(Path.Combine(Bin, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > """ & OpenedFile & ".part"" && mv """ & OpenedFile & ".part"" """ & OpenedFile & """" & vbLf)
            Process.Start("chmod", "+x " & Path.Combine(Bin, "xdg-open")).WaitForExit()
            Environment.SetEnvironmentVariable("PATH", Bin & ":" & Environment.GetEnvironmentVariable("PATH"))
        End If
        File.Delete(OpenedFile)
        Action()
        Dim Waited As Integer = 0
        Do Until File.Exists(OpenedFile) OrElse Waited > 10000
            Threading.Thread.Sleep(50)
            Waited += 50
        Loop
        Return File.ReadAllText(OpenedFile)
    End Function

End Module
