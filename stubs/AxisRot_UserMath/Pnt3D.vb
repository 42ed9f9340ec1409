' Stand-in for the maker's AxisRot_UserMath.dll, written from its callers (the real DLL is not available).
Namespace AxisRot_UserMath

    ' 3D point.
    Public Class Pnt3D

        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double

        Public Sub New()
        End Sub

        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub

        Public ReadOnly Property Pt As Pnt
            Get
                Return New Pnt(X, Y)
            End Get
        End Property

        Public Sub Copy(p As Pnt3D)
            X = p.X
            Y = p.Y
            Z = p.Z
        End Sub

        Public Sub toArray(ByRef Q() As Double)
            If Q Is Nothing OrElse UBound(Q) < 3 Then ReDim Preserve Q(3)
            Q(1) = X
            Q(2) = Y
            Q(3) = Z
        End Sub

    End Class

End Namespace
