Imports Galtarix.Cascade.Project

Public Class dlgSelectForExtractionTraining

    Private m_bDirty As Boolean
    Private m_bOnInit As Boolean = True

    Private Const nCONTEXTID As Integer = 2      'Extraction class (training) properties

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Returns the chosen class on OK and Nothing otherwise, also on OK with no class chosen;
    ''' bChanged is written only with a class, so on Cancel it keeps whatever the caller passed in.
    ''' </summary>
    Public Function GetExtractionClass(ByVal pOwner As Form, _
                                    ByVal oProject As Cascade.Project.CscProject, _
                                    ByVal sExtrTrainClass As String, _
                                    ByRef bChanged As Boolean) As Cascade.Project.CscClass

        ' Filling runs while m_bOnInit is still True, because setting SelectedIndex raises
        ' SelectedValueChanged and would otherwise mark the choice as changed.
        InternalFillClassComboBox(oProject, sExtrTrainClass)

        'Initialization done
        m_bOnInit = False


        If ShowDialog(pOwner) = Windows.Forms.DialogResult.OK AndAlso cmbClasses.SelectedItem IsNot Nothing Then
            bChanged = m_bDirty
            GetExtractionClass = oProject.ClassByName(cmbClasses.SelectedItem.ToString())
        Else
            GetExtractionClass = Nothing
        End If

    End Function

    Private Sub InternalFillClassComboBox(ByVal oProject As Cascade.Project.CscProject, ByVal sExtrTrainClass As String)

        'now fill in the Class combobox
        Dim sName As String
        Dim nIndex As Integer
        Dim nSelectIndex As Integer = -1

        'Look for the Extraction Training class index
        For nIndex = 0 To oProject.ClassCount - 1
            sName = oProject.ClassByIndex(nIndex).Name
            cmbClasses.Items.Add(sName)

            If sName = sExtrTrainClass Then
                ' Combo item indexes match class indexes because items are added in class order,
                ' one per class.
                nSelectIndex = nIndex
            End If
        Next

        'Select Extraction training class if one found
        If nSelectIndex > -1 Then
            cmbClasses.SelectedIndex = nSelectIndex
        End If

    End Sub

    Private Sub InternalShowHelp()
        Galtarix.Licensing.modHelp.ShowHelp(0, nCONTEXTID, System.Reflection.Assembly.GetEntryAssembly(), ProjectExtension.modMain.oIApplication.MsgBoxTitle, ProjectExtension.modMain.oIApplication.PrivateFolder)
    End Sub

    Private Sub cmbClasses_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClasses.SelectedValueChanged
        'Initializing value, return
        If m_bOnInit Then
            Return
        End If
        ' Any change after initialization counts, even choosing the original class again.
        m_bDirty = True
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' KeyPreview is on in the designer, so F1 reaches the form even when a child control has
    ''' focus.
    ''' </summary>
    Private Sub dlgSelectForExtractionTraining_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

End Class
