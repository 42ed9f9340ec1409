' Holds one curve record: three integer flags, a centre, a radius, and start and end points in 3D.
' It projects the points to 2D, mirrors them, reverses them, converts them to arrays and text, and
' computes a length. Cpt2, Spt2 and Ept2 pick two coordinates according to Gheimen, and Leng uses
' them to measure the swept angle before adding a straight travel taken from out and Pmd. Xmirror,
' Ymirror and Reverse edit the points in place and toggle Gflag1 between 2 and 3 and Gflag2
' between 41 and 42, so mirroring twice restores those flags.
Imports System.Math

Public Class Data3x
    'Gflag1    = 0
    'Gflag2    = 0
    'Gheimen   = 17,18,19
    'Cpnt    Center Point
    'Rad     Radius
    'SPnt    Start Point
    'EPnt    End Point


    Private Gflag1 As Int32 = 0
    Private Gflag2 As Int32 = 0
    ''' <summary>
    ''' Gheimen selects the projection in Cpt2, Spt2 and Ept2 and the travel axis in Leng; only 18
    ''' and 19 have branches of their own, so the default 17 and any other value fall to the Pt
    ''' branch.
    ''' </summary>
    Private Gheimen As Int32 = 17
    Private Cpnt As New Pnt3D       'Center Point
    Private Rad As Double = 0.0#    'Radius
    Private SPnt As New Pnt3D       'Start Point
    Private EPnt As New Pnt3D       'End Point

    '
    '*****               プロパティ　定義
    '
    Public Property GFlg1() As Int32
        Get
            Return Gflag1
        End Get
        Set(ByVal value As Int32)
            Gflag1 = value
        End Set
    End Property

    '
    '*****               プロパティ　定義
    '
    Public Property GFlg2() As Int32
        Get
            Return Gflag2
        End Get
        Set(ByVal value As Int32)
            Gflag2 = value
        End Set
    End Property
    '
    '*****               プロパティ　定義
    '
    Public Property Heimen() As Int32
        Get
            Return Gheimen
        End Get
        Set(ByVal value As Int32)
            Gheimen = value
        End Set
    End Property
    '
    '*****               プロパティ　定義
    '
    Public Property Cpt() As Pnt3D
        Get
            Return Cpnt
        End Get
        Set(ByVal value As Pnt3D)
            Cpnt = value
        End Set
    End Property
    '
    '*****           プロパティ　定義　半径
    '
    Public Property R() As Double
        Get
            Return Rad
        End Get
        Set(ByVal value As Double)
            Rad = value
        End Set
    End Property
    '
    '*****               プロパティ　定義
    '
    Public Property Spt() As Pnt3D
        Get
            Return SPnt
        End Get
        Set(ByVal value As Pnt3D)
            SPnt = value
        End Set
    End Property
    '
    '*****               プロパティ　定義
    '
    Public Property Ept() As Pnt3D
        Get
            Return EPnt
        End Get
        Set(ByVal value As Pnt3D)
            EPnt = value
        End Set
    End Property

    '
    '
    '*****           Function     中心点を返す
    Public Function Cpt2() As Pnt
        Dim PT As Object = New Pnt
        ' With Gheimen 18 the 2D X comes from Z and the 2D Y from X; with 19, X comes from Y and Y
        ' from Z; otherwise the point's own Pt is returned. Spt2 and Ept2 use the same mapping, so
        ' all three agree when Leng combines them.
        If Gheimen = 18 Then
            PT.X = Cpnt.Z
            PT.Y = Cpnt.X
        ElseIf Gheimen = 19 Then
            PT.x = Cpnt.Y
            PT.y = Cpnt.Z
        Else
            PT = Cpnt.Pt
        End If
        Return PT
    End Function
    '
    '*****           Function     座標値を返す 開始点
    '
    Public Function Spt2() As Pnt
        Dim PT As Object = New Pnt
        If Gheimen = 18 Then
            PT.X = SPnt.Z
            PT.Y = SPnt.X
        ElseIf Gheimen = 19 Then
            PT.x = SPnt.Y
            PT.y = SPnt.Z
        Else
            PT = SPnt.Pt
        End If
        Return PT
    End Function
    '
    '*****           Function     座標値を返す 終点
    '
    Public Function Ept2() As Pnt
        Dim PT As Object = New Pnt
        If Gheimen = 18 Then
            PT.X = EPnt.Z
            PT.Y = EPnt.X
        ElseIf Gheimen = 19 Then
            PT.x = EPnt.Y
            PT.y = EPnt.Z
        Else
            PT = EPnt.Pt
        End If

        Return PT
    End Function
    '
    '*****           Subroutine       コピー処理
    '
    Public Sub Copy(ByVal Data1 As Data3x)
        ' Each field is taken through Data1's properties, and the three points are assigned as
        ' returned rather than through Pnt3D.Copy as Reverse does.
        Gflag1 = Data1.GFlg1
        Gflag2 = Data1.GFlg2
        Gheimen = Data1.Heimen
        Cpnt = Data1.Cpt
        Rad = Data1.R
        SPnt = Data1.Spt
        EPnt = Data1.Ept
    End Sub
    '
    '*****           Subroutine       Ｘ軸で折り返し変換
    '
    Public Sub Xmirror()

        SPnt.X = -SPnt.X
        EPnt.X = -EPnt.X
        ' The centre is negated only when Gflag1 is 2 or more, and then the flag swaps 2 and 3; a
        ' Gflag1 of 4 or more also becomes 2, while 0 and 1 stay unchanged.
        If Gflag1 >= 2 Then
            Cpnt.X = -Cpnt.X
            If Gflag1 = 2 Then
                Gflag1 = 3

            Else
                Gflag1 = 2
            End If
        End If

        ' Only 41 and 42 swap; any other Gflag2 value is kept.
        If Gflag2 = 41 Then
            Gflag2 = 42
        ElseIf Gflag2 = 42 Then
            Gflag2 = 41
        End If
    End Sub
    '
    '*****           Subroutine       Ｙ軸で折り返し変換
    '
    Public Sub Ymirror()

        SPnt.Y = -SPnt.Y
        EPnt.Y = -EPnt.Y
        ' Same centre and flag rules as Xmirror, applied to Y.
        If Gflag1 >= 2 Then
            Cpnt.Y = -Cpnt.Y
            If Gflag1 = 2 Then
                Gflag1 = 3

            Else
                Gflag1 = 2
            End If
        End If
        If Gflag2 = 41 Then
            Gflag2 = 42
        ElseIf Gflag2 = 42 Then
            Gflag2 = 41
        End If
    End Sub
    '
    '*****           Subroutine       始点と終点との逆変換処理
    '
    Public Sub Reverse()
        ' A temporary Pnt3D holds the start, so start and end can swap through Copy without losing
        ' either.
        Dim pt As New Pnt3D
        pt.Copy(SPnt)
        SPnt.Copy(EPnt)
        EPnt.Copy(pt)

        If Gflag1 >= 2 Then
            If Gflag1 = 2 Then
                Gflag1 = 3
            Else
                Gflag1 = 2
            End If
        End If
        ' Any Gflag2 above 40 becomes 40, and exactly 40 becomes 42 when NCO is 41 and 41
        ' otherwise; values below 40 are left alone.
        If Gflag2 > 40 Then
            Gflag2 = 40
        ElseIf Gflag2 = 40 Then
            If NCO = 41 Then
                Gflag2 = 42
            Else
                Gflag2 = 41
            End If
        End If

    End Sub


    ''' <summary>
    ''' Slot 0 of both arrays is not used; ij needs an upper bound of at least 3 and aa at least 10,
    ''' or an IndexOutOfRangeException is thrown. fromArray reads back the same layout.
    ''' </summary>
    Public Sub toArray(ByRef ij() As Int32, ByRef aa() As Double)
        ij(1) = Gflag1
        ij(2) = Gflag2
        ij(3) = Gheimen
        aa(1) = Cpnt.X
        aa(2) = Cpnt.Y
        aa(3) = Cpnt.Z
        aa(4) = Rad
        aa(5) = SPnt.X
        aa(6) = SPnt.Y
        aa(7) = SPnt.Z
        aa(8) = EPnt.X
        aa(9) = EPnt.Y
        aa(10) = EPnt.Z
    End Sub

    Public Sub fromArray(ByVal ij() As Int32, ByVal aa() As Double)
        Gflag1 = ij(1)
        Gflag2 = ij(2)
        Gheimen = ij(3)
        Cpnt.X = aa(1)
        Cpnt.Y = aa(2)
        Cpnt.Z = aa(3)
        Rad = aa(4)
        SPnt.X = aa(5)
        SPnt.Y = aa(6)
        SPnt.Z = aa(7)
        EPnt.X = aa(8)
        EPnt.Y = aa(9)
        EPnt.Z = aa(10)
    End Sub

    Public Function Dstring()
        Dim w As String
        ' Example: flags 2, 41, 17, centre (0 0 0), radius 5, start (5 0 0) and end (0 5 0) give
        ' "2 41 17 (0 0 0) 5 (5 0 0) (0 5 0) " with a trailing space.
        w = Gflag1.ToString & " " & Gflag2.ToString & " " & Gheimen.ToString & " (" _
            & Cpnt.X.ToString & " " & Cpnt.Y.ToString & " " & Cpnt.Z.ToString & ") " _
            & Rad.ToString & " ("
        w = w & SPnt.X.ToString & " " & SPnt.Y.ToString & " " & SPnt.Z.ToString _
            & ") (" & EPnt.X.ToString & " " & EPnt.Y.ToString & " " & EPnt.Z.ToString & ") "

        Return w
    End Function


    Public Function Leng()
        Dim Sp As Pnt
        Dim Ep As Pnt
        Dim Cp As Pnt
        Dim PAI As Double

        ' PAI holds a full turn.
        PAI = 2 * PI

        ' The ends are projected with the same Gheimen mapping and then taken relative to the
        ' centre, so their ang values give the start and end angles.
        Cp = Cpt2()
        Sp = Spt2()
        Ep = Ept2()
        '
        Dim a1 As Pnt = Sp - Cp
        Dim a2 As Pnt = Ep - Cp
        '
        Dim ds As Double = a1.ang
        Dim de As Double = a2.ang
        '
        de = de - ds
        '
        If Rad < 500.0# And Abs(de) < 0.0005 Then
            ' Nearly equal start and end angles on a radius under 500 count as a full circle
            ' rather than a zero sweep.
            de = PAI                              '----> full 2xPAI Rad
        ElseIf de < 0.0# And Gflag1 = 3 Then
            ' Gflag1 3 turns a negative sweep positive and Gflag1 2 turns a positive sweep
            ' negative by one full turn; other Gflag1 values keep the raw difference. Example: a
            ' sweep of -π/2 with Gflag1 3 becomes 3π/2.
            de = de + PAI
        ElseIf de > 0.0# And Gflag1 = 2 Then
            de = de - PAI
        End If

        Dim ang As Double
        ang = Abs(de)
        '
        '
        Dim temp As Double = Rad * ang
        Dim temp2 As Double
        ' The travel along the axis left out of the projection is joined to the arc as the two
        ' legs of a right triangle, so a zero travel returns just the arc length.
        If Gheimen = 18 Then
            temp2 = out(2) - Pmd(2)          'NCO の移動量
        ElseIf Gheimen = 19 Then
            temp2 = out(1) - Pmd(1)
        Else
            temp2 = out(3) - Pmd(3)
        End If
        Return Math.Sqrt(temp * temp + temp2 * temp2)
    End Function

End Class
