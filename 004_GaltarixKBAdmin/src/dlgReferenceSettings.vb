' Lets the user choose which fields of a class are used for comparison and whether supplier
' extraction is disabled, editing a clsReferenceSettings object in place. The shared entry point
' creates an instance, runs DisplayResSettingsDialog and disposes the form afterwards.
' DisplayResSettingsDialog stores the settings and project, fills the checked list, then shows the
' form modally. Only on OK does SaveValues write the choices back, so Cancel leaves the settings
' unchanged.
Imports Galtarix.Cascade.Project

Public Class dlgReferenceSettings

#Region "DeclarationSection"

    Private m_oRefSettings As clsReferenceSettings
    Private m_oProject As Cascade.Project.CscProject

    ''' <summary>
    ''' Passed to ShowHelp as the help context for this dialog.
    ''' </summary>
    Private Const lCONTEXTID As Integer = 26

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Public Methods"

    Public Shared Function ShowResSettingsDialog(ByVal oRefSettings As clsReferenceSettings, _
                                              ByVal oProject As Cascade.Project.CscProject, _
                                              ByVal oParent As System.Windows.Forms.IWin32Window) As Boolean
        Dim dlg As New dlgReferenceSettings()

        ' The result is True only when the user closed the dialog with OK, meaning the settings
        ' were changed.
        ShowResSettingsDialog = dlg.DisplayResSettingsDialog(oRefSettings, oProject, oParent)

        ' ShowDialog does not dispose the form when it closes, so it is disposed here after the
        ' result has been read.
        dlg.Dispose()

    End Function

#End Region

    Private Function DisplayResSettingsDialog(ByVal oRefSettings As clsReferenceSettings, ByVal oProject As Cascade.Project.CscProject, ByVal oParent As System.Windows.Forms.IWin32Window) As Boolean

        Dim dlgRes As System.Windows.Forms.DialogResult

        'Save the project and settings related to this dialog
        m_oRefSettings = oRefSettings
        ' InitializeFields and SaveValues both read these fields, so they must be set before the
        ' list is filled.
        m_oProject = oProject

        'Fill the fields
        InitializeFields()

        'Set Supplier Extraction Disabled checkbox
        chkDisableSupExtr.Checked = oRefSettings.DisableSupplierExtr

        'Show the dialog
        dlgRes = Me.ShowDialog(oParent)

        If dlgRes = Windows.Forms.DialogResult.OK Then
            SaveValues()
            DisplayResSettingsDialog = True
        Else
            DisplayResSettingsDialog = False
        End If

    End Function

    Private Sub SaveValues()
        Dim bChecked As Boolean
        Dim iIndex As Integer
        Dim sName As String
        Dim oFieldDef As clsReferenceSettings.clsRefFieldItem

        'Save Supplier extraction disabled
        m_oRefSettings.DisableSupplierExtr = chkDisableSupExtr.Checked

        With chklbFields
            For iIndex = 0 To .Items.Count - 1
                sName = CType(.Items(iIndex), String)
                bChecked = .GetItemChecked(iIndex)
                ' A listed field with no settings entry gets a new item, so after OK every field
                ' in the list has an entry, including unchecked ones, which are stored with
                ' UseForCompare False.
                oFieldDef = m_oRefSettings.FieldItemByName(sName)
                If (oFieldDef Is Nothing) Then
                    oFieldDef = m_oRefSettings.AddFieldItem(sName)
                End If
                oFieldDef.UseForCompare = bChecked
            Next
        End With

    End Sub

    Private Sub InitializeFields()
        Dim iIndex As Integer
        Dim oFieldItem As clsReferenceSettings.clsRefFieldItem
        Dim sFieldName As String
        Dim bChecked As Boolean

        ' Clearing first keeps a repeated fill from listing the same field names twice.
        chklbFields.Items.Clear()

        'Fill list with Field names 
        For iIndex = 0 To m_oExtrTrainClass.Fields.Count - 1
            sFieldName = m_oExtrTrainClass.Fields.Item(iIndex).Name
            oFieldItem = m_oRefSettings.FieldItemByName(sFieldName)
            ' Fields with no settings entry start unchecked.
            bChecked = False
            If Not oFieldItem Is Nothing Then
                bChecked = oFieldItem.UseForCompare
            End If
            chklbFields.Items.Add(sFieldName, bChecked)
        Next

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Setting DialogResult makes ShowDialog return OK, which is what triggers SaveValues.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        Galtarix.Licensing.modHelp.ShowHelp(0, lCONTEXTID, System.Reflection.Assembly.GetExecutingAssembly(), m_IOEM.MsgBoxTitle, m_sPrivateFolder)

    End Sub

End Class
