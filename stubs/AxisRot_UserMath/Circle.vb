' Stand-in for the maker's AxisRot_UserMath.dll, written from its callers (the real DLL is not available).
Imports System.Math

Namespace AxisRot_UserMath

    Public Class Circle

        Public Property Cpt As Pnt = New Pnt()
        Public Property R As Double

        Public Sub New()
        End Sub

        Public Sub New(c As Pnt, r As Double)
            Cpt = New Pnt(c.X, c.Y)
            Me.R = r
        End Sub

        Public Sub New(x As Double, y As Double, r As Double)
            Cpt = New Pnt(x, y)
            Me.R = r
        End Sub

        ' Crossing points of the two circles; returns their count.
        ' Circles that do not reach each other give the middle point between the centres in both P1 and P2.
        Public Function Intsect(c As Circle, ByRef P1 As Object, ByRef P2 As Object) As Integer
            Dim dx As Double = c.Cpt.X - Cpt.X
            Dim dy As Double = c.Cpt.Y - Cpt.Y
            Dim d As Double = Sqrt(dx * dx + dy * dy)
            Dim eps As Double = 0.000000001 * Max(1.0, Max(R, c.R))
            If d < eps Then
                P1 = New Pnt(Cpt.X, Cpt.Y)
                P2 = New Pnt(Cpt.X, Cpt.Y)
                Return 0
            End If
            If d > R + c.R + eps OrElse d < Abs(R - c.R) - eps Then
                P1 = New Pnt(Cpt.X + dx / 2, Cpt.Y + dy / 2)
                P2 = New Pnt(Cpt.X + dx / 2, Cpt.Y + dy / 2)
                Return 0
            End If
            Dim ux As Double = dx / d
            Dim uy As Double = dy / d
            Dim a As Double = (d * d + R * R - c.R * c.R) / (2 * d)
            Dim h2 As Double = R * R - a * a
            Dim h As Double = If(h2 > 0, Sqrt(h2), 0.0)
            Dim bx As Double = Cpt.X + a * ux
            Dim by As Double = Cpt.Y + a * uy
            If h < eps Then
                P1 = New Pnt(bx, by)
                P2 = New Pnt(bx, by)
                Return 1
            End If
            P1 = New Pnt(bx - h * uy, by + h * ux)
            P2 = New Pnt(bx + h * uy, by - h * ux)
            Return 2
        End Function

    End Class

End Namespace
