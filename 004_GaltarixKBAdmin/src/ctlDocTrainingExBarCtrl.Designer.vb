Option Strict Off
Option Explicit On
Partial Class ctlDocTrainingExBarCtrl
#Region "Windows Form Designer generated code "
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim Appearance9 As Infragistics.Win.Appearance
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim Appearance10 As Infragistics.Win.Appearance
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim Appearance11 As Infragistics.Win.Appearance
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim Appearance12 As Infragistics.Win.Appearance
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim Appearance13 As Infragistics.Win.Appearance
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim Appearance14 As Infragistics.Win.Appearance
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim Appearance15 As Infragistics.Win.Appearance
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim Appearance16 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarItem1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance1 As Infragistics.Win.Appearance
        Dim UltraExplorerBarItem2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance2 As Infragistics.Win.Appearance
        Dim UltraExplorerBarItem3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance3 As Infragistics.Win.Appearance
        Dim UltraExplorerBarItem4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance4 As Infragistics.Win.Appearance
        Dim UltraExplorerBarItem5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim UltraExplorerBarItem6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance5 As Infragistics.Win.Appearance
        Dim UltraExplorerBarItem7 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance6 As Infragistics.Win.Appearance
        Dim UltraExplorerBarItem8 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance7 As Infragistics.Win.Appearance
        Dim UltraExplorerBarItem9 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance8 As Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarItem10 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim UltraExplorerBarItem11 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim UltraExplorerBarItem12 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim UltraExplorerBarItem13 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim UltraExplorerBarItem14 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim UltraExplorerBarItem15 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim UltraExplorerBarItem16 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim UltraExplorerBarItem17 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim UltraExplorerBarItem18 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim UltraExplorerBarItem19 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim UltraExplorerBarItem20 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        UltraToolbar1 = New Infragistics.Win.UltraWinToolbars.UltraToolbar("ContextMenu")
        PopupMenuTool1 = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CtxDocuments")
        PopupMenuTool2 = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CtxDocuments")
        ButtonTool1 = New Infragistics.Win.UltraWinToolbars.ButtonTool("Connect")
        ButtonTool2 = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        ButtonTool3 = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        ButtonTool4 = New Infragistics.Win.UltraWinToolbars.ButtonTool("FilterOptions")
        ButtonTool5 = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddToTrainingSet")
        ButtonTool6 = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddtoTrainingSet2")
        ButtonTool7 = New Infragistics.Win.UltraWinToolbars.ButtonTool("ValidateDocuments")
        ButtonTool8 = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteSamples")
        ButtonTool9 = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddToTrainingSet")
        Appearance9 = New Infragistics.Win.Appearance
        ButtonTool10 = New Infragistics.Win.UltraWinToolbars.ButtonTool("FilterOptions")
        Appearance10 = New Infragistics.Win.Appearance
        ButtonTool11 = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Appearance11 = New Infragistics.Win.Appearance
        ButtonTool12 = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteSamples")
        Appearance12 = New Infragistics.Win.Appearance
        ButtonTool13 = New Infragistics.Win.UltraWinToolbars.ButtonTool("ValidateDocuments")
        Appearance13 = New Infragistics.Win.Appearance
        ButtonTool14 = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddtoTrainingSet2")
        Appearance14 = New Infragistics.Win.Appearance
        ButtonTool15 = New Infragistics.Win.UltraWinToolbars.ButtonTool("Connect")
        Appearance15 = New Infragistics.Win.Appearance
        ButtonTool16 = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Appearance16 = New Infragistics.Win.Appearance
        resources = New System.ComponentModel.ComponentResourceManager(GetType(ctlDocTrainingExBarCtrl))
        UltraExplorerBarGroup1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        UltraExplorerBarItem1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Appearance1 = New Infragistics.Win.Appearance
        UltraExplorerBarItem2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Appearance2 = New Infragistics.Win.Appearance
        UltraExplorerBarItem3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Appearance3 = New Infragistics.Win.Appearance
        UltraExplorerBarItem4 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Appearance4 = New Infragistics.Win.Appearance
        UltraExplorerBarItem5 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        UltraExplorerBarItem6 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Appearance5 = New Infragistics.Win.Appearance
        UltraExplorerBarItem7 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Appearance6 = New Infragistics.Win.Appearance
        UltraExplorerBarItem8 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Appearance7 = New Infragistics.Win.Appearance
        UltraExplorerBarItem9 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Appearance8 = New Infragistics.Win.Appearance
        UltraExplorerBarGroup2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        UltraExplorerBarItem10 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        UltraExplorerBarItem11 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        UltraExplorerBarItem12 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        UltraExplorerBarItem13 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        UltraExplorerBarItem14 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        UltraExplorerBarItem15 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        UltraExplorerBarItem16 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        UltraExplorerBarItem17 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        UltraExplorerBarItem18 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        UltraExplorerBarItem19 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        UltraExplorerBarItem20 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Me.utmDocTraining = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.lvwSelFolder = New System.Windows.Forms.ListView
        Me.igl16 = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlDocTrainingExBarCtrl_Fill_Panel = New System.Windows.Forms.Panel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.uebOnLearn = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.utmDocTraining, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctlDocTrainingExBarCtrl_Fill_Panel.SuspendLayout()
        CType(Me.uebOnLearn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'utmDocTraining
        '
        Me.utmDocTraining.DesignerFlags = 1
        Me.utmDocTraining.DockWithinContainer = Me
        Me.utmDocTraining.ShowFullMenusDelay = 500
        Me.utmDocTraining.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1})
        UltraToolbar1.ShowInToolbarList = False
        UltraToolbar1.Text = "ContextMenu"
        UltraToolbar1.Visible = False
        Me.utmDocTraining.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        PopupMenuTool2.SharedProps.Caption = "CtxDocuments"
        ButtonTool5.InstanceProps.IsFirstInGroup = True
        PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8})
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        ButtonTool9.SharedProps.AppearancesSmall.Appearance = Appearance9
        ButtonTool9.SharedProps.Caption = "&Add to Training Set..."
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        ButtonTool10.SharedProps.AppearancesSmall.Appearance = Appearance10
        ButtonTool10.SharedProps.Caption = "&Filter Options..."
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        ButtonTool11.SharedProps.AppearancesSmall.Appearance = Appearance11
        ButtonTool11.SharedProps.Caption = "&Refresh"
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        ButtonTool12.SharedProps.AppearancesSmall.Appearance = Appearance12
        ButtonTool12.SharedProps.Caption = "&Delete Sample(s)"
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        ButtonTool13.SharedProps.AppearancesSmall.Appearance = Appearance13
        ButtonTool13.SharedProps.Caption = "&Validate Document(s)"
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        ButtonTool14.SharedProps.AppearancesSmall.Appearance = Appearance14
        ButtonTool14.SharedProps.Caption = "Add to Training Set (no display)"
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        ButtonTool15.SharedProps.AppearancesSmall.Appearance = Appearance15
        ButtonTool15.SharedProps.Caption = "Connect"
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        ButtonTool16.SharedProps.AppearancesSmall.Appearance = Appearance16
        ButtonTool16.SharedProps.Caption = "Close"
        Me.utmDocTraining.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool2, ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16})
        '
        'lvwSelFolder
        '
        Me.lvwSelFolder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.utmDocTraining.SetContextMenuUltra(Me.lvwSelFolder, "CtxDocuments")
        Me.lvwSelFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwSelFolder.FullRowSelect = True
        Me.lvwSelFolder.LargeImageList = Me.igl16
        Me.lvwSelFolder.Location = New System.Drawing.Point(0, 0)
        Me.lvwSelFolder.Name = "lvwSelFolder"
        Me.lvwSelFolder.Size = New System.Drawing.Size(360, 244)
        Me.lvwSelFolder.SmallImageList = Me.igl16
        Me.lvwSelFolder.TabIndex = 17
        Me.lvwSelFolder.UseCompatibleStateImageBehavior = False
        Me.lvwSelFolder.View = System.Windows.Forms.View.Details
        '
        'igl16
        '
        Me.igl16.ImageStream = CType(resources.GetObject("igl16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.igl16.TransparentColor = System.Drawing.Color.Transparent
        Me.igl16.Images.SetKeyName(0, "")
        Me.igl16.Images.SetKeyName(1, "")
        Me.igl16.Images.SetKeyName(2, "")
        Me.igl16.Images.SetKeyName(3, "")
        Me.igl16.Images.SetKeyName(4, "")
        '
        'ctlDocTrainingExBarCtrl_Fill_Panel
        '
        Me.ctlDocTrainingExBarCtrl_Fill_Panel.Controls.Add(Me.lvwSelFolder)
        Me.ctlDocTrainingExBarCtrl_Fill_Panel.Controls.Add(Me.Splitter1)
        Me.ctlDocTrainingExBarCtrl_Fill_Panel.Controls.Add(Me.uebOnLearn)
        Me.ctlDocTrainingExBarCtrl_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ctlDocTrainingExBarCtrl_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlDocTrainingExBarCtrl_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.ctlDocTrainingExBarCtrl_Fill_Panel.Name = "ctlDocTrainingExBarCtrl_Fill_Panel"
        Me.ctlDocTrainingExBarCtrl_Fill_Panel.Size = New System.Drawing.Size(360, 548)
        Me.ctlDocTrainingExBarCtrl_Fill_Panel.TabIndex = 0
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 244)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(360, 4)
        Me.Splitter1.TabIndex = 16
        Me.Splitter1.TabStop = False
        '
        'uebOnLearn
        '
        Me.uebOnLearn.Dock = System.Windows.Forms.DockStyle.Bottom
        UltraExplorerBarItem1.Key = "Connect"
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        UltraExplorerBarItem1.Settings.AppearancesSmall.Appearance = Appearance1
        UltraExplorerBarItem1.Text = "Connect"
        UltraExplorerBarItem2.Key = "Close"
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        UltraExplorerBarItem2.Settings.AppearancesSmall.Appearance = Appearance2
        UltraExplorerBarItem2.Text = "Close"
        UltraExplorerBarItem3.Key = "Refresh"
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        UltraExplorerBarItem3.Settings.AppearancesSmall.Appearance = Appearance3
        UltraExplorerBarItem3.Text = "Refresh"
        UltraExplorerBarItem4.Key = "Filter"
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        UltraExplorerBarItem4.Settings.AppearancesSmall.Appearance = Appearance4
        UltraExplorerBarItem4.Text = "Filter Options"
        UltraExplorerBarItem5.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Separator
        UltraExplorerBarItem6.Key = "AddToTrainingSet"
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        UltraExplorerBarItem6.Settings.AppearancesSmall.Appearance = Appearance5
        UltraExplorerBarItem6.Settings.SeparatorStyle = Infragistics.Win.UltraWinExplorerBar.SeparatorStyle.Dotted
        UltraExplorerBarItem6.Text = "Add to Training Set"
        UltraExplorerBarItem7.Key = "AddtoTrainingSetNoDisplay"
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        UltraExplorerBarItem7.Settings.AppearancesSmall.Appearance = Appearance6
        UltraExplorerBarItem7.Text = "Add to Training Set (no display)"
        UltraExplorerBarItem8.Key = "ValidateDocument"
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        UltraExplorerBarItem8.Settings.AppearancesSmall.Appearance = Appearance7
        UltraExplorerBarItem8.Text = "Validate Document(s)"
        UltraExplorerBarItem9.Key = "DeleteDocument"
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        UltraExplorerBarItem9.Settings.AppearancesSmall.Appearance = Appearance8
        UltraExplorerBarItem9.Text = "Delete Sample(s)"
        UltraExplorerBarGroup1.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem1, UltraExplorerBarItem2, UltraExplorerBarItem3, UltraExplorerBarItem4, UltraExplorerBarItem5, UltraExplorerBarItem6, UltraExplorerBarItem7, UltraExplorerBarItem8, UltraExplorerBarItem9})
        UltraExplorerBarGroup1.ItemSettings.ReserveImageSpace = Infragistics.Win.DefaultableBoolean.[True]
        UltraExplorerBarGroup1.Key = "Tasks"
        UltraExplorerBarGroup1.Settings.ItemSort = Infragistics.Win.UltraWinExplorerBar.ItemSortType.None
        UltraExplorerBarGroup1.Text = "Tasks"
        UltraExplorerBarGroup2.Expanded = False
        UltraExplorerBarItem10.Key = "InsertDate"
        UltraExplorerBarItem10.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Label
        UltraExplorerBarItem10.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem10.Text = "Insert Date"
        UltraExplorerBarItem11.Key = "NTStation"
        UltraExplorerBarItem11.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem11.Text = "Station"
        UltraExplorerBarItem12.Key = "NTUsername"
        UltraExplorerBarItem12.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem12.Text = "NT Username"
        UltraExplorerBarItem12.Visible = False
        UltraExplorerBarItem13.Key = "PageCount"
        UltraExplorerBarItem13.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem13.Text = "Page Count"
        UltraExplorerBarItem14.Key = "Trained"
        UltraExplorerBarItem14.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem14.Text = "Trained"
        UltraExplorerBarItem15.Key = "Batch"
        UltraExplorerBarItem15.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem15.Text = "Batch"
        UltraExplorerBarItem16.Key = "BatchClass"
        UltraExplorerBarItem16.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem16.Text = "Batch Class"
        UltraExplorerBarItem17.Key = "TrainExtraction"
        UltraExplorerBarItem17.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Label
        UltraExplorerBarItem17.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem17.Text = "Train Extraction"
        UltraExplorerBarItem18.Key = "TrainClassification"
        UltraExplorerBarItem18.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Label
        UltraExplorerBarItem18.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem18.Text = "Train Classification"
        UltraExplorerBarItem19.Key = "GroupValue"
        UltraExplorerBarItem19.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Label
        UltraExplorerBarItem19.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem19.Text = "Group Value"
        UltraExplorerBarItem20.Key = "Comment"
        UltraExplorerBarItem20.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Label
        UltraExplorerBarItem20.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem20.Text = "Comment"
        UltraExplorerBarGroup2.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem10, UltraExplorerBarItem11, UltraExplorerBarItem12, UltraExplorerBarItem13, UltraExplorerBarItem14, UltraExplorerBarItem15, UltraExplorerBarItem16, UltraExplorerBarItem17, UltraExplorerBarItem18, UltraExplorerBarItem19, UltraExplorerBarItem20})
        UltraExplorerBarGroup2.ItemSettings.AllowDragCopy = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.None
        UltraExplorerBarGroup2.ItemSettings.AllowDragMove = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.None
        UltraExplorerBarGroup2.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.ItemSettings.MaxLines = 3
        UltraExplorerBarGroup2.ItemSettings.ReserveImageSpace = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.ItemSettings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Label
        UltraExplorerBarGroup2.Key = "Details"
        UltraExplorerBarGroup2.Settings.ItemAreaInnerMargins.Bottom = 4
        UltraExplorerBarGroup2.Settings.ItemAreaInnerMargins.Left = 0
        UltraExplorerBarGroup2.Settings.ItemAreaInnerMargins.Right = 0
        UltraExplorerBarGroup2.Settings.ItemAreaInnerMargins.Top = 4
        UltraExplorerBarGroup2.Settings.NavigationAllowHide = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.Text = "Details"
        Me.uebOnLearn.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2})
        Me.uebOnLearn.GroupSettings.HeaderButtonStyle = Infragistics.Win.UIElementButtonStyle.Button
        Me.uebOnLearn.GroupSettings.ItemAreaOuterMargins.Bottom = 0
        Me.uebOnLearn.GroupSettings.ItemAreaOuterMargins.Top = 0
        Me.uebOnLearn.Location = New System.Drawing.Point(0, 248)
        Me.uebOnLearn.Margins.Bottom = 4
        Me.uebOnLearn.Margins.Left = 4
        Me.uebOnLearn.Margins.Right = 4
        Me.uebOnLearn.Margins.Top = 4
        Me.uebOnLearn.Name = "uebOnLearn"
        Me.uebOnLearn.Size = New System.Drawing.Size(360, 300)
        Me.uebOnLearn.TabIndex = 15
        '
        '_ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Left
        '
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Left.Name = "_ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Left"
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 548)
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmDocTraining
        '
        '_ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Right
        '
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(360, 0)
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Right.Name = "_ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Right"
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 548)
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmDocTraining
        '
        '_ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Top
        '
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Top.Name = "_ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Top"
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(360, 0)
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmDocTraining
        '
        '_ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Bottom
        '
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 548)
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Bottom.Name = "_ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Bottom"
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(360, 0)
        Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmDocTraining
        '
        'ctlDocTrainingExBarCtrl
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.ctlDocTrainingExBarCtrl_Fill_Panel)
        Me.Controls.Add(Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Bottom)
        Me.Name = "ctlDocTrainingExBarCtrl"
        Me.Size = New System.Drawing.Size(360, 548)
        CType(Me.utmDocTraining, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctlDocTrainingExBarCtrl_Fill_Panel.ResumeLayout(False)
        CType(Me.uebOnLearn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents utmDocTraining As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents ctlDocTrainingExBarCtrl_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlDocTrainingExBarCtrl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents lvwSelFolder As System.Windows.Forms.ListView
    Friend WithEvents uebOnLearn As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents igl16 As System.Windows.Forms.ImageList
#End Region
End Class
