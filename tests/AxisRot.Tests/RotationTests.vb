''' <summary>
''' Exercises FormAxisRotation and Form90Rotation end to end on small NC programs in a fresh folder.
''' Each run picks the source through the real open-file window with FileDialogs.Pick, sets the
''' suffix and the naming and direction radio buttons, and presses BtnStart. It then compares the
''' written file word for word, while Dialogs closes the completion box and keeps its text. A new
''' window opened afterwards must show the last run's settings and output name. The last test checks
''' that both windows' edit buttons hand the selected file to UseEditor.
''' </summary>
Public Class RotationTests
    ''' <summary>
    ''' Src mixes a move, an arc with compensation, a comment that contains X and two blocks without
    ''' axes, so the expectations show which words are rewritten and which lines pass through
    ''' unchanged.
    ''' </summary>
    Private Const Src As String = "%" & vbLf & "G01X10.Y-20.Z-5.F300" & vbLf & "G02X0.Y0.J3.G41" & vbLf & "(X1 COMMENT)" & vbLf & "G04P500" & vbLf & "G43H1"

    <Fact>
    Public Sub AxisRotationWritesEachDirectionAndKeepsTheList()
        Dim d = TestDir.Fresh()
        File.WriteAllText(Path.Combine(d, "O1000"), Src)
        ' From X10 Y-20 Z-5, Y minus gives X10 Z-20 Y5 (the new Z is the old Y, the new Y is the
        ' negated old Z) and X plus gives Y10 Z-20 X-5. Y minus and X minus also turn G02 into G03
        ' and G41 into G42. Each file gains a header comment and a plane word, and negating zero
        ' is written as -0.
        Dim expect() As String = {"(AXIS ROTATION FROM Y MINUS)|G18|G01X10.Z-20.Y5.F300|G03X0.Z0.K3.G42",
                                  "(AXIS ROTATION FROM X PLUS)|G19|G01Y10.Z-20.X-5.F300|G02Y0.Z0.K3.G41",
                                  "(AXIS ROTATION FROM Y PLUS)|G18|G01X-10.Z-20.Y-5.F300|G02X-0.Z0.K3.G41",
                                  "(AXIS ROTATION FROM X MINUS)|G19|G01Y-10.Z-20.X5.F300|G03Y-0.Z0.K3.G42"}
        For n = 1 To 4
            Dim f As New FormAxisRotation
            Dim dlg As New Dialogs
            f.Show()
            dlg.OnForm = Sub(w) FileDialogs.Pick(w, Path.Combine(d, "O1000"))
            ' DirName is cleared so that the assertion proves that choosing the file sets DirName
            ' to the file's folder.
            DirName = ""
            dlg.Run(Sub() f.BtnSelect.PerformClick())
            Assert.Equal(d, DirName)
            dlg.OnForm = Nothing
            f.TextAdd.Text = "R" & n
            ' With RBtn2 the output name is the source name followed by the suffix, O1000R1 to
            ' O1000R4.
            f.RBtn2.Checked = True
            Dim rb() As RadioButton = {f.RbtnYM, f.RbtnXP, f.RbtYP, f.RbtnXM}
            rb(n - 1).Checked = True
            dlg.Run(Sub() f.BtnStart.PerformClick())
            Assert.Equal({"完了！"}, dlg.Messages)
            Dim lines = File.ReadAllLines(Path.Combine(d, "O1000R" & n))
            Assert.Equal("%|" & expect(n - 1) & "|(X1 COMMENT)|G04P500|G43H1", String.Join("|", lines))
            f.Close()
        Next
        Dim g As New FormAxisRotation
        g.Show()
        ' The new window restores the last run's suffix, direction and output name.
        Assert.Equal("R4", g.TextAdd.Text)
        Assert.True(g.RbtnXM.Checked)
        Assert.Equal("O1000R4", g.DataGridView1.Item(1, 0).Value)
        ' CellShowsText checks that the name is really drawn in the cell, not only stored in it.
        Assert.True(CellShowsText(g.DataGridView1, 1, 0))
        g.Close()
    End Sub

    <Fact>
    Public Sub AxisRotationNamesAndMessages()
        Dim d = TestDir.Fresh()
        File.WriteAllText(Path.Combine(d, "A1"), "G00X1.")
        Dim f As New FormAxisRotation
        f.Show()
        f.DataGridView1.Rows.Add("A1")
        f.DataGridView1.Rows.Add("MISSING")
        Dim dlg As New Dialogs
        f.TextAdd.Text = ""
        ' An empty suffix is refused with a message.
        dlg.Run(Sub() f.BtnStart.PerformClick())
        f.TextAdd.Text = "N"
        f.RBtn3.Checked = True
        ' With RBtn3 the suffix follows a dot, giving A1.N; the MISSING row gives the no-file
        ' message, and A1.N is still written.
        dlg.Run(Sub() f.BtnStart.PerformClick())
        Assert.Equal({"追加文字列がありません。", "ＮＣファイルがありません。"}, dlg.Messages)
        Assert.True(File.Exists(Path.Combine(d, "A1.N")))
        f.RBtn1.Checked = True
        f.DataGridView1.Rows.RemoveAt(1)
        ' With RBtn1 the suffix goes in front instead, giving NA1.
        dlg.Run(Sub() f.BtnStart.PerformClick())
        Assert.True(File.Exists(Path.Combine(d, "NA1")))
        f.Close()
    End Sub

    <Fact>
    Public Sub NinetyRotationRightLeftAndHalfTurnAndKeepsTheList()
        Dim d = TestDir.Fresh()
        File.WriteAllText(Path.Combine(d, "P1"), "%" & vbLf & "G01X10.Y-5.F100" & vbLf & "G03X0.Y0.I-5.J2." & vbLf & "G43H1")
        Dim expect() As String = {"(RIGHT 90 DEGREE ROTATION)|G01Y-10.X-5.F100|G03Y-0.X0.J5.I2.",
                                  "(LEFT 90 DEGREE ROTATION)|G01Y10.X5.F100|G03Y0.X-0.J-5.I-2.",
                                  "(180 DEGREE ROTATION)|G01X-10.Y5.F100|G03X-0.Y-0.I5.J-2."}
        For rl = 1 To 3
            Dim f As New Form90Rotation
            Dim dlg As New Dialogs
            f.Show()
            dlg.OnForm = Sub(w) FileDialogs.Pick(w, Path.Combine(d, "P1"))
            DirName = ""
            dlg.Run(Sub() f.BtnSelect.PerformClick())
            Assert.Equal(d, DirName)
            dlg.OnForm = Nothing
            f.TextAdd.Text = "R" & rl
            f.RBtn2.Checked = True
            Dim rb() As RadioButton = {f.RBtnMigi, f.RBtnHidari, f.RBtn180}
            rb(rl - 1).Checked = True
            dlg.Run(Sub() f.BtnStart.PerformClick())
            Assert.Equal({"完了！"}, dlg.Messages)
            Assert.Equal("%|" & expect(rl - 1) & "|G43H1", String.Join("|", File.ReadAllLines(Path.Combine(d, "P1R" & rl))))
            f.Close()
        Next
        Dim g As New Form90Rotation
        g.Show()
        ' The new window restores the last direction and output name.
        Assert.True(g.RBtn180.Checked)
        Assert.Equal("P1R3", g.DataGridView1.Item(1, 0).Value)
        Assert.True(CellShowsText(g.DataGridView1, 1, 0))
        g.Close()
    End Sub

    <Fact>
    Public Sub EditRunsTheEditorOnTheSelectedFile()
        Dim d = TestDir.Fresh()
        File.WriteAllText(Path.Combine(d, "E1"), "G00X1.")
        Dim script = Path.Combine(d, "ed.sh")
        ' The script copies its first argument to a temporary name and then renames it to arg, so
        ' the polling below never reads a half-written file.
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "cp ""$1"" """ & d & "/a"" && mv """ & d & "/a"" """ & d & "/arg""" & vbLf)
        ' The script must be executable to start as UseEditor.
        Process.Start("chmod", "+x " & script).WaitForExit()
        UseEditor = script
        Dim a As New FormAxisRotation, b As New Form90Rotation
        EditOnce(d, a, a.DataGridView1, a.btnEdit)
        EditOnce(d, b, b.DataGridView1, b.btnEdit)
    End Sub

    Private Sub EditOnce(ByVal d As String, ByVal f As Form, ByVal grid As DataGridView, ByVal edit As Button)
        File.Delete(Path.Combine(d, "arg"))
        f.Show()
        grid.Rows.Add("E1")
        grid.CurrentCell = grid.Item(0, 0)
        edit.PerformClick()
        ' The editor runs on its own, so arg is polled for up to five seconds (50 × 100 ms).
        For i = 1 To 50
            If File.Exists(Path.Combine(d, "arg")) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.True(File.Exists(Path.Combine(d, "arg")), "the editor got no readable file")
        Assert.Equal("G00X1.", File.ReadAllText(Path.Combine(d, "arg")))
        f.Close()
    End Sub
End Class
