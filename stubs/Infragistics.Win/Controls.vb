' Stand-in for a third-party Windows Forms control library (Infragistics.Win.*): label, button,
' check editor, progress bar and grid layout, on the Windows Forms controls of the same kind.
' A small working replacement with only the members part 004 calls; not the vendor's library.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Misc

    ''' <summary>A label drawn with its Appearance: gradient back colours, image, border.</summary>
    Public Class UltraLabel
        Inherits Label

        Private m_Appearance As Appearance
        Private m_BorderStyleOuter As UIElementBorderStyle

        Public Property Appearance() As Appearance
            Get
                If m_Appearance Is Nothing Then Appearance = New Appearance
                Return m_Appearance
            End Get
            Set(ByVal value As Appearance)
                If m_Appearance IsNot Nothing Then RemoveHandler m_Appearance.Changed, AddressOf OnAppearanceChanged
                m_Appearance = value
                If value IsNot Nothing Then AddHandler value.Changed, AddressOf OnAppearanceChanged
                Invalidate()
            End Set
        End Property

        Public Property BorderStyleOuter() As UIElementBorderStyle
            Get
                Return m_BorderStyleOuter
            End Get
            Set(ByVal value As UIElementBorderStyle)
                m_BorderStyleOuter = value
                Invalidate()
            End Set
        End Property

        Public Property InnerBorderPadding As Size
        Public Property WrapText As Boolean = True

        Private Sub OnAppearanceChanged(ByVal sender As Object, ByVal e As EventArgs)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim a As Appearance = m_Appearance
            Dim r As Rectangle = ClientRectangle
            Draw.FillBack(e.Graphics, a, r)
            Dim inner As Rectangle = Rectangle.Inflate(r, -1 - InnerBorderPadding.Width, -1 - InnerBorderPadding.Height)
            Dim img As Image = Draw.ImageOf(a, ImageList)
            If img IsNot Nothing Then
                e.Graphics.DrawImage(img, inner.Left, inner.Top + (inner.Height - img.Height) \ 2, img.Width, img.Height)
                inner = New Rectangle(inner.Left + img.Width + 3, inner.Top, inner.Width - img.Width - 3, inner.Height)
            End If
            Dim flags As TextFormatFlags = If(WrapText, TextFormatFlags.WordBreak, TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis)
            If a IsNot Nothing AndAlso a.TextVAlign = VAlign.Middle Then flags = flags Or TextFormatFlags.VerticalCenter
            Dim fore As Color = If(a Is Nothing OrElse a.ForeColor.IsEmpty, ForeColor, a.ForeColor)
            TextRenderer.DrawText(e.Graphics, Text, Font, inner, If(Enabled, fore, SystemColors.GrayText), flags)
            If m_BorderStyleOuter = UIElementBorderStyle.Solid Then
                Dim c As Color = If(a Is Nothing OrElse a.BorderColor.IsEmpty, SystemColors.ControlDark, a.BorderColor)
                Using p As New Pen(c)
                    e.Graphics.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
                End Using
            End If
        End Sub
    End Class

    ''' <summary>A push button (usable as a form's Accept or Cancel button) showing its Appearance's image.</summary>
    Public Class UltraButton
        Inherits Button

        Private m_Appearance As Appearance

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

        Private Sub OnAppearanceChanged(ByVal sender As Object, ByVal e As EventArgs)
            Image = Draw.ImageOf(m_Appearance, ImageList)
            ImageAlign = ContentAlignment.MiddleLeft
            TextImageRelation = If(Image Is Nothing, TextImageRelation.Overlay, TextImageRelation.ImageBeforeText)
        End Sub
    End Class

End Namespace

Namespace UltraWinEditors

    Public Class UltraCheckEditor
        Inherits CheckBox
    End Class

End Namespace

Namespace UltraWinProgressBar

    ''' <summary>A progress bar whose Value is kept between Minimum and Maximum.</summary>
    Public Class UltraProgressBar
        Inherits ProgressBar

        Public Shadows Property Value() As Integer
            Get
                Return MyBase.Value
            End Get
            Set(ByVal v As Integer)
                MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, v))
            End Set
        End Property
    End Class

End Namespace

Namespace UltraWinGrid

    ''' <summary>Only the grid's layout appearances, which part 004 colours.</summary>
    Public Class UltraGrid
        Inherits DataGridView

        Public ReadOnly Property DisplayLayout As New UltraGridLayout
    End Class

    Public Class UltraGridLayout
        Public ReadOnly Property Override As New UltraGridOverride
    End Class

    Public Class UltraGridOverride
        Public ReadOnly Property HeaderAppearance As New Appearance
        Public ReadOnly Property RowSelectorAppearance As New Appearance
    End Class

End Namespace
