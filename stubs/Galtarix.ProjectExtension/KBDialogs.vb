' Stand-in for the knowledge-base dialogs of the maker's project-extension library
' (Galtarix.ProjectExtension): creating a knowledge base and importing one into the project's
' knowledge-base folder (Galtarix.Locator.modExtrTrainSet.GetKnowledgeBaseFolder). Plain Windows
' Forms; not the maker's library.
Imports System.IO
Imports Galtarix.Cascade.InvoiceLoc

''' <summary>
''' Creates an empty knowledge base (the engine's knowledge-base file): its name, the type of the
''' extraction method that uses it, which gives the file's extension, and its algorithm.
''' </summary>
Public Class dlgCreateKnowledgeBase
    Inherits Form

    Private Shared ReadOnly s_asTypes As String() = {"GerAmounts", "GerDates", "GerOrder"}
    Private Shared ReadOnly s_asExtensions As String() = {".kba", ".kbi", ".kbo"}

    Private ReadOnly m_txtName As New TextBox With {.Width = 240}
    Private ReadOnly m_cmbType As New ComboBox With {.Width = 240, .DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly m_cmbAlgorithm As New ComboBox With {.Width = 240, .DropDownStyle = ComboBoxStyle.DropDownList}
    Private m_sFolder As String

    Public Sub DisplayCreateKBDialog(ByVal oProject As CscProject, ByVal oClass As CscClass, ByVal oOwner As IWin32Window)
        m_sFolder = Galtarix.Locator.modExtrTrainSet.GetKnowledgeBaseFolder(oProject)
        Text = "Create Knowledge Base"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
        m_cmbType.Items.AddRange({"Amounts (*.kba)", "Invoice dates (*.kbi)", "Orders (*.kbo)"})
        m_cmbType.SelectedIndex = 0
        m_cmbAlgorithm.Items.AddRange({"General", "Specific"})
        m_cmbAlgorithm.SelectedIndex = 0
        Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Controls.Add(Flow(FlowDirection.TopDown, New Label With {.Text = "Name:", .AutoSize = True}, m_txtName,
                          New Label With {.Text = "Type:", .AutoSize = True}, m_cmbType,
                          New Label With {.Text = "Algorithm:", .AutoSize = True}, m_cmbAlgorithm,
                          Flow(FlowDirection.LeftToRight, btnOK, btnCancel)))
        AcceptButton = btnOK
        CancelButton = btnCancel
        If ShowDialog(oOwner) = DialogResult.OK Then
            CscKnowledgeBase.Open(FileName, s_asTypes(m_cmbType.SelectedIndex), CStr(m_cmbAlgorithm.SelectedItem)).Save()
        End If
    End Sub

    Private ReadOnly Property FileName() As String
        Get
            Return Path.Combine(m_sFolder, m_txtName.Text.Trim() & s_asExtensions(m_cmbType.SelectedIndex))
        End Get
    End Property

    ''' <summary>
    ''' OK keeps the dialog open while the name is empty, no file name, or taken in the folder.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        If DialogResult <> DialogResult.OK Then Return
        Dim sName As String = m_txtName.Text.Trim()
        Dim sError As String = ""
        If sName = "" OrElse sName.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then
            sError = "Enter a name that can be a file name."
        ElseIf File.Exists(FileName) Then
            sError = "The knowledge base " & Path.GetFileName(FileName) & " exists already."
        End If
        If sError = "" Then Return
        MessageBox.Show(Me, sError, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        e.Cancel = True
    End Sub
End Class

''' <summary>
''' Imports a knowledge base: the file the user picks is copied into the project's knowledge-base
''' folder, after a question when one of that name is there already. True when a file was copied.
''' </summary>
Public Class dlgOldImportKnowledgeBase
    Inherits Form

    Public Function ShowImportDialog(ByVal oProject As CscProject, ByVal oClass As CscClass, ByVal oOwner As IWin32Window) As Boolean
        Dim sFolder As String = Galtarix.Locator.modExtrTrainSet.GetKnowledgeBaseFolder(oProject)
        Using dlg As New OpenFileDialog With {.Title = "Import Knowledge Base", .Filter = "Knowledge bases (*.kba;*.kbi;*.kbo)|*.kba;*.kbi;*.kbo|All files (*.*)|*.*",
                                     .InitialDirectory = Path.GetDirectoryName(Path.GetFullPath(oProject.FileName))}
            If dlg.ShowDialog(oOwner) <> DialogResult.OK Then Return False
            Dim sTarget As String = Path.Combine(sFolder, Path.GetFileName(dlg.FileName))
            If String.Equals(Path.GetFullPath(dlg.FileName), Path.GetFullPath(sTarget), StringComparison.OrdinalIgnoreCase) Then Return False
            If File.Exists(sTarget) AndAlso MessageBox.Show(oOwner, "The knowledge base " & Path.GetFileName(sTarget) & " exists already. Do you want to replace it?",
                                                            Galtarix.Shared.modMain.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return False
            Directory.CreateDirectory(sFolder)
            File.Copy(dlg.FileName, sTarget, True)
            Return True
        End Using
    End Function
End Class
