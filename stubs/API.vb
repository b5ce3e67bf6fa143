' Stand-in for the host program's API (namespace AuthorIT.API), which cannot be had here. It holds
' only the types and members that the plug-in calls. A library is one XML file on disk:
'   <Library Name="..." Company="..." SessionMinutes="30">
'     <User Name="..." Password="..." />
'     <Object Id="1" Description="..."><Text>topic text</Text></Object>
'     <Session Id="..." User="..." Expires="..." />   (written by Login, removed by Logout)
'   </Library>
Imports System.IO

Namespace AuthorIT.API

    ''' <summary>
    ''' Hands out the services for the configured libraries and keeps the session that Login opened.
    ''' </summary>
    Public Class ApplicationContext
        Friend ReadOnly Libraries As Configuration.LibraryConfigurationList
        Friend Connected As Configuration.LibraryConfiguration
        Friend Session As Dto.LoginResponse

        Public Sub New(ByVal Libraries As Configuration.LibraryConfigurationList)
            Me.Libraries = Libraries
        End Sub

        Public Function GetServiceInstance(Of T As {Services.Service, New})() As T
            Return New T With {.Context = Me}
        End Function

        ''' <summary>
        ''' The connected library's file, read afresh. Throws when no session is open or it has ended.
        ''' </summary>
        Friend Function OpenLibrary() As XDocument
            If Session Is Nothing OrElse Session.SessionExpires <= Now Then
                Throw New InvalidOperationException("Not logged in, or the session has ended.")
            End If
            Return XDocument.Load(Connected.Path, LoadOptions.PreserveWhitespace)
        End Function

        Friend Sub SaveLibrary(ByVal Library As XDocument)
            Library.Save(Connected.Path, SaveOptions.DisableFormatting)
        End Sub
    End Class

End Namespace

Namespace AuthorIT.API.Configuration

    Public Class LibraryConfiguration
        Public Property [Alias] As String
        ''' <summary>The library file.</summary>
        Public Property Path As String
    End Class

    Public Class LibraryConfigurationList
        Inherits List(Of LibraryConfiguration)

        Public Sub New(ParamArray Libraries As LibraryConfiguration())
            MyBase.New(Libraries)
        End Sub
    End Class

End Namespace

Namespace AuthorIT.API.Services

    Public MustInherit Class Service
        Friend Context As ApplicationContext

        Friend Shared Function FindObject(ByVal Library As XDocument, ByVal ObjectId As Integer) As XElement
            Dim Found = Library.Root.Elements("Object").FirstOrDefault(Function(o) o.@Id = CStr(ObjectId))
            If Found Is Nothing Then Throw New ArgumentException("No object with ID " & ObjectId & " in the library.")
            Return Found
        End Function
    End Class

    Public Class Authentication
        Inherits Service

        ''' <summary>
        ''' Ends this context's earlier session, then checks the user and password against the
        ''' library's users. On success it records a new session that ends after the library's
        ''' SessionMinutes.
        ''' </summary>
        Public Function Login(ByVal LibraryAlias As String, ByVal Username As String, ByVal Password As String) As Dto.LoginResponse
            Dim Config = Context.Libraries.Find(Function(c) c.Alias = LibraryAlias)
            If Config Is Nothing OrElse Not File.Exists(Config.Path) Then
                Return New Dto.LoginResponse With {.Result = Dto.LoginResult.LibraryNotFound}
            End If
            Logout()
            Dim Library = XDocument.Load(Config.Path, LoadOptions.PreserveWhitespace)
            If Not Library.Root.Elements("User").Any(Function(u) u.@Name = Username AndAlso u.@Password = Password) Then
                Return New Dto.LoginResponse With {.Result = Dto.LoginResult.InvalidCredentials}
            End If

            Dim Response As New Dto.LoginResponse With {.Result = Dto.LoginResult.Success,
                .SessionId = Guid.NewGuid().ToString(),
                .SessionExpires = Now.AddMinutes(CDbl(Library.Root.@SessionMinutes))}
            Library.Root.Add(New XElement("Session", New XAttribute("Id", Response.SessionId),
                New XAttribute("User", Username), New XAttribute("Expires", Response.SessionExpires)))
            Context.Connected = Config
            Context.Session = Response
            Context.SaveLibrary(Library)
            Return Response
        End Function

        ''' <summary>
        ''' Ends this context's session, if one is open.
        ''' </summary>
        Public Sub Logout()
            If Context.Session Is Nothing Then Return
            Dim Library = XDocument.Load(Context.Connected.Path, LoadOptions.PreserveWhitespace)
            Library.Root.Elements("Session").Where(Function(s) s.@Id = Context.Session.SessionId).Remove()
            Context.SaveLibrary(Library)
            Context.Session = Nothing
        End Sub

        ''' <summary>
        ''' The users with a session that has not ended, each once.
        ''' </summary>
        Public Function GetActiveUsers() As List(Of String)
            Return Context.OpenLibrary().Root.Elements("Session").
                Where(Function(s) CDate(s.Attribute("Expires")) > Now).
                Select(Function(s) s.@User).Distinct().ToList()
        End Function
    End Class

    Public Class Library
        Inherits Service

        Public Function GetInformation() As Dto.LibraryInformation
            Dim Root = Context.OpenLibrary().Root
            Return New Dto.LibraryInformation With {.Name = Root.@Name, .Company = Root.@Company, .Path = Context.Connected.Path}
        End Function
    End Class

    Public Class ObjectCommon
        Inherits Service

        Public Function GetObjectBriefs(ByVal ObjectIds As IEnumerable(Of Integer)) As IList(Of Dto.ObjectBrief)
            Return ObjectIds.Select(AddressOf GetObjectBrief).ToList()
        End Function

        Public Function GetObjectBrief(ByVal ObjectId As Integer) As Dto.ObjectBrief
            Return New Dto.ObjectBrief With {.ObjectId = ObjectId, .Description = FindObject(Context.OpenLibrary(), ObjectId).@Description}
        End Function
    End Class

    Public Class Topic
        Inherits Service

        ''' <summary>
        ''' The topic's Text element as it stands in the file.
        ''' </summary>
        Public Function GetTopicTextXml(ByVal ObjectId As Integer) As String
            Return FindObject(Context.OpenLibrary(), ObjectId).Element("Text").ToString(SaveOptions.DisableFormatting)
        End Function

        ''' <summary>
        ''' Replaces the topic's Text element with TopicXml and writes the library file.
        ''' </summary>
        Public Sub SaveTopicTextFromXml(ByVal ObjectId As Integer, ByVal TopicXml As String)
            Dim Library = Context.OpenLibrary()
            FindObject(Library, ObjectId).Element("Text").ReplaceWith(XElement.Parse(TopicXml, LoadOptions.PreserveWhitespace))
            Context.SaveLibrary(Library)
        End Sub
    End Class

    Public Class Hyperlink
        Inherits Service
    End Class

End Namespace

Namespace AuthorIT.API.Dto

    Public Enum LoginResult
        Success
        LibraryNotFound
        InvalidCredentials
    End Enum

    Public Class LoginResponse
        Public Property Result As LoginResult
        Public Property SessionExpires As DateTime
        Friend SessionId As String

        Public Overrides Function ToString() As String
            Return Result.ToString()
        End Function
    End Class

    Public Class LibraryInformation
        Public Property Name As String
        Public Property Company As String
        ''' <summary>The library file.</summary>
        Public Property Path As String
    End Class

    Public Class ObjectBrief
        Public Property ObjectId As Integer
        Public Property Description As String
    End Class

    Public Enum PublishType
        Html
    End Enum

End Namespace
