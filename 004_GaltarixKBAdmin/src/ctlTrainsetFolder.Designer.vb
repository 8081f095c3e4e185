<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlTrainsetFolder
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

    Friend WithEvents lblHeader As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lvwDocuments As System.Windows.Forms.ListView
    Friend WithEvents colDocument As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents CtlDocEditor1 As Galtarix.ProjectExtension.ctlDocEditor

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblHeader = New Infragistics.Win.Misc.UltraLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lvwDocuments = New System.Windows.Forms.ListView()
        Me.colDocument = New System.Windows.Forms.ColumnHeader()
        Me.colDate = New System.Windows.Forms.ColumnHeader()
        Me.CtlDocEditor1 = New Galtarix.ProjectExtension.ctlDocEditor()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHeader
        '
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance1.BackColor2 = System.Drawing.Color.Blue
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.ForeColor = System.Drawing.Color.White
        Me.lblHeader.Appearance = Appearance1
        Me.lblHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHeader.InnerBorderPadding = New System.Drawing.Size(4, 0)
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(600, 20)
        Me.lblHeader.TabIndex = 1
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 20)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lvwDocuments)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.CtlDocEditor1)
        Me.SplitContainer1.Size = New System.Drawing.Size(600, 380)
        Me.SplitContainer1.SplitterDistance = 200
        Me.SplitContainer1.TabIndex = 0
        '
        'lvwDocuments
        '
        Me.lvwDocuments.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDocument, Me.colDate})
        Me.lvwDocuments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwDocuments.FullRowSelect = True
        Me.lvwDocuments.HideSelection = False
        Me.lvwDocuments.Location = New System.Drawing.Point(0, 0)
        Me.lvwDocuments.MultiSelect = False
        Me.lvwDocuments.Name = "lvwDocuments"
        Me.lvwDocuments.Size = New System.Drawing.Size(200, 380)
        Me.lvwDocuments.TabIndex = 0
        Me.lvwDocuments.UseCompatibleStateImageBehavior = False
        Me.lvwDocuments.View = System.Windows.Forms.View.Details
        '
        'colDocument
        '
        Me.colDocument.Width = 120
        '
        'colDate
        '
        Me.colDate.Width = 120
        '
        'CtlDocEditor1
        '
        Me.CtlDocEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlDocEditor1.Location = New System.Drawing.Point(0, 0)
        Me.CtlDocEditor1.Name = "CtlDocEditor1"
        Me.CtlDocEditor1.Size = New System.Drawing.Size(396, 380)
        Me.CtlDocEditor1.TabIndex = 0
        Me.CtlDocEditor1.WidthFieldTree = CType(160, Short)
        '
        'ctlTrainsetFolder
        '
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.lblHeader)
        Me.Name = "ctlTrainsetFolder"
        Me.Size = New System.Drawing.Size(600, 400)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
