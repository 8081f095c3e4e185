' File-system helpers used by the admin tool: recursive folder deletion and creation, copying a
' file without keeping its read-only flag, and deleting an XDoc together with its source files.
' Error texts come from the modFiles_lng resources, and XDoc deletion failures are reported to the
' user through MsgBox with the m_IOEM title.
Option Strict Off
Option Explicit On 
Imports Galtarix.Mailroom.Common

Module modFiles
    Friend Const TIF As String = "tif"
    Friend Const TXT As String = "txt"
    Friend Const XDC As String = "xdc"
    Private m_oResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.KBAdmin.modFiles_lng", GetType(modFiles).Module.Assembly)

    ''' <summary>
    ''' Works depth-first: subfolders first, then files, then optionally the folder itself. A path
    ''' of three characters or fewer, such as "C:\", is skipped entirely, including when it is
    ''' reached by recursion.
    ''' </summary>
    Public Sub DeleteFolderRecursive(ByRef path As String, ByRef DeleteBaseFolder As Boolean)
        If Len(path) <= 3 Then
            ' Verzeichnis zu klein, das darf niemals gelöscht werden
            Exit Sub
        End If
        Dim di As New System.IO.DirectoryInfo(path)

        Dim oFile As System.IO.FileInfo
        Dim oFiles As System.IO.FileInfo()
        Dim oSubDir As System.IO.DirectoryInfo
        Dim dirList As System.IO.DirectoryInfo() = di.GetDirectories

        ' delete all sub-folders
        For Each oSubDir In dirList
            ' Subfolders are always removed together with the folders themselves. DeleteBaseFolder
            ' affects only the top-level call.
            DeleteFolderRecursive(oSubDir.FullName, True)
        Next oSubDir

        ' delete all files
        oFiles = di.GetFiles
        For Each oFile In oFiles
            oFile.Delete()
        Next oFile

        ' With False, the base folder remains but is left empty.
        If DeleteBaseFolder = True Then
            di.Delete()
        End If
    End Sub

    ''' <summary>
    ''' The two-argument File.Copy throws when the target already exists. Clearing the flag sets
    ''' Normal, which drops every other attribute as well.
    ''' </summary>
    Public Sub CopyFileWithoutAttributes(ByVal sSource As String, ByVal sTarget As String)
        System.IO.File.Copy(sSource, sTarget)
        Dim oFI As New System.IO.FileInfo(sTarget)
        If (oFI.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
            oFI.Attributes = System.IO.FileAttributes.Normal
        End If
    End Sub

    ''' <summary>
    ''' Recurses up to the nearest existing ancestor, then creates each missing level as the calls
    ''' unwind. A path whose root does not exist and has no parent throws the InvalidDrive message.
    ''' </summary>
    Public Sub CreatePathRecursive(ByRef path As String)
        If System.IO.Directory.Exists(path) = True Then Exit Sub
        If System.IO.Directory.GetParent(path) Is Nothing Then
            ' Laufwerk existiert nicht
            Throw New Exception(String.Format(m_oResMgr.GetString("InvalidDrive"), path))
        End If

        CreatePathRecursive(System.IO.Directory.GetParent(path).FullName)
        System.IO.Directory.CreateDirectory(path)
    End Sub

    ''' <summary>
    ''' Loads the file into a new XDocument and delegates to the overload below.
    ''' </summary>
    Public Function DeleteXDoc(ByVal XDocFilename As String) As Boolean
        Dim oXDoc As New Galtarix.Cascade.XDoc.CscXDocument
        oXDoc.Load(XDocFilename)
        DeleteXDoc = DeleteXDoc(oXDoc)
    End Function

    ''' <summary>
    ''' Returns False only when the XDoc file itself cannot be deleted, and then no source file is
    ''' touched. A failure on a source file is shown, the loop moves on, and the result is still
    ''' True.
    ''' </summary>
    Public Function DeleteXDoc(ByVal oXDocument As Galtarix.Cascade.XDoc.CscXDocument) As Boolean
        Dim sSourceFile As String
        Dim i As Integer
        sSourceFile = Nothing
        Try
            sSourceFile = oXDocument.FileName
            System.IO.File.Delete(sSourceFile) ' delete XDoc Xml file
        Catch ex As Exception
            Dim msg As String
            msg = String.Format(m_oResMgr.GetString("CannotDeleteFile"), sSourceFile, ex.Message)
            MsgBox(msg, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            Return False
        End Try

        For i = 0 To oXDocument.CDoc.SourceFiles.Count - 1
            sSourceFile = oXDocument.CDoc.SourceFiles.ItemByIndex(i).FileName
            Try
                Dim di As New System.IO.FileInfo(sSourceFile)
                Dim attr As System.IO.FileAttributes
                attr = System.IO.File.GetAttributes(sSourceFile)
                ' Only the read-only bit is removed. Subtracting it is valid because the test has
                ' just shown it is set.
                If attr And System.IO.FileAttributes.ReadOnly Then
                    attr = attr - System.IO.FileAttributes.ReadOnly
                    System.IO.File.SetAttributes(sSourceFile, attr)
                End If
                System.IO.File.Delete(sSourceFile) ' delete source files
            Catch ex As Exception
                Dim msg As String
                msg = String.Format(m_oResMgr.GetString("CannotDeleteFile"), sSourceFile, ex.Message)
                MsgBox(msg, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            End Try
        Next
        Return True
    End Function

End Module
