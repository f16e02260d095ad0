Imports System.ComponentModel

''' <summary>
''' The "+" label that adds a new item to the list shown beside it. It darkens while the mouse is
''' over it and returns to the colour the designer gave it when the mouse leaves.
''' </summary>
Public Class AddLabel
    Inherits Label

    Private Shared ReadOnly _hoverColor As Color = Color.FromArgb(120, 120, 120)
    Private _normalColor As Color = Color.Empty

    Public Sub New(ByVal container As IContainer)
        MyClass.New()
        If container IsNot Nothing Then
            container.Add(Me)
        End If
    End Sub

    Public Sub New()
        MyBase.New()
        Cursor = Cursors.Hand
    End Sub

    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        If ForeColor <> _hoverColor Then _normalColor = ForeColor
        ForeColor = _hoverColor
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        If Not _normalColor.IsEmpty Then ForeColor = _normalColor
        MyBase.OnMouseLeave(e)
    End Sub
End Class
