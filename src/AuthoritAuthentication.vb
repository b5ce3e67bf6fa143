Imports AuthorIT.API
Imports AuthorIT.API.Dto
Imports AuthorIT.API.Services

''' <summary>
''' Keeps what a login needs, so that a session can be renewed between topics.
''' </summary>
Public Class AuthoritAuthentication

    ''' <summary>
    ''' A session with less than this many minutes left is renewed, so it cannot end during a topic.
    ''' </summary>
    Const RenewMinutesBeforeEnd As Integer = 5

    Private m_AuthenticationService As Authentication
    Private m_LibraryAlias As String
    Private m_Username As String
    Private m_Password As String

    Public Sub New(ByVal applicationContext As ApplicationContext, ByVal AuthenticationService As Authentication, ByVal LibraryAlias As String, ByVal Username As String, ByVal Password As String)
        m_AuthenticationService = AuthenticationService
        m_LibraryAlias = LibraryAlias
        m_Username = Username
        m_Password = Password
    End Sub

    ''' <summary>
    ''' Logs in again when the session of Response has ended or is about to, and hands the new
    ''' response back in Response.
    ''' </summary>
    Public Sub ReAuthenticateIfNecessary(ByRef Response As LoginResponse)
        If Response.SessionExpires <= Now.AddMinutes(RenewMinutesBeforeEnd) Then
            Logs.WriteLogDebug(2, "Session ends at " & Response.SessionExpires & ". Logging in again.")
            Response = m_AuthenticationService.Login(m_LibraryAlias, m_Username, m_Password)
        End If
    End Sub

End Class
