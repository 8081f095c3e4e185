' Stand-in for the maker's shared file helpers (Galtarix.Shared.FileFunctions). Not the maker's library.
Public Module FileFunctions
    ''' <summary>
    ''' The document file that belongs to an image: the same name with the extension .xdc.
    ''' </summary>
    Public Function GetXDocFilename(ByVal sImageFile As String) As String
        Return System.IO.Path.ChangeExtension(sImageFile, ".xdc")
    End Function
End Module
