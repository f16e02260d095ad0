''' <summary>
''' A thin separator line. The line takes the control's BackColor and runs along the longer side,
''' so a 495x1 control is a horizontal rule and a 1x40 control a vertical one.
''' </summary>
Public Class CustomLine
    Inherits Control

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.Selectable, False)
        TabStop = False
        BackColor = Color.FromArgb(204, 204, 204)
        Size = New Size(100, 1)
    End Sub

    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        ' The parent's colour shows around the line when the control is thicker than one pixel.
        If Parent IsNot Nothing AndAlso Parent.BackColor.A = 255 Then
            e.Graphics.Clear(Parent.BackColor)
        Else
            MyBase.OnPaintBackground(e)
        End If
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Try
            Using p As New Pen(BackColor, 1)
                If Width >= Height Then
                    Dim y As Integer = Height \ 2
                    e.Graphics.DrawLine(p, 0, y, Width, y)
                Else
                    Dim x As Integer = Width \ 2
                    e.Graphics.DrawLine(p, x, 0, x, Height)
                End If
            End Using
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
End Class
