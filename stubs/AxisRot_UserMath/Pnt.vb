' Stand-in for the maker's AxisRot_UserMath.dll, written from its callers (the real DLL is not available).
Imports System.Math

Namespace AxisRot_UserMath

    ' 2D point / vector.
    Public Class Pnt

        Public Property X As Double
        Public Property Y As Double

        Public Sub New()
        End Sub

        Public Sub New(x As Double, y As Double)
            Me.X = x
            Me.Y = y
        End Sub

        Public Function ang() As Double
            Return Atan2(Y, X)
        End Function

        Public Function Vect(p As Pnt) As Pnt
            Return p - Me
        End Function

        Public Function Leng() As Double
            Return Sqrt(X * X + Y * Y)
        End Function

        Public Function Leng(p As Pnt) As Double
            Return Sqrt((p.X - X) ^ 2 + (p.Y - Y) ^ 2)
        End Function

        ' Me takes p's values; a copy of the old Me is returned.
        Public Function Chgpnt(p As Pnt) As Pnt
            Dim old As New Pnt(X, Y)
            X = p.X
            Y = p.Y
            Return old
        End Function

        Public Shared Operator +(a As Pnt, b As Pnt) As Pnt
            Return New Pnt(a.X + b.X, a.Y + b.Y)
        End Operator

        Public Shared Operator -(a As Pnt, b As Pnt) As Pnt
            Return New Pnt(a.X - b.X, a.Y - b.Y)
        End Operator

        Public Shared Operator *(k As Double, a As Pnt) As Pnt
            Return New Pnt(k * a.X, k * a.Y)
        End Operator

    End Class

End Namespace
