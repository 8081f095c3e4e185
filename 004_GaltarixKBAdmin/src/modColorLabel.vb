' Module-wide colour palette derived from the system ActiveCaption colour. RefreshColors fills the
' public colour fields and caches the caption's R, G and B values, so it rebuilds the palette only
' when the caption colour changes. Each Refresh helper calls RefreshColors first and then applies
' the colours to one kind of control. As a result, callers never need to initialise the palette
' themselves. The label helpers swallow any exception, while the trackbar and grid helpers let
' exceptions propagate.
Option Strict Off
Option Explicit On 
Public Module modColorLabel
    ''' <summary>
    ''' The palette fields stay Color.Empty until RefreshColors has run once, and every helper below
    ''' reads them only after calling it.
    ''' </summary>
    Public BIG_LABEL_COL_BG_1 As Color
    Public BIG_LABEL_COL_BG_2 As Color
    Public SMALL_LABEL_COL_BG_1 As Color
    Public SMALL_LABEL_COL_BG_2 As Color
    Public LABEL_BORDER_COL As Color
    Public SPLITTER_BACK_COLOR As Color
    Public TRACKBAR_BACK_COLOR As Color
    Public ULTRAWINGRID_BACKCOLOR As Color
    Public ULTRAWINGRID_BACKCOLOR2 As Color

    ''' <summary>
    ''' Caption channels seen at the last rebuild. They start at 0, which is why the first-run check
    ''' also looks at BIG_LABEL_COL_BG_1.
    ''' </summary>
    Private m_LastActiveCaptionColorRed As Byte
    Private m_LastActiveCaptionColorBlue As Byte
    Private m_LastActiveCaptionColorGreen As Byte

    ''' <summary>
    ''' Holds the brush from the most recent RefreshWindowsLabel call. Each call disposes it and
    ''' replaces it.
    ''' </summary>
    Public BRUSH_GRADIENT As System.Drawing.Drawing2D.LinearGradientBrush

    ''' <summary>
    ''' Builds the palette once, then again only when the ActiveCaption colour has changed. Each
    ''' known theme is matched by exact R, G and B values. A caption colour that differs in any one
    ''' channel falls through to the default branch.
    ''' </summary>
    Public Sub RefreshColors()
        ' The IsEmpty test forces the first build. Without it, a caption of RGB 0,0,0 would match
        ' the zero-initialised cache and leave the palette empty. Each operand is evaluated
        ' because the condition uses And rather than AndAlso.
        If Not BIG_LABEL_COL_BG_1.IsEmpty And _
           m_LastActiveCaptionColorRed = System.Drawing.SystemColors.ActiveCaption.R And _
           m_LastActiveCaptionColorGreen = System.Drawing.SystemColors.ActiveCaption.G And _
           m_LastActiveCaptionColorBlue = System.Drawing.SystemColors.ActiveCaption.B Then
            Exit Sub
        End If

        If (System.Drawing.SystemColors.ActiveCaption.R = 139 And System.Drawing.SystemColors.ActiveCaption.G = 161 And System.Drawing.SystemColors.ActiveCaption.B = 105) Then
            ' Olive Green    
            BIG_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(165, 183, 123))
            ' RGB packs the values as R + G*256 + B*65536, and FromOle reads that OLE order back
            ' into a Color. For example, RGB(165,183,123) gives 165 + 46848 + 8060928 = 8107941.
            BIG_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(101, 124, 68))
            SMALL_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(242, 241, 228))
            SMALL_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(218, 218, 170))
            LABEL_BORDER_COL = System.Drawing.ColorTranslator.FromOle(RGB(96, 128, 88))
            SPLITTER_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(242, 241, 228))
            TRACKBAR_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(252, 252, 254))

            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(165, 183, 123))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(113, 135, 78))
        ElseIf System.Drawing.SystemColors.ActiveCaption.R = 192 And System.Drawing.SystemColors.ActiveCaption.G = 192 And System.Drawing.SystemColors.ActiveCaption.B = 192 Then
            ' Silver    
            BIG_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(166, 166, 190))
            BIG_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(114, 113, 147))
            SMALL_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(243, 243, 247))
            SMALL_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(216, 216, 230))
            LABEL_BORDER_COL = System.Drawing.ColorTranslator.FromOle(RGB(124, 124, 148))
            SPLITTER_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(243, 243, 247))
            TRACKBAR_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(252, 252, 254))

            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(166, 166, 190))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(122, 121, 153))
        ElseIf System.Drawing.SystemColors.ActiveCaption.R = 10 And System.Drawing.SystemColors.ActiveCaption.G = 36 And System.Drawing.SystemColors.ActiveCaption.B = 106 Then
            ' Hellgrau    
            BIG_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(128, 128, 128))
            BIG_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(128, 128, 128))
            SMALL_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(246, 245, 244))
            SMALL_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(214, 210, 202))
            LABEL_BORDER_COL = System.Drawing.ColorTranslator.FromOle(RGB(128, 128, 128))
            SPLITTER_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(212, 208, 200))
            ' This branch copies SystemColors.Control at the moment of the call instead of using a
            ' fixed value.
            TRACKBAR_BACK_COLOR = System.Drawing.SystemColors.Control

            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(94, 106, 151))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(14, 28, 93))
        ElseIf (System.Drawing.SystemColors.ActiveCaption.R = 0 And System.Drawing.SystemColors.ActiveCaption.G = 84 And System.Drawing.SystemColors.ActiveCaption.B = 227) Then
            ' Blau (Standard)
            BIG_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(86, 132, 212))
            BIG_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(16, 68, 157))
            SMALL_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(196, 218, 250))
            SMALL_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(160, 191, 245))
            LABEL_BORDER_COL = System.Drawing.ColorTranslator.FromOle(RGB(0, 45, 150))
            SPLITTER_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(196, 218, 250))
            TRACKBAR_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(250, 250, 250))

            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(94, 106, 151))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(14, 28, 93))
        Else ' default
            BIG_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(86, 132, 212))
            BIG_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(16, 68, 157))
            SMALL_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(196, 218, 250))
            SMALL_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(160, 191, 245))
            LABEL_BORDER_COL = System.Drawing.ColorTranslator.FromOle(RGB(0, 45, 150))
            SPLITTER_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(196, 218, 250))
            TRACKBAR_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(236, 233, 216))

            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(99, 109, 156))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(16, 28, 99))
        End If

        ' The cache is updated only after a full palette has been assigned, so the next call with
        ' the same caption returns early.
        m_LastActiveCaptionColorRed = System.Drawing.SystemColors.ActiveCaption.R
        m_LastActiveCaptionColorGreen = System.Drawing.SystemColors.ActiveCaption.G
        m_LastActiveCaptionColorBlue = System.Drawing.SystemColors.ActiveCaption.B
    End Sub

    ''' <summary>
    ''' Sets the trackbar's background colour only. There is no Try block, so exceptions reach the
    ''' caller.
    ''' </summary>
    Public Sub RefreshTrackBar(ByVal Trackbar As trackbar)
        RefreshColors()
        Trackbar.BackColor = TRACKBAR_BACK_COLOR
    End Sub

    ''' <summary>
    ''' Header and row selectors share one colour pair. The horizontal gradient style is set only on
    ''' the header appearance.
    ''' </summary>
    Public Sub RefreshUltraWinGrid(ByVal WinGrid As Infragistics.Win.UltraWinGrid.UltraGrid)
        RefreshColors()
        WinGrid.DisplayLayout.Override.HeaderAppearance.BackColor = ULTRAWINGRID_BACKCOLOR
        WinGrid.DisplayLayout.Override.HeaderAppearance.BackColor2 = ULTRAWINGRID_BACKCOLOR2
        WinGrid.DisplayLayout.Override.RowSelectorAppearance.BackColor = ULTRAWINGRID_BACKCOLOR
        WinGrid.DisplayLayout.Override.RowSelectorAppearance.BackColor2 = ULTRAWINGRID_BACKCOLOR2

        WinGrid.DisplayLayout.Override.HeaderAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    End Sub

    ''' <summary>
    ''' Draws a top-to-bottom gradient from BIG_LABEL_COL_BG_1 to BIG_LABEL_COL_BG_2 into a bitmap
    ''' of the label's size and sets it as the label's Image. With zero width or height, the brush
    ''' or bitmap constructor throws, the exception is swallowed, and the label keeps its old image.
    ''' </summary>
    Public Sub RefreshWindowsLabel(ByVal Label As Label)
        Dim Start, Ending As Point
        Dim Bitmap As Bitmap
        Dim oGraphic As Graphics
        Try
            RefreshColors()
            Start = New Point(0, 0)
            ' Start and end share x = 0, so the gradient runs vertically over the label's full
            ' height.
            Ending = New Point(0, Label.Height)
            ' The previous brush is disposed before it is replaced, so at most one brush is held
            ' at a time.
            If BRUSH_GRADIENT IsNot Nothing Then BRUSH_GRADIENT.Dispose()
            BRUSH_GRADIENT = New Drawing2D.LinearGradientBrush(Start, Ending, BIG_LABEL_COL_BG_1, BIG_LABEL_COL_BG_2)
            Bitmap = New Bitmap(Label.Width, Label.Height, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
            oGraphic = System.Drawing.Graphics.FromImage(Bitmap)
            oGraphic.FillRectangle(BRUSH_GRADIENT, New Rectangle(0, 0, Label.Width, Label.Height))
            ' Only the Graphics object is released here. The bitmap stays in use as the label's
            ' image.
            oGraphic.Dispose()
            Label.Image = Bitmap
        Catch ex As Exception

        End Try
        
    End Sub

    ''' <summary>
    ''' Applies the large-label gradient pair and the border colour. Any exception is swallowed, and
    ''' the label keeps whichever properties were already set.
    ''' </summary>
    Public Sub RefreshUltraLabel(ByVal Label As Infragistics.Win.Misc.UltraLabel)
        Try
            RefreshColors()
            Label.Appearance.BackColor = BIG_LABEL_COL_BG_1
            Label.Appearance.BackColor2 = BIG_LABEL_COL_BG_2
            Label.Appearance.BorderColor = LABEL_BORDER_COL
        Catch ex As Exception

        End Try
        
    End Sub

    ''' <summary>
    ''' Same as RefreshUltraLabel but with the lighter small-label pair. Both variants share
    ''' LABEL_BORDER_COL.
    ''' </summary>
    Public Sub RefreshUltraLabelSmall(ByVal Label As Infragistics.Win.Misc.UltraLabel)
        Try
            RefreshColors()
            Label.Appearance.BackColor = SMALL_LABEL_COL_BG_1
            Label.Appearance.BackColor2 = SMALL_LABEL_COL_BG_2
            Label.Appearance.BorderColor = LABEL_BORDER_COL
        Catch ex As Exception

        End Try
    End Sub

End Module
