' Stand-in for the file helpers of the maker's shared helper library Galtarix.Shared: the working
' (private) folder a program's .config file names in its appSettings, and the document file of an
' image. Not the maker's library.
Imports System.IO

Public Module FileFunctions

    ''' <summary>
    ''' The folder that the appSetting "PrivateFolder" of sConfigFile names, a relative one taken
    ''' from the config file's folder; "" when the file or the setting is absent.
    ''' </summary>
    Public Function GetPrivateFolder(ByVal sConfigFile As String) As String
        If Not File.Exists(sConfigFile) Then Return ""
        For Each oAdd As XElement In XDocument.Load(sConfigFile).<configuration>.<appSettings>.<add>
            If oAdd.@key = "PrivateFolder" AndAlso Not String.IsNullOrEmpty(oAdd.@value) Then
                Return Path.Combine(Path.GetDirectoryName(Path.GetFullPath(sConfigFile)), oAdd.@value)
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The document file that belongs to an image: the same name with the extension .xdc.
    ''' </summary>
    Public Function GetXDocFilename(ByVal sImageFile As String) As String
        Return System.IO.Path.ChangeExtension(sImageFile, ".xdc")
    End Function
End Module
