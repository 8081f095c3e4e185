Option Strict Off
Imports Galtarix.Taf
Imports Galtarix.Taf.FormEngineClass
Imports Galtarix.ImageClassifier2
Imports Galtarix.Cascade.Project2
Imports Galtarix.Cascade.ImageClassifier2
Imports Galtarix.Cascade.InvoiceLoc2
Imports Galtarix.Locator
Imports System.IO
Imports Galtarix.Locator.Table
Imports Galtarix.ProjectExtension
Imports Galtarix.Shared

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Galtarix.ProjectExtension.IApplication
    Implements Galtarix.ProjectExtension.ITrainingDialog

#Region " Vom Komponenten-Designer generierter Code "

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("DisplayMode")
        Dim OptionSet2 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("ViewerRegion")
        Dim UltraToolbar7 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainMenu")
        Dim FilePopupMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("File")
        Dim ViewPopupMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim ChangeToPopupMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Change to")
        Dim ProjectPopupMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Project")
        Dim DocumentPopupMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document")
        Dim ToolsPopupMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Tools")
        Dim HelpPopupMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim MainToolbar As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainToolbar")
        Dim OpenProjectButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Open Project")
        Dim SaveProjectButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save Project")
        Dim Viewer As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Viewer")
        Dim PreviousPageButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous Page")
        Dim NextPageButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next Page")
        Dim PreviousDocumentButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous Document")
        Dim NextDocumentButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next Document")
        Dim ZoomInButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Zoom In")
        Dim ZoomOutButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Zoom Out")
        Dim BestFitButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Best Fit")
        Dim RefreshButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim NoHighlightingStateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("No Highlighting", "DisplayMode")
        Dim TrainingsModeStateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Trainings Mode", "DisplayMode")
        Dim DocTraining As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("DocTraining")
        Dim AddDocToTrainingSetButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Document to Training Set")
        Dim TrainProjectButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Train Project")
        Dim ExtractDocButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract Document")
        Dim Mode As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Mode")
        Dim ChangeToDocumentTrainingButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Document Training")
        Dim ChangeToReferenceSetButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reference Set")
        Dim ChangeToKnowledgeBasesButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Knowledge Bases")
        Dim ReferenceSet As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("ReferenceSet")
        Dim ExtractDocButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract Document")
        Dim ExtractFolderButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract Folder")
        Dim StopExtractionButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Stop Extraction")
        Dim FilePopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("File")
        Dim OpenProjectButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Open Project")
        Dim SaveProjectButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save Project")
        Dim ProjectPropertiesButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ProjectProperties")
        Dim RecentProjectsPopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("RecentProjects")
        Dim ExitButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim OpenProjFormButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Open Project")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SaveProjButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save Project")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ExitButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim RecentProjectsPopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("RecentProjects")
        Dim RecentProj01 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj0")
        Dim RecentProj11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj1")
        Dim RecentProj21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj2")
        Dim RecentProj31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj3")
        Dim RecentProj41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj4")
        Dim RecentProj51 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj5")
        Dim RecentProj61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj6")
        Dim RecentProj71 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj7")
        Dim RecentProj81 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj8")
        Dim RecentProj91 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj9")
        Dim RecentProj0 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj0")
        Dim RecentProj1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj1")
        Dim RecentProj2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj2")
        Dim RecentProj3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj3")
        Dim RecentProj4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj4")
        Dim RecentProj5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj5")
        Dim RecentProj6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj6")
        Dim RecentProj7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj7")
        Dim RecentProj8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj8")
        Dim RecentProj9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj9")
        Dim HelpButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim InfoButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Info")
        Dim HelpPopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim ContentsButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim InfoButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Info")
        Dim PreviousPageButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous Page")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim NextPageButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next Page")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PreviousDocumentButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous Document")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim NextDocumentButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next Document")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ZoomInButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Zoom In")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ZoomOutButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Zoom Out")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim BestFitButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Best Fit")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim AddToTrainingSetButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Document to Training Set")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim TrainProjectButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Train Project")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ExtractDocButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract Document")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DisplayModeDisplayOffStateButtonTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("No Highlighting", "DisplayMode")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DisplayModeDisplayOnStateButtonTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Trainings Mode", "DisplayMode")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ViewPopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim PreviousDocumentButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous Document")
        Dim NextDocumentButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next Document")
        Dim PreviousPageButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous Page")
        Dim NextPageButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next Page")
        Dim RefreshButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim ZoomPopupMenu1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Zoom")
        Dim HighlightModePopupMenu1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Highlight Mode")
        Dim ViewerRegionPopupMenu1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Viewer Region")
        Dim ViewerRegionPopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Viewer Region")
        Dim ViewerRightOptionToolRg1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ViewerRight", "ViewerRegion")
        Dim ViewerBottomOptionToolRg1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ViewerBottom", "ViewerRegion")
        Dim ViewerOffOptionToolRg1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ViewerOff", "ViewerRegion")
        Dim ChangeToDocumentTrainingButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Document Training")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ChangeToReferenceSetButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reference Set")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ChangeToKnowledgeBasesButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Knowledge Bases")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ViewerRightOptionTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ViewerRight", "ViewerRegion")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ViewerBottomOptionTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ViewerBottom", "ViewerRegion")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ViewerOffOptionTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ViewerOff", "ViewerRegion")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MainMenuChangeToPopupMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Change to")
        Dim KnowledgeBasesButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Knowledge Bases")
        Dim DocumentTrainingButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Document Training")
        Dim ReferenceSetButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reference Set")
        Dim MainMenuZoomPopupMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Zoom")
        Dim ZoomInButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Zoom In")
        Dim ZoomOutButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Zoom Out")
        Dim BestFitButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Best Fit")
        Dim MainMenuHighlightModePopupMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Highlight Mode")
        Dim NoHighlightingOptionTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("No Highlighting", "DisplayMode")
        Dim TrainingsModeOptionTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Trainings Mode", "DisplayMode")
        Dim SelectLanguageTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Select Language")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim TrainingFolderCtxPopupMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("TrainingFolderCtx")
        Dim NewTrainingFolderButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("New Training Folder")
        Dim SetAsDefaultButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Set as Default")
        Dim ExcludeFolderFromTrainingStateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Exclude Folder from Training", "")
        Dim RenameTrainingFolderButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rename Training Folder")
        Dim DeleteTrainingFolderButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete Training Folder")
        Dim NewTrainingFolderButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("New Training Folder")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim RenameTrainingFolderButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rename Training Folder")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DeleteTrainingFolderButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete Training Folder")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditTrainingDocButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Edit Training Document")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MoveTrainingDocButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Training Document")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DeleteTrainingDocButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete Training Document")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim RefreshTrainingSetButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh Training Set")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SetAsDefaultButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Set as Default")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DocumentPopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document")
        Dim AddDocToTrainingSetButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Document to Training Set")
        Dim AddToTrainingSetNoDisplayButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add to Training Set (no display)")
        Dim RefEditDocButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Edit Reference Document")
        Dim ExtractDocButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract Document")
        Dim ExtractFolderButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract Folder")
        Dim StopExtractionButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Stop Extraction")
        Dim NewTrainingFolderButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("New Training Folder")
        Dim RenameTrainingFolderButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rename Training Folder")
        Dim DeleteTrainingFolderButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete Training Folder")
        Dim SetAsDefaultButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Set as Default")
        Dim ExcludeFolderFromTrainingStateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Exclude Folder from Training", "")
        Dim RefreshTrainingSetButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh Training Set")
        Dim EditTrainingDocButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Edit Training Document")
        Dim MoveTrainingDocButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Training Document")
        Dim DeleteTrainingDocButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete Training Document")
        Dim ProjectPopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Project")
        Dim TrainProjectButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Train Project")
        Dim CreateKnowledgeBaseButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateKnowledgeBase")
        Dim ImportKnowledgeBaseButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ImportKnowledgeBase")
        Dim DeleteKnowledgeBaseButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteKnowledgeBase")
        Dim ActivationCodePopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ActivationCode")
        Dim SelectClassForExtractionTrainingButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectClassForExtractionTraining")
        Dim ExtractFolderButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract Folder")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StopExtractionButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Stop Extraction")
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim TestSettingsButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Test Settings")
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ImportKnowledgeBaseButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ImportKnowledgeBase")
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim CreateKnowledgeBaseButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateKnowledgeBase")
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ExcludeFolderFromTrainingStateButtonTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Exclude Folder from Training", "")
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim RefEditDocButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Edit Reference Document")
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim RefreshButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ToolsPopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Tools")
        Dim SelectLanguageTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Select Language")
        Dim DeleteKnowledgeBaseButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteKnowledgeBase")
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PropertiesButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ProjectProperties")
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DisplayLicenseButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayLicense")
        Dim InsertLicenseButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("InsertLicense")
        Dim GenerateLicenseButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GenerateLicense")
        Dim ActivationCodePopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ActivationCode")
        Dim DisplayLicenseButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayLicense")
        Dim InsertLicenseButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("InsertLicense")
        Dim GenerateLicenseButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GenerateLicense")
        Dim AddToTrainingSetNoDisplayButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add to Training Set (no display)")
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SelectClassForExtractionTrainingButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectClassForExtractionTraining")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim KnowledgeBases As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim NewSamples As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ReferenceSets As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Info As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim ProgressDocs As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim ProgressOCR As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.CtlKnowledgeBaseExBarCtrl1 = New Galtarix.KBAdmin.ctlKnowledgeBaseExBarCtrl
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.CtlDocTrainingExBarCtrl1 = New Galtarix.KBAdmin.ctlDocTrainingExBarCtrl
        Me.UltraExplorerBarContainerControl4 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.CtlReferenceSetExBarCtrl1 = New Galtarix.KBAdmin.ctlReferenceSetExBarCtrl
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.ImageListSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
        Me.frmMain_Fill_Panel = New System.Windows.Forms.Panel
        Me.Panel_Right = New System.Windows.Forms.Panel
        Me.Panel_CtrlBG = New System.Windows.Forms.Panel
        Me.CtlReferenceSet1 = New Galtarix.KBAdmin.ctlReferenceSet
        Me.CtlKnowledgeBaseDef1 = New Galtarix.KBAdmin.ctlKnowledgeBaseDef
        Me.CtlTrainsetFolder1 = New Galtarix.KBAdmin.ctlTrainsetFolder
        Me.CtlDocEditor1 = New Galtarix.ProjectExtension.ctlDocEditor
        Me.labelSystemColor = New System.Windows.Forms.Label
        Me.lblCtrlBorder = New Infragistics.Win.Misc.UltraLabel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.StatusBar1 = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar
        Me._frmMain_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmMain_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmMain_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmMain_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.UltraExplorerBarContainerControl3.SuspendLayout()
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        Me.UltraExplorerBarContainerControl4.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBar1.SuspendLayout()
        Me.frmMain_Fill_Panel.SuspendLayout()
        Me.Panel_Right.SuspendLayout()
        Me.Panel_CtrlBG.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl3
        '
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.CtlKnowledgeBaseExBarCtrl1)
        Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(1, 26)
        Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
        Me.UltraExplorerBarContainerControl3.Size = New System.Drawing.Size(198, 276)
        Me.UltraExplorerBarContainerControl3.TabIndex = 8
        '
        'CtlKnowledgeBaseExBarCtrl1
        '
        Me.CtlKnowledgeBaseExBarCtrl1.BackColor = System.Drawing.Color.White
        Me.CtlKnowledgeBaseExBarCtrl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlKnowledgeBaseExBarCtrl1.InvalidDocCount = 0
        Me.CtlKnowledgeBaseExBarCtrl1.Location = New System.Drawing.Point(0, 0)
        Me.CtlKnowledgeBaseExBarCtrl1.Name = "CtlKnowledgeBaseExBarCtrl1"
        Me.CtlKnowledgeBaseExBarCtrl1.Size = New System.Drawing.Size(198, 276)
        Me.CtlKnowledgeBaseExBarCtrl1.TabIndex = 0
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.CtlDocTrainingExBarCtrl1)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(198, 308)
        Me.UltraExplorerBarContainerControl1.TabIndex = 6
        Me.UltraExplorerBarContainerControl1.Visible = False
        '
        'CtlDocTrainingExBarCtrl1
        '
        Me.CtlDocTrainingExBarCtrl1.BackColor = System.Drawing.SystemColors.Control
        Me.CtlDocTrainingExBarCtrl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlDocTrainingExBarCtrl1.Location = New System.Drawing.Point(0, 0)
        Me.CtlDocTrainingExBarCtrl1.Name = "CtlDocTrainingExBarCtrl1"
        Me.CtlDocTrainingExBarCtrl1.Size = New System.Drawing.Size(198, 308)
        Me.CtlDocTrainingExBarCtrl1.TabIndex = 0
        Me.CtlDocTrainingExBarCtrl1.Visible = False
        '
        'UltraExplorerBarContainerControl4
        '
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.CtlReferenceSetExBarCtrl1)
        Me.UltraExplorerBarContainerControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl4.Name = "UltraExplorerBarContainerControl4"
        Me.UltraExplorerBarContainerControl4.Size = New System.Drawing.Size(198, 308)
        Me.UltraExplorerBarContainerControl4.TabIndex = 9
        Me.UltraExplorerBarContainerControl4.Visible = False
        '
        'CtlReferenceSetExBarCtrl1
        '
        Me.CtlReferenceSetExBarCtrl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlReferenceSetExBarCtrl1.Location = New System.Drawing.Point(0, 0)
        Me.CtlReferenceSetExBarCtrl1.Name = "CtlReferenceSetExBarCtrl1"
        Me.CtlReferenceSetExBarCtrl1.Project = Nothing
        Me.CtlReferenceSetExBarCtrl1.ReferenceSettings = Nothing
        Me.CtlReferenceSetExBarCtrl1.Size = New System.Drawing.Size(198, 308)
        Me.CtlReferenceSetExBarCtrl1.TabIndex = 0
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.[True]
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.UltraToolbarsManager1.ImageListSmall = Me.ImageListSmall
        OptionSet1.AllowAllUp = False
        OptionSet2.AllowAllUp = False
        Me.UltraToolbarsManager1.OptionSets.Add(OptionSet1)
        Me.UltraToolbarsManager1.OptionSets.Add(OptionSet2)
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = CType(2, Infragistics.Win.UltraWinToolbars.ToolbarStyle)
        '
        'UltraToolbar7
        '
        UltraToolbar7.DockedColumn = 0
        UltraToolbar7.DockedRow = 0
        UltraToolbar7.IsMainMenuBar = True
        UltraToolbar7.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {FilePopupMenu, ViewPopupMenu, ChangeToPopupMenu, ProjectPopupMenu, DocumentPopupMenu, ToolsPopupMenu, HelpPopupMenu})
        UltraToolbar7.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar7.Text = "MainMenu"
        '
        'MainToolbar
        '
        MainToolbar.DockedColumn = 0
        MainToolbar.DockedRow = 1
        MainToolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {OpenProjectButtonTool1, SaveProjectButtonTool1})
        MainToolbar.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        MainToolbar.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        MainToolbar.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        MainToolbar.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        MainToolbar.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        MainToolbar.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        MainToolbar.ShowInToolbarList = False
        MainToolbar.Text = "MainToolbar"
        '
        'Viewer
        '
        Viewer.DockedColumn = 1
        Viewer.DockedRow = 1
        PreviousDocumentButtonTool1.InstanceProps.IsFirstInGroup = True
        ZoomInButtonTool1.InstanceProps.IsFirstInGroup = True
        RefreshButtonTool.InstanceProps.IsFirstInGroup = True
        NoHighlightingStateButtonTool1.InstanceProps.IsFirstInGroup = True
        TrainingsModeStateButtonTool1.Checked = True
        Viewer.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PreviousPageButtonTool1, NextPageButtonTool1, PreviousDocumentButtonTool1, NextDocumentButtonTool1, ZoomInButtonTool1, ZoomOutButtonTool1, BestFitButtonTool1, RefreshButtonTool, NoHighlightingStateButtonTool1, TrainingsModeStateButtonTool1})
        Viewer.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        Viewer.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        Viewer.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        Viewer.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        Viewer.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        Viewer.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        Viewer.Text = "Viewer"
        '
        'DocTraining
        '
        DocTraining.DockedColumn = 0
        DocTraining.DockedRow = 2
        ExtractDocButtonTool1.InstanceProps.IsFirstInGroup = True
        DocTraining.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {AddDocToTrainingSetButtonTool1, TrainProjectButtonTool1, ExtractDocButtonTool1})
        DocTraining.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        DocTraining.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        DocTraining.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        DocTraining.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        DocTraining.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        DocTraining.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        DocTraining.Text = "Document Training"
        '
        'Mode
        '
        Mode.DockedColumn = 0
        Mode.DockedRow = 1
        Mode.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ChangeToDocumentTrainingButtonTool1, ChangeToReferenceSetButtonTool1, ChangeToKnowledgeBasesButtonTool1})
        Mode.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        Mode.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        Mode.Text = "Mode"
        Mode.Visible = False
        '
        'ReferenceSet
        '
        ReferenceSet.DockedColumn = 0
        ReferenceSet.DockedRow = 3
        ReferenceSet.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ExtractDocButtonTool2, ExtractFolderButtonTool2, StopExtractionButtonTool2})
        ReferenceSet.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        ReferenceSet.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        ReferenceSet.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        ReferenceSet.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        ReferenceSet.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        ReferenceSet.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        ReferenceSet.Text = "Reference Set"
        '
        'UltraToolbarsManager1.Toolbars
        '
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar7, MainToolbar, Viewer, DocTraining, Mode, ReferenceSet})
        '
        'FilePopupMenuTool
        '
        FilePopupMenuTool.SharedProps.Caption = "&File"
        FilePopupMenuTool.SharedProps.Category = "File"
        ProjectPropertiesButtonTool1.InstanceProps.IsFirstInGroup = True
        RecentProjectsPopupMenuTool1.InstanceProps.IsFirstInGroup = True
        ExitButtonTool1.InstanceProps.IsFirstInGroup = True
        FilePopupMenuTool.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {OpenProjectButtonTool2, SaveProjectButtonTool2, ProjectPropertiesButtonTool1, RecentProjectsPopupMenuTool1, ExitButtonTool1})
        '
        'OpenProjFormButtonTool
        '
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        OpenProjFormButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance5
        OpenProjFormButtonTool.SharedProps.Caption = "Open Project"
        OpenProjFormButtonTool.SharedProps.Category = "File"
        OpenProjFormButtonTool.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        '
        'SaveProjButtonTool
        '
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        SaveProjButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance6
        SaveProjButtonTool.SharedProps.Caption = "Save Project"
        SaveProjButtonTool.SharedProps.Category = "File"
        SaveProjButtonTool.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        '
        'ExitButtonTool
        '
        ExitButtonTool.SharedProps.Caption = "E&xit"
        ExitButtonTool.SharedProps.Category = "File"
        '
        'RecentProjectsPopupMenuTool
        '
        RecentProjectsPopupMenuTool.SharedProps.Caption = "Recent Projects"
        RecentProjectsPopupMenuTool.SharedProps.Category = "File"
        RecentProjectsPopupMenuTool.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {RecentProj01, RecentProj11, RecentProj21, RecentProj31, RecentProj41, RecentProj51, RecentProj61, RecentProj71, RecentProj81, RecentProj91})
        '
        'RecentProj0
        '
        RecentProj0.SharedProps.Caption = "RecentProj0"
        RecentProj0.SharedProps.Category = "File"
        '
        'RecentProj1
        '
        RecentProj1.SharedProps.Caption = "RecentProj1"
        RecentProj1.SharedProps.Category = "File"
        '
        'RecentProj2
        '
        RecentProj2.SharedProps.Caption = "RecentProj2"
        RecentProj2.SharedProps.Category = "File"
        '
        'RecentProj3
        '
        RecentProj3.SharedProps.Caption = "RecentProj3"
        RecentProj3.SharedProps.Category = "File"
        '
        'RecentProj4
        '
        RecentProj4.SharedProps.Caption = "RecentProj4"
        RecentProj4.SharedProps.Category = "File"
        '
        'RecentProj5
        '
        RecentProj5.SharedProps.Caption = "RecentProj5"
        RecentProj5.SharedProps.Category = "File"
        '
        'RecentProj6
        '
        RecentProj6.SharedProps.Caption = "RecentProj6"
        RecentProj6.SharedProps.Category = "File"
        '
        'RecentProj7
        '
        RecentProj7.SharedProps.Caption = "RecentProj7"
        RecentProj7.SharedProps.Category = "File"
        '
        'RecentProj8
        '
        RecentProj8.SharedProps.Caption = "RecentProj8"
        RecentProj8.SharedProps.Category = "File"
        '
        'RecentProj9
        '
        RecentProj9.SharedProps.Caption = "RecentProj9"
        RecentProj9.SharedProps.Category = "File"
        '
        'HelpButtonTool
        '
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        HelpButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance7
        HelpButtonTool.SharedProps.Caption = "Contents..."
        HelpButtonTool.SharedProps.Category = "Help"
        HelpButtonTool.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F1
        '
        'InfoButtonTool
        '
        InfoButtonTool.SharedProps.Caption = "Info"
        InfoButtonTool.SharedProps.Category = "Help"
        '
        'HelpPopupMenuTool
        '
        HelpPopupMenuTool.SharedProps.Caption = "&Help"
        HelpPopupMenuTool.SharedProps.Category = "Help"
        InfoButtonTool1.InstanceProps.IsFirstInGroup = True
        HelpPopupMenuTool.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ContentsButtonTool1, InfoButtonTool1})
        '
        'PreviousPageButtonTool
        '
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        PreviousPageButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance8
        PreviousPageButtonTool.SharedProps.Caption = "Previous Page"
        PreviousPageButtonTool.SharedProps.Category = "Viewer"
        '
        'NextPageButtonTool
        '
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        NextPageButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance9
        NextPageButtonTool.SharedProps.Caption = "Next Page"
        NextPageButtonTool.SharedProps.Category = "Viewer"
        '
        'PreviousDocumentButtonTool
        '
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        PreviousDocumentButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance10
        PreviousDocumentButtonTool.SharedProps.Caption = "Previous Document"
        PreviousDocumentButtonTool.SharedProps.Category = "Viewer"
        '
        'NextDocumentButtonTool
        '
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        NextDocumentButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance11
        NextDocumentButtonTool.SharedProps.Caption = "Next Document"
        NextDocumentButtonTool.SharedProps.Category = "Viewer"
        '
        'ZoomInButtonTool
        '
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        ZoomInButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance12
        ZoomInButtonTool.SharedProps.Caption = "Zoom In"
        ZoomInButtonTool.SharedProps.Category = "Viewer"
        '
        'ZoomOutButtonTool
        '
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        ZoomOutButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance13
        ZoomOutButtonTool.SharedProps.Caption = "Zoom Out"
        ZoomOutButtonTool.SharedProps.Category = "Viewer"
        '
        'BestFitButtonTool
        '
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        BestFitButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance14
        BestFitButtonTool.SharedProps.Caption = "Best Fit"
        BestFitButtonTool.SharedProps.Category = "Viewer"
        '
        'AddToTrainingSetButtonTool
        '
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        AddToTrainingSetButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance15
        AddToTrainingSetButtonTool.SharedProps.Caption = "&Add to Training Set"
        AddToTrainingSetButtonTool.SharedProps.Category = "TrainingSet"
        AddToTrainingSetButtonTool.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        AddToTrainingSetButtonTool.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F10
        '
        'TrainProjectButtonTool
        '
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        TrainProjectButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance16
        TrainProjectButtonTool.SharedProps.Caption = "Train Project"
        TrainProjectButtonTool.SharedProps.Category = "Extraction"
        '
        'ExtractDocButtonTool
        '
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        ExtractDocButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance17
        ExtractDocButtonTool.SharedProps.Caption = "E&xtract Document"
        ExtractDocButtonTool.SharedProps.Category = "Extraction"
        ExtractDocButtonTool.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ExtractDocButtonTool.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F7
        '
        'DisplayModeDisplayOffStateButtonTool
        '
        DisplayModeDisplayOffStateButtonTool.OptionSetKey = "DisplayMode"
        Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        DisplayModeDisplayOffStateButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance18
        DisplayModeDisplayOffStateButtonTool.SharedProps.Caption = "No Highlighting"
        DisplayModeDisplayOffStateButtonTool.SharedProps.Category = "Viewer"
        '
        'DisplayModeDisplayOnStateButtonTool
        '
        DisplayModeDisplayOnStateButtonTool.Checked = True
        DisplayModeDisplayOnStateButtonTool.OptionSetKey = "DisplayMode"
        Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        DisplayModeDisplayOnStateButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance19
        DisplayModeDisplayOnStateButtonTool.SharedProps.Caption = "Trainings Mode"
        DisplayModeDisplayOnStateButtonTool.SharedProps.Category = "Viewer"
        '
        'ViewPopupMenuTool
        '
        ViewPopupMenuTool.SharedProps.Caption = "&View"
        ViewPopupMenuTool.SharedProps.Category = "View"
        PreviousDocumentButtonTool2.InstanceProps.IsFirstInGroup = True
        PreviousPageButtonTool2.InstanceProps.IsFirstInGroup = True
        RefreshButtonTool2.InstanceProps.IsFirstInGroup = True
        ZoomPopupMenu1.InstanceProps.IsFirstInGroup = True
        ViewPopupMenuTool.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PreviousDocumentButtonTool2, NextDocumentButtonTool2, PreviousPageButtonTool2, NextPageButtonTool2, RefreshButtonTool2, ZoomPopupMenu1, HighlightModePopupMenu1, ViewerRegionPopupMenu1})
        '
        'ViewerRegionPopupMenuTool
        '
        ViewerRegionPopupMenuTool.SharedProps.Caption = "Viewer Region"
        ViewerRegionPopupMenuTool.SharedProps.Category = "View"
        ViewerRightOptionToolRg1.Checked = True
        ViewerRegionPopupMenuTool.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ViewerRightOptionToolRg1, ViewerBottomOptionToolRg1, ViewerOffOptionToolRg1})
        '
        'ChangeToDocumentTrainingButtonTool
        '
        Appearance20.Image = 1
        ChangeToDocumentTrainingButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance20
        ChangeToDocumentTrainingButtonTool.SharedProps.Caption = "My &New Samples"
        ChangeToDocumentTrainingButtonTool.SharedProps.Category = "ChangeTo"
        ChangeToDocumentTrainingButtonTool.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF2
        '
        'ChangeToReferenceSetButtonTool
        '
        Appearance21.Image = 3
        ChangeToReferenceSetButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance21
        ChangeToReferenceSetButtonTool.SharedProps.Caption = "Testing"
        ChangeToReferenceSetButtonTool.SharedProps.Category = "ChangeTo"
        ChangeToReferenceSetButtonTool.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF5
        '
        'ChangeToKnowledgeBasesButtonTool
        '
        Appearance22.Image = 2
        ChangeToKnowledgeBasesButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance22
        ChangeToKnowledgeBasesButtonTool.SharedProps.Caption = "My Knowledge Bases"
        ChangeToKnowledgeBasesButtonTool.SharedProps.Category = "ChangeTo"
        ChangeToKnowledgeBasesButtonTool.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF3
        '
        'ViewerRightOptionTool
        '
        ViewerRightOptionTool.Checked = True
        ViewerRightOptionTool.OptionSetKey = "ViewerRegion"
        Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        ViewerRightOptionTool.SharedProps.AppearancesSmall.Appearance = Appearance23
        ViewerRightOptionTool.SharedProps.Caption = "Right"
        ViewerRightOptionTool.SharedProps.Category = "View"
        '
        'ViewerBottomOptionTool
        '
        ViewerBottomOptionTool.OptionSetKey = "ViewerRegion"
        Appearance24.Image = CType(resources.GetObject("Appearance24.Image"), Object)
        ViewerBottomOptionTool.SharedProps.AppearancesSmall.Appearance = Appearance24
        ViewerBottomOptionTool.SharedProps.Caption = "Bottom"
        ViewerBottomOptionTool.SharedProps.Category = "View"
        '
        'ViewerOffOptionTool
        '
        ViewerOffOptionTool.OptionSetKey = "ViewerRegion"
        Appearance25.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        ViewerOffOptionTool.SharedProps.AppearancesSmall.Appearance = Appearance25
        ViewerOffOptionTool.SharedProps.Caption = "Off"
        ViewerOffOptionTool.SharedProps.Category = "View"
        '
        'MainMenuChangeToPopupMenu
        '
        MainMenuChangeToPopupMenu.SharedProps.Caption = "&Go"
        MainMenuChangeToPopupMenu.SharedProps.Category = "ChangeTo"
        MainMenuChangeToPopupMenu.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {KnowledgeBasesButtonTool1, DocumentTrainingButtonTool1, ReferenceSetButtonTool1})
        '
        'MainMenuZoomPopupMenu
        '
        MainMenuZoomPopupMenu.SharedProps.Caption = "Zoom"
        MainMenuZoomPopupMenu.SharedProps.Category = "Viewer"
        MainMenuZoomPopupMenu.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ZoomInButtonTool2, ZoomOutButtonTool2, BestFitButtonTool2})
        '
        'MainMenuHighlightModePopupMenu
        '
        MainMenuHighlightModePopupMenu.SharedProps.Caption = "Highlight Mode"
        MainMenuHighlightModePopupMenu.SharedProps.Category = "Viewer"
        TrainingsModeOptionTool.Checked = True
        MainMenuHighlightModePopupMenu.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {NoHighlightingOptionTool, TrainingsModeOptionTool})
        '
        'SelectLanguageTool
        '
        Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        SelectLanguageTool.SharedProps.AppearancesSmall.Appearance = Appearance26
        SelectLanguageTool.SharedProps.Caption = "Select Language..."
        SelectLanguageTool.SharedProps.Category = "Tools"
        '
        'TrainingFolderCtxPopupMenu
        '
        TrainingFolderCtxPopupMenu.SharedProps.Caption = "TrainingFolderCtx"
        TrainingFolderCtxPopupMenu.SharedProps.Category = "TrainingSet"
        SetAsDefaultButtonTool1.InstanceProps.IsFirstInGroup = True
        RenameTrainingFolderButtonTool1.InstanceProps.IsFirstInGroup = True
        TrainingFolderCtxPopupMenu.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {NewTrainingFolderButtonTool1, SetAsDefaultButtonTool1, ExcludeFolderFromTrainingStateButtonTool1, RenameTrainingFolderButtonTool1, DeleteTrainingFolderButtonTool1})
        '
        'NewTrainingFolderButtonTool
        '
        Appearance27.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        NewTrainingFolderButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance27
        NewTrainingFolderButtonTool.SharedProps.Caption = "New Training Folder"
        NewTrainingFolderButtonTool.SharedProps.Category = "TrainingSet"
        '
        'RenameTrainingFolderButtonTool
        '
        Appearance28.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        RenameTrainingFolderButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance28
        RenameTrainingFolderButtonTool.SharedProps.Caption = "Rename Training Folder"
        RenameTrainingFolderButtonTool.SharedProps.Category = "TrainingSet"
        '
        'DeleteTrainingFolderButtonTool
        '
        Appearance29.Image = CType(resources.GetObject("Appearance29.Image"), Object)
        DeleteTrainingFolderButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance29
        DeleteTrainingFolderButtonTool.SharedProps.Caption = "Delete Training Folder"
        DeleteTrainingFolderButtonTool.SharedProps.Category = "TrainingSet"
        '
        'EditTrainingDocButtonTool
        '
        Appearance30.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        EditTrainingDocButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance30
        EditTrainingDocButtonTool.SharedProps.Caption = "Edit Training Document"
        EditTrainingDocButtonTool.SharedProps.Category = "TrainingSet"
        '
        'MoveTrainingDocButtonTool
        '
        Appearance31.Image = CType(resources.GetObject("Appearance31.Image"), Object)
        MoveTrainingDocButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance31
        MoveTrainingDocButtonTool.SharedProps.Caption = "Move Training Document"
        MoveTrainingDocButtonTool.SharedProps.Category = "TrainingSet"
        '
        'DeleteTrainingDocButtonTool
        '
        Appearance32.Image = CType(resources.GetObject("Appearance32.Image"), Object)
        DeleteTrainingDocButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance32
        DeleteTrainingDocButtonTool.SharedProps.Caption = "Delete Training Document"
        DeleteTrainingDocButtonTool.SharedProps.Category = "TrainingSet"
        '
        'RefreshTrainingSetButtonTool
        '
        Appearance33.Image = CType(resources.GetObject("Appearance33.Image"), Object)
        RefreshTrainingSetButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance33
        RefreshTrainingSetButtonTool.SharedProps.Caption = "Refresh Training Set"
        RefreshTrainingSetButtonTool.SharedProps.Category = "TrainingSet"
        '
        'SetAsDefaultButtonTool
        '
        Appearance34.Image = CType(resources.GetObject("Appearance34.Image"), Object)
        SetAsDefaultButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance34
        SetAsDefaultButtonTool.SharedProps.Caption = "Set as Default"
        SetAsDefaultButtonTool.SharedProps.Category = "TrainingSet"
        '
        'DocumentPopupMenuTool
        '
        DocumentPopupMenuTool.SharedProps.Caption = "&Document"
        RefEditDocButtonTool1.InstanceProps.IsFirstInGroup = True
        NewTrainingFolderButtonTool2.InstanceProps.IsFirstInGroup = True
        SetAsDefaultButtonTool2.InstanceProps.IsFirstInGroup = True
        RefreshTrainingSetButtonTool2.InstanceProps.IsFirstInGroup = True
        EditTrainingDocButtonTool2.InstanceProps.IsFirstInGroup = True
        DocumentPopupMenuTool.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {AddDocToTrainingSetButtonTool2, AddToTrainingSetNoDisplayButtonTool1, RefEditDocButtonTool1, ExtractDocButtonTool3, ExtractFolderButtonTool3, StopExtractionButtonTool3, NewTrainingFolderButtonTool2, RenameTrainingFolderButtonTool2, DeleteTrainingFolderButtonTool2, SetAsDefaultButtonTool2, ExcludeFolderFromTrainingStateButtonTool2, RefreshTrainingSetButtonTool2, EditTrainingDocButtonTool2, MoveTrainingDocButtonTool2, DeleteTrainingDocButtonTool2})
        '
        'ProjectPopupMenuTool
        '
        ProjectPopupMenuTool.SharedProps.Caption = "&Project"
        CreateKnowledgeBaseButtonTool1.InstanceProps.IsFirstInGroup = True
        SelectClassForExtractionTrainingButtonTool1.InstanceProps.IsFirstInGroup = True
        ProjectPopupMenuTool.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {TrainProjectButtonTool2, CreateKnowledgeBaseButtonTool1, ImportKnowledgeBaseButtonTool1, DeleteKnowledgeBaseButtonTool1, ActivationCodePopupMenuTool1, SelectClassForExtractionTrainingButtonTool1})
        ProjectPopupMenuTool.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Test Settings"))
        '
        'ExtractFolderButtonTool
        '
        Appearance35.Image = CType(resources.GetObject("Appearance35.Image"), Object)
        ExtractFolderButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance35
        ExtractFolderButtonTool.SharedProps.Caption = "Extract Folder"
        ExtractFolderButtonTool.SharedProps.Category = "Extraction"
        ExtractFolderButtonTool.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ExtractFolderButtonTool.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF7
        '
        'StopExtractionButtonTool
        '
        Appearance36.Image = CType(resources.GetObject("Appearance36.Image"), Object)
        StopExtractionButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance36
        StopExtractionButtonTool.SharedProps.Caption = "Stop Extraction"
        StopExtractionButtonTool.SharedProps.Category = "Extraction"
        StopExtractionButtonTool.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        StopExtractionButtonTool.SharedProps.Enabled = False
        '
        'TestSettingsButtonTool
        '
        Appearance37.Image = CType(resources.GetObject("Appearance37.Image"), Object)
        TestSettingsButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance37
        TestSettingsButtonTool.SharedProps.Caption = "Test Settings..."
        TestSettingsButtonTool.SharedProps.Category = "Project"
        '
        'ImportKnowledgeBaseButtonTool
        '
        Appearance38.Image = CType(resources.GetObject("Appearance38.Image"), Object)
        ImportKnowledgeBaseButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance38
        ImportKnowledgeBaseButtonTool.SharedProps.Caption = "Import Knowledge Base..."
        ImportKnowledgeBaseButtonTool.SharedProps.Category = "Project"
        '
        'CreateKnowledgeBaseButtonTool
        '
        Appearance39.Image = CType(resources.GetObject("Appearance39.Image"), Object)
        CreateKnowledgeBaseButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance39
        CreateKnowledgeBaseButtonTool.SharedProps.Caption = "Create Knowledge Base..."
        CreateKnowledgeBaseButtonTool.SharedProps.Category = "Project"
        '
        'ExcludeFolderFromTrainingStateButtonTool
        '
        Appearance40.Image = 11
        ExcludeFolderFromTrainingStateButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance40
        ExcludeFolderFromTrainingStateButtonTool.SharedProps.Caption = "Exclude Folder from Training"
        ExcludeFolderFromTrainingStateButtonTool.SharedProps.Category = "TrainingSet"
        '
        'RefEditDocButtonTool
        '
        Appearance41.Image = CType(resources.GetObject("Appearance41.Image"), Object)
        RefEditDocButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance41
        RefEditDocButtonTool.SharedProps.Caption = "&Edit Test Document"
        RefEditDocButtonTool.SharedProps.Category = "Extraction"
        '
        'RefreshButtonTool1
        '
        Appearance42.Image = CType(resources.GetObject("Appearance42.Image"), Object)
        RefreshButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance42
        RefreshButtonTool1.SharedProps.Caption = "Refresh"
        RefreshButtonTool1.SharedProps.Category = "View"
        '
        'ToolsPopupMenuTool
        '
        ToolsPopupMenuTool.SharedProps.Caption = "&Tools"
        ToolsPopupMenuTool.SharedProps.Category = "Tools"
        ToolsPopupMenuTool.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {SelectLanguageTool1})
        '
        'DeleteKnowledgeBaseButtonTool
        '
        Appearance43.Image = CType(resources.GetObject("Appearance43.Image"), Object)
        DeleteKnowledgeBaseButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance43
        DeleteKnowledgeBaseButtonTool.SharedProps.Caption = "Delete Knowledge Base"
        DeleteKnowledgeBaseButtonTool.SharedProps.Category = "Project"
        '
        'PropertiesButtonTool
        '
        Appearance44.Image = CType(resources.GetObject("Appearance44.Image"), Object)
        PropertiesButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance44
        PropertiesButtonTool.SharedProps.Caption = "Properties"
        PropertiesButtonTool.SharedProps.Category = "File"
        '
        'DisplayLicenseButtonTool
        '
        DisplayLicenseButtonTool.SharedProps.Caption = "Display..."
        '
        'InsertLicenseButtonTool
        '
        InsertLicenseButtonTool.SharedProps.Caption = "Insert..."
        '
        'GenerateLicenseButtonTool
        '
        GenerateLicenseButtonTool.SharedProps.Caption = "Generate..."
        '
        'ActivationCodePopupMenuTool
        '
        ActivationCodePopupMenuTool.SharedProps.Caption = "Activation Code"
        ActivationCodePopupMenuTool.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {DisplayLicenseButtonTool1, InsertLicenseButtonTool1, GenerateLicenseButtonTool1})
        '
        'AddToTrainingSetNoDisplayButtonTool
        '
        Appearance45.Image = CType(resources.GetObject("Appearance45.Image"), Object)
        AddToTrainingSetNoDisplayButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance45
        AddToTrainingSetNoDisplayButtonTool.SharedProps.Caption = "Add to Training Set (no display)"
        AddToTrainingSetNoDisplayButtonTool.SharedProps.Category = "TrainingSet"
        AddToTrainingSetNoDisplayButtonTool.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF10
        '
        'SelectClassForExtractionTrainingButtonTool
        '
        SelectClassForExtractionTrainingButtonTool.SharedProps.Caption = "Select Class For Extraction Training..."
        SelectClassForExtractionTrainingButtonTool.SharedProps.Category = "Project"
        '
        'UltraToolbarsManager1.Tools
        '
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {FilePopupMenuTool, OpenProjFormButtonTool, SaveProjButtonTool, ExitButtonTool, RecentProjectsPopupMenuTool, RecentProj0, RecentProj1, RecentProj2, RecentProj3, RecentProj4, RecentProj5, RecentProj6, RecentProj7, RecentProj8, RecentProj9, HelpButtonTool, InfoButtonTool, HelpPopupMenuTool, PreviousPageButtonTool, NextPageButtonTool, PreviousDocumentButtonTool, NextDocumentButtonTool, ZoomInButtonTool, ZoomOutButtonTool, BestFitButtonTool, AddToTrainingSetButtonTool, TrainProjectButtonTool, ExtractDocButtonTool, DisplayModeDisplayOffStateButtonTool, DisplayModeDisplayOnStateButtonTool, ViewPopupMenuTool, ViewerRegionPopupMenuTool, ChangeToDocumentTrainingButtonTool, ChangeToReferenceSetButtonTool, ChangeToKnowledgeBasesButtonTool, ViewerRightOptionTool, ViewerBottomOptionTool, ViewerOffOptionTool, MainMenuChangeToPopupMenu, MainMenuZoomPopupMenu, MainMenuHighlightModePopupMenu, SelectLanguageTool, TrainingFolderCtxPopupMenu, NewTrainingFolderButtonTool, RenameTrainingFolderButtonTool, DeleteTrainingFolderButtonTool, EditTrainingDocButtonTool, MoveTrainingDocButtonTool, DeleteTrainingDocButtonTool, RefreshTrainingSetButtonTool, SetAsDefaultButtonTool, DocumentPopupMenuTool, ProjectPopupMenuTool, ExtractFolderButtonTool, StopExtractionButtonTool, TestSettingsButtonTool, ImportKnowledgeBaseButtonTool, CreateKnowledgeBaseButtonTool, ExcludeFolderFromTrainingStateButtonTool, RefEditDocButtonTool, RefreshButtonTool1, ToolsPopupMenuTool, DeleteKnowledgeBaseButtonTool, PropertiesButtonTool, DisplayLicenseButtonTool, InsertLicenseButtonTool, GenerateLicenseButtonTool, ActivationCodePopupMenuTool, AddToTrainingSetNoDisplayButtonTool, SelectClassForExtractionTrainingButtonTool})
        '
        'ImageListSmall
        '
        Me.ImageListSmall.ImageStream = CType(resources.GetObject("ImageListSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListSmall.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListSmall.Images.SetKeyName(0, "")
        Me.ImageListSmall.Images.SetKeyName(1, "")
        Me.ImageListSmall.Images.SetKeyName(2, "")
        Me.ImageListSmall.Images.SetKeyName(3, "")
        Me.ImageListSmall.Images.SetKeyName(4, "")
        Me.ImageListSmall.Images.SetKeyName(5, "")
        Me.ImageListSmall.Images.SetKeyName(6, "")
        Me.ImageListSmall.Images.SetKeyName(7, "")
        Me.ImageListSmall.Images.SetKeyName(8, "")
        Me.ImageListSmall.Images.SetKeyName(9, "")
        Me.ImageListSmall.Images.SetKeyName(10, "")
        Me.ImageListSmall.Images.SetKeyName(11, "")
        Me.ImageListSmall.Images.SetKeyName(12, "")
        Me.ImageListSmall.Images.SetKeyName(13, "")
        Me.ImageListSmall.Images.SetKeyName(14, "")
        '
        'UltraExplorerBar1
        '
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl3)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl4)
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Left
        KnowledgeBases.Container = Me.UltraExplorerBarContainerControl3
        KnowledgeBases.Key = "Knowledge Bases"
        KnowledgeBases.Settings.AllowDrag = Infragistics.Win.DefaultableBoolean.[False]
        KnowledgeBases.Settings.AllowItemDrop = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1.Image = 2
        KnowledgeBases.Settings.AppearancesSmall.HeaderAppearance = Appearance1
        KnowledgeBases.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        KnowledgeBases.Text = "My Knowledge"
        NewSamples.Container = Me.UltraExplorerBarContainerControl1
        NewSamples.Key = "NewSamples"
        NewSamples.Settings.AllowDrag = Infragistics.Win.DefaultableBoolean.[False]
        NewSamples.Settings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        NewSamples.Settings.AllowItemDrop = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.Image = 1
        NewSamples.Settings.AppearancesSmall.HeaderAppearance = Appearance2
        NewSamples.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        NewSamples.Text = "My New Samples"
        ReferenceSets.Container = Me.UltraExplorerBarContainerControl4
        ReferenceSets.Key = "Reference Sets"
        ReferenceSets.Settings.AllowDrag = Infragistics.Win.DefaultableBoolean.[False]
        ReferenceSets.Settings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        ReferenceSets.Settings.AllowItemDrop = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.Image = 3
        ReferenceSets.Settings.AppearancesSmall.HeaderAppearance = Appearance3
        ReferenceSets.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        ReferenceSets.Text = "Testing"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {KnowledgeBases, NewSamples, ReferenceSets})
        Me.UltraExplorerBar1.ImageListLarge = Me.ImageListSmall
        Me.UltraExplorerBar1.ImageListSmall = Me.ImageListSmall
        Appearance4.Image = 10
        Me.UltraExplorerBar1.ItemSettings.AppearancesSmall.ActiveAppearance = Appearance4
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.NavigationAllowGroupReorder = False
        Me.UltraExplorerBar1.ShowDefaultContextMenu = False
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(200, 419)
        Me.UltraExplorerBar1.Style = CType(3, Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle)
        Me.UltraExplorerBar1.TabIndex = 1
        Me.UltraExplorerBar1.UseLargeGroupHeaderImages = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraExplorerBar1.ViewStyle = CType(4, Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarViewStyle)
        '
        'frmMain_Fill_Panel
        '
        Me.frmMain_Fill_Panel.Controls.Add(Me.Panel_Right)
        Me.frmMain_Fill_Panel.Controls.Add(Me.Splitter1)
        Me.frmMain_Fill_Panel.Controls.Add(Me.UltraExplorerBar1)
        Me.frmMain_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmMain_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmMain_Fill_Panel.Location = New System.Drawing.Point(0, 133)
        Me.frmMain_Fill_Panel.Name = "frmMain_Fill_Panel"
        Me.frmMain_Fill_Panel.Size = New System.Drawing.Size(840, 419)
        Me.frmMain_Fill_Panel.TabIndex = 0
        '
        'Panel_Right
        '
        Me.Panel_Right.Controls.Add(Me.Panel_CtrlBG)
        Me.Panel_Right.Controls.Add(Me.labelSystemColor)
        Me.Panel_Right.Controls.Add(Me.lblCtrlBorder)
        Me.Panel_Right.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Right.Location = New System.Drawing.Point(203, 0)
        Me.Panel_Right.Name = "Panel_Right"
        Me.Panel_Right.Size = New System.Drawing.Size(637, 419)
        Me.Panel_Right.TabIndex = 3
        '
        'Panel_CtrlBG
        '
        Me.Panel_CtrlBG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_CtrlBG.Controls.Add(Me.CtlReferenceSet1)
        Me.Panel_CtrlBG.Controls.Add(Me.CtlKnowledgeBaseDef1)
        Me.Panel_CtrlBG.Controls.Add(Me.CtlTrainsetFolder1)
        Me.Panel_CtrlBG.Controls.Add(Me.CtlDocEditor1)
        Me.Panel_CtrlBG.Location = New System.Drawing.Point(1, 1)
        Me.Panel_CtrlBG.Name = "Panel_CtrlBG"
        Me.Panel_CtrlBG.Size = New System.Drawing.Size(635, 417)
        Me.Panel_CtrlBG.TabIndex = 68
        '
        'CtlReferenceSet1
        '
        Me.CtlReferenceSet1.DisplayMode = Galtarix.Shared.eDisplayMode.UnderLine
        Me.CtlReferenceSet1.Location = New System.Drawing.Point(264, 8)
        Me.CtlReferenceSet1.Name = "CtlReferenceSet1"
        Me.CtlReferenceSet1.Size = New System.Drawing.Size(368, 72)
        Me.CtlReferenceSet1.TabIndex = 68
        Me.CtlReferenceSet1.Visible = False
        '
        'CtlKnowledgeBaseDef1
        '
        Me.CtlKnowledgeBaseDef1.Location = New System.Drawing.Point(264, 192)
        Me.CtlKnowledgeBaseDef1.Name = "CtlKnowledgeBaseDef1"
        Me.CtlKnowledgeBaseDef1.Size = New System.Drawing.Size(368, 96)
        Me.CtlKnowledgeBaseDef1.TabIndex = 67
        Me.CtlKnowledgeBaseDef1.Visible = False
        '
        'CtlTrainsetFolder1
        '
        Me.CtlTrainsetFolder1.DisplayMode = Galtarix.Shared.eDisplayMode.UnderLine
        Me.CtlTrainsetFolder1.Location = New System.Drawing.Point(264, 88)
        Me.CtlTrainsetFolder1.Name = "CtlTrainsetFolder1"
        Me.CtlTrainsetFolder1.Size = New System.Drawing.Size(368, 96)
        Me.CtlTrainsetFolder1.TabIndex = 66
        Me.CtlTrainsetFolder1.Visible = False
        '
        'CtlDocEditor1
        '
        Me.CtlDocEditor1.ContrastedHighlighting = False
        Me.CtlDocEditor1.CurrentAlternativeIndex = -1
        Me.CtlDocEditor1.CurrentAlternativeSubFieldIndex = -1
        Me.CtlDocEditor1.CurrentFieldIndex = -1
        Me.CtlDocEditor1.CurrentLocatorIndex = 0
        Me.CtlDocEditor1.DisplayMode = Galtarix.Shared.eDisplayMode.BackColor
        Me.CtlDocEditor1.FieldsVisible = True
        Me.CtlDocEditor1.HighlightMode = Galtarix.Locator.eHighlightMode.Off
        Me.CtlDocEditor1.Location = New System.Drawing.Point(264, 296)
        Me.CtlDocEditor1.LocatorHighlightMode = Galtarix.Locator.eLocatorHighlightMode.Off
        Me.CtlDocEditor1.MsgBoxTitle = Nothing
        Me.CtlDocEditor1.Name = "CtlDocEditor1"
        Me.CtlDocEditor1.ReturnWords = False
        Me.CtlDocEditor1.ShowAllAlternatives = False
        Me.CtlDocEditor1.Size = New System.Drawing.Size(368, 88)
        Me.CtlDocEditor1.TabIndex = 62
        Me.CtlDocEditor1.ViewerPanToField = True
        Me.CtlDocEditor1.ViewerSelectField = True
        Me.CtlDocEditor1.Visible = False
        Me.CtlDocEditor1.WidthFieldTree = CType(360, Short)
        '
        'labelSystemColor
        '
        Me.labelSystemColor.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.labelSystemColor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labelSystemColor.Location = New System.Drawing.Point(88, 256)
        Me.labelSystemColor.Name = "labelSystemColor"
        Me.labelSystemColor.Size = New System.Drawing.Size(48, 40)
        Me.labelSystemColor.TabIndex = 61
        Me.labelSystemColor.Text = "System Color Test"
        Me.labelSystemColor.Visible = False
        '
        'lblCtrlBorder
        '
        Me.lblCtrlBorder.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblCtrlBorder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCtrlBorder.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCtrlBorder.Location = New System.Drawing.Point(0, 0)
        Me.lblCtrlBorder.Name = "lblCtrlBorder"
        Me.lblCtrlBorder.Size = New System.Drawing.Size(637, 419)
        Me.lblCtrlBorder.TabIndex = 67
        '
        'Splitter1
        '
        Me.Splitter1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Splitter1.Location = New System.Drawing.Point(200, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 419)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'StatusBar1
        '
        Me.StatusBar1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.StatusBar1.Location = New System.Drawing.Point(0, 552)
        Me.StatusBar1.Name = "StatusBar1"
        Info.Key = "Info"
        Info.Width = 300
        ProgressDocs.Key = "ProgressDocs"
        ProgressDocs.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Progress
        ProgressDocs.Visible = False
        ProgressDocs.Width = 150
        ProgressOCR.Key = "ProgressOCR"
        ProgressOCR.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Progress
        ProgressOCR.Visible = False
        ProgressOCR.Width = 150
        Me.StatusBar1.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {Info, ProgressDocs, ProgressOCR})
        Me.StatusBar1.Size = New System.Drawing.Size(840, 22)
        Me.StatusBar1.SizeGripVisible = Infragistics.Win.DefaultableBoolean.[True]
        Me.StatusBar1.TabIndex = 0
        '
        '_frmMain_Toolbars_Dock_Area_Left
        '
        Me._frmMain_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmMain_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 133)
        Me._frmMain_Toolbars_Dock_Area_Left.Name = "_frmMain_Toolbars_Dock_Area_Left"
        Me._frmMain_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 419)
        Me._frmMain_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmMain_Toolbars_Dock_Area_Right
        '
        Me._frmMain_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmMain_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(840, 133)
        Me._frmMain_Toolbars_Dock_Area_Right.Name = "_frmMain_Toolbars_Dock_Area_Right"
        Me._frmMain_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 419)
        Me._frmMain_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmMain_Toolbars_Dock_Area_Top
        '
        Me._frmMain_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmMain_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmMain_Toolbars_Dock_Area_Top.Name = "_frmMain_Toolbars_Dock_Area_Top"
        Me._frmMain_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(840, 133)
        Me._frmMain_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmMain_Toolbars_Dock_Area_Bottom
        '
        Me._frmMain_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmMain_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 552)
        Me._frmMain_Toolbars_Dock_Area_Bottom.Name = "_frmMain_Toolbars_Dock_Area_Bottom"
        Me._frmMain_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(840, 0)
        Me._frmMain_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(840, 574)
        Me.Controls.Add(Me.frmMain_Fill_Panel)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.StatusBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Text = "Galtarix Transformation - Knowledge Base Administration"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraExplorerBarContainerControl3.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl4.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBar1.ResumeLayout(False)
        Me.frmMain_Fill_Panel.ResumeLayout(False)
        Me.Panel_Right.ResumeLayout(False)
        Me.Panel_CtrlBG.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
