''' <summary>
''' Exercises the NC drawing and timing code: ncplotX writing plot records through the shared Ssw
''' writer, GetNcTime3 filling NcTime0, NcLeng and NcTime from the shared speed and correction
''' globals, and the display buttons of FormAxisRotation and FormNCdisp. Each test makes a fresh
''' folder with TestDir.Fresh and writes small NC programs into it. A Dialogs instance closes the
''' graph windows and message boxes that each click opens, and its OnForm counts coloured pixels in
''' the graph bitmap before the window closes. The last two tests also read back the File40 and
''' DispNC.ini files that the display code leaves in that folder.
''' </summary>
Public Class DisplayTests
    <Fact>
    Public Sub PlotWritesLinesAndPlaneArcs()
        Dim d = TestDir.Fresh()
        Dim nc = Path.Combine(d, "G17")
        File.WriteAllText(nc, "%" & vbLf & "G01X10.Y0.F100" & vbLf & "G03X0.Y10.R10.")
        Ssw = New StreamWriter(Path.Combine(d, "plot"))
        ' ncplotX writes its records through the shared Ssw, so Ssw must be set before the call
        ' and closed before the file is read, or buffered lines would not yet be on disk.
        Assert.Equal(0, ncplotX(1, 1, nc))
        Ssw.Close()
        Dim lines = File.ReadAllLines(Path.Combine(d, "plot"))
        ' The G01 block becomes a line record from (0,0,0) to (10,0,0).
        Assert.Equal({"1011", "0 0 0 10 0 0", "-9917"}, lines.Take(3))
        ' The arc values are rounded to six places because they come from floating-point arc
        ' geometry; the last value, 3, matches the G03 of the second block.
        Assert.Equal({0, 0, 0, 10, 10, 0, 0, 0, 10, 0, 3}, lines(3).Split(" "c).Select(Function(v) Math.Round(CDbl(v), 6)))
    End Sub

    <Fact>
    Public Sub MachiningTimeOfLinesAndArcs()
        Dim d = TestDir.Fresh()
        Dim nc = Path.Combine(d, "T1")
        File.WriteAllText(nc, "G00X10.Y0." & vbLf & "G01X40.F600" & vbLf & "G02X50.Y-10.R10." & vbLf & "G03X40.Y-20.I-10." & vbLf & "G02X30.Y-10.R-10." & vbLf & "G18G02X20.Z10.K10.")
        ' The expected times follow distance / feed × 60 plus a fixed correction per block: the
        ' rapid is 10 / 6000 × 60 + 0.5 = 0.6, the G01 is 30 / 600 × 60 + 0.2 = 3.2, and the arcs,
        ' 50π mm at the modal F600, take 5π plus 0.2 for each of four arcs, 0.8.
        FastX = 6000 : FastY = 6000 : FastZ = 3000 : G00Hosei = 0.5 : G01Hosei = 0.2
        ' The leftover value imitates state from an earlier run, and the totals asserted below
        ' must still come out as written.
        Pmd(3) = 5 ' left by an earlier run
        GetNcTime3(nc)
        Assert.Equal(0.6, NcTime0, 6)
        ' NcLeng counts the rapid as well as the cutting moves: 10 + 30 mm of lines plus 50π mm of
        ' arcs.
        Assert.Equal(10 + 30 + 50 * Math.PI, NcLeng, 6)
        Assert.Equal(0.6 + 3.2 + 0.8 + 5 * Math.PI, NcTime, 6)
    End Sub

    <Fact>
    Public Sub NcDispShowsThePathAndAnErrorFileNoWindow()
        Dim d = TestDir.Fresh()
        File.WriteAllText(Path.Combine(d, "C1"), "G01X10.Y0.F100" & vbLf & "G03X0.Y10.R10.")
        File.WriteAllText(Path.Combine(d, "C2"), "G02X10.Y0.R5.G41F100")
        English = False
        Dim f As New FormAxisRotation
        f.Show()
        f.txtDir.Text = d : DirName = d
        f.DataGridView1.Rows.Add("C1")
        f.DataGridView1.Rows.Add("C2")
        f.rbn1.Checked = True
        Dim lime As Integer = 0, time As String = ""
        Dim dlg As New Dialogs
        ' Every second pixel is sampled in both directions to keep the loop short, and more than
        ' 20 lime samples count as a drawn path; the time label is read before Dialogs closes the
        ' window.
        dlg.OnForm = Sub(w)
                         Dim g As FormGraphCircle = w
                         time = g.lblTime.Text
                         Dim bmp As Bitmap = g.PictureBox1.Image
                         For x = 0 To bmp.Width - 1 Step 2
                             For y = 0 To bmp.Height - 1 Step 2
                                 If bmp.GetPixel(x, y).ToArgb = Color.Lime.ToArgb Then lime += 1
                             Next
                         Next
                     End Sub
        ' The grid's current cell chooses which file btnDisp draws, so it is set before each
        ' click.
        f.DataGridView1.CurrentCell = f.DataGridView1.Item(0, 0)
        dlg.Run(Sub() f.btnDisp.PerformClick())
        Assert.Single(dlg.Opened)
        Assert.True(lime > 20)
        ' lblTime must show the same NcTime, to one decimal, that the display computed.
        Assert.Contains(NcTime.ToString("F1"), time)
        f.DataGridView1.CurrentCell = f.DataGridView1.Item(0, 1)
        dlg.Run(Sub() f.btnDisp.PerformClick())
        ' Opened keeps every window across runs of this Dialogs, so a single entry still means
        ' that the erroneous C2 opened no graph window.
        Assert.Single(dlg.Opened)
        ' A G41 in the same block as a G02 is reported, and the display then refuses to draw; with
        ' English False, both messages are the Japanese ones.
        Assert.Equal({" **エラー**　G02,G03 モードで G41,G42,G40 がある。", "エラーがあるので描画できません。"}, dlg.Messages)
        f.Close()
    End Sub

    <Fact>
    Public Sub OverlayOfTwoChosenFilesKeepsItsSettings()
        Dim d = TestDir.Fresh()
        File.WriteAllText(Path.Combine(d, "A"), "G01X10.Y0.F100")
        File.WriteAllText(Path.Combine(d, "B"), "G18" & vbLf & "G01Z10.X5.F100")
        ColorNC1 = Color.Red : ColorNC2 = Color.Blue
        Dim f As New FormNCdisp
        f.Show()
        f.txtFile1.Text = Path.Combine(d, "A")
        f.txtFile2.Text = Path.Combine(d, "MISSING")
        Dim dlg As New Dialogs
        ' A missing second file stops the display with one message before any window opens.
        dlg.Run(Sub() f.btnDisp.PerformClick())
        Assert.Equal({"両方または片方のファイルが存在しません。"}, dlg.Messages)
        f.txtFile2.Text = Path.Combine(d, "B")
        Dim red As Integer = 0
        dlg.OnForm = Sub(w)
                         Dim bmp As Bitmap = CType(w, FormGraphDispNC).PictureBox1.Image
                         For x = 0 To bmp.Width - 1
                             For y = 0 To bmp.Height - 1 Step 2
                                 If bmp.GetPixel(x, y).ToArgb = Color.Red.ToArgb Then red += 1
                             Next
                         Next
                     End Sub
        dlg.Run(Sub() f.btnDisp.PerformClick())
        ' Only the second click opened a window, because the first failed on the missing file.
        Assert.Single(dlg.Opened)
        Assert.True(red > 20)
        ' File40 holds B's single ZX move as a line record from (0,0,0) to (5,0,10).
        Assert.Equal({"1011", "0 0 0 5 0 10", "-9999"}, File.ReadAllLines(Path.Combine(d, "File40")))
        f.Close()
        ' ColorNC1 is cleared so that the reopened form must restore it from DispNC.ini, whose
        ' seventh line (index 6) was written when the form closed.
        ColorNC1 = Color.Empty
        Dim lines = File.ReadAllLines(Path.Combine(d, "DispNC.ini"))
        Assert.Equal(Color.Red.ToArgb.ToString, lines(6))
        Dim g As New FormNCdisp
        g.Show()
        Assert.Equal(Path.Combine(d, "B"), g.txtFile2.Text)
        Assert.Equal(Color.Blue.ToArgb, ColorNC2.ToArgb)
        g.Close()
    End Sub

    <Fact>
    Public Sub Disp2FileOverlaysSourceAndResultInTheSavedColours()
        Dim d = TestDir.Fresh()
        File.WriteAllText(Path.Combine(d, "S"), "G01X10.Y0.F100" & vbLf & "G03X0.Y10.R10.")
        ' DispNC.ini is written by hand with red and blue ARGB values on its seventh and eighth
        ' lines, and the colour globals are cleared, so the overlay colours can only come from
        ' this file.
        File.WriteAllLines(Path.Combine(d, "DispNC.ini"), {"", "", "True", "True", "1", d, Color.Red.ToArgb.ToString, Color.Blue.ToArgb.ToString})
        ColorNC1 = Color.Empty : ColorNC2 = Color.Empty
        Dim f As New FormAxisRotation
        f.Show()
        f.txtDir.Text = d : DirName = d
        f.DataGridView1.Rows.Add("S")
        f.TextAdd.Text = "R" : f.RBtn2.Checked = True : f.RbtnYM.Checked = True : f.rbn1.Checked = True
        Dim dlg As New Dialogs
        ' BtnStart first writes the rotated file (suffix R, Y minus) that btnDispAll then overlays
        ' on its source; Dialogs closes the completion message.
        dlg.Run(Sub() f.BtnStart.PerformClick())
        Dim red As Integer = 0, blue As Integer = 0
        dlg.OnForm = Sub(w)
                         Dim bmp As Bitmap = CType(w, FormGraphDispNC).PictureBox1.Image
                         For x = 0 To bmp.Width - 1
                             For y = 0 To bmp.Height - 1
                                 If bmp.GetPixel(x, y).ToArgb = Color.Red.ToArgb Then red += 1
                                 If bmp.GetPixel(x, y).ToArgb = Color.Blue.ToArgb Then blue += 1
                             Next
                         Next
                     End Sub
        f.DataGridView1.CurrentCell = f.DataGridView1.Item(0, 0)
        dlg.Run(Sub() f.btnDispAll.PerformClick())
        Assert.Single(dlg.Opened)
        ' Red and blue must each cover more than 20 pixels, one colour per file.
        Assert.True(red > 20 And blue > 20)
        Dim lines = File.ReadAllLines(Path.Combine(d, "File40"))
        ' -9918 and the closing 2 differ from the -9917 and 3 of the unrotated arc in the first
        ' test, matching the ZX plane (G18) and the reversed arc direction that a Y-minus rotation
        ' writes.
        Assert.Equal("-9918", lines(2))
        Assert.Equal({0, 0, 0, 10, 10, 0, 0, 0, 0, 10, 2}, lines(3).Split(" "c).Select(Function(v) Math.Round(CDbl(v), 6)))
        f.Close()
    End Sub
End Class
