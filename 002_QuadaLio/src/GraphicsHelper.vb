Imports System.Drawing.Drawing2D

Public Class GraphicsHelper

    ''' <summary>
    ''' Fills r with rounded corners of the given radius.
    ''' </summary>
    Public Shared Sub FillRoundedRectangle(ByVal g As Graphics, ByVal r As Rectangle, ByVal b As Brush, ByVal radius As Integer)
        Dim d As Integer = Math.Max(1, Math.Min(radius * 2, Math.Min(r.Width, r.Height)))
        Using path As New GraphicsPath()
            path.AddArc(r.X, r.Y, d, d, 180, 90)
            path.AddArc(r.Right - d, r.Y, d, d, 270, 90)
            path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
            path.AddArc(r.X, r.Bottom - d, d, d, 90, 90)
            path.CloseFigure()
            Dim mode As SmoothingMode = g.SmoothingMode
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.FillPath(b, path)
            g.SmoothingMode = mode
        End Using
    End Sub

End Class
