' Stand-in for the project dialogs of the maker's project-extension library
' (Galtarix.ProjectExtension): the project properties and the password question. Plain Windows
' Forms; not the maker's library.

''' <summary>
''' The project's properties: file, classes and invoice flag shown; online learning and the
''' passwords editable unless the project is read-only.
''' </summary>
Friend Class dlgProjectProperties
    Inherits Form

    Private ReadOnly m_chkOLEnabled As New CheckBox With {.Text = "Enabled", .AutoSize = True}
    Private ReadOnly m_txtOLPath As New TextBox With {.Width = 300}
    Private ReadOnly m_txtReadPassword As New TextBox With {.Width = 300, .UseSystemPasswordChar = True}
    Private ReadOnly m_txtWritePassword As New TextBox With {.Width = 300, .UseSystemPasswordChar = True}

    Public Sub New(ByVal oProject As CscProject)
        Text = "Project Properties"
        StartPosition = FormStartPosition.CenterScreen
        FormBorderStyle = FormBorderStyle.FixedDialog
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
        Dim oTable As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Padding = New Padding(8)}
        Dim sClasses As String = String.Join(", ", Enumerable.Range(0, oProject.ClassCount).Select(Function(i) oProject.ClassByIndex(i).Name))
        Dim bWritable As Boolean = Not oProject.ReadOnly
        m_chkOLEnabled.Checked = oProject.OLEnabled
        m_txtOLPath.Text = oProject.OLPath
        If bWritable Then m_txtReadPassword.Text = oProject.ReadPassword : m_txtWritePassword.Text = oProject.WritePassword
        For Each oControl As Control In {m_chkOLEnabled, m_txtOLPath, m_txtReadPassword, m_txtWritePassword}
            oControl.Enabled = bWritable
        Next
        Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        AddRow(oTable, "Project file:", New Label With {.Text = oProject.FileName, .AutoSize = True})
        AddRow(oTable, "Classes:", New Label With {.Text = sClasses, .AutoSize = True, .MaximumSize = New Size(300, 0)})
        AddRow(oTable, "Invoice project:", New Label With {.Text = If(oProject.IsInvoiceProject, "Yes", "No"), .AutoSize = True})
        AddRow(oTable, "Online learning:", m_chkOLEnabled)
        AddRow(oTable, "Online learning folder:", m_txtOLPath)
        AddRow(oTable, "Read password:", m_txtReadPassword)
        AddRow(oTable, "Write password:", m_txtWritePassword)
        AddRow(oTable, "", Flow(FlowDirection.LeftToRight, btnOK, btnCancel))
        Controls.Add(oTable)
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    Private Shared Sub AddRow(ByVal oTable As TableLayoutPanel, ByVal sLabel As String, ByVal oControl As Control)
        oTable.Controls.Add(New Label With {.Text = sLabel, .AutoSize = True, .Anchor = AnchorStyles.Left})
        oTable.Controls.Add(oControl)
    End Sub

    ''' <summary>
    ''' Writes the changes into the project; True when anything changed. Whoever sets the write
    ''' password knows it, so it counts as entered.
    ''' </summary>
    Public Function Apply(ByVal oProject As CscProject) As Boolean
        If oProject.ReadOnly Then Return False
        Dim bModified As Boolean = oProject.OLEnabled <> m_chkOLEnabled.Checked OrElse oProject.OLPath <> m_txtOLPath.Text OrElse
            oProject.ReadPassword <> m_txtReadPassword.Text OrElse oProject.WritePassword <> m_txtWritePassword.Text
        oProject.OLEnabled = m_chkOLEnabled.Checked
        oProject.OLPath = m_txtOLPath.Text
        oProject.ReadPassword = m_txtReadPassword.Text
        oProject.WritePassword = m_txtWritePassword.Text
        oProject.WritePasswordEntered = oProject.HasWritePassword
        Return bModified
    End Function
End Class

Friend Module modDialogLayout
    Friend Function Flow(ByVal eDirection As FlowDirection, ByVal ParamArray oControls() As Control) As FlowLayoutPanel
        Dim oPanel As New FlowLayoutPanel With {.FlowDirection = eDirection, .AutoSize = True, .Padding = New Padding(4)}
        oPanel.Controls.AddRange(oControls)
        Return oPanel
    End Function
End Module

''' <summary>
''' Asks for a password; Cancel sets bCancel.
''' </summary>
Friend Class dlgPassword
    Inherits Form

    Public Shared Function Ask(ByVal sPrompt As String, ByRef bCancel As Boolean) As String
        Using dlg As New dlgPassword
            Dim txtPassword As New TextBox With {.Width = 260, .UseSystemPasswordChar = True}
            Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            dlg.Text = "Password"
            dlg.FormBorderStyle = FormBorderStyle.FixedDialog
            dlg.StartPosition = FormStartPosition.CenterScreen
            dlg.AutoSize = True
            dlg.AutoSizeMode = AutoSizeMode.GrowAndShrink
            dlg.Controls.Add(Flow(FlowDirection.TopDown, New Label With {.Text = sPrompt, .AutoSize = True}, txtPassword, Flow(FlowDirection.LeftToRight, btnOK, btnCancel)))
            dlg.AcceptButton = btnOK
            dlg.CancelButton = btnCancel
            bCancel = dlg.ShowDialog() <> DialogResult.OK
            Return If(bCancel, "", txtPassword.Text)
        End Using
    End Function
End Class
