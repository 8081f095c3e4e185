' Stand-in for a third-party Windows Forms control library (Infragistics.Win.UltraWinStatusBar):
' a status bar with keyed text and progress panels, on a StatusStrip. A small working replacement
' with only the members part 004 calls; not the vendor's library.
Imports System.Drawing
Imports System.Windows.Forms

Namespace UltraWinStatusBar

    Public Enum PanelStyle
        Text
        Progress
    End Enum

    Public Class UltraStatusBar
        Inherits StatusStrip

        Public ReadOnly Property Panels As KeyedItems(Of UltraStatusPanel)

        Public Sub New()
            Panels = New KeyedItems(Of UltraStatusPanel)(Function(p) p.Key, AddressOf OnPanelsChanged)
            ShowItemToolTips = True
        End Sub

        Public Property SizeGripVisible() As DefaultableBoolean
            Get
                Return If(SizingGrip, DefaultableBoolean.True, DefaultableBoolean.False)
            End Get
            Set(ByVal value As DefaultableBoolean)
                SizingGrip = value <> DefaultableBoolean.False
            End Set
        End Property

        Private Sub OnPanelsChanged(ByVal panel As UltraStatusPanel)
            Items.Clear()
            For Each p As UltraStatusPanel In Panels
                Items.Add(p.Label)
            Next
        End Sub
    End Class

    ''' <summary>One panel: text with an image, or a progress bar with its label drawn over it.</summary>
    Public Class UltraStatusPanel
        Friend ReadOnly Label As New ToolStripStatusLabel
        Private m_Appearance As Appearance
        Private m_Style As PanelStyle
        Private m_Visible As Boolean = True

        Public Property Key As String

        Public Sub New()
            Label.AutoSize = False
            Label.TextAlign = ContentAlignment.MiddleLeft
            Label.ImageAlign = ContentAlignment.MiddleLeft
            Label.TextImageRelation = TextImageRelation.ImageBeforeText
            ProgressBarInfo = New ProgressBarInfo(Label)
            AddHandler Label.Paint, AddressOf PaintProgress
        End Sub

        Public Property Text() As String
            Get
                Return Label.Text
            End Get
            Set(ByVal value As String)
                Label.Text = value
            End Set
        End Property

        Public Property ToolTipText() As String
            Get
                Return Label.ToolTipText
            End Get
            Set(ByVal value As String)
                Label.ToolTipText = value
            End Set
        End Property

        Public Property Width() As Integer
            Get
                Return Label.Width
            End Get
            Set(ByVal value As Integer)
                Label.Width = value
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
                Label.Available = value
            End Set
        End Property

        Public Property Style() As PanelStyle
            Get
                Return m_Style
            End Get
            Set(ByVal value As PanelStyle)
                m_Style = value
                Label.Invalidate()
            End Set
        End Property

        Public Property Appearance() As Appearance
            Get
                If m_Appearance Is Nothing Then Appearance = New Appearance
                Return m_Appearance
            End Get
            Set(ByVal value As Appearance)
                If m_Appearance IsNot Nothing Then RemoveHandler m_Appearance.Changed, AddressOf OnAppearanceChanged
                m_Appearance = value
                If value IsNot Nothing Then AddHandler value.Changed, AddressOf OnAppearanceChanged
                OnAppearanceChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property ProgressBarInfo As ProgressBarInfo

        Private Sub OnAppearanceChanged(ByVal sender As Object, ByVal e As EventArgs)
            Label.Image = Draw.ImageOf(m_Appearance, Nothing)
        End Sub

        Private Sub PaintProgress(ByVal sender As Object, ByVal e As PaintEventArgs)
            If m_Style <> PanelStyle.Progress Then Return
            Dim info As ProgressBarInfo = ProgressBarInfo
            Dim r As New Rectangle(1, 2, Label.Width - 3, Label.Height - 5)
            e.Graphics.FillRectangle(SystemBrushes.Window, r)
            Dim range As Integer = info.Maximum - info.Minimum
            If range > 0 Then
                Dim part As Double = Math.Max(0, Math.Min(range, info.Value - info.Minimum)) / range
                e.Graphics.FillRectangle(SystemBrushes.Highlight, r.X, r.Y, CInt(r.Width * part), r.Height)
            End If
            e.Graphics.DrawRectangle(SystemPens.ControlDark, r)
            TextRenderer.DrawText(e.Graphics, info.Label, Label.Font, r, SystemColors.ControlText,
                TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
        End Sub
    End Class

    Public Class ProgressBarInfo
        Private ReadOnly m_Owner As ToolStripItem
        Private m_Minimum, m_Maximum, m_Value As Integer
        Private m_Label As String

        Friend Sub New(ByVal owner As ToolStripItem)
            m_Owner = owner
            m_Maximum = 100
        End Sub

        Public Property Minimum() As Integer
            Get
                Return m_Minimum
            End Get
            Set(ByVal v As Integer)
                m_Minimum = v
                m_Owner.Invalidate()
            End Set
        End Property

        Public Property Maximum() As Integer
            Get
                Return m_Maximum
            End Get
            Set(ByVal v As Integer)
                m_Maximum = v
                m_Owner.Invalidate()
            End Set
        End Property

        Public Property Value() As Integer
            Get
                Return m_Value
            End Get
            Set(ByVal v As Integer)
                m_Value = v
                m_Owner.Invalidate()
            End Set
        End Property

        Public Property Label() As String
            Get
                Return m_Label
            End Get
            Set(ByVal v As String)
                m_Label = v
                m_Owner.Invalidate()
            End Set
        End Property
    End Class

End Namespace
