Partial Class ctlReferenceSetExBarCtrl
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlReferenceSetExBarCtrl))
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("ReferenceDocument")
        Dim CtxReferenceDocument As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CtxReferenceDocument")
        Dim CtxReferenceDocument1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CtxReferenceDocument")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Edit Reference Document")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract Document")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract Folder")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Stop Extraction")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddToTrainingFolder")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Edit Reference Document")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract Document")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract Folder")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Stop Extraction")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddToTrainingFolder")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim lblSource_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim lblDocFolder_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.SmallImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.utmRefSet = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.lvwSelFolder = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ctlReferenceSetExBarCtrl_Fill_Panel = New System.Windows.Forms.Panel
        Me.lblSource = New Infragistics.Win.Misc.UltraLabel
        Me.tvwDocFolder = New System.Windows.Forms.TreeView
        Me.lblDocFolder = New Infragistics.Win.Misc.UltraLabel
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.utmRefSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'SmallImageList
        '
        Me.SmallImageList.ImageSize = CType(resources.GetObject("SmallImageList.ImageSize"), System.Drawing.Size)
        Me.SmallImageList.ImageStream = CType(resources.GetObject("SmallImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.SmallImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'utmRefSet
        '
        Me.utmRefSet.DesignerFlags = 1
        Me.utmRefSet.DockWithinContainer = Me
        Me.utmRefSet.ShowFullMenusDelay = 500
        Me.utmRefSet.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.ShowInToolbarList = False
        UltraToolbar1.Text = resources.GetString("UltraToolbar1.Text")
        UltraToolbar1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {CtxReferenceDocument})
        UltraToolbar1.Visible = False
        Me.utmRefSet.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        CtxReferenceDocument1.SharedProps.Caption = resources.GetString("resource.Caption")
        CtxReferenceDocument1.SharedProps.Category = resources.GetString("resource.Category")
        CtxReferenceDocument1.SharedProps.CustomizerCaption = resources.GetString("resource.CustomizerCaption")
        CtxReferenceDocument1.SharedProps.CustomizerDescription = resources.GetString("resource.CustomizerDescription")
        CtxReferenceDocument1.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText")
        ButtonTool1.InstanceProps.Caption = resources.GetString("resource.Caption1")
        ButtonTool1.InstanceProps.IsFirstInGroup = True
        ButtonTool8.InstanceProps.Caption = resources.GetString("resource.Caption2")
        ButtonTool8.InstanceProps.IsFirstInGroup = True
        ButtonTool2.InstanceProps.Caption = resources.GetString("resource.Caption3")
        ButtonTool2.InstanceProps.IsFirstInGroup = True
        CtxReferenceDocument1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool2})
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        ButtonTool3.SharedProps.AppearancesSmall.Appearance = Appearance1
        ButtonTool3.SharedProps.Caption = resources.GetString("resource.Caption4")
        ButtonTool3.SharedProps.Category = resources.GetString("resource.Category1")
        ButtonTool3.SharedProps.CustomizerCaption = resources.GetString("resource.CustomizerCaption1")
        ButtonTool3.SharedProps.CustomizerDescription = resources.GetString("resource.CustomizerDescription1")
        ButtonTool3.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText1")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        ButtonTool9.SharedProps.AppearancesSmall.Appearance = Appearance2
        ButtonTool9.SharedProps.Caption = resources.GetString("resource.Caption5")
        ButtonTool9.SharedProps.Category = resources.GetString("resource.Category2")
        ButtonTool9.SharedProps.CustomizerCaption = resources.GetString("resource.CustomizerCaption2")
        ButtonTool9.SharedProps.CustomizerDescription = resources.GetString("resource.CustomizerDescription2")
        ButtonTool9.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF5
        ButtonTool9.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText2")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        ButtonTool10.SharedProps.AppearancesSmall.Appearance = Appearance3
        ButtonTool10.SharedProps.Caption = resources.GetString("resource.Caption6")
        ButtonTool10.SharedProps.Category = resources.GetString("resource.Category3")
        ButtonTool10.SharedProps.CustomizerCaption = resources.GetString("resource.CustomizerCaption3")
        ButtonTool10.SharedProps.CustomizerDescription = resources.GetString("resource.CustomizerDescription3")
        ButtonTool10.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF6
        ButtonTool10.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText3")
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        ButtonTool4.SharedProps.AppearancesSmall.Appearance = Appearance4
        ButtonTool4.SharedProps.Caption = resources.GetString("resource.Caption7")
        ButtonTool4.SharedProps.Category = resources.GetString("resource.Category4")
        ButtonTool4.SharedProps.CustomizerCaption = resources.GetString("resource.CustomizerCaption4")
        ButtonTool4.SharedProps.CustomizerDescription = resources.GetString("resource.CustomizerDescription4")
        ButtonTool4.SharedProps.Enabled = False
        ButtonTool4.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText4")
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        ButtonTool11.SharedProps.AppearancesSmall.Appearance = Appearance5
        ButtonTool11.SharedProps.Caption = resources.GetString("resource.Caption8")
        ButtonTool11.SharedProps.Category = resources.GetString("resource.Category5")
        ButtonTool11.SharedProps.CustomizerCaption = resources.GetString("resource.CustomizerCaption5")
        ButtonTool11.SharedProps.CustomizerDescription = resources.GetString("resource.CustomizerDescription5")
        ButtonTool11.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F10
        ButtonTool11.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText5")
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        ButtonTool12.SharedProps.AppearancesSmall.Appearance = Appearance6
        ButtonTool12.SharedProps.Caption = resources.GetString("resource.Caption9")
        ButtonTool12.SharedProps.Category = resources.GetString("resource.Category6")
        ButtonTool12.SharedProps.CustomizerCaption = resources.GetString("resource.CustomizerCaption6")
        ButtonTool12.SharedProps.CustomizerDescription = resources.GetString("resource.CustomizerDescription6")
        ButtonTool12.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText6")
        Me.utmRefSet.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {CtxReferenceDocument1, ButtonTool3, ButtonTool9, ButtonTool10, ButtonTool4, ButtonTool11, ButtonTool12})
        '
        'lvwSelFolder
        '
        Me.lvwSelFolder.AccessibleDescription = resources.GetString("lvwSelFolder.AccessibleDescription")
        Me.lvwSelFolder.AccessibleName = resources.GetString("lvwSelFolder.AccessibleName")
        Me.lvwSelFolder.Alignment = CType(resources.GetObject("lvwSelFolder.Alignment"), System.Windows.Forms.ListViewAlignment)
        Me.lvwSelFolder.Anchor = CType(resources.GetObject("lvwSelFolder.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lvwSelFolder.BackgroundImage = CType(resources.GetObject("lvwSelFolder.BackgroundImage"), System.Drawing.Image)
        Me.lvwSelFolder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvwSelFolder.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.utmRefSet.SetContextMenuUltra(Me.lvwSelFolder, "CtxReferenceDocument")
        Me.lvwSelFolder.Dock = CType(resources.GetObject("lvwSelFolder.Dock"), System.Windows.Forms.DockStyle)
        Me.lvwSelFolder.Enabled = CType(resources.GetObject("lvwSelFolder.Enabled"), Boolean)
        Me.lvwSelFolder.Font = CType(resources.GetObject("lvwSelFolder.Font"), System.Drawing.Font)
        Me.lvwSelFolder.FullRowSelect = True
        Me.lvwSelFolder.ImeMode = CType(resources.GetObject("lvwSelFolder.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lvwSelFolder.LabelWrap = CType(resources.GetObject("lvwSelFolder.LabelWrap"), Boolean)
        Me.lvwSelFolder.Location = CType(resources.GetObject("lvwSelFolder.Location"), System.Drawing.Point)
        Me.lvwSelFolder.MultiSelect = False
        Me.lvwSelFolder.Name = "lvwSelFolder"
        Me.lvwSelFolder.RightToLeft = CType(resources.GetObject("lvwSelFolder.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lvwSelFolder.Size = CType(resources.GetObject("lvwSelFolder.Size"), System.Drawing.Size)
        Me.lvwSelFolder.SmallImageList = Me.SmallImageList
        Me.lvwSelFolder.TabIndex = CType(resources.GetObject("lvwSelFolder.TabIndex"), Integer)
        Me.lvwSelFolder.Text = resources.GetString("lvwSelFolder.Text")
        Me.ToolTip1.SetToolTip(Me.lvwSelFolder, resources.GetString("lvwSelFolder.ToolTip"))
        Me.lvwSelFolder.View = System.Windows.Forms.View.Details
        Me.lvwSelFolder.Visible = CType(resources.GetObject("lvwSelFolder.Visible"), Boolean)
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = resources.GetString("ColumnHeader1.Text")
        Me.ColumnHeader1.TextAlign = CType(resources.GetObject("ColumnHeader1.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ColumnHeader1.Width = CType(resources.GetObject("ColumnHeader1.Width"), Integer)
        '
        'ctlReferenceSetExBarCtrl_Fill_Panel
        '
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.AccessibleDescription = resources.GetString("ctlReferenceSetExBarCtrl_Fill_Panel.AccessibleDescription")
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.AccessibleName = resources.GetString("ctlReferenceSetExBarCtrl_Fill_Panel.AccessibleName")
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.Anchor = CType(resources.GetObject("ctlReferenceSetExBarCtrl_Fill_Panel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.AutoScroll = CType(resources.GetObject("ctlReferenceSetExBarCtrl_Fill_Panel.AutoScroll"), Boolean)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.AutoScrollMargin = CType(resources.GetObject("ctlReferenceSetExBarCtrl_Fill_Panel.AutoScrollMargin"), System.Drawing.Size)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.AutoScrollMinSize = CType(resources.GetObject("ctlReferenceSetExBarCtrl_Fill_Panel.AutoScrollMinSize"), System.Drawing.Size)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.BackColor = System.Drawing.SystemColors.Control
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.BackgroundImage = CType(resources.GetObject("ctlReferenceSetExBarCtrl_Fill_Panel.BackgroundImage"), System.Drawing.Image)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.Controls.Add(Me.lvwSelFolder)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.Controls.Add(Me.lblSource)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.Controls.Add(Me.tvwDocFolder)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.Controls.Add(Me.lblDocFolder)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.Dock = CType(resources.GetObject("ctlReferenceSetExBarCtrl_Fill_Panel.Dock"), System.Windows.Forms.DockStyle)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.Enabled = CType(resources.GetObject("ctlReferenceSetExBarCtrl_Fill_Panel.Enabled"), Boolean)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.Font = CType(resources.GetObject("ctlReferenceSetExBarCtrl_Fill_Panel.Font"), System.Drawing.Font)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.ImeMode = CType(resources.GetObject("ctlReferenceSetExBarCtrl_Fill_Panel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.Location = CType(resources.GetObject("ctlReferenceSetExBarCtrl_Fill_Panel.Location"), System.Drawing.Point)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.Name = "ctlReferenceSetExBarCtrl_Fill_Panel"
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.RightToLeft = CType(resources.GetObject("ctlReferenceSetExBarCtrl_Fill_Panel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.Size = CType(resources.GetObject("ctlReferenceSetExBarCtrl_Fill_Panel.Size"), System.Drawing.Size)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.TabIndex = CType(resources.GetObject("ctlReferenceSetExBarCtrl_Fill_Panel.TabIndex"), Integer)
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.Text = resources.GetString("ctlReferenceSetExBarCtrl_Fill_Panel.Text")
        Me.ToolTip1.SetToolTip(Me.ctlReferenceSetExBarCtrl_Fill_Panel, resources.GetString("ctlReferenceSetExBarCtrl_Fill_Panel.ToolTip"))
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.Visible = CType(resources.GetObject("ctlReferenceSetExBarCtrl_Fill_Panel.Visible"), Boolean)
        '
        'lblSource
        '
        Me.lblSource.AccessibleDescription = resources.GetString("lblSource.AccessibleDescription")
        Me.lblSource.AccessibleName = resources.GetString("lblSource.AccessibleName")
        Me.lblSource.Anchor = CType(resources.GetObject("lblSource.Anchor"), System.Windows.Forms.AnchorStyles)
        lblSource_Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        lblSource_Appearance.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(245, Byte), Integer))
        lblSource_Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        lblSource_Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle
        lblSource_Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
        Me.lblSource.Appearance = lblSource_Appearance
        Me.lblSource.AutoSize = CType(resources.GetObject("lblSource.AutoSize"), Boolean)
        Me.lblSource.BackgroundImage = CType(resources.GetObject("lblSource.BackgroundImage"), System.Drawing.Image)
        Me.lblSource.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblSource.Dock = CType(resources.GetObject("lblSource.Dock"), System.Windows.Forms.DockStyle)
        Me.lblSource.Enabled = CType(resources.GetObject("lblSource.Enabled"), Boolean)
        Me.lblSource.Font = CType(resources.GetObject("lblSource.Font"), System.Drawing.Font)
        Me.lblSource.ImageList = Me.SmallImageList
        Me.lblSource.ImeMode = CType(resources.GetObject("lblSource.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblSource.Location = CType(resources.GetObject("lblSource.Location"), System.Drawing.Point)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.RightToLeft = CType(resources.GetObject("lblSource.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblSource.Size = CType(resources.GetObject("lblSource.Size"), System.Drawing.Size)
        Me.lblSource.TabIndex = CType(resources.GetObject("lblSource.TabIndex"), Integer)
        Me.lblSource.Text = resources.GetString("lblSource.Text")
        Me.ToolTip1.SetToolTip(Me.lblSource, resources.GetString("lblSource.ToolTip"))
        Me.lblSource.Visible = CType(resources.GetObject("lblSource.Visible"), Boolean)
        Me.lblSource.WrapText = False
        '
        'tvwDocFolder
        '
        Me.tvwDocFolder.AccessibleDescription = resources.GetString("tvwDocFolder.AccessibleDescription")
        Me.tvwDocFolder.AccessibleName = resources.GetString("tvwDocFolder.AccessibleName")
        Me.tvwDocFolder.Anchor = CType(resources.GetObject("tvwDocFolder.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.tvwDocFolder.BackgroundImage = CType(resources.GetObject("tvwDocFolder.BackgroundImage"), System.Drawing.Image)
        Me.tvwDocFolder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvwDocFolder.Dock = CType(resources.GetObject("tvwDocFolder.Dock"), System.Windows.Forms.DockStyle)
        Me.tvwDocFolder.Enabled = CType(resources.GetObject("tvwDocFolder.Enabled"), Boolean)
        Me.tvwDocFolder.Font = CType(resources.GetObject("tvwDocFolder.Font"), System.Drawing.Font)
        Me.tvwDocFolder.HotTracking = True
        Me.tvwDocFolder.ImageIndex = CType(resources.GetObject("tvwDocFolder.ImageIndex"), Integer)
        Me.tvwDocFolder.ImageList = Me.SmallImageList
        Me.tvwDocFolder.ImeMode = CType(resources.GetObject("tvwDocFolder.ImeMode"), System.Windows.Forms.ImeMode)
        Me.tvwDocFolder.Indent = CType(resources.GetObject("tvwDocFolder.Indent"), Integer)
        Me.tvwDocFolder.ItemHeight = CType(resources.GetObject("tvwDocFolder.ItemHeight"), Integer)
        Me.tvwDocFolder.Location = CType(resources.GetObject("tvwDocFolder.Location"), System.Drawing.Point)
        Me.tvwDocFolder.Name = "tvwDocFolder"
        Me.tvwDocFolder.Nodes.AddRange(New System.Windows.Forms.TreeNode() {CType(resources.GetObject("tvwDocFolder.Nodes"), System.Windows.Forms.TreeNode)})
        Me.tvwDocFolder.RightToLeft = CType(resources.GetObject("tvwDocFolder.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.tvwDocFolder.SelectedImageIndex = CType(resources.GetObject("tvwDocFolder.SelectedImageIndex"), Integer)
        Me.tvwDocFolder.ShowLines = False
        Me.tvwDocFolder.Size = CType(resources.GetObject("tvwDocFolder.Size"), System.Drawing.Size)
        Me.tvwDocFolder.TabIndex = CType(resources.GetObject("tvwDocFolder.TabIndex"), Integer)
        Me.tvwDocFolder.TabStop = False
        Me.tvwDocFolder.Text = resources.GetString("tvwDocFolder.Text")
        Me.ToolTip1.SetToolTip(Me.tvwDocFolder, resources.GetString("tvwDocFolder.ToolTip"))
        Me.tvwDocFolder.Visible = CType(resources.GetObject("tvwDocFolder.Visible"), Boolean)
        '
        'lblDocFolder
        '
        Me.lblDocFolder.AccessibleDescription = resources.GetString("lblDocFolder.AccessibleDescription")
        Me.lblDocFolder.AccessibleName = resources.GetString("lblDocFolder.AccessibleName")
        Me.lblDocFolder.Anchor = CType(resources.GetObject("lblDocFolder.Anchor"), System.Windows.Forms.AnchorStyles)
        lblDocFolder_Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        lblDocFolder_Appearance.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(245, Byte), Integer))
        lblDocFolder_Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        lblDocFolder_Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
        Me.lblDocFolder.Appearance = lblDocFolder_Appearance
        Me.lblDocFolder.AutoSize = CType(resources.GetObject("lblDocFolder.AutoSize"), Boolean)
        Me.lblDocFolder.BackgroundImage = CType(resources.GetObject("lblDocFolder.BackgroundImage"), System.Drawing.Image)
        Me.lblDocFolder.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblDocFolder.Dock = CType(resources.GetObject("lblDocFolder.Dock"), System.Windows.Forms.DockStyle)
        Me.lblDocFolder.Enabled = CType(resources.GetObject("lblDocFolder.Enabled"), Boolean)
        Me.lblDocFolder.Font = CType(resources.GetObject("lblDocFolder.Font"), System.Drawing.Font)
        Me.lblDocFolder.ImeMode = CType(resources.GetObject("lblDocFolder.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblDocFolder.InnerBorderPadding = New System.Drawing.Size(4, 0)
        Me.lblDocFolder.Location = CType(resources.GetObject("lblDocFolder.Location"), System.Drawing.Point)
        Me.lblDocFolder.Name = "lblDocFolder"
        Me.lblDocFolder.RightToLeft = CType(resources.GetObject("lblDocFolder.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblDocFolder.Size = CType(resources.GetObject("lblDocFolder.Size"), System.Drawing.Size)
        Me.lblDocFolder.TabIndex = CType(resources.GetObject("lblDocFolder.TabIndex"), Integer)
        Me.lblDocFolder.Text = resources.GetString("lblDocFolder.Text")
        Me.ToolTip1.SetToolTip(Me.lblDocFolder, resources.GetString("lblDocFolder.ToolTip"))
        Me.lblDocFolder.Visible = CType(resources.GetObject("lblDocFolder.Visible"), Boolean)
        '
        '_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left
        '
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.AccessibleDescription = resources.GetString("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.AccessibleDescription")
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.AccessibleName = resources.GetString("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.AccessibleName")
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.Anchor = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.Anchor"), System.Windows.Forms.AnchorStyles)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.BackgroundImage = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.BackgroundImage"), System.Drawing.Image)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.Enabled = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.Enabled"), Boolean)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.ImeMode = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.ImeMode"), System.Windows.Forms.ImeMode)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.Location = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.Location"), System.Drawing.Point)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.Name = "_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left"
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.RightToLeft = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.Size = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.Size"), System.Drawing.Size)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.Text = resources.GetString("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.Text")
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmRefSet
        Me.ToolTip1.SetToolTip(Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left, resources.GetString("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.ToolTip"))
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.Visible = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left.Visible"), Boolean)
        '
        '_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right
        '
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.AccessibleDescription = resources.GetString("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.AccessibleDescription")
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.AccessibleName = resources.GetString("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.AccessibleName")
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.Anchor = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.Anchor"), System.Windows.Forms.AnchorStyles)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.BackgroundImage = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.BackgroundImage"), System.Drawing.Image)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.Enabled = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.Enabled"), Boolean)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.ImeMode = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.ImeMode"), System.Windows.Forms.ImeMode)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.Location = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.Location"), System.Drawing.Point)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.Name = "_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right"
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.RightToLeft = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.Size = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.Size"), System.Drawing.Size)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.Text = resources.GetString("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.Text")
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmRefSet
        Me.ToolTip1.SetToolTip(Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right, resources.GetString("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.ToolTip"))
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.Visible = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right.Visible"), Boolean)
        '
        '_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top
        '
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.AccessibleDescription = resources.GetString("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.AccessibleDescription")
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.AccessibleName = resources.GetString("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.AccessibleName")
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.Anchor = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.Anchor"), System.Windows.Forms.AnchorStyles)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.BackgroundImage = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.BackgroundImage"), System.Drawing.Image)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.Enabled = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.Enabled"), Boolean)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.ImeMode = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.ImeMode"), System.Windows.Forms.ImeMode)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.Location = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.Location"), System.Drawing.Point)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.Name = "_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top"
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.RightToLeft = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.Size = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.Size"), System.Drawing.Size)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.Text = resources.GetString("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.Text")
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmRefSet
        Me.ToolTip1.SetToolTip(Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top, resources.GetString("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.ToolTip"))
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.Visible = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top.Visible"), Boolean)
        '
        '_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom
        '
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.AccessibleDescription = resources.GetString("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.AccessibleDescription")
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.AccessibleName = resources.GetString("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.AccessibleName")
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.Anchor = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.Anchor"), System.Windows.Forms.AnchorStyles)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.BackgroundImage = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.BackgroundImage"), System.Drawing.Image)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.Enabled = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.Enabled"), Boolean)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.ImeMode = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.ImeMode"), System.Windows.Forms.ImeMode)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.Location = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.Location"), System.Drawing.Point)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.Name = "_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom"
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.RightToLeft = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.Size = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.Size"), System.Drawing.Size)
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.Text = resources.GetString("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.Text")
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmRefSet
        Me.ToolTip1.SetToolTip(Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom, resources.GetString("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.ToolTip"))
        Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.Visible = CType(resources.GetObject("_ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom.Visible"), Boolean)
        '
        'ctlReferenceSetExBarCtrl
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.ctlReferenceSetExBarCtrl_Fill_Panel)
        Me.Controls.Add(Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.Name = "ctlReferenceSetExBarCtrl"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Size = CType(resources.GetObject("$this.Size"), System.Drawing.Size)
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        CType(Me.utmRefSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctlReferenceSetExBarCtrl_Fill_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SmallImageList As System.Windows.Forms.ImageList
    Friend WithEvents utmRefSet As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents ctlReferenceSetExBarCtrl_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlReferenceSetExBarCtrl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents lblDocFolder As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tvwDocFolder As System.Windows.Forms.TreeView
    Friend WithEvents lblSource As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lvwSelFolder As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
