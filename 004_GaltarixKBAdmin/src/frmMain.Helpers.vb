' Helpers for the main form that switch menu tools and explorer-bar groups on or off, build the
' window caption, and load localized captions from the resource manager. They also save and
' restore the window's position, size and state in per-user registry settings. The shared state is
' m_bIsProjectLoaded, m_oProject, m_FormCaption and m_oResMgr. LocalizeControls fills
' m_FormCaption before it calls DisplayAppTitle, which builds every caption from that field.
' InitializeApplicationSettings and SaveApplicationSettings use the same key, section and value
' names, so values written by one are read back by the other.
#Region "Imports"
Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win
Imports Galtarix.Cascade.InvoiceLoc2
Imports Galtarix.Cascade.Project2
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Imports Galtarix.ImagingControlBasic
Imports Galtarix.Cascade.Image2
Imports Galtarix.Cascade.Common2
Imports Galtarix.XMLExport2
Imports Galtarix.Mailroom.Common.Constants
Imports Galtarix.Mailroom.StringTable
Imports Galtarix.Mailroom.Common.Utilities
Imports Galtarix.Cascade.XDoc2
Imports Galtarix.ProjectExtension
Imports System.ComponentModel
#End Region

Partial Public Class frmMain
    Inherits Form
    Implements Galtarix.ProjectExtension.IApplication
    Implements Galtarix.ProjectExtension.ITrainingDialog

