' Stand-in for the maker's AxisRot_UserMath.dll, written from its callers (the real DLL is not available).
Imports System.Math

Namespace AxisRot_UserMath

    ' Straight segment from SP to EP.
    Public Class Line

        Public Property SP As Pnt = New Pnt()
        Public Property EP As Pnt = New Pnt()

        Public Sub New()
        End Sub

        Public Sub New(sp As Pnt, ep As Pnt)
            Me.SP = New Pnt(sp.X, sp.Y)
            Me.EP = New Pnt(ep.X, ep.Y)
        End Sub

        Public Sub New(x1 As Double, y1 As Double, x2 As Double, y2 As Double)
            SP = New Pnt(x1, y1)
            EP = New Pnt(x2, y2)
        End Sub

        Public Function Leng() As Double
            Return SP.Leng(EP)
        End Function

        ' Unit vector from SP to EP.
        Public Function Init() As Pnt
            Dim l As Double = Leng()
            If l = 0 Then Return New Pnt()
            Return New Pnt((EP.X - SP.X) / l, (EP.Y - SP.Y) / l)
        End Function

        ' 1 when p is left of SP->EP, 2 otherwise.
        Public Function RorL(p As Pnt) As Integer
            Dim c As Double = (EP.X - SP.X) * (p.Y - SP.Y) - (EP.Y - SP.Y) * (p.X - SP.X)
            Return If(c > 0, 1, 2)
        End Function

        ' Parallel line at distance off; side 1 = left (G41), 2 = right (G42).
        Public Function Para(side As Integer, off As Double) As Line
            Dim u As Pnt = Init()
            Dim n As New Pnt(-u.Y, u.X)
            If side = 2 Then n = -1.0 * n
            Return New Line(SP + off * n, EP + off * n)
        End Function

        Public Sub toArray(ByRef Q() As Double)
            If Q Is Nothing OrElse UBound(Q) < 4 Then ReDim Preserve Q(4)
            Q(1) = SP.X
            Q(2) = SP.Y
            Q(3) = EP.X
            Q(4) = EP.Y
        End Sub

        Public Sub Copy(L As Line)
            SP = New Pnt(L.SP.X, L.SP.Y)
            EP = New Pnt(L.EP.X, L.EP.Y)
        End Sub

        ' Lengthen by d at SP (iend 1) or at EP (iend 2).
        Public Sub expand(iend As Integer, d As Double)
            Dim u As Pnt = Init()
            If iend = 1 Then
                SP = SP - d * u
            Else
                EP = EP + d * u
            End If
        End Sub

        ' Reversed line.
        Public Shared Operator -(L As Line) As Line
            Return New Line(L.EP, L.SP)
        End Operator

        ' Signed distance of a.EP from the infinite line b, positive on b's left.
        Public Shared Operator /(a As Line, b As Line) As Double
            Dim u As Pnt = b.Init()
            Return u.X * (a.EP.Y - b.SP.Y) - u.Y * (a.EP.X - b.SP.X)
        End Operator

        ' Parameter of p along the segment (0 at SP, 1 at EP).
        Private Function Param(p As Pnt) As Double
            Dim dx As Double = EP.X - SP.X, dy As Double = EP.Y - SP.Y
            Dim l2 As Double = dx * dx + dy * dy
            If l2 = 0 Then Return 0
            Return ((p.X - SP.X) * dx + (p.Y - SP.Y) * dy) / l2
        End Function

        Private Shared Function InUnit(t As Double) As Boolean
            Const eps As Double = 0.000000001
            Return t >= -eps AndAlso t <= 1 + eps
        End Function

        ' Crossing of the two infinite lines.
        ' abd: 0 parallel, 4 on both segments, 3 on exactly one, 2 on neither.
        Public Sub intsec(L As Line, ByRef Pa As Object, ByRef abd As Integer, ByRef bc As Double, ByRef bd As Double)
            Dim d1x As Double = EP.X - SP.X, d1y As Double = EP.Y - SP.Y
            Dim d2x As Double = L.EP.X - L.SP.X, d2y As Double = L.EP.Y - L.SP.Y
            Dim den As Double = d1x * d2y - d1y * d2x
            Dim scale As Double = Sqrt((d1x * d1x + d1y * d1y) * (d2x * d2x + d2y * d2y))
            If scale = 0 OrElse Abs(den) <= 0.000000000001 * scale Then
                abd = 0
                Return
            End If
            Dim wx As Double = L.SP.X - SP.X, wy As Double = L.SP.Y - SP.Y
            bc = (wx * d2y - wy * d2x) / den
            bd = (wx * d1y - wy * d1x) / den
            Pa = New Pnt(SP.X + bc * d1x, SP.Y + bc * d1y)
            abd = 2
            If InUnit(bc) Then abd += 1
            If InUnit(bd) Then abd += 1
        End Sub

        ' The infinite line against the arc's circle; Pb the crossing nearer to Me.EP, Pc the other.
        ' 0 none, 1 touching, 4 Pb on both segment and arc sweep, 3 on exactly one, 2 on neither.
        Public Function intLA(A As Arc, ByRef Pb As Object, ByRef Pc As Object) As Integer
            Dim u As Pnt = Init()
            Dim w As Pnt = A.Cpt - SP
            Dim s As Double = w.X * u.X + w.Y * u.Y
            Dim dist As Double = u.X * w.Y - u.Y * w.X
            Dim f As New Pnt(SP.X + s * u.X, SP.Y + s * u.Y)
            Dim h2 As Double = A.R * A.R - dist * dist
            Dim eps As Double = 0.000000001 * Max(1.0, A.R)
            If h2 < -eps * Max(1.0, A.R) Then Return 0
            Dim h As Double = If(h2 > 0, Sqrt(h2), 0.0)
            If h < eps Then
                Pb = New Pnt(f.X, f.Y)
                Pc = New Pnt(f.X, f.Y)
                Return 1
            End If
            Dim q1 As New Pnt(f.X + h * u.X, f.Y + h * u.Y)
            Dim q2 As New Pnt(f.X - h * u.X, f.Y - h * u.Y)
            If q2.Leng(EP) < q1.Leng(EP) Then
                Dim t As Pnt = q1 : q1 = q2 : q2 = t
            End If
            Pb = q1
            Pc = q2
            Dim k As Integer = 0
            If InUnit(Param(q1)) Then k += 1
            If A.OnSweep(q1) Then k += 1
            Return 2 + k
        End Function

    End Class

End Namespace
