' Stand-in for the maker's AxisRot_UserMath.dll, written from its callers (the real DLL is not available).
Namespace AxisRot_UserMath

    ' Bounding box in X, Y, Z.
    Public Class Area

        Private mn(3) As Double
        Private mx(3) As Double
        Private used(3) As Boolean

        Public Sub New()
        End Sub

        Private Sub Widen(ax As Integer, v As Double)
            If Not used(ax) Then
                mn(ax) = v
                mx(ax) = v
                used(ax) = True
            Else
                If v < mn(ax) Then mn(ax) = v
                If v > mx(ax) Then mx(ax) = v
            End If
        End Sub

        Public Sub line(L As Line)
            Widen(1, L.SP.X)
            Widen(2, L.SP.Y)
            Widen(1, L.EP.X)
            Widen(2, L.EP.Y)
        End Sub

        ' Q as given by Arc.toArray: Q(1), Q(2) centre, Q(3) radius.
        Public Sub arc(Q() As Double)
            Widen(1, Q(1) - Q(3))
            Widen(1, Q(1) + Q(3))
            Widen(2, Q(2) - Q(3))
            Widen(2, Q(2) + Q(3))
        End Sub

        ' d is the main program's Data3x (late-bound).
        Public Sub D3(d As Object)
            Widen(1, CDbl(d.Spt.X))
            Widen(2, CDbl(d.Spt.Y))
            Widen(3, CDbl(d.Spt.Z))
            Widen(1, CDbl(d.Ept.X))
            Widen(2, CDbl(d.Ept.Y))
            Widen(3, CDbl(d.Ept.Z))
            If CInt(d.GFlg1) >= 2 Then
                Dim r As Double = CDbl(d.R)
                Dim c(3) As Double
                c(1) = CDbl(d.Cpt.X)
                c(2) = CDbl(d.Cpt.Y)
                c(3) = CDbl(d.Cpt.Z)
                Dim a1 As Integer = 1, a2 As Integer = 2
                Select Case CInt(d.Heimen)
                    Case 18
                        a1 = 3 : a2 = 1
                    Case 19
                        a1 = 2 : a2 = 3
                End Select
                Widen(a1, c(a1) - r)
                Widen(a1, c(a1) + r)
                Widen(a2, c(a2) - r)
                Widen(a2, c(a2) + r)
            End If
        End Sub

        ' xyz(1..3) minimum X Y Z, xyz(4..6) maximum.
        Public Sub GetAll(ByRef xyz() As Double)
            If xyz Is Nothing OrElse UBound(xyz) < 6 Then ReDim Preserve xyz(6)
            For i As Integer = 1 To 3
                If used(i) Then
                    xyz(i) = mn(i)
                    xyz(i + 3) = mx(i)
                Else
                    xyz(i) = 0
                    xyz(i + 3) = 0
                End If
            Next
        End Sub

    End Class

End Namespace
