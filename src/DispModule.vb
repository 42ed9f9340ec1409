' Holds the shared state and routines of an NC-program viewer and converter. It parses G-code
' blocks into the igx and out arrays and turns them into lines and arcs, with optional G41/G42
' offset. It writes those entities as text records to Ssw and into Area1, draws them through a 3D
' rotation onto grp, and estimates machining time and path length. Parsing runs Tka62 into mdfy
' and xyzijr, and needs ncLen set to the block length first; tk300 and tk300x then hold each
' entity for one block so tk400 can shape its corner before it is written. Drawing needs rot3dp to
' fill vm, MaxMinArea to fill xy and xyz, and setscale to fill Scal, xp and yp before GoLine and
' the arc, arrow and grid routines run.
Option Strict Off
Imports System.Math
Imports System.Drawing.Drawing2D


Module DispModule
    '表示画面の座標（１７．７．４）
    'ＸーＧ１９、YーG17、ZーG18
    '補間計算
    Public grp As Drawing.Graphics
    ''' <summary>
    ''' grp is the drawing surface for every drawing routine here. Scal is pixels per model unit,
    ''' and xp, yp are the screen position of the rotated origin. setscale sets all three, and every
    ''' projection computes screen x = xp + x·Scal and screen y = yp - y·Scal, so model y grows
    ''' upward on screen.
    ''' </summary>
    Public Scal As Double, xp As Double, yp As Double
    ''' <summary>
    ''' Declared without a type, so it is an Object whose members bind late under Option Strict Off.
    ''' GoLine always draws with whatever pen this field holds at the moment of the call, which is
    ''' why the grid, axis and circle routines reassign it before drawing.
    ''' </summary>
    Public myPen = New Drawing.Pen(Color.White, 1)      'To draw COntour 6 May
    ''' <summary>
    ''' GoLineD switches this pen to a dashed style on every segment it draws.
    ''' </summary>
    Public myPenD = New Drawing.Pen(Color.BlueViolet, 2)      'To draw tool path  19 July
    ''' <summary>
    ''' dspCir swaps this pen in while it draws a circle and then restores the earlier myPen.
    ''' </summary>
    Public myPenC = New Drawing.Pen(Color.Yellow, 1)      'To draw Circle 8 Arp
    ''' <summary>
    ''' dspCir stores the active myPen here; the pen created here is replaced on the first dspCir
    ''' call.
    ''' </summary>
    Public myPenBack = New Drawing.Pen(Color.White, 1)      'To draw Circle 8 Arp
    ''' <summary>
    ''' Length of the block being parsed. mdfy, xyzijr and Tka62 stop at this index rather than at
    ''' the string's own length, so callers set it to Len(line) before calling Tka62.
    ''' </summary>
    Public ncLen As Integer
    ''' <summary>
    ''' Reader for the NC file opened by the GetNcTime functions, which close it before they return.
    ''' </summary>
    Public Ssr As System.IO.StreamReader    '8 Sep
    ''' <summary>
    ''' Output stream for the entity records written by PlotWrite, PlotWrite3D, PlotWriteL,
    ''' PlotWriteL2, arplt and arplt3D; it must be open before tk300 or tk300x runs.
    ''' </summary>
    Public Ssw As System.IO.StreamWriter    '8 Sep
    ''' <summary>
    ''' Heights of recent block ends, shifted by tk300 as oz ← az ← bz ← out(3). For the current
    ''' entity, az is its start height and bz its end; oz is the start height of the previous
    ''' entity, so records for that entity use oz to az.
    ''' </summary>
    Public az As Double, bz As Double, oz As Double
    ''' <summary>
    ''' Offset phase: 0 none, 1 G41/G42 seen with the entry move still held, 2 offset path active.
    ''' tk300 and tk300x move it 0→1→2 and back to 0 on G40.
    ''' </summary>
    Public iofc As Integer
    ''' <summary>
    ''' Rapid rates per axis per minute; the GetNcTime functions divide them by 60, so a zero rate
    ''' with motion on that axis gives an infinite rapid time.
    ''' </summary>
    Public FastX As Integer, FastY As Integer, FastZ As Integer
    Public FastXs As Double, FastYs As Double, FastZs As Double
    ''' <summary>
    ''' Fixed time added to each counted rapid move (G00Hosei) or feed move, lines and arcs alike
    ''' (G01Hosei).
    ''' </summary>
    Public G00Hosei As Double, G01Hosei As Double
    ''' <summary>
    ''' Accumulated time: NcTime is the total, NcTime0 the rapid part and NcTime1 the feed part.
    ''' NcLeng, NcLeng0 and NcLeng1 split path length the same way. Times are in seconds when rates
    ''' and F are given per minute.
    ''' </summary>
    Public NcTime As Double, NcTime1 As Double, NcTime0 As Double
    Public NcLeng As Double, NcLeng1 As Double, NcLeng0 As Double
    ''' <summary>
    ''' Receives every entity that the record writers put into Ssw, through its line, Line, arc and
    ''' D3 calls.
    ''' </summary>
    Public Area1 = New Area()
    ''' <summary>
    ''' LL1 and AA1 hold the previous programmed line or arc, LL2 and AA2 the current one; OL1, OA1,
    ''' OL2 and OA2 are their offset versions. tk300 fills the *2 set, lets tk400 trim the *1 set,
    ''' writes the *1 entity and then copies *2 into *1, so each entity leaves one block late.
    ''' </summary>
    Public LL1 = New Line()
    Public AA1 = New Arc()
    Public LL2 = New Line()
    Public AA2 = New Arc()
    Public OL1 = New Line()
    Public OA1 = New Arc()
    Public OL2 = New Line()
    Public OA2 = New Arc()
    ''' <summary>
    ''' 3D counterparts used by tk300x: AD1 and AD2 are the previous and current programmed
    ''' entities, and BD1 and BD2 are what gets written. BD is always a copy of AD because tk300x
    ''' shifts nothing.
    ''' </summary>
    Public AD1 = New Data3x()
    Public AD2 = New Data3x()
    Public BD1 = New Data3x()
    Public BD2 = New Data3x()
    ''' <summary>
    ''' Active plane as its G number, 17, 18 or 19. It selects which coordinate pair trarc3D reads
    ''' I, J, K from and which arc-length routine the GetNcTime functions call.
    ''' </summary>
    Public Cheimen As Integer = 17
    ''' <summary>
    ''' Reference point for the grid, axis lines and axis symbol drawn by carln, carln2, cenln and
    ''' zahyokei; the GetNcTime functions reset it to the origin.
    ''' </summary>
    Public hpp(3) As Double
    ''' <summary>
    ''' xyz(1..3) and xyz(4..6) are the lower and upper box corners, filled by GetAll in MaxMinArea
    ''' and read by the grid routines. bxy is the pivot that gorot subtracts before rotating. vm is
    ''' the 3x3 rotation matrix, stored row by row in vm(1..9).
    ''' </summary>
    Public xyz(9) As Double, bxy(3) As Double, vm(9) As Double
    ''' <summary>
    ''' Builds vm from up to six rotations taken in order. Starting from identity, each entry whose
    ''' ia(j) is 1 to 3 premultiplies vm by its matrix, so the final vm applies ia(1) first. The
    ''' first code outside 1..3 ends the list, so ia and ang need slots up to 6 unless an earlier
    ''' entry ends it. Angles are in degrees.
    ''' </summary>
    Public Sub rot3dp(ByVal ia As Integer(), ByVal ang As Double())
        '3次元回転  Pにて
        ' ia(1),ang(1)  x rotation   ,  ia(2),ang(2)  y rotation , ia(3), ang(3)  z rotation 
        '
        Dim i1 As Integer, i2 As Integer, j As Integer, lp1 As Integer, k As Integer
        Dim r As Double
        Dim uv(9) As Double, ur(9) As Double, vn(27) As Double
        '1: i is base
        '2: j is base
        '3: k is base
        For i1 = 1 To 9             'init vm
            ' vm starts as identity, so an empty list leaves points unrotated apart from the bxy
            ' shift.
            vm(i1) = 0
        Next

        vm(1) = 1
        vm(5) = 1
        vm(9) = 1
        '
        For i1 = 1 To 27                'init
            vn(i1) = 0
        Next
        ' vn keeps the three candidate matrices in blocks 1-9, 10-18 and 19-27. Entries that are
        ' never written stay 0, so each block is a complete matrix once its five entries are set.
        For j = 1 To 6
            ' Any code outside 1..3, such as 0 in an unused slot, ends the sequence.
            If ia(j) < 1 Or ia(j) > 3 Then Exit For     'error
            ' Degrees to radians, for example 90 becomes π/2.
            r = ang(j) * PI / 180
            ' Code 1 mixes the first and second components and keeps the third: rows (cos, -sin,
            ' 0), (sin, cos, 0), (0, 0, 1).
            If ia(j) = 1 Then    '2DR plane x-rotation
                vn(1) = Cos(r)   '           1               0               0
                vn(2) = -Sin(r)  'mat.vn  =  0             cos(r)         -sin(r)
                vn(4) = Sin(r)   '           0             sin(r)          cos(r)
                vn(5) = Cos(r)
                vn(9) = 1
            ElseIf ia(j) = 2 Then    '2DR plane y-rotation
                ' Code 2 mixes the first and third components: rows (cos, 0, -sin), (0, 1, 0),
                ' (sin, 0, cos).
                vn(10) = Cos(r)  '            cos(r)          0            sin(r)
                vn(12) = -Sin(r) 'mat.vn  =      0            1              0
                vn(14) = 1       '          -sin(r)          0           cos(r)
                vn(16) = Sin(r)
                vn(18) = Cos(r)
            Else                     '2DR plane z-rotation
                ' Code 3 mixes the second and third components and keeps the first: rows (1, 0,
                ' 0), (0, cos, -sin), (0, sin, cos).
                vn(19) = 1
                vn(23) = Cos(r)
                vn(24) = -Sin(r)
                vn(26) = Sin(r)
                vn(27) = Cos(r)
            End If
            ' Start of the chosen block: code 1 gives 1, code 2 gives 10, code 3 gives 19.
            k = ia(j) * 9 - 8                           'j=1:1-9,j=2:10-18,j=3:19-27

            lp1 = 1
            For i2 = k To k + 8
                uv(lp1) = vn(i2)
                lp1 = lp1 + 1
            Next

            'ur(3x3)=uv(3x3)*vm(3x3)
            For i1 = 1 To 7 Step 3
                For i2 = 1 To 3
                    ' Row-major product, where element (r,c) sits at 3(r-1)+c and ur(r,c) is row r
                    ' of uv times column c of vm. Because uv is on the left, the new rotation
                    ' follows the earlier ones. Example: a single code 1 at 90° gives vm =
                    ' (0,-1,0; 1,0,0; 0,0,1), which sends (1,0,0) to (0,1,0).
                    ur(i1 + i2 - 1) = uv(i1) * vm(i2) + uv(i1 + 1) * vm(i2 + 3) + uv(i1 + 2) * vm(i2 + 6)
                Next
            Next

            ' Copied back only after the full product, because every ur element reads the old vm.
            For i1 = 1 To 9                             'vm<-ur
                vm(i1) = ur(i1)
            Next


        Next
    End Sub

    ''' <summary>
    ''' Moves a point into view space in place: it subtracts the pivot bxy, then multiplies by vm.
    ''' The caller's array is overwritten, so routines that must keep their input, such as GoLine,
    ''' pass a copy. Only indexes 1 to 3 are used.
    ''' </summary>
    Public Sub gorot(ByRef axyz As Double())
        Dim hpz(3) As Double, qpz(3) As Double
        Dim i1 As Integer, j As Integer
        '
        For i1 = 1 To 3
            hpz(i1) = axyz(i1) - bxy(i1)
        Next

        j = 1
        ' Each step takes one row of vm, starting at index 1, 4 or 7, against the shifted point.
        For i1 = 1 To 7 Step 3
            qpz(j) = vm(i1) * hpz(1) + vm(i1 + 1) * hpz(2) + vm(i1 + 2) * hpz(3)
            j = j + 1
        Next


        For i1 = 1 To 3
            axyz(i1) = qpz(i1)
        Next

    End Sub
    ''' <summary>
    ''' Same transform as gorot, but on three scalar ByRef coordinates instead of an array.
    ''' </summary>
    Public Sub gorot2(ByRef axyz1 As Double, ByRef axyz2 As Double, ByRef axyz3 As Double)
        Dim hpz(3) As Double, qpz(3) As Double
        Dim i1 As Integer, j As Integer
        '
        hpz(1) = axyz1 - bxy(1)
        hpz(2) = axyz2 - bxy(2)
        hpz(3) = axyz3 - bxy(3)
        '
        j = 1
        For i1 = 1 To 7 Step 3
            qpz(j) = vm(i1) * hpz(1) + vm(i1 + 1) * hpz(2) + vm(i1 + 2) * hpz(3)
            j = j + 1
        Next

        axyz1 = qpz(1)
        axyz2 = qpz(2)
        axyz3 = qpz(3)

    End Sub
    ''' <summary>
    ''' Screen-plane bounds after rotation: xy(1) and xy(2) are the minimum x and y, xy(3) and xy(4)
    ''' the maximum, and xy(5) and xy(6) the width and height. setscale reads them.
    ''' </summary>
    Public xy(6) As Double
    ''' <summary>
    ''' Widens the bounds to include the rotated point a. Because it only widens, the caller must
    ''' reset xy before the first point, as MaxMinArea does. Width and height are recomputed after
    ''' each point.
    ''' </summary>
    Sub MaxMn2(ByVal a As Double())
        '3ジュウガゾウ NO XOU SAIDAI SYOUSOU MITOMEHARI

        If a(1) < xy(1) Then xy(1) = a(1)   'xy(1)= x min
        If a(1) > xy(3) Then xy(3) = a(1)   'xy(3)= x Max
        If a(2) < xy(2) Then xy(2) = a(2)   'xy(2)= y min
        If a(2) > xy(4) Then xy(4) = a(2)   'xy(4)= y max

        xy(5) = xy(3) - xy(1)       '(5)Xmd=xy(5) x margin
        xy(6) = xy(4) - xy(2)       '(6)Ymg=xy(6) y margin
    End Sub
    ''' <summary>
    ''' Finds the screen-plane bounding box of the model. It takes the two corners from ax into xyz,
    ''' rotates each of the eight corner combinations with gorot and feeds them to MaxMn2. bxy and
    ''' vm must be set first.
    ''' </summary>
    Sub MaxMinArea(ByVal ax As Area)
        '3ジュウガゾウ       'project on plane
        Dim axyz(3) As Double

        ' The starting bounds of ±10000 are inverted so that the first point replaces them. A
        ' model lying wholly beyond 10000 on one screen axis keeps 10000 as one of its bounds.
        xy(1) = 10000 : xy(2) = 10000
        xy(3) = -10000 : xy(4) = -10000
        xy(5) = 0 : xy(6) = 0
        ' GetAll fills the module-level xyz, which the grid routines read later, so this call also
        ' sets their range.
        ax.GetAll(xyz)

        ' x comes from xyz(1) or xyz(4), y from xyz(2) or xyz(5), and z from xyz(3) or xyz(6); the
        ' eight blocks below visit every combination.
        axyz(1) = xyz(1) : axyz(2) = xyz(2) : axyz(3) = xyz(3)   '123 ok

        gorot(axyz)
        MaxMn2(axyz)

        axyz(1) = xyz(1) : axyz(2) = xyz(2) : axyz(3) = xyz(6)   '  126 ok
        gorot(axyz)
        MaxMn2(axyz)

        axyz(1) = xyz(1) : axyz(2) = xyz(5) : axyz(3) = xyz(6)   '  156 ok
        gorot(axyz)
        MaxMn2(axyz)

        axyz(1) = xyz(1) : axyz(2) = xyz(5) : axyz(3) = xyz(3)   ' 153 ok
        gorot(axyz)
        MaxMn2(axyz)
        '                       426
        axyz(1) = xyz(4) : axyz(2) = xyz(2) : axyz(3) = xyz(6)
        gorot(axyz)
        MaxMn2(axyz)
        '                       423
        axyz(1) = xyz(4) : axyz(2) = xyz(2) : axyz(3) = xyz(3)
        gorot(axyz)
        MaxMn2(axyz)
        '                       453 ok      
        axyz(1) = xyz(4) : axyz(2) = xyz(5) : axyz(3) = xyz(3)
        gorot(axyz)
        MaxMn2(axyz)
        '                       456 ok
        axyz(1) = xyz(4) : axyz(2) = xyz(5) : axyz(3) = xyz(6)
        gorot(axyz)
        MaxMn2(axyz)

    End Sub
    ''' <summary>
    ''' Fits the xy box into a Pwidth by Pheight panel. Scal is the smaller of the two axis ratios
    ''' times sclp, and xp, yp put the box center at the panel center. Example: an 800×600 panel
    ''' with sclp 0.9 and x -50..150, y 0..100 gives ratios 3.6 and 5.4, so Scal is 3.6. The center
    ''' is (50, 50), xp is 220 and yp is 480, so (50, 50) lands on pixel (400, 300).
    ''' </summary>
    Sub setscale(ByVal Pwidth As Integer, ByVal Pheight As Integer, ByVal sclp As Double)
        Dim xp0 As Integer, yp0 As Integer
        Dim scl1 As Double, scl2 As Double, xc As Double, yc As Double
        ' Half sizes are rounded to whole pixels when they are stored as Integer.
        xp0 = Pwidth / 2
        yp0 = Pheight / 2
        ' A zero width or height divides a Double by zero and gives an infinite ratio, so the
        ' other axis decides the scale.
        scl1 = (Pwidth * sclp) / xy(5)      '100%
        scl2 = (Pheight * sclp) / xy(6)     '100%
        If scl1 < scl2 Then
            Scal = scl1
        Else
            Scal = scl2
        End If
        xc = (xy(1) + xy(3)) / 2
        yc = (xy(2) + xy(4)) / 2

        xp = xp0 - xc * Scal
        ' Plus sign because screen y grows downward; the projection subtracts y·Scal from yp.
        yp = yp0 + yc * Scal
    End Sub
    ''' <summary>
    ''' Draws the 3D segment P1–P2 with the current myPen. Both ends are copied, rotated by gorot
    ''' and projected to whole pixels, and a segment that collapses to one pixel is skipped. Any
    ''' exception, for example grp not set, is shown in a message box and the routine returns.
    ''' </summary>
    Sub GoLine(ByVal P1 As Double(), ByVal P2 As Double())
        '3次元回転  x,y,z 座標にて
        Try
            Dim i1 As Integer
            Dim Q1(3) As Double, Q2(3) As Double
            Dim R1 As Integer, R2 As Integer, R3 As Integer, R4 As Integer

            ' Copies the points so that gorot does not overwrite the caller's arrays.
            For i1 = 1 To 3
                Q1(i1) = P1(i1)
                Q2(i1) = P2(i1)
            Next
            gorot(Q1)                                       'Q1 = vm * Q1
            gorot(Q2)
            ' Assigning to Integer rounds to the nearest pixel.
            R1 = xp + Q1(1) * Scal
            R2 = yp - Q1(2) * Scal
            R3 = xp + Q2(1) * Scal
            R4 = yp - Q2(2) * Scal
            ' Skips segments whose two ends land on the same pixel, such as tiny arc chords at a
            ' small scale.
            If R1 <> R3 Or R2 <> R4 Then
                grp.DrawLine(myPen, R1, R2, R3, R4)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same projection as GoLine, but drawn with the dashed myPenD instead of myPen.
    ''' </summary>
    Sub GoLineD(ByVal P1 As Double(), ByVal P2 As Double())
        '12July tool path     3次元回転  x,y,z 座標にて
        Try
            Dim i1 As Integer
            Dim Q1(3) As Double, Q2(3) As Double
            Dim R1 As Integer, R2 As Integer, R3 As Integer, R4 As Integer

            For i1 = 1 To 3
                Q1(i1) = P1(i1)
                Q2(i1) = P2(i1)
            Next
            gorot(Q1)                                       'Q1 = vm * Q1
            gorot(Q2)
            R1 = xp + Q1(1) * Scal
            R2 = yp - Q1(2) * Scal
            R3 = xp + Q2(1) * Scal
            R4 = yp - Q2(2) * Scal
            If R1 <> R3 Or R2 <> R4 Then
                ' Set again on each drawn segment; myPenD is an Object, so this member binds late.
                myPenD.dashstyle = Drawing2D.DashStyle.Dash
                grp.DrawLine(myPenD, R1, R2, R3, R4)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Draws between two plane points placed at heights z1 and z2 by building 3D arrays for GoLine.
    ''' </summary>
    Sub GoLinP(ByVal P1 As Pnt, ByVal z1 As Double, ByVal P2 As Pnt, ByVal z2 As Double)
        Dim Q1(3) As Double, Q2(3) As Double

        Q1(1) = P1.X
        Q1(2) = P1.Y
        Q1(3) = z1
        Q2(1) = P2.X
        Q2(2) = P2.Y
        Q2(3) = z2

        GoLine(Q1, Q2)
    End Sub
    ''' <summary>
    ''' Draws line L1 with its start at height z1 and its end at z2.
    ''' </summary>
    Sub GoLinL(ByVal L1 As Line, ByVal z1 As Double, ByVal z2 As Double)
        Dim Q1(3) As Double, Q2(3) As Double

        Q1(1) = L1.SP.X
        Q1(2) = L1.SP.Y
        Q1(3) = z1
        Q2(1) = L1.EP.X
        Q2(2) = L1.EP.Y
        Q2(3) = z2

        GoLine(Q1, Q2)
    End Sub
    ''' <summary>
    ''' Dashed version of GoLinL, drawn through GoLineD.
    ''' </summary>
    Sub GoLinLD(ByVal L1 As Line, ByVal z1 As Double, ByVal z2 As Double)
        Dim Q1(3) As Double, Q2(3) As Double

        Q1(1) = L1.SP.X
        Q1(2) = L1.SP.Y
        Q1(3) = z1
        Q2(1) = L1.EP.X
        Q2(2) = L1.EP.Y
        Q2(3) = z2

        GoLineD(Q1, Q2)
    End Sub
    ''' <summary>
    ''' Fills a disk centered on the projected center of CirC at height Hight. CirC.R is used
    ''' directly as the pixel diameter and is not multiplied by Scal, so the disk keeps its size at
    ''' every zoom; zahyokei passes 16.
    ''' </summary>
    Sub FilCircl(ByVal MyBrush As System.Drawing.Brush, ByVal CirC As Circle, ByVal Hight As Double)
        'new 3jigen 3dou no hennkei
        Dim Q(3) As Double


        Try
            Dim r As Integer, a As Integer, b As Integer, c As Integer
            Q(1) = CirC.Cpt.X
            Q(2) = CirC.Cpt.Y
            Q(3) = Hight
            r = CirC.R
            ' Half the diameter is the offset to the corner of the bounding box. An odd diameter
            ' rounds half to even, so 5 gives 2.
            a = r / 2
            gorot(Q)
            b = xp + Q(1) * Scal
            c = yp - Q(2) * Scal
            grp.FillEllipse(MyBrush, b - a, c - a, r, r)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the quadrilateral PntAry(1) to PntAry(4). The 1-based input maps to the 0-based
    ''' Pts(0..3), and each corner goes through toArray, gorot and the same projection as GoLine.
    ''' </summary>
    Sub FilPolygn(ByVal myBrush As System.Drawing.Brush, ByVal PntAry As Pnt3D())
        Dim Pts(3) As System.Drawing.Point
        Dim i1 As Integer, R1 As Integer, R2 As Integer
        Dim Q(3) As Double
        Try
            For i1 = 1 To 4
                PntAry(i1).toArray(Q)
                gorot(Q)
                R1 = xp + Q(1) * Scal
                R2 = yp - Q(2) * Scal
                Pts(i1 - 1).X = R1
                Pts(i1 - 1).Y = R2
            Next
            grp.FillPolygon(myBrush, Pts)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Writes StrA at the projected point PP, raised 20 pixels so the text sits above the point.
    ''' </summary>
    Sub DrawStr(ByVal StrA As String, ByVal MyBrush As System.Drawing.Brush, ByVal MyFont As System.Drawing.Font, ByVal PP As Double())
        Dim i1 As Integer, R1 As Integer, R2 As Integer
        Dim Q(3) As Double
        Try
            For i1 = 1 To 3
                Q(i1) = PP(i1)
            Next
            gorot(Q)
            R1 = xp + Q(1) * Scal
            R2 = yp - Q(2) * Scal
            grp.DrawString(StrA, MyFont, MyBrush, R1, R2 - 20)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Draws one flat grid with spacing pit, placed at the grid's lowest value on the axis chosen
    ''' by type: 1 for a plane of constant z, 2 for constant y, 3 for constant x. Lines whose offset
    ''' from hpp is a multiple of 5·pit use a dark green axis pen, and the rest use newPen. myPen is
    ''' left holding the last pen used.
    ''' </summary>
    Sub carln(ByVal type As Integer, ByVal pit As Double, ByVal newPen As Drawing.Pen)
        '格子線
        Dim i1 As Integer, j1 As Integer, kx As Integer
        Dim Q1(3) As Integer, hpp1(3) As Double, hpp2(3) As Double
        Dim Q1x As Double, Q1y As Double, hz1 As Double
        Dim Pst(3) As Double, Pfn(3) As Double
        Dim md As Double
        Dim penAxis As Object = New Drawing.Pen(Color.DarkGreen, 1)

        md = 5 * pit
        '座標軸の範囲　minからmaxの範囲
        For i1 = 1 To 3
            ' Each axis range snaps to whole steps of pit from hpp toward the box ends xyz(i) and
            ' xyz(i+3); if hpp is already outside on a side, that side starts at hpp. Example:
            ' with hpp 0, pit 10 and box minimum -23, kx = 2.3 rounds to 2 and the grid starts at
            ' -20. With -26, it rounds to 3 and the grid starts at -30, one step past the box.
            If hpp(i1) < xyz(i1) Then
                hpp1(i1) = hpp(i1)
            Else
                kx = (hpp(i1) - xyz(i1)) / pit
                hpp1(i1) = hpp(i1) - pit * kx
            End If
            If hpp(i1) > xyz(i1 + 3) Then
                hpp2(i1) = hpp(i1)
            Else
                kx = (xyz(i1 + 3) - hpp(i1)) / pit
                hpp2(i1) = hpp(i1) + pit * kx
            End If
        Next

        '座標軸の数/1列(1次元）
        For i1 = 1 To 3
            ' Number of lines on each axis, counting both ends: a range of -20..40 with pit 10
            ' gives 7.
            Q1(i1) = (hpp2(i1) - hpp1(i1)) / pit + 1
        Next

        ' Lines parallel to y at each x step, then lines parallel to x at each y step, all at z =
        ' hpp1(3).
        If type = 1 Then            'Z平面
            Pst(3) = hpp1(3)
            Pfn(3) = hpp1(3)
            Pst(2) = hpp1(2)
            Pfn(2) = hpp2(2)
            Q1x = hpp1(1)
            For j1 = 1 To Q1(1)
                Pst(1) = Q1x
                Pfn(1) = Q1x

                ' The remainder test picks lines at multiples of 5·pit from hpp; with pit 10, the
                ' lines at hpp ± 50 and ± 100 get the axis pen.
                If (Q1x - hpp(1)) Mod md = 0 Then      '座標軸
                    myPen = penAxis
                Else
                    myPen = newPen
                End If
                GoLine(Pst, Pfn)
                Q1x = Q1x + pit
            Next

            Pst(1) = hpp1(1)                'y軸
            Pfn(1) = hpp2(1)
            Q1y = hpp1(2)
            For j1 = 1 To Q1(2)
                Pst(2) = Q1y
                Pfn(2) = Q1y
                If (Q1y - hpp(2)) Mod md = 0 Then         '座標軸
                    myPen = penAxis
                Else
                    myPen = newPen
                End If
                GoLine(Pst, Pfn)
                Q1y = Q1y + pit
            Next

        ElseIf type = 2 Then        'Y平面
            ' Plane y = hpp1(2): lines parallel to z at each x, then lines parallel to x at each
            ' z.
            Pst(2) = hpp1(2)
            Pfn(2) = hpp1(2)
            Pst(3) = hpp1(3)
            Pfn(3) = hpp2(3)
            Q1x = hpp1(1)
            For j1 = 1 To Q1(1)
                Pst(1) = Q1x
                Pfn(1) = Q1x
                If (Q1x - hpp(1)) Mod md = 0 Then       'x軸
                    myPen = penAxis
                Else
                    myPen = newPen
                End If
                GoLine(Pst, Pfn)
                Q1x = Q1x + pit
            Next

            Pst(1) = hpp1(1)                    'z軸
            Pfn(1) = hpp2(1)
            hz1 = hpp1(3)
            For j1 = 1 To Q1(3)
                Pst(3) = hz1
                Pfn(3) = hz1
                If (hz1 - hpp(3)) Mod md = 0 Then    '座標軸
                    myPen = penAxis
                Else
                    myPen = newPen
                End If
                GoLine(Pst, Pfn)
                hz1 = hz1 + pit
            Next

        ElseIf type = 3 Then          'X平面
            ' Plane x = hpp1(1): lines parallel to y at each z, then lines parallel to z at each
            ' y.
            Pst(1) = hpp1(1)
            Pfn(1) = hpp1(1)
            Pst(2) = hpp1(2)
            Pfn(2) = hpp2(2)
            hz1 = hpp1(3)
            For j1 = 1 To Q1(3)
                Pst(3) = hz1
                Pfn(3) = hz1
                If (hz1 - hpp(3)) Mod md = 0 Then       '座標軸
                    myPen = penAxis
                Else
                    myPen = newPen
                End If
                GoLine(Pst, Pfn)
                hz1 = hz1 + pit
            Next
            Pst(3) = hpp1(3)                    'y軸
            Pfn(3) = hpp2(3)
            Q1y = hpp1(2)
            For j1 = 1 To Q1(2)
                Pst(2) = Q1y
                Pfn(2) = Q1y
                If (Q1y - hpp(2)) Mod md = 0 Then       '座標軸
                    myPen = penAxis
                Else
                    myPen = newPen
                End If
                GoLine(Pst, Pfn)
                Q1y = Q1y + pit
            Next

        End If
    End Sub

    ''' <summary>
    ''' Draws a stack of grids that fills the box instead of a single plane. Type 1 repeats an x/y
    ''' grid at each z step, type 2 an x/z grid at each y step, and type 3 a y/z grid at each x
    ''' step. newPen needs indexes 1 to 3. Only type 1 switches pens, using newPen(2) for the
    ''' low-end line and newPen(3) for the high-end line in x and in y.
    ''' </summary>
    Sub carln2(ByVal type As Integer, ByVal pit As Double, ByVal newPen As Drawing.Pen())
        '格子線（2017.6.30)
        'type 1: X軸、平面格子 カーテンのように描く
        'newPen(1)  格子線  newPen(2),newPen(3) 座標軸

        '座標軸 initial
        Dim i1 As Integer, j1 As Integer, k1 As Integer, kx As Integer
        Dim Q1(3) As Integer, hpp1(3) As Double, hpp2(3) As Double
        Dim Q1x As Double, Q1y As Double, hz1 As Double
        Dim Pst(3) As Double, Pfn(3) As Double


        ' Types 2 and 3 never reassign myPen, so this sets the only pen they draw with.
        myPen = newPen(1)
        '座標軸の範囲　minからmaxの範囲
        For i1 = 1 To 3
            ' Range and line counts use the same snapping as carln.
            If hpp(i1) < xyz(i1) Then
                hpp1(i1) = hpp(i1)
            Else
                kx = (hpp(i1) - xyz(i1)) / pit
                hpp1(i1) = hpp(i1) - pit * kx
            End If
            If hpp(i1) > xyz(i1 + 3) Then
                hpp2(i1) = hpp(i1)
            Else
                kx = (xyz(i1 + 3) - hpp(i1)) / pit
                hpp2(i1) = hpp(i1) + pit * kx
            End If
        Next

        '座標軸の数/1列(1次元）
        For i1 = 1 To 3
            Q1(i1) = (hpp2(i1) - hpp1(i1)) / pit + 1
        Next

        If type = 1 Then
            Q1x = hpp1(1)
            Q1y = hpp1(2)
            hz1 = hpp1(3)
            ' The outer loop steps the layer height, and the two inner loops draw that layer's
            ' lines in each direction. Three z steps with 7 and 5 lines draw 3·(7+5) = 36
            ' segments.
            For i1 = 1 To Q1(3)
                Pst(3) = hz1
                Pfn(3) = hz1
                Pst(2) = hpp1(2)
                Pfn(2) = hpp2(2)
                Q1x = hpp1(1)
                For j1 = 1 To Q1(1)
                    Pst(1) = Q1x
                    Pfn(1) = Q1x
                    If Q1x = hpp1(1) Then
                        myPen = newPen(2)
                    ElseIf Q1x = hpp2(1) Then
                        myPen = newPen(3)
                    Else
                        myPen = newPen(1)
                    End If
                    GoLine(Pst, Pfn)
                    Q1x = Q1x + pit
                Next

                Pst(1) = hpp1(1)
                Pfn(1) = hpp2(1)
                Q1y = hpp1(2)
                For k1 = 1 To Q1(2)
                    Pst(2) = Q1y
                    Pfn(2) = Q1y
                    If Q1y = hpp1(2) Then
                        myPen = newPen(2)
                    ElseIf Q1y = hpp2(2) Then
                        myPen = newPen(3)
                    Else
                        myPen = newPen(1)
                    End If
                    GoLine(Pst, Pfn)
                    Q1y = Q1y + pit
                Next
                hz1 = hz1 + pit
            Next

        ElseIf type = 2 Then
            Q1x = hpp1(1)
            Q1y = hpp1(2)
            hz1 = hpp1(3)
            For i1 = 1 To Q1(2)
                Pst(2) = Q1y
                Pfn(2) = Q1y
                Pst(3) = hpp1(3)
                Pfn(3) = hpp2(3)
                Q1x = hpp1(1)
                For j1 = 1 To Q1(1)
                    Pst(1) = Q1x
                    Pfn(1) = Q1x
                    GoLine(Pst, Pfn)
                    Q1x = Q1x + pit
                Next

                Pst(1) = hpp1(1)
                Pfn(1) = hpp2(1)
                hz1 = hpp1(3)
                For k1 = 1 To Q1(3)
                    Pst(3) = hz1
                    Pfn(3) = hz1
                    GoLine(Pst, Pfn)
                    hz1 = hz1 + pit
                Next
                Q1y = Q1y + pit
            Next

        ElseIf type = 3 Then
            Q1x = hpp1(1)
            Q1y = hpp1(2)
            hz1 = hpp1(3)
            For i1 = 1 To Q1(1)
                Pst(1) = Q1x
                Pfn(1) = Q1x
                Pst(2) = hpp1(2)
                Pfn(2) = hpp2(2)
                hz1 = hpp1(3)
                For j1 = 1 To Q1(3)
                    Pst(3) = hz1
                    Pfn(3) = hz1
                    GoLine(Pst, Pfn)
                    hz1 = hz1 + pit
                Next
                Pst(3) = hpp1(3)
                Pfn(3) = hpp2(3)
                Q1y = hpp1(2)
                For k1 = 1 To Q1(2)
                    Pst(2) = Q1y
                    Pfn(2) = Q1y
                    GoLine(Pst, Pfn)
                    Q1y = Q1y + pit
                Next
                Q1x = Q1x + pit
            Next

        End If

    End Sub
    ''' <summary>
    ''' Draws three lines through hpp, each spanning the box from xyz(i) to xyz(i+3) along one axis,
    ''' in newPen, which stays in myPen afterward.
    ''' </summary>
    Sub cenln(ByVal newPen As Drawing.Pen)
        '基準線（2017.6.30)
        Dim Q1(3) As Double, Q2(3) As Double
        Try
            '基準線(座標)
            myPen = newPen
            Q1(1) = xyz(1) : Q1(2) = hpp(2) : Q1(3) = hpp(3)
            Q2(1) = xyz(4) : Q2(2) = hpp(2) : Q2(3) = hpp(3)
            GoLine(Q1, Q2)
            Q1(1) = hpp(1) : Q1(2) = xyz(2) : Q1(3) = hpp(3)
            Q2(1) = hpp(1) : Q2(2) = xyz(5) : Q2(3) = hpp(3)
            GoLine(Q1, Q2)
            Q1(1) = hpp(1) : Q1(2) = hpp(2) : Q1(3) = xyz(3)
            Q2(1) = hpp(1) : Q2(2) = hpp(2) : Q2(3) = xyz(6)
            GoLine(Q1, Q2)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Draws an axis symbol at hpp: three lines of 50 model units along +x, +y and +z in newPen, a
    ''' 16-pixel disk at hpp in the pen's color, and the letters X, Y and Z at the line ends. The
    ''' brushes and font are created on each call and disposed at the end.
    ''' </summary>
    Sub zahyokei(ByVal newPen As Drawing.Pen)
        '座標系の表示

        '基準線(座標)
        Dim Q1(3) As Double, Q2(3) As Double, leng As Double
        Dim Qx(3) As Double, Qy(3) As Double, Qz(3) As Double
        leng = 50

        myPen = newPen
        Dim patlet As New SolidBrush(newPen.Color)

        Dim whitet As New SolidBrush(Color.DeepSkyBlue)
        Dim font As New Font("MS UI Gothic", 20)

        Q1(1) = hpp(1) : Q1(2) = hpp(2) : Q1(3) = hpp(3)
        Q2(1) = hpp(1) + leng : Q2(2) = hpp(2) : Q2(3) = hpp(3)
        GoLine(Q1, Q2)
        ' Saves the tip before Q2 is reused for the next axis, so each label keeps its own end
        ' point.
        movf(3, Q2, Qx)
        Q2(1) = hpp(1) : Q2(2) = hpp(2) + leng : Q2(3) = hpp(3)
        GoLine(Q1, Q2)
        movf(3, Q2, Qy)
        Q2(1) = hpp(1) : Q2(2) = hpp(2) : Q2(3) = hpp(3) + leng
        GoLine(Q1, Q2)
        movf(3, Q2, Qz)
        ' The third argument is the diameter in pixels, as FilCircl uses it.
        Dim brsx As New Circle(Q1(1), Q1(2), 16)    '8 Arp
        FilCircl(patlet, brsx, Q1(3))

        DrawStr("X", whitet, font, Qx)
        DrawStr("Y", whitet, font, Qy)
        DrawStr("Z", whitet, font, Qz)
        patlet.Dispose() : whitet.Dispose() : font.Dispose()

    End Sub
    ''' <summary>
    ''' Copies elements 1 to n of a into b; index 0 is never touched.
    ''' </summary>
    Sub movf(ByVal n As Integer, ByRef a As Double(), ByRef b As Double())
        Dim i As Integer
        For i = 1 To n
            b(i) = a(i)
        Next
    End Sub
    ''' <summary>
    ''' Copies k elements of a, starting at index m, into b, starting at index n; movf2(3, vv, 4,
    ''' ll, 1) copies vv(4..6) into ll(1..3).
    ''' </summary>
    Sub movf2(ByVal k As Integer, ByRef a As Double(), ByVal m As Integer, ByRef b As Double(), ByVal n As Integer)
        Dim i1 As Integer, j1 As Integer, i As Integer
        i1 = m
        j1 = n
        For i = 1 To k
            b(j1) = a(i1)
            i1 = i1 + 1
            j1 = j1 + 1
        Next
    End Sub

    ''' <summary>
    ''' Reads the signed integer after the address letter at icx. icx is advanced before each read
    ''' and left on the first character that is neither a digit nor a sign, so the caller resumes
    ''' there. Example: 'G01X5' with icx on G returns 1 and leaves icx on X.
    ''' </summary>
    Function mdfy(ByVal StrLine As String, ByRef icx As Integer) As Integer
        Dim n As Integer, k As Integer, i As Integer, prend As Integer
        n = 1
        k = 0
        prend = 0


        Do While True                               '2017.11.20
            icx = icx + 1
            ' The limit is ncLen, not StrLine.Length, so ncLen must match the current line.
            If icx >= ncLen Then Exit Do
            i = Asc(StrLine.Substring(icx, 1))
            ' A sign may appear anywhere among the digits and the last one wins. A '.' ends the
            ' number, so F150.5 returns 150.
            If i >= 48 And i <= 57 Then       'when 0 - 9           
                k = k * 10 + i - 48
                prend = 1
            ElseIf i = 45 Then
                n = -1
            ElseIf i = 43 Then
                n = 1
            Else
                Exit Do
            End If
        Loop

        ' -999 means no digit was found, as after a bare G.
        If prend = 1 Then mdfy = k * n Else mdfy = -999
    End Function
    ''' <summary>
    ''' Reads a decimal value after the letter at icx and leaves icx on the character that ends it.
    ''' A value with a decimal point is taken as written; one without is multiplied by scl. With
    ''' NcTani 0.001, 'X125' gives 0.125 while 'X12.5' gives 12.5.
    ''' </summary>
    Sub xyzijr(ByVal StrLIne As String, ByRef icx As Integer, ByRef suma As Double, ByVal scl As Double)
        'StrLine "Xｘｘｘ.ｘｘ"  icx:1 suma=+ or -    scl:+1000
        Dim n As Integer, nn As Integer, zn As Double, znn As Double, suma0 As Double
        nn = 0
        zn = 1
        znn = 10
        suma0 = 0

        Do While True
            icx = icx + 1
            If icx >= ncLen Then Exit Do            '2017.11.20
            n = Asc(StrLIne.Substring(icx, 1))
            If n = 45 Then                          'minus
                zn = -1
            ElseIf n = 46 Then                      'nnp
                nn = 1
            ElseIf n = 43 Then                      'plas  append 2017.11.27
                zn = 1
            ElseIf n >= 48 And n <= 57 Then         'number
                If nn = 0 Then
                    suma0 = suma0 * 10 + (n - 48)
                Else
                    ' Each fractional digit is divided by the next power of ten: '12.35' gives 12
                    ' + 3/10 + 5/100.
                    suma0 = suma0 + (n - 48) / znn
                    znn = znn * 10
                End If
            Else
                Exit Do                             'end
            End If
        Loop

        If nn = 0 Then
            suma0 = suma0 * zn * scl
        Else
            suma0 = suma0 * zn
        End If
        suma = suma0
    End Sub

    '2017.12.13
    Public igx(18) As Integer
    ''' <summary>
    ''' igx holds Tka62's results, with the index meanings listed in Tka62; indexes 1 to 4 are not
    ''' cleared per block, so motion code, plane, offset code and G90/G91 carry over. out holds
    ''' block values: out(1..3) target X, Y, Z; out(4..6) I, J, K; out(7) R; out(8) a U/V/W tally.
    ''' </summary>
    Public out(8) As Double
    ''' <summary>
    ''' Current position. Tka62 copies it into out and adds it under G91, and the GetNcTime
    ''' functions advance it after each counted move.
    ''' </summary>
    Public Pmd(3) As Double
    ''' <summary>
    ''' Offsets up to this size count as no offset in offent2 and tk300, which then write entities
    ''' unshifted and skip tk400.
    ''' </summary>
    Public dec As Double = 0.1          'deff zobayoke
    ''' <summary>
    ''' Allowed chord deviation in pixels for dspArc, dspArc3D and dspCir, which compare it with
    ''' radius·Scal.
    ''' </summary>
    Public tolx As Double = 0.1
    ''' <summary>
    ''' Scale applied to coordinate values written without a decimal point.
    ''' </summary>
    Public NcTani As Double = 0.001
    ''' <summary>
    ''' Parses one NC block into igx and out by scanning characters from index 0. G, M, F, D, H, S
    ''' and T words go through mdfy, and coordinate words through xyzijr. ncLen must hold the block
    ''' length and Pmd the current position before the call.
    ''' </summary>
    Sub Tka62(ByVal tani As Double, ByVal StrLine As String)
        '   tani  = 0.001
        'StrLine       XCode Data  like     "Xｘｘｘ.ｘｘｘ"     tani = +1000

        Dim n As Integer, i As Integer, mp As Integer, numb As Integer

        'igx(1)  G code  0,1,2,3
        'igx(2)  平面指定     17,18,19 plane slect
        'igx(3)        40,41,42
        'igx(4)        90,91
        'igx(5)        92
        'igx(6),igx(7) other G code
        'igx(8)  M
        'igx(9)  F
        'igx(10) D
        'igx(11) H
        'igx(12) S
        'igx(13) T
        'igx(14) ARC R      =1
        'igx(15) if any G code in this block   =1
        'igx(17) if any X Y Z data            =1
        'igx(18) X Y = 反対筋  in XY plane
        '---------------------------------------------------------------------------------------------

        'initial set                
        For n = 5 To 18
            igx(n) = 0
        Next
        ' Indexes 5 to 18 were cleared above, and 8 to 13 then start at -1, so a word absent from
        ' this block is told apart from a zero value; the GetNcTime functions test igx(9) > 0 for
        ' that reason.
        For n = 8 To 13
            igx(n) = -1
        Next
        'average
        For n = 1 To 8
            out(n) = 0
        Next

        ' Copying the position first means any axis the block does not name keeps its current
        ' value in out.
        movf(3, Pmd, out)                   '2017.12.20

        'main#####################################################

        mp = 0
        n = 0

        Do While True
            If n >= ncLen Then Exit Do
            i = Asc(StrLine.Substring(n, 1))
            ' NUL, LF, CR or a space ends the block, so words after the first space are not read.
            If i = 0 Or i = 10 Or i = 13 Or i = 32 Then
                Exit Do
            ElseIf i = 78 Then              'N
                ' N is stepped over; its digits then reach the last branch and are skipped one at
                ' a time.
                n = n + 1
            ElseIf i = 71 Then              'G
                ' mdfy leaves n on the next letter, so this branch needs no increment of its own.
                numb = mdfy(StrLine, n)

                ' G60 sets the motion group to 0. Any value below 4 becomes the motion code,
                ' including -999 from a G with no digits.
                If numb = 60 Then               'G60 for clear  2017.12.11
                    igx(1) = 0
                ElseIf numb < 4 Then            'G=0,1,2,3
                    igx(1) = numb
                ElseIf numb >= 17 And numb <= 19 Then       'G17-G19
                    igx(2) = numb
                ElseIf numb >= 40 And numb <= 42 Then       'G40-G42
                    igx(3) = numb
                ElseIf numb = 90 Or numb = 91 Then          'G90 G91 send BACK
                    igx(4) = numb
                ElseIf numb = 92 Then                       ' G92 :2017.12.20
                    igx(5) = numb
                ElseIf mp < 2 Then                                'G76,G77
                    ' Up to two other G codes go to igx(6) and igx(7) in order; mp counts them,
                    ' and later ones are dropped.
                    igx(6 + mp) = numb
                    mp = mp + 1

                End If

                ' Set for every G word, including ones that are not stored.
                igx(15) = 1
            ElseIf i = 77 Then                          'M
                igx(8) = mdfy(StrLine, n)

            ElseIf i = 70 Then              'F         
                igx(9) = mdfy(StrLine, n)

            ElseIf i = 68 Then              'D
                igx(10) = mdfy(StrLine, n)

            ElseIf i = 72 Then              'H append  2017.12.25
                igx(11) = mdfy(StrLine, n)

            ElseIf i = 83 Then                  'S
                igx(12) = mdfy(StrLine, n)

            ElseIf i = 84 Then                  'T
                igx(13) = mdfy(StrLine, n)

            ElseIf i >= 73 And i <= 90 Then         'X, Y, Z R I J K H
                Dim ja As Integer
                If i = 88 Then          'X
                    ja = 1
                    ' igx(18) is raised by X unless G19 is active, by Y unless G18, and by Z
                    ' unless G17; U, V and W follow the same rule as X, Y and Z.
                    If igx(2) <> 19 Then
                        igx(18) = 1
                    End If
                ElseIf i = 89 Then              'Y
                    ja = 2
                    If igx(2) <> 18 Then
                        igx(18) = 1
                    End If
                ElseIf i = 90 Then                  'Z
                    ja = 3
                    If igx(2) <> 17 Then
                        igx(18) = 1
                    End If
                ElseIf i = 85 Then                  'u U
                    ja = 1

                    If igx(2) <> 19 Then
                        igx(18) = 1
                    End If
                    ' U, V and W write into the X, Y and Z slots and also add 100.0001, 10.0001 or
                    ' 1.0001 to out(8), so a block with U and W leaves 101.0002 there.
                    out(8) = out(8) + 100.0001             '+ 100

                ElseIf i = 86 Then                  ' v V
                    ja = 2

                    If igx(2) <> 18 Then
                        igx(18) = 1
                    End If
                    out(8) = out(8) + 10.0001             '+ 10

                ElseIf i = 87 Then                  ' W w
                    ja = 3

                    If igx(2) <> 17 Then
                        igx(18) = 1
                    End If
                    out(8) = out(8) + 1.0001             '+ 1
                ElseIf i = 73 Then                  'I ARC CENTER
                    ja = 4

                ElseIf i = 74 Then                  'J
                    ja = 5

                ElseIf i = 75 Then                  'K
                    ja = 6

                ElseIf i = 82 Then                  'R or RTS++++++++++2017.12.20
                    ' R followed by TS sets M code 99 and skips the three letters; any other R is
                    ' a radius, stored in out(7) with igx(14) set. An R as the very last character
                    ' makes Substring(n + 1, 1) throw.
                    If StrLine.Substring(n + 1, 1) = "T" AndAlso StrLine.Substring(n + 2, 1) = "S" Then
                        igx(8) = 99
                        n = n + 3                           '20181228
                        GoTo 100                            '20181228
                    Else
                        ja = 7
                        igx(14) = 1
                    End If
                Else
                    n = n + 1
                    GoTo 100
                End If
                ' xyzijr starts at the letter and leaves n on the character after the value.
                xyzijr(StrLine, n, out(ja), tani)             'decimal
                igx(17) = 1             'X Y Z cord

                ' I, J, K and R stay as read. Under G91, X, Y and Z become absolute by adding Pmd:
                ' with Pmd x at 10, X5. gives out(1) = 15.
                If ja >= 4 Then                             'i,j,k,
                    GoTo 100
                ElseIf igx(4) <> 91 Then
                    GoTo 100
                Else
                    out(ja) = out(ja) + Pmd(ja)
                End If
            Else
                n = n + 1
            End If
100:    Loop


    End Sub
    '12July 09July
    Function k210(ByVal L1 As Line, ByVal ioff As Integer, ByVal off As Double) As Line
        '09July 2019
        ' G41 offv(L1, off) 
        ' G42 offv(L1, -off)

        Dim andL As Integer
        ' Shows a warning for a line shorter than 0.01 but still computes the result.
        If L1.Leng() < 0.01 Then MsgBox(" *k210* line length is almost zero.  continue ")

        ' Maps G41 to 1 and G42 to 2; the function returns the Line that L1.Para gives for that
        ' code and off.
        andL = ioff - 40

        k210 = L1.Para(andL, off)

    End Function

    ''' <summary>
    ''' Builds the XY arc of the current block, from Pm to (out(1), out(2)), and stores igx(1) in
    ''' hko. With an R word, the center is one of the two points where circles of radius R around
    ''' the start and the end meet. Otherwise the center is the start plus (I, J), and the radius is
    ''' that offset's length.
    ''' </summary>
    Function trarc2(ByVal Pm As Pnt) As Arc
        Dim irev As Integer
        Dim Cir1 As Circle, Cir2 As Circle
        Dim P1 As Object = New Pnt()
        Dim P2 As Object = New Pnt()
        Dim Arc1 As Object = New Arc()
        irev = 0
        Arc1.Spt = Pm
        Arc1.Ept = New Pnt(out(1), out(2))
        If igx(14) = 1 Then                         'R
            ' A negative R sets irev and makes out(7) positive; out(7) stays positive after the
            ' call.
            If out(7) < 0 Then
                irev = 1
                out(7) = -1 * out(7)
            End If
            Cir1 = New Circle(Arc1.Spt, out(7))
            Cir2 = New Circle(Arc1.Ept, out(7))
            ' The two intersection points are the two centers that fit the given radius between
            ' start and end.
            Cir1.Intsect(Cir2, P1, P2)
            Dim Lc As New Line(Cir1.Cpt, Cir2.Cpt)
            ' When RorL returns 2 for P1, P2 is replaced by the result of P1.Chgpnt(P2) before the
            ' choice below.
            If Lc.RorL(P1) = 2 Then
                P2 = P1.Chgpnt(P2)
            End If
            ' And binds tighter than Or here: G02 with positive R or G03 with negative R takes P2,
            ' and every other case takes P1.
            If igx(1) = 2 And irev = 0 Or igx(1) = 3 And irev = 1 Then
                Arc1.Cpt = P2
            Else
                Arc1.Cpt = P1
            End If
            Arc1.R = out(7)
            Arc1.hko = igx(1)
        Else                                        'I J
            P1 = New Pnt(out(4), out(5))
            Arc1.Cpt = Arc1.Spt + P1
            Arc1.R = P1.Leng
            Arc1.hko = igx(1)
        End If
        trarc2 = Arc1
    End Function
    ''' <summary>
    ''' 3D form of trarc2 for plane Cheimen. Start, end and center are handled as a plane pair, (Z,
    ''' X) for G18, (Y, Z) for G19 and (X, Y) otherwise. The center is then rebuilt as a Pnt3D with
    ''' 0 on the axis outside the plane.
    ''' </summary>
    Function trarc3D(ByVal Pm As Pnt3D) As Data3x
        Dim irev As Integer
        Dim Dat1 As Object = New Data3x()
        Dim P1 As Object = New Pnt()
        Dim P2 As Object = New Pnt()
        Dim Pc As New Pnt()
        irev = 0
        Dat1.Heimen = Cheimen
        Dat1.GFlg1 = igx(1)
        Dat1.Spt = Pm
        Dat1.Ept = New Pnt3D(out(1), out(2), out(3))
        ' Same R handling as trarc2, including leaving out(7) positive.
        If igx(14) = 1 Then                         'R
            If out(7) < 0 Then
                irev = 1
                out(7) = -1 * out(7)
            End If
            Dim Cir1 As New Circle(Dat1.Spt2, out(7))
            Dim Cir2 As New Circle(Dat1.Ept2, out(7))
            Cir1.Intsect(Cir2, P1, P2)
            Dim Lc As New Line(Cir1.Cpt, Cir2.Cpt)
            If Lc.RorL(P1) = 2 Then
                P2 = P1.Chgpnt(P2)
            End If
            If igx(1) = 2 And irev = 0 Or igx(1) = 3 And irev = 1 Then
                Pc = P2
            Else
                Pc = P1
            End If
            Dat1.R = out(7)
        Else                                        'I J K
            ' I, J and K are put in the order of the plane's pair: G18 takes (K, I) and G19 takes
            ' (J, K).
            If Cheimen = 18 Then
                P1 = New Pnt(out(6), out(4))
            ElseIf Cheimen = 19 Then
                P1 = New Pnt(out(5), out(6))
            Else
                P1 = New Pnt(out(4), out(5))
            End If
            Pc = Dat1.Spt2 + P1
            Dat1.R = P1.Leng
        End If
        ' The plane center maps back to its axes: for G18, Pc (z, x) becomes (x, 0, z).
        If Cheimen = 18 Then
            Dat1.Cpt = New Pnt3D(Pc.Y, 0, Pc.X)
        ElseIf Cheimen = 19 Then
            Dat1.Cpt = New Pnt3D(0, Pc.X, Pc.Y)
        Else
            Dat1.Cpt = New Pnt3D(Pc.X, Pc.Y, 0)
        End If
        trarc3D = Dat1
    End Function

    '29June2019
    Sub offent2(ByVal off As Double)                            'offset entity      (OL1 OL2 OA1 OA2)
        ' Fills OL2 or OA2 from the current programmed entity. When off is at most dec, the entity
        ' is copied unchanged; otherwise the result of k210 or AA2.offset is used, with side iofs
        ' and distance off.
        If off <= dec Then                                      '0.1
            If igx(1) <= 1 Then
                OL2.Copy(LL2)
            Else
                OA2.Copy(AA2)
            End If

        Else
            If igx(1) <= 1 Then
                OL2 = k210(LL2, iofs, off)                      'line   G41 or G42 proc.
            Else
                OA2 = AA2.offset(iofs, off)
            End If
        End If
    End Sub

    '2017.1014
    Sub PlotWriteL(ByVal Code As Integer, ByVal Lin As Line)
        'wirte cad entity
        Dim Qx(8) As Double
        ' Registers Lin in Area1, then writes two lines to Ssw: the record code, then 'x1 y1 az x2
        ' y2 bz', so the segment runs from height az to bz.
        Area1.line(Lin)
        Lin.toArray(Qx)
        Ssw.WriteLine(Code)
        Ssw.WriteLine(Qx(1) & " " & Qx(2) & " " & az & " " & Qx(3) & " " & Qx(4) & " " & bz)
    End Sub
    ''' <summary>
    ''' Same as PlotWriteL, but with az at both ends; tk400 uses it for connectors that stay level
    ''' at the corner height.
    ''' </summary>
    Sub PlotWriteL2(ByVal Code As Integer, ByVal Lin As Line)
        'wirte cad entity
        Dim Qx(8) As Double
        Area1.line(Lin)

        Lin.toArray(Qx)
        Ssw.WriteLine(Code)
        Ssw.WriteLine(Qx(1) & " " & Qx(2) & " " & az & " " & Qx(3) & " " & Qx(4) & " " & az)
    End Sub
    ''' <summary>
    ''' Writes OL1/OA1 (Order 1) or OL2/OA2 (Order 2) to Area1 and Ssw, and a negative Code selects
    ''' the arc. Order 1 is the held previous entity, so its heights run from oz to az; Order 2 is
    ''' the current one and runs from az to bz.
    ''' </summary>
    Sub PlotWrite(ByVal Code As Integer, ByVal Order As Integer)
        Dim Qx(8) As Double
        'wirte cad entity
        'code   1011, 1012: line
        '-9988:arc
        'oz is ar entity z pln
        '9 July
        If Code < 0 Then                        'ARC
            If (Order = 1) Then                 'first arc 
                OA1.toArray(Qx)
                Area1.arc(Qx)
            Else                                'second ARC
                OA2.toArray(Qx)
                Area1.arc(Qx)
            End If
        Else                                     'Line
            If (Order = 1) Then                 '1=first line 
                Area1.Line(OL1)
                OL1.toArray(Qx)
            Else                                '2=second line
                Area1.Line(OL2)
                OL2.toArray(Qx)
            End If
        End If

        ' Line records carry six values. Arc records carry ten: the first six array values, the
        ' start height, the next two values and the end height. Any code other than 1011, 1012 or
        ' -9988 writes only the code line.
        Ssw.WriteLine(Code)
        If Order = 1 Then
            If Code = 1011 Then
                Ssw.WriteLine(Qx(1) & " " & Qx(2) & " " & oz & " " & Qx(3) & " " & Qx(4) & " " & az)     '20181219     '202207
            ElseIf Code = 1012 Then
                Ssw.WriteLine(Qx(1) & " " & Qx(2) & " " & oz & " " & Qx(3) & " " & Qx(4) & " " & az)
            ElseIf Code = -9988 Then
                Ssw.WriteLine(Qx(1) & " " & Qx(2) & " " & Qx(3) & " " & Qx(4) & " " & Qx(5) & " " & Qx(6) & " " & oz & " " & Qx(7) & " " & Qx(8) & " " & az)    '202207
            End If
        Else
            If Code = 1011 Then
                Ssw.WriteLine(Qx(1) & " " & Qx(2) & " " & az & " " & Qx(3) & " " & Qx(4) & " " & bz)     '20181219
            ElseIf Code = 1012 Then
                Ssw.WriteLine(Qx(1) & " " & Qx(2) & " " & az & " " & Qx(3) & " " & Qx(4) & " " & bz)
            ElseIf Code = -9988 Then
                Ssw.WriteLine(Qx(1) & " " & Qx(2) & " " & Qx(3) & " " & Qx(4) & " " & Qx(5) & " " & Qx(6) & " " & az & " " & Qx(7) & " " & Qx(8) & " " & bz)    '202207
            End If
        End If
    End Sub

    ''' <summary>
    ''' 3D counterpart of PlotWrite for BD1 or BD2. An arc gets code -9917, -9918 or -9919 from the
    ''' plane in ia(3) and eleven values ending with ia(1). Other codes write the six values Qx(5)
    ''' to Qx(10). Heights come from the entity itself, not from oz, az or bz.
    ''' </summary>
    Sub PlotWrite3D(ByVal Code As Integer, ByVal Order As Integer)
        Dim Qx(10) As Double, ia(3) As Integer

        'wirte cad entity
        'code   1011, 1012: line
        '-9988:arc
        If Order = 1 Then                  'first entity 
            BD1.toArray(ia, Qx)
            Area1.D3(BD1)
        Else                                     'second entity
            BD2.toArray(ia, Qx)
            Area1.D3(BD2)
        End If
        If Code = -9988 Then
            ' Plane 18 gives -9918, plane 19 gives -9919, and anything else gives -9917.
            If ia(3) = 18 Then
                Ssw.WriteLine("-9918")
            ElseIf ia(3) = 19 Then
                Ssw.WriteLine("-9919")
            Else
                Ssw.WriteLine("-9917")
            End If
            Ssw.WriteLine(Qx(1) & " " & Qx(2) & " " & Qx(3) & " " & Qx(4) & " " & Qx(5) & " " & Qx(6) & " " & Qx(7) & " " & Qx(8) & " " & Qx(9) & " " & Qx(10) & " " & ia(1))

        Else
            Ssw.WriteLine(Code)
            Ssw.WriteLine(Qx(5) & " " & Qx(6) & " " & Qx(7) & " " & Qx(8) & " " & Qx(9) & " " & Qx(10))

        End If

    End Sub

    ''' <summary>
    ''' Writes arrow record 1013 for the entry or exit line: the same six values as a PlotWrite
    ''' line, plus tx in the seventh slot, where pltArr reads the arrow size.
    ''' </summary>
    Sub arplt(ByVal tx As Double, ByVal Order As Integer)
        'wirte arrow entity
        Dim Qx(4) As Double
        Ssw.WriteLine("1013")
        'wirte cad entity
        If Order = 1 Then                 '1=first line 
            Area1.Line(OL1)
            OL1.toArray(Qx)
        Else                                'second LINE
            Area1.Line(OL2)
            OL2.toArray(Qx)
        End If
        If Order = 1 Then
            Ssw.WriteLine(Qx(1) & " " & Qx(2) & " " & oz & " " & Qx(3) & " " & Qx(4) & " " & az & " " & tx)     '202207
        Else
            Ssw.WriteLine(Qx(1) & " " & Qx(2) & " " & az & " " & Qx(3) & " " & Qx(4) & " " & bz & " " & tx)
        End If

    End Sub
    ''' <summary>
    ''' 3D arrow record 1015: Qx(5) to Qx(10), then tx and the plane ia(3), matching the eight slots
    ''' that pltArr3D reads from vv.
    ''' </summary>
    Sub arplt3D(ByVal tx As Double, ByVal Order As Integer)
        'wirte arrow entity
        Dim Qx(10) As Double, ia(3) As Integer
        Ssw.WriteLine("1015")
        'wirte cad entity
        If Order = 1 Then                 '1=first line 
            Area1.D3(BD1)
            BD1.toarray(ia, Qx)
        Else                                'second LINE
            Area1.D3(BD2)
            BD2.toArray(ia, Qx)
        End If

        Ssw.WriteLine(Qx(5) & " " & Qx(6) & " " & Qx(7) & " " & Qx(8) & " " & Qx(9) & " " & Qx(10) & " " & tx & " " & ia(3))
    End Sub
    ''' <summary>
    ''' Turns the parsed block (igx, out) into output entities with optional G41/G42 offset. It
    ''' returns 0, or 1 when G41, G42 or G40 appears in G02/G03 mode. Each entity is held in LL1/AA1
    ''' and OL1/OA1 and written as Order 1 only when the next block arrives, so tk400 can trim or
    ''' extend it to meet its successor. itype tells whether the held entity is a line (1) or an arc
    ''' (2).
    ''' </summary>
    Function tk300(ByVal off As Double, ByVal iar As Integer, ByVal iap As Integer, ByVal ien As Integer, ByVal rad As Double, ByVal arwl As Double) As Object
        '   off as mm    iar as integer 

        ' 送り速度とコードの出力  igx(1),out(2),out(6),out(7)   
        ' G41  G42,G40 (internal)  HOSEI  igx(14)=1 ,til arc ok                        ok   7月3
        'igx(14) ARC R      =1
        'plane select  G17 G18 G19 
        '

        '2019.07.08        igx(3) as G41G42  ,     G00G01G02G03   (=typex==1)
        tk300 = 0
        ' Runs before any write in this call, so Order 1 and Order 2 records get the right
        ' heights.
        oz = az : az = bz : bz = out(3)         'pre z
        '
        If igx(1) <= 1 Then
            ' The new line starts where the held entity ended.
            If (itype = 1) Then
                LL2.SP = LL1.EP
            Else
                LL2.SP = AA1.Ept
            End If
            LL2.EP = New Pnt(out(1), out(2))

            ' No compensation word in this block, so the action depends on iofc.
            If igx(3) = 0 Then
                ' Phase 0: the line is written at once as Order 2. A G00 move is written, with
                ' code 1012, only when iap is 1.
                If iofc = 0 Then               'nothing
                    offent2(0)
                    If igx(1) = 1 Then
                        PlotWrite(1011, 2)            'Line write
                    ElseIf iap = 1 Then                             'it change  2017.12.11
                        PlotWrite(1012, 2)            'Line write
                    End If

                ElseIf iofc = 1 Then   'G41 'G42
                    ' Phase 1: the held entry line OL1, still the unshifted move of the G41/G42
                    ' block, gets its end moved to the start of the first offset line and is
                    ' written, as an arrow when iar is 1. The new offset line itself is written on
                    ' the next block.
                    offent2(off)         'it OL2 output
                    OL1.EP = OL2.SP
                    If iar = 1 Then
                        arplt(arwl, 1)                       '20180912
                    Else
                        PlotWrite(1011, 1)
                    End If
                    iofc = 2
                ElseIf iofc = 2 Then                        '2019.07.09 addd
                    ' Phase 2: the held entity is written, and when off exceeds dec, tk400 first
                    ' joins it to the new one.
                    offent2(off)
                    If off <= dec Then
                        If itype = 1 Then
                            PlotWrite(1011, 1)            'Line write
                        Else
                            PlotWrite(-9988, 1)            'Arc write
                        End If
                    Else
                        tk400(itype, 1, off)
                    End If

                End If

                ' The current entity becomes the held one for the next block.
                LL1.Copy(LL2)
                OL1.Copy(OL2)
            ElseIf igx(3) = 41 Or igx(3) = 42 Then   '9 July 切削補正指令（２０１７．６．１８）
                ' G41/G42 only records the side and switches to phase 1. This block's move is held
                ' unshifted in LL1 and OL1 and becomes the entry line. igx(3) is cleared so the
                ' modal code does not come back here.
                iofc = 1
                iofs = igx(3)
                igx(3) = 0
                LL1.Copy(LL2)
                OL1.Copy(LL2)
            ElseIf igx(3) = 40 Then                    'End of G42 or G41 offset function
                ' G40: the exit move is the unshifted line. The held offset entity is written
                ' first, then the exit is started at that entity's end and written as Order 2, as
                ' a line or an arrow.
                OL2.Copy(LL2)
                If itype = 1 Then
                    PlotWrite(1011, 1)            '9July linewrite
                    OL2.SP = OL1.EP                 '19July
                Else
                    PlotWrite(-9988, 1)               '9July arcwrite   
                    OL2.SP = OA1.Ept
                End If
                If iar = 1 Then
                    arplt(arwl, 2)
                Else
                    PlotWrite(1011, 2)            'Line write
                End If
                LL1.Copy(LL2)
                iofc = 0              'offser mode cancelled at least one time 
                iofs = 0
                igx(3) = 0
            End If
            itype = 1

        Else                                'igx(1) = G2,G3
            ' Arcs may not carry G41, G42 or G40; that case shows a message and returns 1.
            If igx(3) = 0 Then                              'igx(3) not  G41, G42, G40
                ' The arc starts at the held entity's end.
                If (itype = 1) Then
                    AA2 = trarc2(LL1.EP)
                Else
                    AA2 = trarc2(AA1.Ept)               '2019.7.9
                End If

                If iofc = 0 Then                            'G40 mode
                    offent2(0)          'call first time execute
                    PlotWrite(-9988, 2)
                ElseIf iofc = 1 Then
                    offent2(off)
                    ' The entry line is made to end where the offset arc starts.
                    OL1.EP = OA2.Spt
                    If iar = 1 Then
                        arplt(arwl, 1)
                    Else
                        PlotWrite(1011, 1)
                    End If
                    iofc = 2
                ElseIf iofc = 2 Then
                    offent2(off)
                    If off <= dec Then
                        If itype = 1 Then
                            PlotWrite(1011, 1)
                        Else
                            PlotWrite(-9988, 1)

                        End If

                    Else
                        tk400(itype, 2, off)
                    End If
                End If

                ' The arc becomes the held entity, and itype records it as an arc.
                AA1.Copy(AA2) '202201
                OA1.Copy(OA2)
                itype = 2

            Else
                MsgBox(" **エラー**　G02,G03 モードで G41,G42,G40 がある。")
                tk300 = 1
                Exit Function
            End If

        End If
    End Function


    ''' <summary>
    ''' 3D variant of tk300 with no offset geometry. The same iofc phases and one-block delay run on
    ''' AD1/AD2 and BD1/BD2, but BD is always a copy of AD, so G41/G42 only changes when and how
    ''' entities are written. The plane follows igx(2) whenever it is 17 to 19.
    ''' </summary>
    Function tk300x(ByVal off As Double, ByVal iar As Integer, ByVal iap As Integer, ByVal ien As Integer, ByVal rad As Double, ByVal arwl As Double) As Object
        '12July 
        '   off as mm    iar as integer 

        '   2019.8.19 3jigen
        ' 1         G17                off as no offset         G00 G01 G02 G03
        ' 2         G18                off as no offset         G00 G01 G02 G03
        ' 3         G19                off as no offset         G00 G01 G02 G03
        '2019.07.08        igx(3) as G41G42  ,     G00G01G02G03   (=typex==1)
        tk300x = 0
        If igx(2) >= 17 And igx(2) <= 19 Then
            Cheimen = igx(2)
        End If

        ' Set on the current AD2; for arcs, AD2 is replaced below by the object that trarc3D
        ' builds.
        AD2.GFlg1 = igx(1)
        AD2.GFlg2 = igx(3)
        AD2.heimen = Cheimen

        If igx(1) <= 1 Then
            ' The new line runs from the previous programmed end to out(1..3).
            AD2.spt = AD1.ept
            AD2.ept = New Pnt3D(out(1), out(2), out(3))                '2020.04.28  ok     pnt3D


            If igx(3) = 0 Then
                If iofc = 0 Then               'nothing
                    BD2.copy(AD2)                       'BD2 = AD2
                    If igx(1) = 1 Then
                        PlotWrite3D(1011, 2)            'Line write
                    ElseIf iap = 1 Then                             'it change  2017.12.11
                        PlotWrite3D(1012, 2)            'Line write
                    End If

                ElseIf iofc = 1 Then   'G41 'G42
                    ' Phase 1 writes the held entry BD1 unchanged as Order 1; unlike tk300, its
                    ' end is not moved here.
                    BD2.copy(AD2)                       'BD2 = AD2
                    If iar = 1 Then
                        arplt3D(arwl, 1)                       '20180912
                    Else
                        PlotWrite3D(1011, 1)
                    End If
                    iofc = 2
                ElseIf iofc = 2 Then                        '2019.07.09 addd
                    '2020.05.06
                    BD2.copy(AD2)
                    If itype = 1 Then
                        PlotWrite3D(1011, 1)            'Line write
                    Else
                        PlotWrite3D(-9988, 1)            'Arc write
                    End If

                End If

                AD1.copy(AD2)
                BD1.copy(BD2)
            ElseIf igx(3) = 41 Or igx(3) = 42 Then   '9 July 切削補正指令（２０１７．６．１８）
                iofc = 1
                iofs = igx(3)
                igx(3) = 0
                ' The move of the G41/G42 block is held in AD1 and BD1 as the entry.
                AD1.copy(AD2)
                BD1.copy(AD2)
            ElseIf igx(3) = 40 Then                    'End of G42 or G41 offset function
                BD2.copy(AD2)
                ' The exit starts where the held output entity ended.
                BD2.spt = BD1.ept
                If itype = 1 Then
                    PlotWrite3D(1011, 1)            '9July linewrite
                Else
                    PlotWrite3D(-9988, 1)               '9July arcwrite   
                End If
                If iar = 1 Then
                    arplt3D(arwl, 2)
                Else
                    PlotWrite3D(1011, 2)            'Line write
                End If
                AD1.copy(AD2)
                iofc = 0              'offser mode cancelled at least one time 
                iofs = 0
                igx(3) = 0
            End If
            itype = 1

        Else                                'igx(1) = G2,G3
            If igx(3) = 0 Then                              'igx(3) not  G41, G42, G40
                ' The arc starts at the previous programmed end, in plane Cheimen.
                AD2 = trarc3D(AD1.Ept)               '2020.5.4
                If iofc = 0 Then                            'G40 mode
                    BD2.copy(AD2)                               'BD2=AD2
                    PlotWrite3D(-9988, 2)
                ElseIf iofc = 1 Then
                    BD2.copy(AD2)
                    ' In phase 1, the entry BD1 is made to end where the arc starts before it is
                    ' written.
                    BD1.ept = BD2.spt                               '2020.04.
                    If iar = 1 Then
                        arplt3D(arwl, 1)
                    Else
                        PlotWrite3D(1011, 1)
                    End If
                    iofc = 2
                ElseIf iofc = 2 Then
                    BD2.copy(AD2)                                           '2020.05.06
                    If itype = 1 Then
                        PlotWrite3D(1011, 1)
                    Else
                        PlotWrite3D(-9988, 1)
                    End If
                End If

                AD1.copy(AD2)
                BD1.copy(BD2)
                itype = 2

            Else
                MsgBox(" **エラー**　G02,G03 モードで G41,G42,G40 がある。")
                tk300x = 1
                Exit Function
            End If

        End If
    End Function


    '7jigen
    Sub tk400org(ByVal itype1 As Integer, ByVal itype2 As Integer, ByVal off As Double)
        '   9201008   for arc


        '2017.12.18 to 2017.12.22
        Dim abd As Integer, bc As Double, bd As Double, GG As Double
        ' Alternative corner join to tk400. It cuts or stretches the held offset entity, writes it
        ' as Order 1 and may add level connectors at height az. For corners that involve an arc,
        ' the side is read from the sign of a Line division such as LQQ / OL2, together with iofs.
        Dim LQ As New Line(), LQQ As New Line()
        Dim Pa As Object = New Pnt(), Pb As Object = New Pnt(), Pc As New Pnt(), vb As New Pnt()
        '201812.18 12.22
        'itetype1 1=G01 2=G02 G03   
        'allways OL== last tool line
        'allways OA== last tool Arc
        '
        If itype2 = 1 Then
            If itype1 = 1 Then
                ' Line to line: intsec fills the meeting point Pa, the case code abd and the
                ' values bc and bd.
                OL1.intsec(OL2, Pa, abd, bc, bd)          'line と line   ans（0 HA NASI    1 TADASI  2 XTXT 3 XTX 4 X)


                ' abd 0 writes OL1 unchanged, and abd 4 cuts both lines at Pa.
                If abd = 0 Then
                    'no
                    PlotWrite(1011, 1)
                ElseIf abd = 4 Then
                    'x'
                    OL1.EP = Pa : OL2.SP = Pa
                    PlotWrite(1011, 1)
                Else
                    'x-
                    Dim llw As Double
                    llw = OL1.EP.Leng(Pa)
                    ' If Pa lies more than off from OL1's end, both lines are lengthened by off
                    ' and joined by a level connector; otherwise they meet at Pa.
                    If llw > off Then
                        OL1.expand(2, off)
                        OL2.expand(1, off)
                        PlotWrite(1011, 1)

                        LQ = New Line(OL1.EP, OL2.SP)
                        PlotWriteL2(1011, LQ)
                    Else

                        OL1.EP = Pa : OL2.SP = Pa
                        PlotWrite(1011, 1)
                    End If
                End If
            Else        'itype1=2
                ' Arc then line: LQQ is a stub along the arc's end tangent, scaled by off. The
                ' sign of GG together with iofs decides between meeting at the nearer intersection
                ' and bridging through the stub.
                abd = OL2.intLA(OA1, Pb, Pc)               'intsection between line & arc ans(0 HA NASI    1 TADASI  2 XTXT 3 XTX)
                vb = OA1.tanvec(2, 2)               'XRU MARK
                LQQ.SP = OA1.ept                    'CROSS
                LQQ.EP = OA1.ept + off * vb    'NEW MARK

                GG = LQQ / OL2              'DISTANCE +OR -
                If GG = 0.0 Then
                    PlotWrite(-9988, 1)
                ElseIf GG > 0 And iofs = 41 Or GG < 0 And iofs = 42 Then
                    ' Reached when GG is positive with G41 or negative with G42; the intersection
                    ' nearer to OL2's start is kept in Pb, and both ends move there.
                    If OL2.sp.leng(Pb) > OL2.sp.leng(Pc) Then
                        Pb = Pc.Chgpnt(Pb)
                    End If
                    OA1.ept = Pb : OL2.sp = Pb
                    PlotWrite(-9988, 1)

                Else                    '- + 1   -- 1  OK

                    PlotWrite(-9988, 1)

                    ' Bridge case: the stub is written and meets OL2 either directly at Pa (abd 3)
                    ' or through OL2's start, pulled back by off, plus a connector.
                    OL2.intsec(LQQ, Pa, abd, bc, bd)        'answer(0 HA NASI    1 TADASI  2 XTXT 3 XTX)
                    If abd <> 0 Then
                        If abd < 3 Then
                            PlotWriteL2(1011, LQQ)
                            OL2.expand(1, off)
                            LQ = New Line(LQQ.EP, OL2.SP)
                            PlotWriteL2(1011, LQ)
                        Else        'abd=3
                            LQQ.EP = Pa : OL2.sp = Pa
                            PlotWriteL2(1011, LQQ)
                        End If
                    End If

                End If
            End If

        Else
            ' Line then arc: the stub LQQ runs from a point off along the arc's start tangent back
            ' to the arc start.
            If itype1 = 1 Then      ' 2017.12.26
                abd = OL1.intLA(OA2, Pb, Pc)               'intsection between line & arc ans(0 HA NASI    1 TADASI  2 XTXT 3 XTX)
                vb = OA2.tanvec(1, 1)               'XRU MARK
                LQQ.SP = OA2.spt + off * vb    'NEW MARK
                LQQ.EP = OA2.Spt                    'CROSS

                GG = OL1 / LQQ              'DISTANCE +OR -
                If GG = 0.0 Then
                    PlotWrite(1011, 1)
                ElseIf GG > 0 And iofs = 41 Or GG < 0 And iofs = 42 Then
                    If OA2.spt.leng(Pb) > OA2.spt.leng(Pc) Then
                        Pb = Pc.Chgpnt(Pb)
                    End If
                    OL1.ep = Pb : OA2.spt = Pb
                    PlotWrite(1011, 1)

                Else
                    OL1.intsec(LQQ, Pa, abd, bc, bd)          'line と line   ans（0 HA NASI    1 TADASI  2 XTXT 3 XTX)
                    If abd <> 0 Then
                        If abd < 3 Then
                            OL1.expand(2, off)
                            PlotWrite(1011, 1)
                            LQ = New Line(OL1.ep, LQQ.SP)
                            PlotWriteL2(1011, LQ)
                            PlotWriteL2(1011, LQQ)

                        Else        'abd=3
                            OL1.EP = Pa : LQQ.SP = Pa
                            PlotWrite(1011, 1)

                            PlotWriteL2(1011, LQQ)
                        End If
                    End If

                End If

            Else
                ' Arc to arc: one stub leaves OA1's end along its tangent and another reaches
                ' OA2's start; the sign of LQQ / LQ with iofs decides between meeting and
                ' bridging.
                abd = OA1.intAA(OA2, Pb, Pc)               'intsection between arc & arc ans(0 HA NASI    1 TADASI  2 XTXT 3 XTX)
                vb = OA1.tanvec(2, 2)               'XRU MARK
                LQQ.SP = OA1.ept                    'CROSS
                LQQ.EP = OA1.ept + off * vb    'NEW MARK


                vb = OA2.tanvec(1, 1)               'XRU MARK

                LQ.SP = OA2.spt + off * vb    'NEW MARK
                LQ.EP = OA2.Spt                    'tyoku ue

                GG = LQQ / LQ             'DISTANCE +OR -

                If GG = 0.0 Then
                    PlotWrite(-9988, 1)         'otherside
                ElseIf GG > 0 And iofs = 41 Or GG < 0 And iofs = 42 Then
                    If OA1.ept.leng(Pb) > OA1.ept.leng(Pc) Then
                        Pb = Pc.Chgpnt(Pb)
                    End If
                    OA1.ept = Pb : OA2.spt = Pb
                    PlotWrite(-9988, 1)

                Else                    '- + 1   -- 1  OK

                    PlotWrite(-9988, 1)

                    LQQ.Intsec(LQ, Pa, abd, bc, bd)        'answer(0 HA NASI    1 TADASI  2 XTXT 3 XTX)

                    If abd <> 0 Then
                        If abd < 3 Then
                            Dim Lin As New Line(LQQ.EP, LQ.SP)
                            PlotWriteL2(1011, LQQ)
                            PlotWriteL2(1011, Lin)
                            PlotWriteL2(1011, LQ)
                        Else        'abd=3
                            LQQ.EP = Pa : LQ.SP = Pa
                            PlotWriteL2(1011, LQQ)
                            PlotWriteL2(1011, LQ)

                        End If
                    End If
                End If


            End If

        End If
    End Sub


    ''' <summary>
    ''' Joins the held offset entity (itype1: 1 line, 2 arc) to the new one (itype2), writes the
    ''' held one as Order 1, and adds level connectors through PlotWriteL2 when the two do not meet.
    ''' For pairs with an arc, case code abd 0 writes the entity unchanged, while 3 and 4 move both
    ''' ends to Pb. Other cases use bc and bd to choose between meeting at a point and bridging with
    ''' tangent stubs of length off.
    ''' </summary>
    Sub tk400(ByVal itype1 As Integer, ByVal itype2 As Integer, ByVal off As Double)
        '   9201008   for arc


        '2017.12.18 to 2017.12.22
        Dim abd As Integer, bc As Double, bd As Double
        Dim LQ As New Line(), LQQ As New Line()
        Dim Pa As Object = New Pnt(), Pb As Object = New Pnt(), Pc As New Pnt()
        '201812.18 12.22
        'itetype1 1=G01 2=G02 G03   
        'allways OL== last tool line
        'allways OA== last tool Arc
        '
        If itype2 = 1 Then
            If itype1 = 1 Then
                ' Line to line: intsec fills the meeting point Pa, the case code abd and the
                ' values bc and bd.
                OL1.intsec(OL2, Pa, abd, bc, bd)          'line と line   ans（0 HA NASI    1 TADASI  2 XTXT 3 XTX)


                If abd = 0 Then
                    'no
                    PlotWrite(1011, 1)
                ElseIf abd = 4 Then
                    'x'
                    OL1.EP = Pa : OL2.SP = Pa
                    PlotWrite(1011, 1)
                Else
                    ' Only bc > 0 with bd < 1 changes the corner. Within that, bc > 1 with bd < 0
                    ' is the one case that may lengthen the lines and add a connector; every other
                    ' case there cuts both lines at Pa.
                    If bc > 0 And bd < 1 Then
                        If bc > 1 And bd < 0 Then
                            'x---
                            Dim llw As Double
                            llw = OL1.EP.Leng(Pa)
                            ' The lines are stretched only when Pa lies more than off from OL1's
                            ' end; a nearer Pa becomes the shared corner.
                            If llw > off Then
                                OL1.expand(2, off)
                                OL2.expand(1, off)
                                PlotWrite(1011, 1)

                                LQ = New Line(OL1.EP, OL2.SP)
                                PlotWriteL2(1011, LQ)
                            Else

                                OL1.EP = Pa : OL2.SP = Pa
                                PlotWrite(1011, 1)
                            End If
                        Else
                            OL1.EP = Pa : OL2.SP = Pa
                            PlotWrite(1011, 1)
                        End If
                    Else
                        'other case Line
                        PlotWrite(1011, 1)

                    End If
                End If
            Else        'itype1=2
                ' Arc then line: abd 0 writes the arc unchanged, and abd 3 or 4 moves the arc end
                ' and the line start to Pb.
                abd = OL2.intLA(OA1, Pb, Pc)               'intsection between line & arc ans(0 HA NASI    1 TADASI  2 XTXT 3 XTX)
                If abd = 0 Then
                    PlotWrite(-9988, 1)
                ElseIf abd = 3 Or abd = 4 Then
                    OA1.ept = Pb : OL2.sp = Pb
                    PlotWrite(-9988, 1)
                Else
                    PlotWrite(-9988, 1)
                    ' Pb is reused to hold the arc's end tangent, and LQQ runs off times that
                    ' tangent from the arc end.
                    Pb = OA1.tanvec(2, 2)               'XRU MARK
                    LQQ.SP = OA1.ept                    'CROSS
                    LQQ.EP = OA1.ept + off * Pb    'NEW MARK

                    LQQ.Intsec(OL2, Pa, abd, bc, bd)          'line と line   ans（0 HA NASI    1 TADASI  2 XTXT 3 XTX)
                    ' With bc > 0 and bd < 1, bc > 1 writes the stub, pulls OL2's start back by
                    ' off and connects the two; otherwise the stub and OL2 meet at Pa. Other
                    ' values write nothing beyond the arc.
                    If bc > 0 And bd < 1 Then
                        If bc > 1 Then
                            PlotWriteL2(1011, LQQ)
                            OL2.expand(1, off)
                            LQ = New Line(LQQ.EP, OL2.SP)
                            PlotWriteL2(1011, LQ)
                        Else
                            LQQ.EP = Pa
                            OL2.sp = Pa
                            PlotWriteL2(1011, LQQ)
                        End If
                    End If

                End If
            End If

        Else
            If itype1 = 1 Then          ' itype2 = 2
                ' Line then arc: LQQ runs from the arc start outward along its start tangent.
                abd = OL1.intLA(OA2, Pb, Pc)               'intsection between line & arc ans(0 HA NASI    1 TADASI  2 XTXT 3 XTX)
                If abd = 0 Then
                    PlotWrite(1011, 1)
                ElseIf abd = 3 Or abd = 4 Then
                    OL1.EP = Pb : OA2.spt = Pb
                    PlotWrite(1011, 1)
                Else

                    Pb = OA2.tanvec(1, 1)               'XRU MARK
                    LQQ.SP = OA2.Spt                    'CROSS
                    LQQ.EP = OA2.SPT + off * Pb    'NEW MARK

                    OL1.intsec(LQQ, Pa, abd, bc, bd)          'line と line   ans（0 HA NASI    1 TADASI  2 XTXT 3 XTX)

                    ' Only bc > 0 with bd > 0 adds segments. bd > 1 extends OL1 by off, bridges to
                    ' the stub tip and then writes -LQQ; otherwise OL1 ends at Pa and a connector
                    ' runs from Pa to the arc start.
                    If bc > 0 And bd > 0 Then
                        If bd > 1 Then
                            OL1.expand(2, off)
                            PlotWrite(1011, 1)
                            LQ = New Line(OL1.ep, LQQ.EP)
                            PlotWriteL2(1011, LQ)
                            PlotWriteL2(1011, -LQQ)
                        Else
                            OL1.ep = Pa
                            PlotWrite(1011, 1)
                            LQ = New Line(Pa, OA2.Spt)
                            PlotWriteL2(1011, LQ)

                        End If
                    Else
                        PlotWrite(1011, 1)

                    End If

                End If

            Else
                ' Arc to arc: the stubs LQQ, from OA1's end, and LQ, from OA2's start, each off
                ' times a tangent, are intersected. With bc > 0 and bd > 0, abd 4 makes them meet
                ' at Pa; otherwise a connector joins their tips.
                abd = OA1.intAA(OA2, Pb, Pc)               'intsection between arc & arc ans(0 HA NASI    1 TADASI  2 XTXT 3 XTX)
                If abd = 0 Then
                    PlotWrite(-9988, 1)
                ElseIf abd = 3 Or abd = 4 Then
                    OA1.ept = Pb : OA2.spt = Pb
                    PlotWrite(-9988, 1)
                Else
                    PlotWrite(-9988, 1)

                    Pb = OA1.tanvec(2, 2)               'XRU MARK
                    LQQ.SP = OA1.ept                    'CROSS
                    LQQ.EP = OA1.ept + off * Pb    'NEW MARK


                    Pc = OA2.tanvec(1, 1)               'XRU MARK

                    LQ.SP = OA2.Spt                    'tyoku ue
                    LQ.EP = OA2.spt + off * Pc    'NEW MARK

                    LQQ.Intsec(LQ, Pa, abd, bc, bd)               'line と line

                    If bc > 0 And bd > 0 Then
                        If abd = 4 Then
                            LQQ.EP = Pa
                            LQ.EP = Pa
                            PlotWriteL2(1011, LQQ)
                            PlotWriteL2(1011, -LQ)
                        Else
                            Dim Lin As New Line(LQQ.EP, LQ.EP)

                            PlotWriteL2(1011, LQQ)
                            PlotWriteL2(1011, Lin)
                            PlotWriteL2(1011, -LQ)

                        End If

                    End If

                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws the line of an arrow record, from vv(1..3) to vv(4..6), with a head whose tip is at
    ''' (vv(4), vv(5)). Both wings run from the tip to p2 = p1 + vv(7)·pc, shifted by ±vv(7)/2
    ''' sideways, all at height vv(6). pc comes from Init on the line from the end back to the
    ''' start.
    ''' </summary>
    Sub pltArr(ByVal vv As Double())                    'arrow cutt front plot  7J3
        Dim ll(3), arwd As Double, pc As Pnt, p1 As Pnt, p2 As Pnt, v1 As Pnt, v2 As Pnt

        Dim Yop As Object = New Pnt()
        movf2(3, vv, 4, ll, 1)                              'start point

        GoLine(vv, ll)

        arwd = vv(7) / 2

        ' This local LL1 hides the module field of the same name, which stays untouched.
        Dim LL1 As New Line(vv(4), vv(5), vv(1), vv(2))
        pc = LL1.Init()
        p1 = New Pnt(vv(4), vv(5))
        p2 = p1 + vv(7) * pc

        ' (-pc.y, pc.x) is pc turned a quarter turn, which gives the sideways direction for the
        ' wings.
        Yop.x = -pc.y : Yop.y = pc.x
        v1 = p2 + arwd * Yop      '       Pnt(-pc.y, pc.x)
        v2 = p2 - arwd * Yop       'Pnt(pc.y, -pc.x)
        GoLinP(p1, vv(6), v1, vv(6))                        'Z=3
        GoLinP(p1, vv(6), v2, vv(6))


    End Sub
    ''' <summary>
    ''' Arrow for a 1015 record: vv(1..3) is the start, vv(4..6) the end, vv(7) the size and vv(8)
    ''' the plane. The head is built in the plane's pair, (Z, X) for 18, (Y, Z) for 19 and (X, Y)
    ''' otherwise, and mapped back; the third coordinate of each wing tip stays that of the end
    ''' point.
    ''' </summary>
    Sub pltArr3D(ByVal vv As Double())                    'arrow cutt front plot  7J3
        Dim ll(3), arwd As Double, pc As Pnt, p1 As Pnt, v1 As Pnt, v2 As Pnt

        Dim Yop As Object = New Pnt(), l1(3) As Double, l2(3) As Double
        Dim heim As Integer
        Dim Ll3 As Line
        Dim p3 As Pnt
        movf2(3, vv, 4, ll, 1)                              'start point
        movf2(3, vv, 4, l1, 1)                              'start point
        movf2(3, vv, 4, l2, 1)                              'start point

        GoLine(vv, ll)

        arwd = vv(7) / 2
        ' The plane code is found by adding 0.1 to vv(8) before the Integer conversion.
        heim = vv(8) + 0.1                              '2020.11.21  heimen

        If heim = 18 Then
            Ll3 = New Line(vv(6), vv(4), vv(3), vv(1))

            p3 = New Pnt(vv(6), vv(4))
        ElseIf heim = 19 Then
            Ll3 = New Line(vv(5), vv(6), vv(2), vv(3))
            p3 = New Pnt(vv(5), vv(6))
        Else
            Ll3 = New Line(vv(4), vv(5), vv(1), vv(2))
            p3 = New Pnt(vv(4), vv(5))

        End If

        pc = Ll3.Init()
        p1 = p3 + vv(7) * pc

        Yop.x = -pc.y : Yop.y = pc.x
        v1 = p1 + arwd * Yop
        v2 = p1 - arwd * Yop


        If heim = 18 Then
            ' For plane 18, the pair's first value goes back to z and its second to x.
            l1(3) = v1.X : l1(1) = v1.Y
            l2(3) = v2.X : l2(1) = v2.Y
        ElseIf heim = 19 Then
            l1(2) = v1.X : l1(3) = v1.Y
            l2(2) = v2.X : l2(3) = v2.Y
        Else
            l1(1) = v1.X : l1(2) = v1.Y
            l2(1) = v2.X : l2(2) = v2.Y
        End If

        GoLine(ll, l1)
        GoLine(ll, l2)

    End Sub

    ''' <summary>
    ''' Draws an arc record as a polyline. vv(1) and vv(2) are the center, vv(3) the radius, vv(4)
    ''' the direction code, vv(5) and vv(6) the start, vv(7) the start height, vv(8) and vv(9) the
    ''' end, and vv(10) the end height. Height changes linearly from segment to segment, so a helix
    ''' is drawn. A radius under 0.1 draws nothing.
    ''' </summary>
    Sub dspArc(ByVal vv As Double())                    'arrow cutt front plot  7J3
        Dim bb As Double, cs As Double, sn As Double, l1m As Double, l2m As Double
        Dim xn As Double, i As Double, dc As Double, k As Integer, mh As Integer, xa As Integer
        Dim snn As Double, csn As Double
        Dim ll(3) As Double, l1(3) As Double
        If Math.Abs(vv(3)) < 0.1 Then                       'lonely point
            'radius = 0
        Else
            ' Direction code 2 ends with a negative sweep and code 3 with a positive one; start
            ' and end at the same angle give a full turn.
            xa = vv(4) + 0.1                                'clockwise

            xn = 2 * PI

            Dim pc As New Pnt(vv(1), vv(2))
            Dim p1 As New Pnt(vv(5), vv(6))
            Dim p2 As New Pnt(vv(8), vv(9))
            Dim v1 As Pnt = pc.Vect(p1)                 'vect pc to P1
            Dim v2 As Pnt = pc.Vect(p2)             'vect pc to P2
            bb = v1.ang()
            ' The sweep is the end angle minus the start angle, moved by a full turn when its sign
            ' disagrees with the direction. Example: start 0 and end π/2 with code 2 give π/2 - 2π
            ' = -3π/2.
            dc = v2.ang() - bb                                 'delta of angle

            If Math.Abs(dc) < 0.0005 Then
                If (xa = 2) Then
                    dc = -xn
                Else
                    dc = xn
                End If
            Else
                If dc < 0 Then
                    If xa = 3 Then dc = dc + xn                'xa=3 otherside
                Else
                    If xa = 2 Then dc = dc - xn
                End If
            End If

            i = Math.Abs(dc)
            l1m = vv(3) * Scal
            ' Largest step angle whose chord stays within tolx pixels of the arc: 2·acos((r -
            ' tolx)/r), with r the radius in pixels. For r = 50 and tolx = 0.1 this is about
            ' 0.1265, so a full turn needs 6.283/0.1265 + 1 = 50.7, rounded to 51 segments.
            l2m = Math.Acos((l1m - tolx) / l1m) * 2
            mh = (i / l2m) + 1
            ' mh is at least 1 because the sweep ratio is never negative.
            dc = dc / mh
            '9jigen
            sn = Math.Sin(bb)
            cs = Math.Cos(bb)
            Dim cs2 As Double, sn2 As Double
            ' Sine and cosine of the step are taken before dc is reused as the height step.
            sn2 = Math.Sin(dc)
            cs2 = Math.Cos(dc)
            If vv(7) <> vv(10) Then           'difference
                dc = (vv(10) - vv(7)) / mh
            Else
                dc = 0
            End If
            l1(1) = vv(1) + vv(3) * cs
            l1(2) = vv(2) + vv(3) * sn
            l1(3) = vv(7)
            For k = 1 To mh
                ' Angle addition advances (cos, sin) by one step without calling Sin and Cos for
                ' each point.
                snn = sn * cs2 + cs * sn2
                csn = cs * cs2 - sn * sn2

                ll(1) = vv(1) + vv(3) * csn
                ll(2) = vv(2) + vv(3) * snn
                ' Height moves by the same amount each step, reaching vv(10) at the end.
                ll(3) = l1(3) + dc                           'calc Z coordinate 9

                GoLine(l1, ll)

                movf(3, ll, l1)
                sn = snn                                  'angle increments
                cs = csn

            Next
        End If
    End Sub

    ''' <summary>
    ''' 3D form of dspArc for records -9917, -9918 and -9919. vv(1..3) is the center, vv(4) the
    ''' radius, vv(5..7) the start, vv(8..10) the end and vv(11) the direction, the slot PlotWrite3D
    ''' fills with ia(1). fromArray builds a Data3x whose Cpt2, Spt2 and Ept2 give the plane pair.
    ''' The axis outside the plane is interpolated, and each point is mapped back to x, y, z before
    ''' drawing.
    ''' </summary>
    Sub dspArc3D(ByVal icode As Integer, ByVal vv As Double())                    'arrow cutt front plot  7J3
        '20201119
        Dim s1 As Double, bb As Double, cs As Double, sn As Double, l1m As Double, l2m As Double
        Dim xa As Integer, i As Double, dc As Double, k As Integer, mh As Integer
        Dim snn As Double, csn As Double
        Dim ll(3) As Double, l1(3) As Double
        Dim Data1x As Object = New Data3x()
        Dim bI(3) As Integer, ci As Double, zz1 As Double, zz2 As Double
        Dim long1(3) As Double, long2(3) As Double               '20201119
        If Math.Abs(vv(4)) < 0.1 Then                       'lonely point
        Else
            xa = vv(11) + 0.1       '20201119 heimen
            ' Plane from the code: -(-9917 + 9900) = 17, and likewise 18 and 19.
            bI(1) = xa : bI(2) = 0 : bI(3) = -(icode + 9900)
            Data1x.fromArray(bI, vv)                            '20201119

            s1 = 2 * PI
            Dim pc As Pnt = Data1x.Cpt2
            Dim p1 As Pnt = Data1x.Spt2
            Dim p2 As Pnt = Data1x.Ept2
            Dim v1 As Pnt = pc.Vect(p1)                       'vect pc to P1
            Dim v2 As Pnt = pc.Vect(p2)                 'vect pc to P2
            bb = v1.ang()
            dc = v2.ang() - bb                                 'delta of angle

            If Math.Abs(dc) < 0.0005 Then
                If (xa = 2) Then
                    dc = -s1
                Else
                    dc = s1
                End If
            Else
                If dc < 0 Then
                    If xa = 3 Then dc = dc + s1                'xa=3 otherside
                Else
                    If xa = 2 Then dc = dc - s1
                End If
            End If

            i = Math.Abs(dc)
            l1m = vv(4) * Scal
            l2m = Math.Acos((l1m - tolx) / l1m) * 2
            mh = (i / l2m) + 1
            dc = dc / mh
            '9jigen
            sn = Math.Sin(bb)
            cs = Math.Cos(bb)
            Dim cs2 As Double, sn2 As Double
            sn2 = Math.Sin(dc)
            cs2 = Math.Cos(dc)
            ' Height axis per plane: z, from vv(7) to vv(10), for -9917; y, from vv(6) to vv(9),
            ' for -9918; x, from vv(5) to vv(8), for -9919. Any other code leaves them 0 and
            ' long1, long2 all zero, so GoLine draws nothing.
            If icode = -9917 Then       '2020.1119  x y in hole or out hole  2 case
                zz1 = vv(7) : zz2 = vv(10)
            ElseIf icode = -9918 Then       '20201119  next case1
                zz1 = vv(6) : zz2 = vv(9)

            ElseIf icode = -9919 Then       '20201119  next case2
                zz1 = vv(5) : zz2 = vv(8)

            End If
            If zz1 <> zz2 Then
                ci = (zz2 - zz1) / mh
            Else
                ci = 0
            End If
            l1(1) = pc.X + vv(4) * cs                          'Xcoodinaote=CP1.X+ Radus * cos
            l1(2) = pc.Y + vv(4) * sn                          'Ycoodinaote=CP1.Y+ Radus * sin

            l1(3) = zz1                                  '20201119

            For k = 1 To mh
                snn = sn * cs2 + cs * sn2
                csn = cs * cs2 - sn * sn2

                ll(1) = pc.X + vv(4) * csn
                ll(2) = pc.Y + vv(4) * snn
                ll(3) = l1(3) + ci                           'calc Z coordinate 9

                If icode = -9917 Then
                    movf(3, l1, long1)
                    movf(3, ll, long2)
                ElseIf icode = -9918 Then
                    ' Plane 18 pair is (Z, X) with y as the height, so the point is rebuilt as
                    ' (pair second, height, pair first).
                    long1(1) = l1(2) : long1(2) = l1(3) : long1(3) = l1(1)
                    long2(1) = ll(2) : long2(2) = ll(3) : long2(3) = ll(1)
                ElseIf icode = -9919 Then
                    ' Plane 19 pair is (Y, Z) with x as the height, so the point is rebuilt as
                    ' (height, pair first, pair second).
                    long1(1) = l1(3) : long1(2) = l1(1) : long1(3) = l1(2)
                    long2(1) = ll(3) : long2(2) = ll(1) : long2(3) = ll(2)
                End If
                GoLine(long1, long2)                           '20201119


                movf(3, ll, l1)
                sn = snn                                  'angle increments
                cs = csn

            Next
        End If

    End Sub


    ''' <summary>
    ''' Draws a full circle as a closed polyline in myPenC. vv(1..3) is the center, vv(4) the radius
    ''' and vv(5) the plane selector: 1 for XY, 2 for XZ, any other value for YZ. The segment count
    ''' follows the same tolx rule as dspArc, and myPen is restored afterward.
    ''' </summary>
    Sub dspCir(ByVal vv As Double())                    'arrow cutt front plot  7J3
        Dim qn As Double, cs As Double, sn As Double, cd As Double, l1m As Double
        Dim xn As Double, dc As Double, k As Integer, mh As Integer
        Dim snn As Double, csn As Double, px As Double, py As Double
        Dim ll(3) As Double, l1(3) As Double, PO(3) As Double
        'vv(1),vv(2),vv(3)   center
        'vv(4)               radious
        'vv(5)              heimen
        If Math.Abs(vv(4)) < 0.1 Then                       'lonely point

        Else
            Dim otochu As Integer
            otochu = vv(5) + 0.1
            xn = 2 * PI
            qn = xn             'angle

            l1m = vv(4) * Scal
            cd = Math.Acos((l1m - tolx) / l1m) * 2
            mh = (qn / cd) + 1                                                  '8 top
            dc = qn / mh

            '9jigen
            sn = 0        '   last    center
            ' Starts at angle 0, so the first point is the center plus the radius along the
            ' plane's first axis.
            cs = 1                      '   last    周.
            Dim cs1 As Double, sn1 As Double
            sn1 = Math.Sin(dc)
            cs1 = Math.Cos(dc)
            px = vv(4) * cs                          'Xcoodinaote=CP1.X+ Radus * cos
            py = vv(4) * sn                          'Ycoodinaote=CP1.Y+ Radus * sin
            If otochu = 1 Then
                PO(1) = vv(1) + px
                PO(2) = vv(2) + py
                PO(3) = vv(3)
            ElseIf otochu = 2 Then
                PO(1) = vv(1) + px                       'gyakk           
                PO(2) = vv(2)
                PO(3) = vv(3) + py
            Else
                PO(1) = vv(1)
                PO(2) = vv(2) + px                           '3dou
                PO(3) = vv(3) + py
            End If
            movf(3, PO, l1)
            ' The active pen is kept in myPenBack and put back after the loop, so callers keep
            ' their pen.
            myPenBack = myPen
            myPen = myPenC

            For k = 1 To mh
                snn = sn * cs1 + cs * sn1
                csn = cs * cs1 - sn * sn1

                px = vv(4) * csn                          'Xcoodinaote=CP1.X+ Radus * cos
                py = vv(4) * snn                          'Ycoodinaote=CP1.Y+ Radus * sin
                If otochu = 1 Then
                    ll(1) = vv(1) + px
                    ll(2) = vv(2) + py
                    ll(3) = vv(3)
                ElseIf otochu = 2 Then
                    ll(1) = vv(1) + px                       'gyakk           
                    ll(2) = vv(2)
                    ll(3) = vv(3) + py
                Else
                    ll(1) = vv(1)
                    ll(2) = vv(2) + px                           '3dou
                    ll(3) = vv(3) + py
                End If

                GoLine(l1, ll)

                movf(3, ll, l1)
                sn = snn                                  'angle increments
                cs = csn

            Next
            ' Final segment back to the start point closes the outline.
            GoLine(l1, PO)                      'close
            myPen = myPenBack
        End If

    End Sub

    ''' <summary>
    ''' Side of the active offset, 41 or 42, or 0 when none; offent2 passes it on to the offset
    ''' routines.
    ''' </summary>
    Public iofs As Integer
    ''' <summary>
    ''' Kind of the held entity in tk300 and tk300x: 1 for a line, 2 for an arc.
    ''' </summary>
    Public itype As Integer
    ''' <summary>
    ''' Reads up to Nb numbers from a line into Out. If the line holds an X, Y or Z, each number
    ''' goes to the slot of the letter before it (X 1, Y 2, Z 3). Otherwise bare numbers fill slots
    ''' 1, 2, 3 in order, as in "10 20 5". Returns True when at least one number was read.
    ''' </summary>
    Function GetData(ByVal tani As Double, ByVal NCflag As Integer, ByVal StrLine As String, ByVal Nb As Integer, ByRef Out() As Double) As Boolean
        '  読み込み    xyz + data
        '  NCflag = 0:new or  1: old
        '   Nb = No of data
        'StrLine = "X-10.12345  Z100."   Out(3)   Out(1)=-10.12345   Out(3)=100. start num=1
        '. present

        Dim icx As Integer
        Dim i As Integer, c As Integer, k As Integer, ic As Integer
        Dim nLen As Integer
        Dim num As Integer                  'number of data
        icx = 0  'punt
        num = 0

        ' A line starting with '(' is skipped, so nothing is read and False is returned. An empty
        ' line makes Substring(0, 1) throw.
        If StrLine.Substring(icx, 1) <> "(" Then
            ' With NCflag 0, Out(1..Nb) is cleared first, so slots not named on this line read 0.
            If NCflag = 0 Then           '新でデータを継続しない時
                For k = 1 To Nb
                    Out(k) = 0                      '送り、走行、空走行速度をけす
                Next
            End If
            nLen = StrLine.Length
            Dim Qxn As Integer, Qyn As Integer
            Qxn = InStr(StrLine, "X")
            Qyn = InStr(StrLine, "Y")
            ' ic 1 selects letter mode, used when X, Y or Z appears anywhere in the line; ic 0
            ' selects position mode.
            If Qxn = 0 And Qyn = 0 And InStr(StrLine, "Z") = 0 Then
                ic = 0
            Else
                ic = 1
            End If

            ' With NCflag = 1, a line without X, Y or Z is ignored and earlier values stay.
            If Not (ic = 0 And NCflag = 1) Then
                Do While True
                    If icx >= nLen Then Exit Do
                    ' Reading stops after Nb values, so further numbers on the line are ignored.
                    If num >= Nb Then Exit Do
                    i = Asc(StrLine.Substring(icx, 1))      '1 nokori = asc hantei
                    If i = 88 Then                          'X='
                        c = 1
                    ElseIf i = 89 Then                      'Y='
                        c = 2
                    ElseIf i = 90 Then                      'Z='
                        c = 3
                    ElseIf i = 43 Or i = 45 Or i = 46 Or (i >= 48 And i <= 57) Then ' + - . 0-9
                        ' In position mode each number takes the next slot, so '10 20 5' fills
                        ' slots 1, 2 and 3.
                        If ic = 0 Then                        'new input
                            c = c + 1
                            num = num + 1
                        End If
                        ' GetNumeric leaves icx on the character that ended the number, so
                        ' Continue Do examines that character next without skipping it.
                        GetNumeric(StrLine, nLen, icx, Out(c), tani)
                        ' In letter mode c goes back to 0 after each value, so a number with no
                        ' letter before it goes to Out(0) and is not counted.
                        If ic = 1 Then
                            If c > 0 Then
                                c = 0
                                num = num + 1
                            End If
                        End If
                        Continue Do
                    End If
                    icx = icx + 1
                Loop
            End If

        End If
        If num = 0 Then
            GetData = False
        Else
            GetData = True
        End If


    End Function

    ''' <summary>
    ''' Same as GetData, and also reports through istat whether the line had X, Y or Z (1) or was
    ''' read by position (0).
    ''' </summary>
    Function GetData2(ByVal tani As Double, ByVal NCflag As Integer, ByVal StrLine As String, ByVal Nb As Integer, ByRef Out() As Double, ByRef istat As Integer) As Boolean
        '  読み込み    xyz + data
        '  NCflag = 0:new or  1: old
        '   Nb = No of data
        'StrLine = "X-10.12345  Z100."   Out(3)   Out(1)=-10.12345   Out(3)=100. start num=1
        '. present

        Dim icx As Integer
        Dim i As Integer, c As Integer, k As Integer
        Dim nLen As Integer
        Dim num As Integer                  'number of data
        icx = 0  'punt
        num = 0

        If StrLine.Substring(icx, 1) <> "(" Then
            If NCflag = 0 Then           '新でデータを継続しない時
                For k = 1 To Nb
                    Out(k) = 0                      '送り、走行、空走行速度をけす
                Next
            End If
            nLen = StrLine.Length
            Dim Qxn As Integer, Qyn As Integer
            Qxn = InStr(StrLine, "X")
            Qyn = InStr(StrLine, "Y")
            ' istat is set before the scan. For a line starting with '(', it keeps the value the
            ' caller passed in.
            If Qxn = 0 And Qyn = 0 And InStr(StrLine, "Z") = 0 Then
                istat = 0
            Else
                istat = 1
            End If

            If Not (istat = 0 And NCflag = 1) Then
                Do While True
                    If icx >= nLen Then Exit Do
                    If num >= Nb Then Exit Do
                    i = Asc(StrLine.Substring(icx, 1))      '1 nokori = asc hantei
                    If i = 88 Then                          'X='
                        c = 1
                    ElseIf i = 89 Then                      'Y='
                        c = 2
                    ElseIf i = 90 Then                      'Z='
                        c = 3
                    ElseIf i = 43 Or i = 45 Or i = 46 Or (i >= 48 And i <= 57) Then ' + - . 0-9
                        If istat = 0 Then                        'new input
                            c = c + 1
                            num = num + 1
                        End If
                        GetNumeric(StrLine, nLen, icx, Out(c), tani)
                        If istat = 1 Then
                            If c > 0 Then
                                c = 0
                                num = num + 1
                            End If
                        End If
                        Continue Do
                    End If
                    icx = icx + 1
                Loop
            End If

        End If
        If num = 0 Then
            GetData2 = False
        Else
            GetData2 = True
        End If


    End Function

    ''' <summary>
    ''' Reads a number starting at icx itself, unlike xyzijr, which first steps past a letter, and
    ''' leaves icx on the character that ends it. A value without a decimal point is multiplied by
    ''' scl: '25' with scl 0.001 gives 0.025, while '-10.125' gives -10.125.
    ''' </summary>
    Sub GetNumeric(ByVal StrLIne As String, ByVal nLen As Integer, ByRef icx As Integer, ByRef suma As Double, ByVal scl As Double)
        '  画ある時の数値の読み込み    出力単位はミリ   Out(1)=X   Out(2)=Y   out(3)=z
        'StrLine = "X-10.12345 "   icx:start 1  suma = -10.12345
        Dim momdn As Integer, n As Integer, zn As Double, znn As Double, suma0 As Double
        momdn = 0          '小数点なしで整数
        zn = 1              'プラス
        znn = 10            '小数点
        suma0 = 0           '答え

        Do While True
            ' Stops at nLen, so a number at the end of the line ends cleanly.
            If icx >= nLen Then Exit Do                 'OK END CODE >= otherwise nan-non as offset value
            n = Asc(StrLIne.Substring(icx, 1))
            If n = 45 Then                          'minus  '-'
                zn = -1
            ElseIf n = 46 Then                      'momdn                      ''.'
                momdn = 1
            ElseIf n = 43 Then                      'plas                                ' '+'
                zn = 1
            ElseIf n >= 48 And n <= 57 Then         'number
                If momdn = 0 Then
                    suma0 = suma0 * 10 + (n - 48)
                Else
                    suma0 = suma0 + (n - 48) / znn
                    znn = znn * 10
                End If
            Else                            'other code like x,y,z or enter(13) 
                Exit Do                             'end
            End If
            icx = icx + 1
        Loop


        If momdn = 0 Then
            suma0 = suma0 * zn * scl
        Else
            suma0 = suma0 * zn
        End If
        suma = suma0
    End Sub

    ''' <summary>
    ''' Estimates machining time and path length for one NC file. Each block goes through Tka62, and
    ''' each counted move adds its length and time to NcLeng and NcTime and to their rapid (0) or
    ''' feed (1) parts. Returns 0 on success, or 1 after a message when a feed move has no F word or
    ''' an exception occurs.
    ''' </summary>
    Public Function GetNcTime(ByVal FilePathX As String) As Integer
        '=== NCコードファイルより時間を計算する ===

        Dim aa As String
        Dim leng As Integer
        Dim icode As Char
        Dim DifXYZa(3) As Double, DifXYZb(3) As Double
        Dim xyzTime As Double
        Dim dtoP As Double, wf As Integer
        Dim Feed As Double


        Try
            ' Opens the shared Ssr. The rates below are turned from per minute into per second, so
            ' every time added is in seconds.
            Ssr = New System.IO.StreamReader(FilePathX)
            'ファイルを開く
            FastXs = FastX / 60
            FastYs = FastY / 60
            FastZs = FastZ / 60

            NcTime = 0
            NcTime1 = 0
            NcTime0 = 0
            NcLeng = 0
            NcLeng1 = 0
            NcLeng0 = 0

            wf = 0
            Feed = 0

            ' Each run starts in G00, G17, no compensation, G90, at the origin.
            igx(1) = 0
            igx(2) = 17
            igx(3) = 0
            igx(4) = 90
            ' The origin becomes both the start position Pmd and the reference point hpp.
            hpp(1) = 0 : hpp(2) = 0 : hpp(3) = 0
            movf(3, hpp, Pmd)
            Cheimen = 17

            Do
                aa = Ssr.ReadLine()
                If aa Is Nothing Then
                    Exit Do
                End If

                ' Tka62 and its helpers depend on ncLen matching this line.
                ncLen = Len(aa)         ' 2017.11.20
                If ncLen >= 1 Then
                    leng = 0
                    icode = aa.Substring(leng, 1)
                    ' Lines starting with % or ( are skipped entirely.
                    If icode = "%" Or icode = "(" Then

                    Else
                        Tka62(NcTani, aa)

                        ' The plane follows the latest G17 to G19, which also selects the
                        ' arc-length routine.
                        If igx(2) >= 17 And igx(2) <= 19 Then
                            Cheimen = igx(2)
                        End If

                        ' F is read as an integer and divided by 60, so F600 gives Feed 10. A
                        ' block without F has igx(9) = -1 and keeps the previous feed.
                        If igx(9) > 0 Then
                            wf = igx(9)
                            Feed = wf / 60
                        End If
                        ' Nothing is counted for a block without a coordinate word, or for a
                        ' G00/G01 whose target is within 0.01 of Pmd on every axis. Arcs are
                        ' counted even when they end where they start.
                        If igx(17) = 0 Then            '2017.12.11
                            '                                       取得値のxyz=現在のxyz なら    2017.12.12 16;32
                        ElseIf Math.Abs(Pmd(1) - out(1)) < 0.01 And Math.Abs(Pmd(2) - out(2)) < 0.01 And Math.Abs(Pmd(3) - out(3)) < 0.01 And igx(1) < 2 Then
                        Else
                            ' G92 only redefines the current position, adding no time or length; a
                            ' Z of exactly 0 leaves Pmd(3) unchanged.
                            If igx(5) = 92 Then                                     '2017.12.20
                                Pmd(1) = out(1) : Pmd(2) = out(2)
                                If out(3) <> 0 Then Pmd(3) = out(3)
                            Else
                                DifXYZa(1) = Math.Abs(out(1) - Pmd(1))
                                DifXYZa(2) = Math.Abs(out(2) - Pmd(2))
                                DifXYZa(3) = Math.Abs(out(3) - Pmd(3))

                                ' Rapid time is the time of the slowest axis. With rates 6000,
                                ' 6000 and 3000 per minute (100, 100 and 50 per second), a move of
                                ' 50, 30, 10 takes max(0.5, 0.3, 0.2) = 0.5 s plus G00Hosei. Its
                                ' length is √3500 ≈ 59.16.
                                If igx(1) = 0 Or igx(1) = 60 Then
                                    '2017.12.11
                                    DifXYZb(1) = DifXYZa(1) / FastXs
                                    DifXYZb(2) = DifXYZa(2) / FastYs
                                    DifXYZb(3) = DifXYZa(3) / FastZs
                                    If DifXYZb(1) > DifXYZb(2) Then
                                        xyzTime = DifXYZb(1)
                                    Else
                                        xyzTime = DifXYZb(2)
                                    End If
                                    If xyzTime < DifXYZb(3) Then xyzTime = DifXYZb(3)
                                    NcTime = NcTime + xyzTime + G00Hosei
                                    NcTime0 = NcTime0 + xyzTime + G00Hosei
                                    dtoP = Math.Sqrt(DifXYZa(1) * DifXYZa(1) + DifXYZa(2) * DifXYZa(2) + DifXYZa(3) * DifXYZa(3))
                                    NcLeng = NcLeng + dtoP
                                    NcLeng0 = NcLeng0 + dtoP
                                ElseIf igx(1) = 1 Then
                                    ' Feed time is straight length divided by feed: 100 units at
                                    ' F600 take 10 s plus G01Hosei.
                                    dtoP = Math.Sqrt(DifXYZa(1) * DifXYZa(1) + DifXYZa(2) * DifXYZa(2) + DifXYZa(3) * DifXYZa(3))
                                    NcLeng = NcLeng + dtoP
                                    NcLeng1 = NcLeng1 + dtoP
                                    ' A feed move before any F word stops the run with result 1.
                                    If wf = 0 Then
                                        If English Then MessageBox.Show("Ther is no Feed Rate in G01 mode.", "Confirmation") _
                                        Else MessageBox.Show("Ｇ０１で送り速度がありません。", "確認")
                                        Ssr.Close() : Return 1
                                    End If
                                    xyzTime = dtoP / Feed
                                    NcTime = NcTime + xyzTime + G01Hosei
                                    NcTime1 = NcTime1 + xyzTime + G01Hosei
                                ElseIf igx(1) = 2 Or igx(1) = 3 Then   'add 2020 04 04
                                    ' Arc length is computed before Pmd moves, because both
                                    ' routines take Pmd as the arc start.
                                    If Cheimen = 17 Then                            '2020.04.04
                                        dtoP = GetArcLeng()
                                    Else

                                        dtoP = GetArcLeng2()
                                    End If
                                    NcLeng = NcLeng + dtoP
                                    NcLeng1 = NcLeng1 + dtoP
                                    If wf = 0 Then
                                        If English Then MessageBox.Show("Ther is no Feed Rate in G02 or G03 mode.", "Confirmation") _
                                        Else MessageBox.Show("Ｇ０２またはＧ０３で送り速度がありません。", "確認")
                                        Ssr.Close() : Return 1
                                    End If
                                    xyzTime = dtoP / Feed
                                    NcTime = NcTime + xyzTime + G01Hosei
                                    NcTime1 = NcTime1 + xyzTime + G01Hosei


                                End If
                                ' The target becomes the new position only after the move has been
                                ' counted.
                                movf(3, out, Pmd)
                            End If
                        End If

                    End If
                End If
            Loop While aa IsNot Nothing
            Ssr.Close()
            Return 0
        Catch ex As Exception
            MsgBox(ex.Message)
            If Ssr IsNot Nothing Then Ssr.Close()
            Return 1
        End Try

    End Function


    ''' <summary>
    ''' Like GetNcTime, except that a line starting with M98 or CALL is replaced by the whole of
    ''' FilePathY, read from its start each time. Lines of that file that contain RTS are skipped.
    ''' Position, feed and plane carry over between the two files.
    ''' </summary>
    Public Function GetNcTime2(ByVal FilePathX As String, ByVal FilePathY As String) As Integer
        '=== NCコードファイルより時間を計算する ===

        Dim aa As String, bb As String
        Dim Ssr2 As System.IO.StreamReader = Nothing
        Dim leng As Integer
        Dim icode As Char
        Dim DifXYZa(3) As Double, DifXYZb(3) As Double
        Dim xyzTime As Double
        Dim dtoP As Double, wf As Integer
        Dim Feed As Double


        Try
            Ssr = New System.IO.StreamReader(FilePathX)
            'ファイルを開く
            FastXs = FastX / 60
            FastYs = FastY / 60
            FastZs = FastZ / 60

            NcTime = 0
            NcTime1 = 0
            NcTime0 = 0
            NcLeng = 0
            NcLeng1 = 0
            NcLeng0 = 0

            wf = 0
            Feed = 0

            igx(1) = 0
            igx(2) = 17
            igx(3) = 0
            igx(4) = 90
            hpp(1) = 0 : hpp(2) = 0 : hpp(3) = 0
            movf(3, hpp, Pmd)
            Cheimen = 17

            Do
                aa = Ssr.ReadLine()
                If aa Is Nothing Then
                    Exit Do
                End If

                ncLen = Len(aa)         ' 2017.11.20
                If ncLen >= 1 Then
                    leng = 0
                    icode = aa.Substring(leng, 1)
                    If icode = "%" Or icode = "(" Then

                    Else
                        If aa.StartsWith("M98") Or aa.StartsWith("CALL") Then
                            ' A new reader is opened for every call line and closed once it has
                            ' been read through.
                            Ssr2 = New System.IO.StreamReader(FilePathY)
                            Do
                                bb = Ssr2.ReadLine()
                                If bb Is Nothing Then
                                    Exit Do
                                End If

                                ncLen = Len(bb)         ' 2017.11.20
                                If ncLen >= 1 Then
                                    leng = 0
                                    icode = bb.Substring(leng, 1)
                                    If icode = "%" Or icode = "(" Then

                                    Else
                                        ' RTS lines are dropped before Tka62 sees them.
                                        If bb.Contains("RTS") Then
                                        Else
                                            Tka62(NcTani, bb)

                                            If igx(2) >= 17 And igx(2) <= 19 Then
                                                Cheimen = igx(2)
                                            End If

                                            If igx(9) > 0 Then
                                                wf = igx(9)
                                                Feed = wf / 60
                                            End If
                                            If igx(17) = 0 Then            '2017.12.11
                                                '                                       取得値のxyz=現在のxyz なら    2017.12.12 16;32
                                            ElseIf Math.Abs(Pmd(1) - out(1)) < 0.01 And Math.Abs(Pmd(2) - out(2)) < 0.01 And Math.Abs(Pmd(3) - out(3)) < 0.01 And igx(1) < 2 Then
                                            ElseIf igx(5) = 92 Then                     ' as in the main program
                                                Pmd(1) = out(1) : Pmd(2) = out(2)
                                                If out(3) <> 0 Then Pmd(3) = out(3)
                                            Else

                                                DifXYZa(1) = Math.Abs(out(1) - Pmd(1))
                                                DifXYZa(2) = Math.Abs(out(2) - Pmd(2))
                                                DifXYZa(3) = Math.Abs(out(3) - Pmd(3))

                                                If igx(1) = 0 Or igx(1) = 60 Then
                                                    '2017.12.11
                                                    DifXYZb(1) = DifXYZa(1) / FastXs
                                                    DifXYZb(2) = DifXYZa(2) / FastYs
                                                    DifXYZb(3) = DifXYZa(3) / FastZs
                                                    If DifXYZb(1) > DifXYZb(2) Then
                                                        xyzTime = DifXYZb(1)
                                                    Else
                                                        xyzTime = DifXYZb(2)
                                                    End If
                                                    If xyzTime < DifXYZb(3) Then xyzTime = DifXYZb(3)
                                                    NcTime = NcTime + xyzTime + G00Hosei
                                                    NcTime0 = NcTime0 + xyzTime + G00Hosei
                                                    dtoP = Math.Sqrt(DifXYZa(1) * DifXYZa(1) + DifXYZa(2) * DifXYZa(2) + DifXYZa(3) * DifXYZa(3))
                                                    NcLeng = NcLeng + dtoP
                                                    NcLeng0 = NcLeng0 + dtoP
                                                ElseIf igx(1) = 1 Then
                                                    dtoP = Math.Sqrt(DifXYZa(1) * DifXYZa(1) + DifXYZa(2) * DifXYZa(2) + DifXYZa(3) * DifXYZa(3))
                                                    NcLeng = NcLeng + dtoP
                                                    NcLeng1 = NcLeng1 + dtoP
                                                    If wf = 0 Then
                                                        If English Then MessageBox.Show("Ther is no Feed Rate in G01 mode.", "Confirmation") _
                                                        Else MessageBox.Show("Ｇ０１で送り速度がありません。", "確認")
                                                        ' A missing feed inside the subprogram closes both
                                                        ' readers before returning 1.
                                                        Ssr2.Close() : Ssr.Close()
                                                        Return 1
                                                    End If
                                                    xyzTime = dtoP / Feed
                                                    NcTime = NcTime + xyzTime + G01Hosei
                                                    NcTime1 = NcTime1 + xyzTime + G01Hosei
                                                ElseIf igx(1) = 2 Or igx(1) = 3 Then   'add 2020 04 04
                                                    If Cheimen = 17 Then                            '2020.04.04
                                                        dtoP = GetArcLeng()
                                                    Else

                                                        dtoP = GetArcLeng2()
                                                    End If
                                                    NcLeng = NcLeng + dtoP
                                                    NcLeng1 = NcLeng1 + dtoP
                                                    If wf = 0 Then
                                                        If English Then MessageBox.Show("Ther is no Feed Rate in G02 or G03 mode.", "Confirmation") _
                                                        Else MessageBox.Show("Ｇ０２またはＧ０３で送り速度がありません。", "確認")
                                                        Ssr2.Close() : Ssr.Close()
                                                        Return 1
                                                    End If
                                                    xyzTime = dtoP / Feed
                                                    NcTime = NcTime + xyzTime + G01Hosei
                                                    NcTime1 = NcTime1 + xyzTime + G01Hosei


                                                End If
                                                movf(3, out, Pmd)

                                            End If
                                        End If
                                    End If
                                End If
                            Loop While bb IsNot Nothing
                            Ssr2.Close()

                        Else
                            Tka62(NcTani, aa)

                            If igx(2) >= 17 And igx(2) <= 19 Then
                                Cheimen = igx(2)
                            End If

                            If igx(9) > 0 Then
                                wf = igx(9)
                                Feed = wf / 60
                            End If
                            If igx(17) = 0 Then            '2017.12.11
                                '                                       取得値のxyz=現在のxyz なら    2017.12.12 16;32
                            ElseIf Math.Abs(Pmd(1) - out(1)) < 0.01 And Math.Abs(Pmd(2) - out(2)) < 0.01 And Math.Abs(Pmd(3) - out(3)) < 0.01 And igx(1) < 2 Then
                            Else
                                If igx(5) = 92 Then                                     '2017.12.20
                                    Pmd(1) = out(1) : Pmd(2) = out(2)           'control center positiono  add 0
                                    If out(3) <> 0 Then Pmd(3) = out(3)
                                Else
                                    DifXYZa(1) = Math.Abs(out(1) - Pmd(1))
                                    DifXYZa(2) = Math.Abs(out(2) - Pmd(2))
                                    DifXYZa(3) = Math.Abs(out(3) - Pmd(3))

                                    If igx(1) = 0 Or igx(1) = 60 Then
                                        '2017.12.11
                                        DifXYZb(1) = DifXYZa(1) / FastXs
                                        DifXYZb(2) = DifXYZa(2) / FastYs
                                        DifXYZb(3) = DifXYZa(3) / FastZs
                                        If DifXYZb(1) > DifXYZb(2) Then
                                            xyzTime = DifXYZb(1)
                                        Else
                                            xyzTime = DifXYZb(2)
                                        End If
                                        If xyzTime < DifXYZb(3) Then xyzTime = DifXYZb(3)
                                        NcTime = NcTime + xyzTime + G00Hosei
                                        NcTime0 = NcTime0 + xyzTime + G00Hosei
                                        dtoP = Math.Sqrt(DifXYZa(1) * DifXYZa(1) + DifXYZa(2) * DifXYZa(2) + DifXYZa(3) * DifXYZa(3))
                                        NcLeng = NcLeng + dtoP
                                        NcLeng0 = NcLeng0 + dtoP
                                    ElseIf igx(1) = 1 Then
                                        dtoP = Math.Sqrt(DifXYZa(1) * DifXYZa(1) + DifXYZa(2) * DifXYZa(2) + DifXYZa(3) * DifXYZa(3))
                                        NcLeng = NcLeng + dtoP
                                        NcLeng1 = NcLeng1 + dtoP
                                        If wf = 0 Then
                                            ' In the main file both messages jump to abc, which
                                            ' closes Ssr and returns 1.
                                            If English Then MessageBox.Show("Ther is no Feed Rate in G01 mode.", "Confirmation") : GoTo abc _
                                            Else MessageBox.Show("Ｇ０１で送り速度がありません。", "確認") : GoTo abc
                                        End If
                                        xyzTime = dtoP / Feed
                                        NcTime = NcTime + xyzTime + G01Hosei
                                        NcTime1 = NcTime1 + xyzTime + G01Hosei
                                    ElseIf igx(1) = 2 Or igx(1) = 3 Then   'add 2020 04 04
                                        If Cheimen = 17 Then                            '2020.04.04
                                            dtoP = GetArcLeng()
                                        Else

                                            dtoP = GetArcLeng2()
                                        End If
                                        NcLeng = NcLeng + dtoP
                                        NcLeng1 = NcLeng1 + dtoP
                                        If wf = 0 Then
                                            If English Then MessageBox.Show("Ther is no Feed Rate in G02 or G03 mode.", "Confirmation") : GoTo abc _
                                            Else MessageBox.Show("Ｇ０２またはＧ０３で送り速度がありません。", "確認") : GoTo abc
                                        End If
                                        xyzTime = dtoP / Feed
                                        NcTime = NcTime + xyzTime + G01Hosei
                                        NcTime1 = NcTime1 + xyzTime + G01Hosei


                                    End If
                                    movf(3, out, Pmd)

                                End If
                            End If
                        End If
                    End If
                End If
            Loop While aa IsNot Nothing
            Ssr.Close()
            Return 0
' Reached only through GoTo abc; normal completion has already returned 0 above.
abc:        Ssr.Close()
            Return 1
        Catch ex As Exception
            MsgBox(ex.Message)
            If Ssr IsNot Nothing Then Ssr.Close()
            If Ssr2 IsNot Nothing Then Ssr2.Close()
            Return 1
        End Try

    End Function

    ''' <summary>
    ''' Like GetNcTime2, except that the subprogram file is named on the call line and looked up
    ''' under DirName; a missing file ends the run with result 1.
    ''' </summary>
    Public Function GetNcTime3(ByVal FilePathX As String) As Integer
        '=== NCコードファイルより時間を計算する ===

        Dim aa As String, bb As String
        Dim Ssr2 As System.IO.StreamReader = Nothing
        Dim leng As Integer
        Dim icode As Char
        Dim DifXYZa(3) As Double, DifXYZb(3) As Double
        Dim xyzTime As Double
        Dim dtoP As Double, wf As Integer
        Dim Feed As Double


        Try
            Ssr = New System.IO.StreamReader(FilePathX)
            'ファイルを開く
            FastXs = FastX / 60
            FastYs = FastY / 60
            FastZs = FastZ / 60

            NcTime = 0
            NcTime1 = 0
            NcTime0 = 0
            NcLeng = 0
            NcLeng1 = 0
            NcLeng0 = 0

            wf = 0
            Feed = 0

            igx(1) = 0
            igx(2) = 17
            igx(3) = 0
            igx(4) = 90
            hpp(1) = 0 : hpp(2) = 0 : hpp(3) = 0
            movf(3, hpp, Pmd)
            Cheimen = 17

            Do
                aa = Ssr.ReadLine()
                If aa Is Nothing Then
                    Exit Do
                End If

                ncLen = Len(aa)         ' 2017.11.20
                If ncLen >= 1 Then
                    leng = 0
                    icode = aa.Substring(leng, 1)
                    If icode = "%" Or icode = "(" Then

                    Else
                        If aa.StartsWith("M98") Or aa.StartsWith("CALL") Then
                            Dim bb2 As String
                            If aa.StartsWith("M98") Then                              '20201212
                                ' An M98 line takes the rest of the line with every P changed to
                                ' O, so 'M98P1234' opens 'O1234'. A CALL line drops its first five
                                ' characters, so 'CALL SUB1' opens 'SUB1'.
                                bb = aa.Substring(3, ncLen - 3).Replace("P", "O")
                            Else
                                bb = aa.Substring(5, ncLen - 5)          ' 20201212
                            End If

                            bb2 = DirName & "\" & bb

                            ' A missing subprogram is reported and the main reader closed before
                            ' returning 1.
                            If System.IO.File.Exists(bb2) = False Then
                                If English Then MessageBox.Show("Ther is not a Subprogram.  " & bb2, "Confirmation") _
                                    Else MessageBox.Show("サブプログラムがありません。" & bb2, "確認")
                                Ssr.Close()
                                Return 1
                            End If

                            Ssr2 = New System.IO.StreamReader(bb2)
                            Do
                                bb = Ssr2.ReadLine()
                                If bb Is Nothing Then
                                    Exit Do
                                End If

                                ncLen = Len(bb)         ' 2017.11.20
                                If ncLen >= 1 Then
                                    leng = 0
                                    icode = bb.Substring(leng, 1)
                                    If icode = "%" Or icode = "(" Then

                                    Else
                                        If bb.Contains("RTS") Then
                                        Else
                                            Tka62(NcTani, bb)

                                            If igx(2) >= 17 And igx(2) <= 19 Then
                                                Cheimen = igx(2)
                                            End If

                                            If igx(9) > 0 Then
                                                wf = igx(9)
                                                Feed = wf / 60
                                            End If
                                            If igx(17) = 0 Then            '2017.12.11
                                                '                                       取得値のxyz=現在のxyz なら    2017.12.12 16;32
                                            ElseIf Math.Abs(Pmd(1) - out(1)) < 0.01 And Math.Abs(Pmd(2) - out(2)) < 0.01 And Math.Abs(Pmd(3) - out(3)) < 0.01 And igx(1) < 2 Then
                                            ElseIf igx(5) = 92 Then                     ' as in the main program
                                                Pmd(1) = out(1) : Pmd(2) = out(2)
                                                If out(3) <> 0 Then Pmd(3) = out(3)
                                            Else

                                                DifXYZa(1) = Math.Abs(out(1) - Pmd(1))
                                                DifXYZa(2) = Math.Abs(out(2) - Pmd(2))
                                                DifXYZa(3) = Math.Abs(out(3) - Pmd(3))

                                                If igx(1) = 0 Or igx(1) = 60 Then
                                                    '2017.12.11
                                                    DifXYZb(1) = DifXYZa(1) / FastXs
                                                    DifXYZb(2) = DifXYZa(2) / FastYs
                                                    DifXYZb(3) = DifXYZa(3) / FastZs
                                                    If DifXYZb(1) > DifXYZb(2) Then
                                                        xyzTime = DifXYZb(1)
                                                    Else
                                                        xyzTime = DifXYZb(2)
                                                    End If
                                                    If xyzTime < DifXYZb(3) Then xyzTime = DifXYZb(3)
                                                    NcTime = NcTime + xyzTime + G00Hosei
                                                    NcTime0 = NcTime0 + xyzTime + G00Hosei
                                                    dtoP = Math.Sqrt(DifXYZa(1) * DifXYZa(1) + DifXYZa(2) * DifXYZa(2) + DifXYZa(3) * DifXYZa(3))
                                                    NcLeng = NcLeng + dtoP
                                                    NcLeng0 = NcLeng0 + dtoP
                                                ElseIf igx(1) = 1 Then
                                                    dtoP = Math.Sqrt(DifXYZa(1) * DifXYZa(1) + DifXYZa(2) * DifXYZa(2) + DifXYZa(3) * DifXYZa(3))
                                                    NcLeng = NcLeng + dtoP
                                                    NcLeng1 = NcLeng1 + dtoP
                                                    If wf = 0 Then
                                                        If English Then MessageBox.Show("Ther is no Feed Rate in G01 mode.", "Confirmation") _
                                                        Else MessageBox.Show("Ｇ０１で送り速度がありません。", "確認")
                                                        Ssr2.Close() : Ssr.Close()
                                                        Return 1
                                                    End If
                                                    xyzTime = dtoP / Feed
                                                    NcTime = NcTime + xyzTime + G01Hosei
                                                    NcTime1 = NcTime1 + xyzTime + G01Hosei
                                                ElseIf igx(1) = 2 Or igx(1) = 3 Then   'add 2020 04 04
                                                    If Cheimen = 17 Then                            '2020.04.04
                                                        dtoP = GetArcLeng()
                                                    Else

                                                        dtoP = GetArcLeng2()
                                                    End If
                                                    NcLeng = NcLeng + dtoP
                                                    NcLeng1 = NcLeng1 + dtoP
                                                    If wf = 0 Then
                                                        If English Then MessageBox.Show("Ther is no Feed Rate in G02 or G03 mode.", "Confirmation") _
                                                        Else MessageBox.Show("Ｇ０２またはＧ０３で送り速度がありません。", "確認")
                                                        Ssr2.Close() : Ssr.Close()
                                                        Return 1
                                                    End If
                                                    xyzTime = dtoP / Feed
                                                    NcTime = NcTime + xyzTime + G01Hosei
                                                    NcTime1 = NcTime1 + xyzTime + G01Hosei


                                                End If
                                                movf(3, out, Pmd)

                                            End If
                                        End If
                                    End If
                                End If
                            Loop While bb IsNot Nothing
                            Ssr2.Close()

                        Else
                            Tka62(NcTani, aa)

                            If igx(2) >= 17 And igx(2) <= 19 Then
                                Cheimen = igx(2)
                            End If

                            If igx(9) > 0 Then
                                wf = igx(9)
                                Feed = wf / 60
                            End If
                            If igx(17) = 0 Then            '2017.12.11
                                '                                       取得値のxyz=現在のxyz なら    2017.12.12 16;32
                            ElseIf Math.Abs(Pmd(1) - out(1)) < 0.01 And Math.Abs(Pmd(2) - out(2)) < 0.01 And Math.Abs(Pmd(3) - out(3)) < 0.01 And igx(1) < 2 Then
                            Else
                                If igx(5) = 92 Then                                     '2017.12.20
                                    Pmd(1) = out(1) : Pmd(2) = out(2)           'control center positiono  add 0
                                    If out(3) <> 0 Then Pmd(3) = out(3)
                                Else
                                    DifXYZa(1) = Math.Abs(out(1) - Pmd(1))
                                    DifXYZa(2) = Math.Abs(out(2) - Pmd(2))
                                    DifXYZa(3) = Math.Abs(out(3) - Pmd(3))

                                    If igx(1) = 0 Or igx(1) = 60 Then
                                        '2017.12.11
                                        DifXYZb(1) = DifXYZa(1) / FastXs
                                        DifXYZb(2) = DifXYZa(2) / FastYs
                                        DifXYZb(3) = DifXYZa(3) / FastZs
                                        If DifXYZb(1) > DifXYZb(2) Then
                                            xyzTime = DifXYZb(1)
                                        Else
                                            xyzTime = DifXYZb(2)
                                        End If
                                        If xyzTime < DifXYZb(3) Then xyzTime = DifXYZb(3)
                                        NcTime = NcTime + xyzTime + G00Hosei
                                        NcTime0 = NcTime0 + xyzTime + G00Hosei
                                        dtoP = Math.Sqrt(DifXYZa(1) * DifXYZa(1) + DifXYZa(2) * DifXYZa(2) + DifXYZa(3) * DifXYZa(3))
                                        NcLeng = NcLeng + dtoP
                                        NcLeng0 = NcLeng0 + dtoP
                                    ElseIf igx(1) = 1 Then
                                        dtoP = Math.Sqrt(DifXYZa(1) * DifXYZa(1) + DifXYZa(2) * DifXYZa(2) + DifXYZa(3) * DifXYZa(3))
                                        NcLeng = NcLeng + dtoP
                                        NcLeng1 = NcLeng1 + dtoP
                                        If wf = 0 Then
                                            If English Then MessageBox.Show("Ther is no Feed Rate in G01 mode.", "Confirmation") : GoTo abc _
                                                Else MessageBox.Show("Ｇ０１で送り速度がありません。", "確認") : GoTo abc
                                        End If
                                        xyzTime = dtoP / Feed
                                        NcTime = NcTime + xyzTime + G01Hosei
                                        NcTime1 = NcTime1 + xyzTime + G01Hosei
                                    ElseIf igx(1) = 2 Or igx(1) = 3 Then   'add 2020 04 04
                                        If Cheimen = 17 Then                            '2020.04.04
                                            dtoP = GetArcLeng()
                                        Else

                                            dtoP = GetArcLeng2()
                                        End If
                                        NcLeng = NcLeng + dtoP
                                        NcLeng1 = NcLeng1 + dtoP
                                        If wf = 0 Then
                                            If English Then MessageBox.Show("Ther is no Feed Rate in G02 or G03 mode.", "Confirmation") : GoTo abc _
                                                Else MessageBox.Show("Ｇ０２またはＧ０３で送り速度がありません。", "確認") : GoTo abc
                                        End If
                                        xyzTime = dtoP / Feed
                                        NcTime = NcTime + xyzTime + G01Hosei
                                        NcTime1 = NcTime1 + xyzTime + G01Hosei


                                    End If
                                    movf(3, out, Pmd)

                                End If
                            End If
                        End If
                    End If
                End If
            Loop While aa IsNot Nothing
            Ssr.Close()
            Return 0
abc:        Ssr.Close()
            Return 1
        Catch ex As Exception
            MsgBox(ex.Message)
            If Ssr IsNot Nothing Then Ssr.Close()
            If Ssr2 IsNot Nothing Then Ssr2.Close()
            Return 1
        End Try

    End Function



    ''' <summary>
    ''' Length of the current G17 arc from Pmd to out, using the parsed R or I/J. The plane arc
    ''' length is combined with the Z change as √(arc² + dz²), so an arc of 31.4 rising 10 measures
    ''' about 32.95. Calling trarc2 leaves out(7) positive.
    ''' </summary>
    Function GetArcLeng() As Double
        Dim dL As New Arc(), dLr As Double, dLz As Double
        dL = trarc2(New Pnt(Pmd(1), Pmd(2)))     '3jigen  kueubn 10.8hr
        dLr = dL.Leng()
        dLz = out(3) - Pmd(3)
        GetArcLeng = Math.Sqrt(dLr * dLr + dLz * dLz)
    End Function

    '2020.04.04
    Function GetArcLeng2() As Double      'arc length plane
        ' Length of the current arc in plane Cheimen, taken from the Data3x that trarc3D builds
        ' from Pmd.
        Dim dLf As New Data3x()         '2020.04.04
        dLf = trarc3D(New Pnt3D(Pmd(1), Pmd(2), Pmd(3)))         '2020.04.04
        GetArcLeng2 = dLf.Leng()                                               '2020.04.04
    End Function

End Module
