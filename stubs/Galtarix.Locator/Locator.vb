' Stand-in for the maker's locator and training helpers (Galtarix.Locator): training-set helpers,
' the viewer control interface, the table locator dialog and the knowledge-base licence dialogs,
' which always refuse. Not the maker's library.
Imports System.IO
Imports Galtarix.Cascade.InvoiceLoc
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

    ''' <summary>
    ''' Copies the document and its images into a folder, under names not taken there yet; returns
    ''' the copy's file name. The document itself keeps its names.
    ''' </summary>
    Public Function CopyXDocToFolder(ByVal oXDoc As CscXDocument, ByVal sTargetPath As String) As String
        Dim sFolder As String = Path.GetFullPath(sTargetPath)
        Dim sFilename As String = oXDoc.FileName
        Dim asSources As String() = (From s In oXDoc.CDoc.SourceFiles Select s.FileName).ToArray()
        Directory.CreateDirectory(sFolder)
        Try
            For Each oSource As CscSourceFile In oXDoc.CDoc.SourceFiles
                If Not File.Exists(oSource.FileName) Then Continue For
                Dim sCopy As String = FreeName(Path.Combine(sFolder, Path.GetFileName(oSource.FileName)))
                File.Copy(oSource.FileName, sCopy)
                oSource.FileName = sCopy
            Next
            oXDoc.FileName = FreeName(Path.Combine(sFolder, Path.GetFileName(sFilename)))
            oXDoc.Save()
            Return oXDoc.FileName
        Finally
            oXDoc.FileName = sFilename
            For i As Integer = 0 To asSources.Length - 1
                oXDoc.CDoc.SourceFiles(i).FileName = asSources(i)
            Next
        End Try
    End Function

    ''' <summary>
    ''' The file name, or the first of name_1, name_2 … that is not taken.
    ''' </summary>
    Private Function FreeName(ByVal sFilename As String) As String
        Dim sName As String = sFilename
        Dim i As Integer = 0
        Do While File.Exists(sName)
            i += 1
            sName = Path.Combine(Path.GetDirectoryName(sFilename), Path.GetFileNameWithoutExtension(sFilename) & "_" & i & Path.GetExtension(sFilename))
        Loop
        Return sName
    End Function

    ''' <summary>
    ''' Copies the document into the class's default training folder; returns the copy's file name.
    ''' </summary>
    Public Function CopyToTrainingSet(ByVal oXDoc As CscXDocument, ByVal oClass As CscClass, ByVal oProject As CscProject) As String
        Return CopyXDocToFolder(oXDoc, GetExtractionTrainingPath(oProject, oClass, oClass.DefaultTrainingFolder))
    End Function

    ''' <summary>
    ''' A document teaches its class when every field of the class is there with a value; sError
    ''' says, one line each, which are missing or empty.
    ''' </summary>
    Public Function ValidateSingleDocument(ByVal oXDoc As CscXDocument, ByVal oClass As CscClass, ByRef sError As String) As Boolean
        Dim oErrors As New List(Of String)
        For Each oFieldDef As CscFieldDef In oClass.Fields
            Dim oField As CscXDocField = oXDoc.Fields.ItemByName(oFieldDef.Name)
            If oField Is Nothing Then
                oErrors.Add("The field " & oFieldDef.Name & " is missing.")
            ElseIf oField.Text.Trim() = "" Then
                oErrors.Add("The field " & oFieldDef.Name & " is empty.")
            End If
        Next
        sError = String.Join(vbCrLf, oErrors)
        Return oErrors.Count = 0
    End Function

    ''' <summary>
    ''' A document's validation errors lie beside it, in a file of the same name ending in .err.
    ''' </summary>
    Public Function GetValidationErrorFilename(ByVal sXDocFilename As String) As String
        Return Path.ChangeExtension(sXDocFilename, ".err")
    End Function

    Public Sub AppendValidationError(ByVal sXDocFilename As String, ByVal sError As String)
        File.AppendAllText(GetValidationErrorFilename(sXDocFilename), sError & vbCrLf, System.Text.Encoding.Unicode)
    End Sub

    ''' <summary>
    ''' Teaches the document to the knowledge bases its class's extraction methods use, in place of
    ''' what it taught them before.
    ''' </summary>
    Public Sub TrainSingleDocument(ByVal oXDoc As CscXDocument, ByVal oClass As CscClass)
        For Each oKnowledgeBase As CscKnowledgeBase In CscKnowledgeBase.OfClass(oClass, GetKnowledgeBaseFolder(oClass.Project))
            oKnowledgeBase.Learn(oXDoc, oClass)
            oKnowledgeBase.Save()
        Next
    End Sub
End Module

Public Module modOnlineTraining
    ''' <summary>
    ''' Gives each field of the class that has a value but no place on a page the place where the
    ''' value stands among the document's words, when it is found there.
    ''' </summary>
    Public Sub SetupTrainingSubfields(ByVal oXDoc As CscXDocument, ByVal oClass As CscClass, ByVal oProject As CscProject)
        For Each oFieldDef As CscFieldDef In oClass.Fields
            Dim oField As CscXDocField = oXDoc.Fields.ItemByName(oFieldDef.Name)
            If oField Is Nothing OrElse oField.PageIndex >= 0 Then Continue For
            Dim oPlace As CscXDocArea = CscKnowledgeBase.PlaceOf(oXDoc, oField)
            If oPlace Is Nothing Then Continue For
            oField.PageIndex = oPlace.PageIndex
            oField.Left = oPlace.Left
            oField.Top = oPlace.Top
            oField.Width = oPlace.Width
            oField.Height = oPlace.Height
        Next
    End Sub
End Module

''' <summary>
''' A knowledge base's licence information: the stand-in holds no activation codes, so a protected
''' one has none. Displaying it changes nothing.
''' </summary>
Public Class dlgKBLicenseInfo
    Public Shared Function GetLicenseInfoString(ByVal oKBInfo As CscKnowledgeBaseInfo) As String
        Return If(oKBInfo.IsLicenseProtected, "Protected, no activation code", "Not protected")
    End Function

    Public Shared Function DisplayLicenseInfo(ByVal oMethod As ICscExtractionMethod, ByVal oKBInfo As CscKnowledgeBaseInfo, ByVal oOwner As IWin32Window) As Boolean
        MessageBox.Show(oOwner, "Knowledge base: " & Path.GetFileName(oKBInfo.FileName) & vbCrLf & "Extraction method: " & If(oMethod Is Nothing, "none", oMethod.Name) & vbCrLf &
                        "Licence: " & GetLicenseInfoString(oKBInfo), Galtarix.Shared.modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return False
    End Function
End Class

''' <summary>
''' Inserting an activation code: the stand-in accepts none.
''' </summary>
Public Class dlgInsertKBLicense
    Public Shared Function DisplayInsertLicDlg(ByVal oMethod As ICscExtractionMethod, ByVal oKBInfo As CscKnowledgeBaseInfo, ByVal oOwner As IWin32Window) As Boolean
        MessageBox.Show(oOwner, "No activation code is accepted: this stand-in holds no licence data.", Galtarix.Shared.modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Return False
    End Function
End Class

''' <summary>
''' Generating an activation code: the stand-in makes none.
''' </summary>
Public Class dlgCreateKBLicense
    Public Shared Sub DisplayLicenseDialog(ByVal oKBInfo As CscKnowledgeBaseInfo, ByVal oOwner As IWin32Window)
        MessageBox.Show(oOwner, "No activation code is generated: this stand-in holds no licence data.", Galtarix.Shared.modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Stop)
    End Sub
End Class

Namespace Table
    ''' <summary>
    ''' The table locator dialog, shown beside its owner: the rows and columns of the document's
    ''' table that the line-item template stands for, with editable cells. A changed cell raises
    ''' Modified; the owner resets the viewer's display mode when the dialog closes.
    ''' </summary>
    Public Class dlgLocTable
        Inherits Form

        Public Event Modified()

        Private ReadOnly m_oGrid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        Private m_oTemplate As CscXDocLineItemTemplate
        Private m_sFieldName As String
        Private m_bFilling As Boolean

        Public Sub New()
            Size = New Drawing.Size(480, 300)
            ShowInTaskbar = False
            Controls.Add(m_oGrid)
            AddHandler m_oGrid.CellValueChanged, AddressOf Grid_CellValueChanged
            AddHandler FormClosing, Sub() m_oGrid.EndEdit()
        End Sub

        ''' <summary>
        ''' Another document became the current one: its table of the same field is shown (none
        ''' when it has no such field). Before training has started there is nothing to show.
        ''' </summary>
        Public Sub SetDocNode(ByVal oDocNode As CscDocNode)
            If m_oTemplate Is Nothing Then Return
            Dim oXDoc As CscXDocument = If(oDocNode Is Nothing OrElse oDocNode.Representations.Count = 0, Nothing, oDocNode.Representations(0).XDoc)
            Dim oField As CscXDocField = If(oXDoc Is Nothing, Nothing, oXDoc.Fields.ItemByName(m_sFieldName))
            ShowTable(If(oField Is Nothing, New CscXDocTable(), oField.Table).LineItemTemplate)
        End Sub

        Public Sub StartTraining(ByVal oTableModel As CscTableModel, ByVal oClass As CscClass, ByVal oXDoc As CscXDocument, ByVal oProject As CscProject, ByVal oTemplate As CscXDocLineItemTemplate, ByVal oLocDef As CscLocatorDef, ByVal lClassId As Integer, ByVal lLocId As Integer, ByVal oOwner As IWin32Window, ByVal oViewer As Galtarix.Shared.IDocViewer)
            m_sFieldName = (From f In oXDoc.Fields Where f.Table.LineItemTemplate Is oTemplate Select f.Name).FirstOrDefault()
            Text = String.Format("Table locator {0} - {1} ({2})", If(oLocDef Is Nothing, "", oLocDef.Name), m_sFieldName, If(oTableModel Is Nothing, "", oTableModel.Name))
            ShowTable(oTemplate)
            Show(oOwner)
        End Sub

        Private Sub ShowTable(ByVal oTemplate As CscXDocLineItemTemplate)
            m_oTemplate = oTemplate
            m_bFilling = True
            m_oGrid.Rows.Clear()
            m_oGrid.Columns.Clear()
            For Each sColumn As String In oTemplate.Table.Columns
                m_oGrid.Columns.Add(sColumn, sColumn)
            Next
            For Each oRow As List(Of String) In oTemplate.Table.Rows
                m_oGrid.Rows.Add(oRow.Take(m_oGrid.Columns.Count).ToArray())
            Next
            m_bFilling = False
        End Sub

        Private Sub Grid_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If m_bFilling OrElse e.RowIndex < 0 Then Return
            Dim oRow As List(Of String) = m_oTemplate.Table.Rows(e.RowIndex)
            Do While oRow.Count <= e.ColumnIndex
                oRow.Add("")
            Loop
            oRow(e.ColumnIndex) = CStr(m_oGrid(e.ColumnIndex, e.RowIndex).Value & "")
            RaiseEvent Modified()
        End Sub
    End Class
End Namespace
