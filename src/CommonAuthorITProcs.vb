Imports System.IO
Imports AuthorIT.API
Imports AuthorIT.Extensibility

''' <summary>
''' Library details that the plug-ins read through the host's API.
''' </summary>
Module CommonAuthorITProcs

    ''' <summary>
    ''' The configuration of the library that the click came from, under the alias used to log in.
    ''' </summary>
    Public Function CreateLibraryConfig(ByVal LibraryAlias As String, ByVal e As AuthoritEventArgs) As Configuration.LibraryConfiguration
        Return New Configuration.LibraryConfiguration With {.Alias = LibraryAlias, .Path = e.LibraryPath}
    End Function

    ''' <summary>
    ''' The folder that holds the library. The licence file is looked for there.
    ''' </summary>
    Public Function GetLicenceFolder(ByVal applicationContext As ApplicationContext) As String
        Return Path.GetDirectoryName(applicationContext.GetServiceInstance(Of Services.Library)().GetInformation().Path)
    End Function

    Public Function GetCompanyName(ByVal applicationContext As ApplicationContext) As String
        Return applicationContext.GetServiceInstance(Of Services.Library)().GetInformation().Company
    End Function

    Public Function GetLibraryName(ByVal applicationContext As ApplicationContext) As String
        Return applicationContext.GetServiceInstance(Of Services.Library)().GetInformation().Name
    End Function

    ''' <summary>
    ''' Counts the users logged in to the library. With LogUsers, each is also written to the log.
    ''' </summary>
    Public Function GetNumberOfActiveUsers(ByVal applicationContext As ApplicationContext, ByVal LogUsers As Boolean) As Integer
        Dim ActiveUsers As List(Of String) = applicationContext.GetServiceInstance(Of Services.Authentication)().GetActiveUsers()
        If LogUsers Then
            For Each User As String In ActiveUsers
                Logs.WriteLogDebug(1, "    " & User)
            Next
        End If
        Return ActiveUsers.Count
    End Function

End Module
