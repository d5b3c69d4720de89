' Draws each tab with the base skin painter in black text, then overlays a rounded-rectangle
' outline built from corner arcs of m_diameter size. Tabs that are neither hot nor selected also
' get a vertical white-to-border-colour gradient fill inside that outline.
Imports DevExpress.XtraTab.Drawing.SkinTabPagePainter
Imports DevExpress.XtraTab.Drawing
Imports System.Drawing
Imports DevExpress.Utils.Drawing
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraTab

Public Class MySkinTabPagePainter
    Inherits DevExpress.XtraTab.Drawing.SkinTabPagePainter


    Public Event ChangeTabPage()
    ''' <summary>
    ''' Width and height in pixels of each corner arc; a larger value gives rounder corners.
    ''' </summary>
    Public m_diameter As Integer = 9

    Protected Overrides Sub DrawTab(ByVal e As DevExpress.Utils.Drawing.ObjectInfoArgs)

        Dim dupe As New DevExpress.Utils.Drawing.ObjectInfoArgs()
        dupe = e
        ' Set before the base call so that the base painter draws the caption in black.
        CType(dupe, SkinTabPageObjectInfo).Appearance.ForeColor = Color.Black
        MyBase.DrawTab(dupe)

        Dim brColor As Color = CType(e, SkinTabPageObjectInfo).Appearance.BorderColor
        Dim brushCurrent As New SolidBrush(brColor)
        Dim pnCurrent As New Pen(brcolorSECTION)
        ' For tab bounds at (0,0) sized 82x20 this rectangle is 80 wide, so the corner arcs sit at
        ' (0,0), (71,0), (71,11) and (0,11).
        Dim rcBounds As New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width - 2, e.Bounds.Height)
        Dim arc As New RectangleF(rcBounds.Location, New SizeF(m_diameter, m_diameter))
        Dim path As New GraphicsPath()


        ' Corners are added clockwise from the top-left, and the path joins each arc to the next
        ' with a straight edge. The last arc returns to the top-left to close the shape.
        path.AddArc(arc, 180, 90)
        arc.X = rcBounds.Right - m_diameter
        path.AddArc(arc, 270, 90)
        arc.Y = rcBounds.Bottom - m_diameter
        path.AddArc(arc, 0, 90)
        arc.X = rcBounds.Left
        path.AddArc(arc, 90, 90)
        arc.Y = rcBounds.Top
        path.AddArc(arc, 180, 90)
        ' Hot and selected tabs keep the background from the base skin; only the outline is drawn
        ' over them.
        If e.State <> DevExpress.Utils.Drawing.ObjectState.Hot AndAlso e.State <> DevExpress.Utils.Drawing.ObjectState.Selected Then
            Dim gradient As New LinearGradientBrush(e.Bounds, Color.White, brColor, 90.0F, True)
            e.Graphics.FillPath(gradient, path)
            gradient.Dispose()
        End If

        e.Graphics.DrawPath(pnCurrent, path)
        brushCurrent.Dispose()
        pnCurrent.Dispose()
        path.Dispose()

    End Sub

End Class
