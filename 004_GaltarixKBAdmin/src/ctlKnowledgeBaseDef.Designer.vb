<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlKnowledgeBaseDef
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents utmKnowledgeBase As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents ctlKnowledgeBaseDef_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents Panel_BG As System.Windows.Forms.Panel
    Friend WithEvents lviewKnowledgeBases As System.Windows.Forms.ListView
    Friend WithEvents lblHeader As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TemplName As System.Windows.Forms.ColumnHeader
    Friend WithEvents DateCreated As System.Windows.Forms.ColumnHeader
    Friend WithEvents NumSamples As System.Windows.Forms.ColumnHeader
    Friend WithEvents KBType As System.Windows.Forms.ColumnHeader
    Friend WithEvents Owner As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents License As System.Windows.Forms.ColumnHeader

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("View")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("KBListCtx")
        Dim ToolView As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim ToolSymbols1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Symbols", "View")
        Dim ToolList1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("List", "View")
        Dim ToolDetails1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Details", "View")
        Dim ToolContext As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("KBListCtx")
        Dim ToolView1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim Create1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Create")
        Dim Import1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Import")
        Dim Delete1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim UseNN1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Use Knowledge Base", "")
        Dim ToolKBInfoGrp1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ActivationCode")
        Dim Create As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Create")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Import As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Import")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Delete As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UseNN As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Use Knowledge Base", "")
        Dim ToolSymbols As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Symbols", "View")
        Dim ToolList As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("List", "View")
        Dim ToolDetails As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Details", "View")
        Dim ToolKBInfoGrp As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ActivationCode")
        Dim tlDisplay As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Display")
        Dim tlInsert As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert")
        Dim tlGenerate As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Generate")
        Dim Generate As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Generate")
        Dim Insert As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert")
        Dim Display As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Display")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlKnowledgeBaseDef))
        Me.utmKnowledgeBase = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.lviewKnowledgeBases = New System.Windows.Forms.ListView()
        Me.TemplName = New System.Windows.Forms.ColumnHeader()
        Me.License = New System.Windows.Forms.ColumnHeader()
        Me.DateCreated = New System.Windows.Forms.ColumnHeader()
        Me.NumSamples = New System.Windows.Forms.ColumnHeader()
        Me.KBType = New System.Windows.Forms.ColumnHeader()
        Me.Algorithm = New System.Windows.Forms.ColumnHeader()
        Me.Owner = New System.Windows.Forms.ColumnHeader()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlKnowledgeBaseDef_Fill_Panel = New System.Windows.Forms.Panel()
        Me.Panel_BG = New System.Windows.Forms.Panel()
        Me.lblHeader = New Infragistics.Win.Misc.UltraLabel()
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.utmKnowledgeBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctlKnowledgeBaseDef_Fill_Panel.SuspendLayout()
        Me.Panel_BG.SuspendLayout()
        Me.SuspendLayout()
        '
        'utmKnowledgeBase
        '
        Me.utmKnowledgeBase.DesignerFlags = 1
        Me.utmKnowledgeBase.DockWithinContainer = Me
        OptionSet1.AllowAllUp = False
        Me.utmKnowledgeBase.OptionSets.Add(OptionSet1)
        Me.utmKnowledgeBase.ShowFullMenusDelay = 500
        Me.utmKnowledgeBase.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1})
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        UltraToolbar1.Visible = False
        Me.utmKnowledgeBase.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        ToolView.SharedProps.Caption = resources.GetString("resource.Caption")
        ToolView.SharedProps.Category = resources.GetString("resource.Category")
        ToolSymbols1.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
        ToolList1.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
        ToolDetails1.Checked = True
        ToolDetails1.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
        ToolView.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ToolSymbols1, ToolList1, ToolDetails1})
        ToolContext.SharedProps.Caption = resources.GetString("resource.Caption1")
        ToolContext.SharedProps.Category = resources.GetString("resource.Category1")
        Create1.InstanceProps.IsFirstInGroup = True
        UseNN1.InstanceProps.IsFirstInGroup = True
        UseNN1.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
        ToolKBInfoGrp1.InstanceProps.IsFirstInGroup = True
        ToolContext.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ToolView1, Create1, Import1, Delete1, UseNN1, ToolKBInfoGrp1})
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2, "Appearance2")
        Create.SharedProps.AppearancesSmall.Appearance = Appearance2
        Create.SharedProps.Caption = resources.GetString("resource.Caption2")
        Create.SharedProps.Category = resources.GetString("resource.Category2")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        resources.ApplyResources(Appearance3, "Appearance3")
        Import.SharedProps.AppearancesSmall.Appearance = Appearance3
        Import.SharedProps.Caption = resources.GetString("resource.Caption3")
        Import.SharedProps.Category = resources.GetString("resource.Category3")
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        resources.ApplyResources(Appearance4, "Appearance4")
        Delete.SharedProps.AppearancesSmall.Appearance = Appearance4
        Delete.SharedProps.Caption = resources.GetString("resource.Caption4")
        Delete.SharedProps.Category = resources.GetString("resource.Category4")
        UseNN.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
        UseNN.SharedProps.Caption = resources.GetString("resource.Caption5")
        UseNN.SharedProps.Category = resources.GetString("resource.Category5")
        ToolSymbols.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
        ToolSymbols.OptionSetKey = "View"
        ToolSymbols.SharedProps.Caption = resources.GetString("resource.Caption6")
        ToolSymbols.SharedProps.Category = resources.GetString("resource.Category6")
        ToolList.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
        ToolList.OptionSetKey = "View"
        ToolList.SharedProps.Caption = resources.GetString("resource.Caption7")
        ToolList.SharedProps.Category = resources.GetString("resource.Category7")
        ToolDetails.Checked = True
        ToolDetails.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
        ToolDetails.OptionSetKey = "View"
        ToolDetails.SharedProps.Caption = resources.GetString("resource.Caption8")
        ToolDetails.SharedProps.Category = resources.GetString("resource.Category8")
        ToolKBInfoGrp.SharedProps.Caption = resources.GetString("resource.Caption9")
        ToolKBInfoGrp.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {tlDisplay, tlInsert, tlGenerate})
        Generate.SharedProps.Caption = resources.GetString("resource.Caption10")
        Insert.SharedProps.Caption = resources.GetString("resource.Caption11")
        Display.SharedProps.Caption = resources.GetString("resource.Caption12")
        Me.utmKnowledgeBase.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ToolView, ToolContext, Create, Import, Delete, UseNN, ToolSymbols, ToolList, ToolDetails, ToolKBInfoGrp, Generate, Insert, Display})
        '
        'lviewKnowledgeBases
        '
        Me.lviewKnowledgeBases.AccessibleDescription = Nothing
        Me.lviewKnowledgeBases.AccessibleName = Nothing
        resources.ApplyResources(Me.lviewKnowledgeBases, "lviewKnowledgeBases")
        Me.lviewKnowledgeBases.BackgroundImage = Nothing
        Me.lviewKnowledgeBases.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lviewKnowledgeBases.CheckBoxes = True
        Me.lviewKnowledgeBases.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.TemplName, Me.License, Me.DateCreated, Me.NumSamples, Me.KBType, Me.Algorithm, Me.Owner})
        Me.utmKnowledgeBase.SetContextMenuUltra(Me.lviewKnowledgeBases, "KBListCtx")
        Me.lviewKnowledgeBases.Font = Nothing
        Me.lviewKnowledgeBases.HideSelection = False
        Me.lviewKnowledgeBases.LargeImageList = Me.ImageList1
        Me.lviewKnowledgeBases.MultiSelect = False
        Me.lviewKnowledgeBases.Name = "lviewKnowledgeBases"
        Me.lviewKnowledgeBases.SmallImageList = Me.ImageList1
        Me.lviewKnowledgeBases.UseCompatibleStateImageBehavior = False
        Me.lviewKnowledgeBases.View = System.Windows.Forms.View.Details
        '
        'TemplName
        '
        resources.ApplyResources(Me.TemplName, "TemplName")
        '
        'License
        '
        resources.ApplyResources(Me.License, "License")
        '
        'DateCreated
        '
        resources.ApplyResources(Me.DateCreated, "DateCreated")
        '
        'NumSamples
        '
        resources.ApplyResources(Me.NumSamples, "NumSamples")
        '
        'KBType
        '
        resources.ApplyResources(Me.KBType, "KBType")
        '
        'Algorithm
        '
        resources.ApplyResources(Me.Algorithm, "Algorithm")
        '
        'Owner
        '
        resources.ApplyResources(Me.Owner, "Owner")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        '
        'ctlKnowledgeBaseDef_Fill_Panel
        '
        Me.ctlKnowledgeBaseDef_Fill_Panel.AccessibleDescription = Nothing
        Me.ctlKnowledgeBaseDef_Fill_Panel.AccessibleName = Nothing
        resources.ApplyResources(Me.ctlKnowledgeBaseDef_Fill_Panel, "ctlKnowledgeBaseDef_Fill_Panel")
        Me.ctlKnowledgeBaseDef_Fill_Panel.BackgroundImage = Nothing
        Me.ctlKnowledgeBaseDef_Fill_Panel.Controls.Add(Me.Panel_BG)
        Me.ctlKnowledgeBaseDef_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ctlKnowledgeBaseDef_Fill_Panel.Font = Nothing
        Me.ctlKnowledgeBaseDef_Fill_Panel.Name = "ctlKnowledgeBaseDef_Fill_Panel"
        '
        'Panel_BG
        '
        Me.Panel_BG.AccessibleDescription = Nothing
        Me.Panel_BG.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel_BG, "Panel_BG")
        Me.Panel_BG.BackgroundImage = Nothing
        Me.Panel_BG.Controls.Add(Me.lviewKnowledgeBases)
        Me.Panel_BG.Controls.Add(Me.lblHeader)
        Me.Panel_BG.Font = Nothing
        Me.Panel_BG.Name = "Panel_BG"
        '
        'lblHeader
        '
        Me.lblHeader.AccessibleDescription = Nothing
        Me.lblHeader.AccessibleName = Nothing
        resources.ApplyResources(Me.lblHeader, "lblHeader")
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance1.BackColor2 = System.Drawing.Color.Blue
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance1, "Appearance1")
        Me.lblHeader.Appearance = Appearance1
        Me.lblHeader.BackgroundImage = Nothing
        Me.lblHeader.InnerBorderPadding = New System.Drawing.Size(4, 0)
        Me.lblHeader.Name = "lblHeader"
        '
        '_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left
        '
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left.AccessibleDescription = Nothing
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left.AccessibleName = Nothing
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left, "_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left")
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left.BackgroundImage = Nothing
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left.Name = "_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left"
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmKnowledgeBase
        '
        '_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right
        '
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right.AccessibleDescription = Nothing
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right.AccessibleName = Nothing
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right, "_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right")
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right.BackgroundImage = Nothing
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right.Name = "_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right"
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmKnowledgeBase
        '
        '_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top
        '
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top.AccessibleDescription = Nothing
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top.AccessibleName = Nothing
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top, "_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top")
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top.BackgroundImage = Nothing
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top.Name = "_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top"
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmKnowledgeBase
        '
        '_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom
        '
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom.AccessibleDescription = Nothing
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom.AccessibleName = Nothing
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom, "_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom")
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom.BackgroundImage = Nothing
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom.Name = "_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom"
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmKnowledgeBase
        '
        'ctlKnowledgeBaseDef
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.ctlKnowledgeBaseDef_Fill_Panel)
        Me.Controls.Add(Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom)
        Me.Font = Nothing
        Me.Name = "ctlKnowledgeBaseDef"
        CType(Me.utmKnowledgeBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctlKnowledgeBaseDef_Fill_Panel.ResumeLayout(False)
        Me.Panel_BG.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Algorithm As System.Windows.Forms.ColumnHeader

End Class