#Region " Helper Functions "

    ''' <summary>
    ''' Runs in two passes. First, the top-level menus plus Save Project and ProjectProperties all
    ''' follow Enable. Then, only while a project is loaded, the editing tools follow the project's
    ''' ReadOnly flag. Save Project is set in both passes, so the second value wins: with a writable
    ''' project loaded it ends up enabled even when Enable is False. With no project loaded, the
    ''' tools in the second pass keep whatever state they had before.
    ''' </summary>
    Private Overloads Sub ChangeMenuItems(ByVal Enable As Boolean)
        With UltraToolbarsManager1
            .Tools("Save Project").SharedProps.Enabled = Enable
            .Tools("ProjectProperties").SharedProps.Enabled = Enable
            .Tools("View").SharedProps.Enabled = Enable
            .Tools("Change to").SharedProps.Enabled = Enable
            .Tools("Project").SharedProps.Enabled = Enable
            .Tools("Document").SharedProps.Enabled = Enable
            .Tools("Test Settings").SharedProps.Enabled = Enable
            ' All items could be handled in a more concise way, but this seems to be more expandable
            If m_bIsProjectLoaded Then
                ' For a read-only project every tool below is disabled, whatever Enable was. For a
                ' writable one they are all enabled.
                .Tools("Save Project").SharedProps.Enabled = Not m_oProject.ReadOnly
                .Tools("Add Document to Training Set").SharedProps.Enabled = Not m_oProject.ReadOnly
                .Tools("Train Project").SharedProps.Enabled = Not m_oProject.ReadOnly
                .Tools("New Training Folder").SharedProps.Enabled = Not m_oProject.ReadOnly
                .Tools("Rename Training Folder").SharedProps.Enabled = Not m_oProject.ReadOnly
                .Tools("Delete Training Folder").SharedProps.Enabled = Not m_oProject.ReadOnly
                .Tools("Edit Training Document").SharedProps.Enabled = Not m_oProject.ReadOnly
                .Tools("Move Training Document").SharedProps.Enabled = Not m_oProject.ReadOnly
                .Tools("Set as Default").SharedProps.Enabled = Not m_oProject.ReadOnly
                .Tools("ImportKnowledgeBase").SharedProps.Enabled = Not m_oProject.ReadOnly
                .Tools("CreateKnowledgeBase").SharedProps.Enabled = Not m_oProject.ReadOnly
                .Tools("Delete Training Document").SharedProps.Enabled = Not m_oProject.ReadOnly
                .Tools("Exclude Folder from Training").SharedProps.Enabled = Not m_oProject.ReadOnly
                .Tools("DeleteKnowledgeBase").SharedProps.Enabled = Not m_oProject.ReadOnly
            End If
        End With

    End Sub

    'enable or disable the explorer groups
    Private Sub ChangeExplorerBarGroups(ByVal enable As Boolean)
        ' The count is read once before the loop. With zero groups the range 0 To -1 is empty and
        ' nothing changes.
        Dim count As Integer = UltraExplorerBar1.Groups.Count

        Dim iGroup As Integer
        For iGroup = 0 To count - 1
            UltraExplorerBar1.Groups(iGroup).Enabled = enable
        Next
    End Sub

    ''' <summary>
    ''' Builds the caption from m_FormCaption, so m_FormCaption must already be set. Only the file
    ''' name is shown, never its folder.
    ''' </summary>
    Private Sub DisplayAppTitle(ByVal sProjectFilename As String, ByVal bReadonly As Boolean)
        'Get the AppTitle (without path to project file) 
        Dim sTitle As String
        ' Len returns 0 for Nothing as well as for "", so a missing file name also falls through
        ' to the bare caption.
        If Len(sProjectFilename) > 0 Then
            ' For "C:\Projects\Invoice.fpr" the title becomes "Invoice.fpr".
            sTitle = Path.GetFileName(sProjectFilename)
            If bReadonly Then
                ' A read-only project gets the localized "Readonly" text after the file name, e.g.
                ' m_FormCaption & " - Invoice.fpr " & that text.
                Me.Text = m_FormCaption & " - " & sTitle & " " & m_oResMgr.GetString("Readonly")
            Else
                Me.Text = m_FormCaption & " - " & sTitle
            End If
        Else
            ' Used at startup and whenever no project file is known, so no project name is shown.
            Me.Text = m_FormCaption
        End If
    End Sub

    Private Sub LocalizeControls()
        ' The caption is "ProductName - ModuleName" from the module-level object. It is set here
        ' first because DisplayAppTitle, called on the next line, concatenates it into Me.Text.
        ' Passing "" and False resets the title to this bare caption.
        m_FormCaption = modMain.m_IOEM.ProductName & " - " & modMain.m_IOEM.ModuleName
        DisplayAppTitle("", False)

        ' ExplorerBar Headers
        Me.UltraExplorerBar1.Groups("NewSamples").Text = m_oResMgr.GetString("ExBarGroup_DocTraining")
        ' Groups are addressed by their key string, so these keys must match the group keys
        ' defined on the explorer bar.
        Me.UltraExplorerBar1.Groups("Reference Sets").Text = m_oResMgr.GetString("ExBarGroup_ReferenceSets")
        Me.UltraExplorerBar1.Groups("Knowledge Bases").Text = m_oResMgr.GetString("ExBarGroup_KnowledgeBases")

    End Sub

    ''' <summary>
    ''' Assigns each toolbar tool's caption from the resource string with the matching name, hides
    ''' and arranges the three toolbars, and finally defines accelerator keys. Tools are looked up
    ''' by key, so renaming a tool in the designer requires changing its key here too.
    ''' </summary>
    Private Sub LocalizeMenus()
        'Localize MainMenu of the ToolBarManager
        'The first level menu entries are:
        ' File, View, Change to, Project, Document and Test Settings

        UltraToolbarsManager1.Tools("File").SharedProps.Caption = m_oResMgr.GetString("MenuFile")
        UltraToolbarsManager1.Tools("Open Project").SharedProps.Caption = m_oResMgr.GetString("MenuOpenProject")
        UltraToolbarsManager1.Tools("Save Project").SharedProps.Caption = m_oResMgr.GetString("MenuSaveProject")
        UltraToolbarsManager1.Tools("Exit").SharedProps.Caption = m_oResMgr.GetString("MenuExit")
        UltraToolbarsManager1.Tools("RecentProjects").SharedProps.Caption = m_oResMgr.GetString("MenuRecentProjects")
        ' Only RecentProjects gets this tag. It is set before DefineAcceleratorKeys runs at the
        ' end of this method.
        UltraToolbarsManager1.Tools("RecentProjects").Tag = "NoAccelerator"
        UltraToolbarsManager1.Tools("Contents").SharedProps.Caption = m_oResMgr.GetString("MenuContents")
        UltraToolbarsManager1.Tools("Info").SharedProps.Caption = m_oResMgr.GetString("MenuInfo")
        UltraToolbarsManager1.Tools("Help").SharedProps.Caption = m_oResMgr.GetString("MenuHelp")

        UltraToolbarsManager1.Tools("Previous Page").SharedProps.Caption = m_oResMgr.GetString("MenuPreviousPage")
        UltraToolbarsManager1.Tools("Next Page").SharedProps.Caption = m_oResMgr.GetString("MenuNextPage")
        UltraToolbarsManager1.Tools("Previous Document").SharedProps.Caption = m_oResMgr.GetString("MenuPreviousDocument")
        UltraToolbarsManager1.Tools("Next Document").SharedProps.Caption = m_oResMgr.GetString("MenuNextDocument")
        UltraToolbarsManager1.Tools("Zoom In").SharedProps.Caption = m_oResMgr.GetString("MenuZoomIn")
        UltraToolbarsManager1.Tools("Zoom Out").SharedProps.Caption = m_oResMgr.GetString("MenuZoomOut")
        UltraToolbarsManager1.Tools("Best Fit").SharedProps.Caption = m_oResMgr.GetString("MenuBestFit")
        UltraToolbarsManager1.Tools("Add Document to Training Set").SharedProps.Caption = m_oResMgr.GetString("MenuAddDocumentToTrainingSet")
        ' This tool's caption comes from a different resource entry from the one used by "Add
        ' Document to Training Set", so the two menu entries can be told apart.
        UltraToolbarsManager1.Tools("Add to Training Set (no display)").SharedProps.Caption = m_oResMgr.GetString("MenuAddDocumentToTrainingSet2")
        UltraToolbarsManager1.Tools("Train Project").SharedProps.Caption = m_oResMgr.GetString("MenuTrainProject")
        UltraToolbarsManager1.Tools("Extract Document").SharedProps.Caption = m_oResMgr.GetString("MenuExtractDocument")
        UltraToolbarsManager1.Tools("No Highlighting").SharedProps.Caption = m_oResMgr.GetString("MenuNoHighlighting")
        UltraToolbarsManager1.Tools("Trainings Mode").SharedProps.Caption = m_oResMgr.GetString("MenuTrainingsMode")
        UltraToolbarsManager1.Tools("View").SharedProps.Caption = m_oResMgr.GetString("MenuView")
        UltraToolbarsManager1.Tools("Viewer Region").SharedProps.Caption = m_oResMgr.GetString("MenuViewerRegion")
        UltraToolbarsManager1.Tools("Document Training").SharedProps.Caption = m_oResMgr.GetString("MenuDocumentTraining")
        UltraToolbarsManager1.Tools("Reference Set").SharedProps.Caption = m_oResMgr.GetString("MenuReferenceSet")
        UltraToolbarsManager1.Tools("Knowledge Bases").SharedProps.Caption = m_oResMgr.GetString("MenuKnowledgeBases")
        UltraToolbarsManager1.Tools("ViewerRight").SharedProps.Caption = m_oResMgr.GetString("MenuViewerRight")
        UltraToolbarsManager1.Tools("ViewerBottom").SharedProps.Caption = m_oResMgr.GetString("MenuViewerBottom")
        UltraToolbarsManager1.Tools("ViewerOff").SharedProps.Caption = m_oResMgr.GetString("MenuViewerOff")
        UltraToolbarsManager1.Tools("Change to").SharedProps.Caption = m_oResMgr.GetString("MenuChangeTo")
        UltraToolbarsManager1.Tools("Zoom").SharedProps.Caption = m_oResMgr.GetString("MenuZoom")
        UltraToolbarsManager1.Tools("Highlight Mode").SharedProps.Caption = m_oResMgr.GetString("MenuHighlightMode")
        UltraToolbarsManager1.Tools("Select Language").SharedProps.Caption = m_oResMgr.GetString("MenuSelectLanguage")
        UltraToolbarsManager1.Tools("New Training Folder").SharedProps.Caption = m_oResMgr.GetString("MenuNewTrainingFolder")
        UltraToolbarsManager1.Tools("Rename Training Folder").SharedProps.Caption = m_oResMgr.GetString("MenuRenameTrainingFolder")
        UltraToolbarsManager1.Tools("Delete Training Folder").SharedProps.Caption = m_oResMgr.GetString("MenuDeleteTrainingFolder")
        UltraToolbarsManager1.Tools("Edit Training Document").SharedProps.Caption = m_oResMgr.GetString("MenuEditTrainingDocument")
        UltraToolbarsManager1.Tools("Move Training Document").SharedProps.Caption = m_oResMgr.GetString("MenuMoveTrainingDocument")
        UltraToolbarsManager1.Tools("Refresh Training Set").SharedProps.Caption = m_oResMgr.GetString("MenuRefreshTrainingSet")
        UltraToolbarsManager1.Tools("Set as Default").SharedProps.Caption = m_oResMgr.GetString("MenuSetAsDefault")

        UltraToolbarsManager1.Tools("Document").SharedProps.Caption = m_oResMgr.GetString("MenuDocument")
        UltraToolbarsManager1.Tools("Project").SharedProps.Caption = m_oResMgr.GetString("MenuProject")
        UltraToolbarsManager1.Tools("Extract Folder").SharedProps.Caption = m_oResMgr.GetString("MenuExtractFolder")
        UltraToolbarsManager1.Tools("Stop Extraction").SharedProps.Caption = m_oResMgr.GetString("MenuStopExtraction")
        ' The Test Settings tool takes its caption from the MenuReferenceSettings resource, not
        ' from a resource named after the tool.
        UltraToolbarsManager1.Tools("Test Settings").SharedProps.Caption = m_oResMgr.GetString("MenuReferenceSettings")
        UltraToolbarsManager1.Tools("ImportKnowledgeBase").SharedProps.Caption = m_oResMgr.GetString("MenuImportKnowledgeBase")
        UltraToolbarsManager1.Tools("CreateKnowledgeBase").SharedProps.Caption = m_oResMgr.GetString("MenuCreateKnowledgeBase")
        UltraToolbarsManager1.Tools("Delete Training Document").SharedProps.Caption = m_oResMgr.GetString("MenuDeleteTrainingDocument")
        UltraToolbarsManager1.Tools("Exclude Folder from Training").SharedProps.Caption = m_oResMgr.GetString("MenuExcludeFolderFromTraining")
        UltraToolbarsManager1.Tools("Edit Reference Document").SharedProps.Caption = m_oResMgr.GetString("MenuEditReferenceDocument")
        UltraToolbarsManager1.Tools("Refresh").SharedProps.Caption = m_oResMgr.GetString("MenuRefresh")
        UltraToolbarsManager1.Tools("Tools").SharedProps.Caption = m_oResMgr.GetString("MenuTools")
        UltraToolbarsManager1.Tools("DeleteKnowledgeBase").SharedProps.Caption = m_oResMgr.GetString("MenuDeleteKnowledgeBase")

        UltraToolbarsManager1.Tools("ProjectProperties").SharedProps.Caption = m_oResMgr.GetString("MenuProjectProperties")

        UltraToolbarsManager1.Tools("ActivationCode").SharedProps.Caption = m_oResMgr.GetString("MenuActivationCode")
        UltraToolbarsManager1.Tools("DisplayLicense").SharedProps.Caption = m_oResMgr.GetString("MenuDisplayLicense")
        UltraToolbarsManager1.Tools("InsertLicense").SharedProps.Caption = m_oResMgr.GetString("MenuInsertLicense")
        UltraToolbarsManager1.Tools("GenerateLicense").SharedProps.Caption = m_oResMgr.GetString("MenuGenerateLicense")

        UltraToolbarsManager1.Tools("SelectClassForExtractionTraining").SharedProps.Caption = m_oResMgr.GetString("MenuSelectClassForExtractionTraining")

        ' All three toolbars start hidden. Their docked positions are still set, so that when
        ' shown they sit in one row in the order Viewer, DocTraining, ReferenceSet.
        UltraToolbarsManager1.Toolbars("Viewer").Visible = False
        UltraToolbarsManager1.Toolbars("DocTraining").Visible = False
        UltraToolbarsManager1.Toolbars("ReferenceSet").Visible = False
        ' DockedRow 1 with DockedColumn 1, 2 and 3 puts the three toolbars side by side in that
        ' row.
        UltraToolbarsManager1.Toolbars("Viewer").DockedRow = 1
        UltraToolbarsManager1.Toolbars("Viewer").DockedColumn = 1

        UltraToolbarsManager1.Toolbars("DocTraining").DockedRow = 1
        UltraToolbarsManager1.Toolbars("DocTraining").DockedColumn = 2

        UltraToolbarsManager1.Toolbars("ReferenceSet").DockedRow = 1
        UltraToolbarsManager1.Toolbars("ReferenceSet").DockedColumn = 3

        ' Define Toolbars accelerator keys
        DefineAcceleratorKeys(UltraToolbarsManager1, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

    'Initialize form controls with registry values
    Private Sub InitializeApplicationSettings()
        ' Any failing line, such as a missing key or a value CInt cannot convert, is skipped. The
        ' property then keeps its current value and the next line still runs.
        On Error Resume Next
        ' Each read passes the form's current value as the default, so a missing registry entry
        ' leaves that property unchanged. Position and size are applied before WindowState.
        Me.Top = CInt(Registry.GetUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", "Settings", "WindowTop", CStr(Me.Top)))
        Me.Left = CInt(Registry.GetUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", "Settings", "WindowLeft", CStr(Me.Left)))
        Me.Height = CInt(Registry.GetUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", "Settings", "WindowHeight", CStr(Me.Height)))
        Me.Width = CInt(Registry.GetUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", "Settings", "WindowWidth", CStr(Me.Width)))
        ' WindowState defaults to Maximized on first start. The stored text is converted back to
        ' the FormWindowState enum, the same form SaveApplicationSettings wrote it in.
        Me.WindowState = CType(Registry.GetUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", "Settings", "WindowState", CStr(FormWindowState.Maximized)), FormWindowState)
        ' When the restored window fails this check, its position is reset and it is maximized
        ' again.
        If Not IsWindowVisible(Me) Then
            ' The form is switched to Normal first so the Left and Top changes apply to its normal
            ' bounds. It is then maximized again.
            Me.WindowState = FormWindowState.Normal
            Me.Left = 0
            Me.Top = 0
            Me.WindowState = FormWindowState.Maximized
        End If

    End Sub

    'Save form settings to registry
    Private Sub SaveApplicationSettings()
        ' Each value is saved independently. A failing write is skipped and the remaining values
        ' are still saved.
        On Error Resume Next
        ' WindowState is written as the text of the enum value, which
        ' InitializeApplicationSettings converts back with CType. Top, Left, Height and Width are
        ' saved as they stand at this moment, whatever the window state.
        Registry.SaveUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", "Settings", "WindowState", CStr(Me.WindowState))
        Registry.SaveUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", "Settings", "WindowTop", CStr(Me.Top))
        Registry.SaveUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", "Settings", "WindowLeft", CStr(Me.Left))
        Registry.SaveUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", "Settings", "WindowHeight", CStr(Me.Height))
        Registry.SaveUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", "Settings", "WindowWidth", CStr(Me.Width))

        ' The explorer bar width goes into the "Main" section, not "Settings", and
        ' InitializeApplicationSettings does not read it back.
        Registry.SaveUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", "Main", "ExplorerBarWidth", CStr(UltraExplorerBar1.Width))

    End Sub

#End Region

End Class
