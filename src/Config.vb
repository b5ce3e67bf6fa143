Imports System.IO

''' <summary>
''' Reads the plug-in's config file, plugin.config beside the DLL, in the appSettings form:
''' &lt;configuration&gt;&lt;appSettings&gt;&lt;add key="LogPath" value="..." /&gt;&lt;/appSettings&gt;&lt;/configuration&gt;
''' </summary>
Module Config

    ''' <summary>
    ''' The value of the named key, or "" when the file or the key is absent.
    ''' </summary>
    Public Function GetConfigValue(ByVal Name As String) As String
        Dim ConfigFile As String = Path.Combine(General.GetDLLPath(), "plugin.config")
        If Not File.Exists(ConfigFile) Then Return ""
        Dim Setting As XElement = XDocument.Load(ConfigFile).Descendants("add").FirstOrDefault(Function(a) a.@key = Name)
        Return If(Setting Is Nothing, "", Setting.@value)
    End Function

End Module
