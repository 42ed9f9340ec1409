''' <summary>
''' Joins the block parser (Tka62), the 3D plot writer (tk300x) and the drawing routines of
''' DispModule: NC files become plot files (code line, then value line, until -9999), and plot
''' files become a picture.
''' </summary>
Module NcPlot
    ''' <summary>
    ''' Reads one NC file into the already open Ssw. nf 1 starts a new Area1 and nf 2 widens it, so
    ''' two files share one view. Returns 1 on an error, else 0.
    ''' </summary>
    Public Function ncplotX(ByVal nf As Integer, ByVal tani As Double, ByVal path As String) As Integer
        Dim aa As String
        Try
            igx(1) = 0 : igx(2) = 17 : igx(3) = 0 : igx(4) = 90
            Cheimen = 17
            Pmd(1) = 0 : Pmd(2) = 0 : Pmd(3) = 0
            AD1 = New Data3x() : BD1 = New Data3x()
            iofc = 0 : itype = 1
            If nf = 1 Then Area1 = New Area()
            Ssr = New System.IO.StreamReader(path)
            Do
                aa = Ssr.ReadLine()
                If aa Is Nothing Then Exit Do
                If aa <> "" AndAlso Not aa.StartsWith("%") AndAlso Not aa.StartsWith("(") Then
                    ncLen = Len(aa)
                    Tka62(tani, aa)
                    If igx(17) = 1 Then
                        ' G92 only sets the current position, as in GetNcTime.
                        If igx(5) = 92 Then
                            Pmd(1) = out(1) : Pmd(2) = out(2)
                            If out(3) <> 0 Then Pmd(3) = out(3)
                            AD1.Ept = New Pnt3D(Pmd(1), Pmd(2), Pmd(3))
                        Else
                            If tk300x(0, 0, 1, 0, 0, 0) = 1 Then
                                Ssr.Close()
                                Return 1
                            End If
                            movf(3, out, Pmd)
                        End If
                    End If
                End If
            Loop
            Ssr.Close()
            Return 0
        Catch ex As Exception
            MsgBox(ex.Message)
            If Ssr IsNot Nothing Then Ssr.Close()
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Plots one NC file into Curdr\File10 in the unit Tanni.
    ''' </summary>
    Public Function ncplotC(ByVal path As String) As Integer
        Ssw = New System.IO.StreamWriter(Curdr & "\File10")
        ncplotC = ncplotX(1, Tanni, path)
        Ssw.WriteLine("-9999")
        Ssw.Close()
    End Function

    ''' <summary>
    ''' Sets the view matrix: 0 XY, 1 XZ (Z up), 2 YZ (Z up), 3 oblique 3D.
    ''' </summary>
    Public Sub SetView(ByVal view As Integer)
        Dim ia(6) As Integer, ang(6) As Double
        If view = 1 Then
            ia(1) = 3 : ang(1) = -90
        ElseIf view = 2 Then
            ia(1) = 1 : ang(1) = -90
            ia(2) = 3 : ang(2) = -90
        ElseIf view = 3 Then
            ia(1) = 1 : ang(1) = -30
            ia(2) = 3 : ang(2) = -60
        End If
        rot3dp(ia, ang)
    End Sub

    ''' <summary>
    ''' Draws the plot files on a black picture of w x h in the given view, each in its colour, with
    ''' the origin marked.
    ''' </summary>
    Public Function DrawPlot(ByVal w As Integer, ByVal h As Integer, ByVal view As Integer, ByVal files() As String, ByVal colors() As Color) As Bitmap
        Dim bmp As New Bitmap(w, h)
        Dim k As Integer
        grp = Graphics.FromImage(bmp)
        grp.Clear(Color.Black)
        bxy(1) = 0 : bxy(2) = 0 : bxy(3) = 0
        hpp(1) = 0 : hpp(2) = 0 : hpp(3) = 0
        SetView(view)
        MaxMinArea(Area1)
        setscale(w, h, 0.9)
        zahyokei(New Pen(Color.DeepSkyBlue, 1))
        For k = 0 To files.Length - 1
            PlotFile(files(k), New Pen(colors(k), 1))
        Next
        grp.Dispose()
        Return bmp
    End Function

    ''' <summary>
    ''' 1011 line, 1012 rapid, 1013/1015 arrows, -9988 XY arc, -9917/-9918/-9919 plane arcs.
    ''' </summary>
    Public Sub PlotFile(ByVal path As String, ByVal pn As Pen)
        Dim sr As New System.IO.StreamReader(path)
        Dim code As Integer, k As Integer
        Dim vv(11) As Double, ll(3) As Double, w() As String
        myPen = pn
        myPenD = New Pen(pn.Color, 1)
        Do
            code = CInt(sr.ReadLine())
            If code = -9999 Then Exit Do
            w = sr.ReadLine().Split(" "c)
            For k = 0 To w.Length - 1
                vv(k + 1) = CDbl(w(k))
            Next
            movf2(3, vv, 4, ll, 1)
            If code = 1011 Then
                GoLine(vv, ll)
            ElseIf code = 1012 Then
                GoLineD(vv, ll)
            ElseIf code = 1013 Then
                pltArr(vv)
            ElseIf code = 1015 Then
                pltArr3D(vv)
            ElseIf code = -9988 Then
                dspArc(vv)
            ElseIf code <= -9917 And code >= -9919 Then
                dspArc3D(code, vv)
            End If
        Loop
        sr.Close()
    End Sub
End Module
