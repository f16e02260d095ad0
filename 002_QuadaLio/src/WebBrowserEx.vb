Public Class WebBrowserEx
    Inherits WebBrowser

    Public Sub New()
        ' Double-buffered user painting reduces flicker on resize and allows a transparent back
        ' colour.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

End Class
