' Stand-in for the maker's AxisRot_UserMath.dll, written from its callers (the real DLL is not available).
Imports System.Math

Namespace AxisRot_UserMath

    ' Circular arc: hko 2 = G02 (clockwise), 3 = G03 (counter-clockwise).
    Public Class Arc

        Public Property Spt As Pnt = New Pnt()
        Public Property Ept As Pnt = New Pnt()
        Public Property Cpt As Pnt = New Pnt()
        Public Property R As Double
        Public Property hko As Integer

        Public Sub New()
        End Sub

        ' Angle from a1 to a2 going in hko's sense, 0 .. 2*pi.
        Private Function Turn(a1 As Double, a2 As Double) As Double
            Dim d As Double = If(hko = 2, a1 - a2, a2 - a1)
            If d < 0 Then d += 2 * PI
            If d >= 2 * PI Then d -= 2 * PI
            Return d
        End Function

        Private Function AngOf(p As Pnt) As Double
            Return Atan2(p.Y - Cpt.Y, p.X - Cpt.X)
        End Function

        Private Function IsFull() As Boolean
            Dim d As Double = Abs(AngOf(Ept) - AngOf(Spt))
            Return d < 0.0005 OrElse Abs(d - 2 * PI) < 0.0005
        End Function

        Private Function Sweep() As Double
            If IsFull() Then Return 2 * PI
            Return Turn(AngOf(Spt), AngOf(Ept))
        End Function

        ' True when p (on the circle) lies within the sweep from Spt to Ept.
        Friend Function OnSweep(p As Pnt) As Boolean
            Dim sw As Double = Sweep()
            If sw >= 2 * PI Then Return True
            Dim t As Double = Turn(AngOf(Spt), AngOf(p))
            Const eps As Double = 0.000001
            Return t <= sw + eps OrElse t >= 2 * PI - eps
        End Function

        Public Function Leng() As Double
            Return R * Sweep()
        End Function

        Public Sub Copy(A As Arc)
            Spt = New Pnt(A.Spt.X, A.Spt.Y)
            Ept = New Pnt(A.Ept.X, A.Ept.Y)
            Cpt = New Pnt(A.Cpt.X, A.Cpt.Y)
            R = A.R
            hko = A.hko
        End Sub

        Public Sub toArray(ByRef Q() As Double)
            If Q Is Nothing OrElse UBound(Q) < 8 Then ReDim Preserve Q(8)
            Q(1) = Cpt.X
            Q(2) = Cpt.Y
            Q(3) = R
            Q(4) = hko
            Q(5) = Spt.X
            Q(6) = Spt.Y
            Q(7) = Ept.X
            Q(8) = Ept.Y
        End Sub

        ' side 41 = left of travel, 42 = right of travel.
        Public Function offset(side As Integer, off As Double) As Arc
            Dim nr As Double
            If (hko = 3) = (side = 41) Then
                nr = R - off
            Else
                nr = R + off
            End If
            Dim a As New Arc()
            a.Cpt = New Pnt(Cpt.X, Cpt.Y)
            a.R = nr
            a.hko = hko
            a.Spt = Radial(Spt, nr)
            a.Ept = Radial(Ept, nr)
            Return a
        End Function

        Private Function Radial(p As Pnt, nr As Double) As Pnt
            Dim v As Pnt = p - Cpt
            Dim l As Double = v.Leng()
            If l = 0 Then Return New Pnt(Cpt.X + nr, Cpt.Y)
            Return Cpt + (nr / l) * v
        End Function

        ' Unit tangent at Spt (i=1) or Ept (i=2); j=2 along travel, j=1 against it.
        Public Function tanvec(i As Integer, j As Integer) As Pnt
            Dim p As Pnt = If(i = 2, Ept, Spt)
            Dim v As Pnt = p - Cpt
            Dim l As Double = v.Leng()
            If l = 0 Then Return New Pnt()
            Dim t As New Pnt(-v.Y / l, v.X / l)
            If hko = 2 Then t = -1.0 * t
            If j = 1 Then t = -1.0 * t
            Return t
        End Function

        ' Crossing of the two circles; Pb the one nearer to Me.Ept, Pc the other.
        ' 0 none, 1 touching, 4 Pb on both sweeps, 3 on one, 2 on neither.
        Public Function intAA(A As Arc, ByRef Pb As Object, ByRef Pc As Object) As Integer
            Dim c1 As New Circle(Cpt, R)
            Dim c2 As New Circle(A.Cpt, A.R)
            Dim p1 As Object = Nothing, p2 As Object = Nothing
            Dim n As Integer = c1.Intsect(c2, p1, p2)
            If n = 0 Then Return 0
            Dim q1 As Pnt = CType(p1, Pnt), q2 As Pnt = CType(p2, Pnt)
            If n = 1 Then
                Pb = New Pnt(q1.X, q1.Y)
                Pc = New Pnt(q1.X, q1.Y)
                Return 1
            End If
            If q2.Leng(Ept) < q1.Leng(Ept) Then
                Dim t As Pnt = q1 : q1 = q2 : q2 = t
            End If
            Pb = q1
            Pc = q2
            Dim k As Integer = 0
            If OnSweep(q1) Then k += 1
            If A.OnSweep(q1) Then k += 1
            Return 2 + k
        End Function

    End Class

End Namespace
