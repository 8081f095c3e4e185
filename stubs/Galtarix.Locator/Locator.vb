' Stand-in for the maker's locator and training helpers (Galtarix.Locator): training-set helpers,
' the viewer control interface, the table locator dialog and the knowledge-base licence dialogs,
' which always refuse. Not the maker's library.
Imports System.IO
Imports Galtarix.Cascade.XDoc

Public Enum eHighlightMode
    Off = 0
End Enum

Public Enum eLocatorHighlightMode
    Off = 0
End Enum

Public Interface IViewerControl
    Event NextDocPressed()
    Event PrevDocPressed()
    Sub EnableNextDoc(ByVal bEnable As Boolean)
    Sub EnablePrevDoc(ByVal bEnable As Boolean)
    Sub ShowDocNode(ByVal oDocNode As CscDocNode, ByVal bRefresh As Boolean)
    Sub Clear()
End Interface

Public Module modExtrTrainSet
    Private Const TRAINING_EXCLUDE_FILE As String = "TrainingExclude.lck"

    ''' <summary>
    ''' A class's training folders lie in TrainingSets/&lt;class name&gt; beside the project file; ""
    ''' is that base folder, which holds the default training set.
    ''' </summary>
    Public Function GetExtractionTrainingPath(ByVal oProject As CscProject, ByVal oClass As CscClass, ByVal sFolder As String) As String
        Return Path.Combine(Path.GetDirectoryName(Path.GetFullPath(oProject.FileName)), "TrainingSets", oClass.Name, sFolder)
    End Function

    ''' <summary>
    ''' The project's knowledge bases lie in KnowledgeBases beside the project file.
    ''' </summary>
    Public Function GetKnowledgeBaseFolder(ByVal oProject As CscProject) As String
        Return Path.Combine(Path.GetDirectoryName(Path.GetFullPath(oProject.FileName)), "KnowledgeBases")
    End Function

    ''' <summary>
    ''' A training folder is left out of training while it holds the exclude marker file.
    ''' </summary>
    Public Function IsTrainFolderExcluded(ByVal sFolderPath As String) As Boolean
        Return File.Exists(Path.Combine(sFolderPath, TRAINING_EXCLUDE_FILE))
    End Function

    Public Function IsTrainFolderExcluded(ByVal oProject As CscProject, ByVal oClass As CscClass, ByVal sFolder As String) As Boolean
        Return IsTrainFolderExcluded(GetExtractionTrainingPath(oProject, oClass, sFolder))
    End Function

    Public Function CopyXDocToFolder(ByVal oXDoc As CscXDocument, ByVal sTargetPath As String) As String
        Throw New NotImplementedException()
    End Function

    Public Function CopyToTrainingSet(ByVal oXDoc As CscXDocument, ByVal oClass As CscClass, ByVal oProject As CscProject) As String
        Throw New NotImplementedException()
    End Function

    Public Function ValidateSingleDocument(ByVal oXDoc As CscXDocument, ByVal oClass As CscClass, ByRef sError As String) As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function GetValidationErrorFilename(ByVal sXDocFilename As String) As String
        Throw New NotImplementedException()
    End Function

    Public Sub AppendValidationError(ByVal sXDocFilename As String, ByVal sError As String)
        Throw New NotImplementedException()
    End Sub

    Public Sub TrainSingleDocument(ByVal oXDoc As CscXDocument, ByVal oClass As CscClass)
        Throw New NotImplementedException()
    End Sub
End Module

Public Module modOnlineTraining
    Public Sub SetupTrainingSubfields(ByVal oXDoc As CscXDocument, ByVal oClass As CscClass, ByVal oProject As CscProject)
        Throw New NotImplementedException()
    End Sub
End Module

Public Class dlgKBLicenseInfo
    Public Shared Function DisplayLicenseInfo(ByVal oMethod As ICscExtractionMethod, ByVal oKBInfo As CscKnowledgeBaseInfo, ByVal oOwner As IWin32Window) As Boolean
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Inserting an activation code: the stand-in accepts none.
''' </summary>
Public Class dlgInsertKBLicense
    Public Shared Function DisplayInsertLicDlg(ByVal oMethod As ICscExtractionMethod, ByVal oKBInfo As CscKnowledgeBaseInfo, ByVal oOwner As IWin32Window) As Boolean
        MessageBox.Show(oOwner, "No activation code is accepted: this stand-in holds no licence data.", "", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Return False
    End Function
End Class

''' <summary>
''' Generating an activation code: the stand-in makes none.
''' </summary>
Public Class dlgCreateKBLicense
    Public Shared Sub DisplayLicenseDialog(ByVal oKBInfo As CscKnowledgeBaseInfo, ByVal oOwner As IWin32Window)
        MessageBox.Show(oOwner, "No activation code is generated: this stand-in holds no licence data.", "", MessageBoxButtons.OK, MessageBoxIcon.Stop)
    End Sub
End Class

Namespace Table
    Public Class dlgLocTable
        Inherits Form

        Public Event Modified()

        Public Sub SetDocNode(ByVal oDocNode As CscDocNode)
            Throw New NotImplementedException()
        End Sub

        Public Sub StartTraining(ByVal oTableModel As CscTableModel, ByVal oClass As CscClass, ByVal oXDoc As CscXDocument, ByVal oProject As CscProject, ByVal oTemplate As CscXDocLineItemTemplate, ByVal oLocDef As CscLocatorDef, ByVal lClassId As Integer, ByVal lLocId As Integer, ByVal oOwner As IWin32Window, ByVal oViewer As Galtarix.Shared.IDocViewer)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
