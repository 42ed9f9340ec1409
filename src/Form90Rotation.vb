''' <summary>
''' Batch-rotates NC program files in the plane by rotating their X/Y and I/J words 90 degrees
''' right, 90 degrees left or 180 degrees, and writes each result under a new name in the same
''' folder. BtnSelect_Click fills column 0 of the grid with the chosen file names and sets the
''' shared DirName. BtnStart_Click reads each listed file into ListBox2, lets Henshu rewrite the
''' lines in place, then writes them out and records the new name in column 1. Settings and the
''' grid's name pairs are written to A90Rot.ini and A90RotData.ini on closing and read back on load,
''' in the same fixed line order. The edit and display buttons open the selected file in an external
''' editor, or hand it (or both files of a row) to the plotting routines with the unit chosen by the
''' rbn buttons.
''' </summary>
Public Class Form90Rotation
    ''' <summary>
    ''' Num keeps the count of files picked in the last dialog; Num2 is refilled with the grid's row
    ''' count before each loop that walks the rows.
    ''' </summary>
    Dim Num, Num2 As Integer
    ''' <summary>
    ''' Hold a cell's own colours from CellBeginEdit until CellEndEdit puts them back; single fields
    ''' are enough because the grid edits one cell at a time.
    ''' </summary>
    Dim OrgColorF, OrgColorB As System.Drawing.Color
    Private Sub BtnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect.Click
        Dim fs As String
        Dim DirFlg, Pos, Cnt As Integer
        Dim sFname As String

        OpenFileDialog1.Filter = "All files (*.*)|*.*"
        ' The dialog opens in the folder last shown in txtDir.
        OpenFileDialog1.InitialDirectory = txtDir.Text
        DirFlg = 0
        Cnt = 0
        ' Nothing changes when the dialog is cancelled; on OK the grid is emptied first, so
        ' earlier pairs of names are dropped.
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            DataGridView1.Rows.Clear()
            For Each fs In OpenFileDialog1.FileNames
                ' InStrRev gives the 1-based position of the last separator, which equals the
                ' 0-based index of the first character after it: for C:\NC\A.nc, Pos is 6,
                ' Substring(6) gives A.nc and Substring(0, 5) gives C:\NC.
                Pos = InStrRev(fs, IO.Path.DirectorySeparatorChar)
                sFname = fs.Substring(Pos)
                ' Files from one dialog share a folder, so the folder is taken from the first name
                ' only and also stored in the shared DirName, which later steps use to build
                ' paths.
                If DirFlg = 0 Then
                    txtDir.Text = fs.Substring(0, Pos - 1)
                    DirName = txtDir.Text
                    DirFlg = 1
                End If
                DataGridView1.Rows.Add()
                DataGridView1(0, Cnt).Value = sFname
                Cnt = Cnt + 1
            Next
            Num = Cnt
        End If
    End Sub

    Private Sub BtnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStart.Click
        Dim fn, Fname As String
        Dim AddString As String
        Dim HaikiReto As Integer
        Dim NumA, RLReto, RowNum As Integer
        Dim Path As String
        Dim FName2 As String
        Dim NewFPath, str As String
        Dim Snum As Integer


        ' An empty add string is refused; with the head or tail choice the new name would
        ' otherwise equal the source name.
        If TextAdd.Text = "" Then
            If English = True Then
                MsgBox("There is no Add string.", , "Error")
            Else
                MsgBox("追加文字列がありません。", , "エラー")
            End If
            Exit Sub
        End If

        AddString = TextAdd.Text

        ' RLReto picks both the transform Henshu applies and the header line written: 1 for
        ' RBtnMigi, 2 for RBtnHidari, 3 otherwise.
        If RBtnMigi.Checked = True Then
            RLReto = 1
        ElseIf RBtnHidari.Checked = True Then
            RLReto = 2
        Else
            RLReto = 3
        End If

        ' HaikiReto picks how AddString joins the name; with Fname A.nc and AddString R, 1 gives
        ' RA.nc, 2 gives A.ncR and 3 gives A.nc.R.
        If RBtn1.Checked = True Then
            HaikiReto = 1
        ElseIf RBtn2.Checked = True Then
            HaikiReto = 2
        Else
            HaikiReto = 3
        End If

        Num2 = DataGridView1.RowCount
        If Num2 = 0 Then
            If English = True Then
                MsgBox("There is no File to read.", , "Error")
            Else
                MsgBox("読み込みファイルがありません。", , "エラー")
            End If
            Exit Sub
        End If
        ' Rows are handled in order. A missing source file ends the whole run at once, so files
        ' converted in earlier rows stay written while later rows get no output.
        For NumA = 0 To Num2 - 1
            Fname = DataGridView1(0, NumA).Value
            ' Blank rows are skipped.
            If Fname = "" Then Continue For
            Path = DirName & "\" & Fname
            If System.IO.File.Exists(Path) = False Then
                If English = True Then
                    MsgBox("There is not a NC File. ", , "Error!")
                Else
                    MsgBox("ＮＣファイルがありません。", , "エラー！")
                End If
                Exit Sub
            End If
            If HaikiReto = 1 Then
                FName2 = AddString & Fname
            ElseIf HaikiReto = 2 Then
                FName2 = Fname & AddString
            Else
                FName2 = Fname & "." & AddString
            End If
            ' The output always goes to the source's folder, and a StreamWriter on an existing
            ' name replaces that file.
            NewFPath = DirName & "\" & FName2

            'ファイル読込
            Ssr = New System.IO.StreamReader(Path)
            'ファイルを読み込む
            ListBox2.Items.Clear()
            ' ListBox2 is the in-memory line buffer that Henshu edits, so it must be filled before
            ' that call.
            Do
                fn = Ssr.ReadLine()
                'すべての行が読み込まれれば終了
                If fn Is Nothing Then
                    Exit Do
                End If
                ListBox2.Items.Add(fn)
            Loop
            Ssr.Close()

            '新規ファイルへの書き込み（変換処理を含む）
            Call Henshu(RLReto)
            ' The count is taken after Henshu, which changes lines in place but never adds or
            ' removes any.
            Snum = ListBox2.Items.Count
            Ssw = New System.IO.StreamWriter(NewFPath)

            For RowNum = 0 To Snum - 1
                str = ListBox2.Items(RowNum)
                Ssw.WriteLine(str)
                ' The rotation note goes right after the first line, as a parenthesised line that
                ' Henshu would leave alone if the output were rotated again.
                If RowNum = 0 Then
                    If RLReto = 1 Then
                        Ssw.WriteLine("(RIGHT 90 DEGREE ROTATION)")
                    ElseIf RLReto = 2 Then
                        Ssw.WriteLine("(LEFT 90 DEGREE ROTATION)")
                    Else
                        Ssw.WriteLine("(180 DEGREE ROTATION)")
                    End If
                End If
            Next
            Ssw.Close()
            ' Column 1 records the output name so the pair can be saved on close and shown by
            ' btnDispAll.
            DataGridView1(1, NumA).Value = FName2
        Next
        If English = True Then
            MsgBox("Finished!")
        Else
            MsgBox("完了！")
        End If
    End Sub

    ''' <summary>
    ''' Rewrites ListBox2 in place with plain string replacement of the axis letters; empty lines
    ''' and lines that start with ( are left as they are.
    ''' </summary>
    Private Sub Henshu(ByVal rl)
        Dim i As Integer
        Dim str As String

        For i = 0 To ListBox2.Items.Count - 1
            str = ListBox2.Items(i)
            If str = "" OrElse str.Substring(0, 1) = "(" Then Continue For

            ' For right 90 a point (x, y) becomes (y, -x): G01X10.Y-5.I3.J2. turns through these
            ' steps into G01Y-10.X-5.J-3.I2., and X-4. first becomes Y--4., whose double sign is
            ' then removed to give Y4.
            If rl = 1 Then
                '右９０
                ' W and a line feed hold Y and J for the exchange. No line read from a file holds a
                ' line feed, so an H word, such as a tool length offset, stays as it is.
                str = str.Replace("Y", "W")
                str = str.Replace("J", vbLf)
                str = str.Replace("X", "Y-")
                str = str.Replace("I", "J-")
                ' Removing -- turns a negated negative value back into a positive one, so this
                ' step has to run after every minus has been inserted.
                str = str.Replace("--", "")
                str = str.Replace("W", "X")
                str = str.Replace(vbLf, "I")
            ElseIf rl = 2 Then
                '左９０
                str = str.Replace("X", "W")
                str = str.Replace("I", vbLf)
                str = str.Replace("Y", "X-")
                str = str.Replace("J", "I-")
                str = str.Replace("--", "")
                str = str.Replace("W", "Y")
                str = str.Replace(vbLf, "J")
            Else
                '１８０°
                str = str.Replace("X", "X-")
                str = str.Replace("Y", "Y-")
                str = str.Replace("I", "I-")
                str = str.Replace("J", "J-")
                str = str.Replace("--", "")
            End If
            ' The changed line goes back into the same list item, which BtnStart_Click then saves.
            ListBox2.Items(i) = str
        Next
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing stores the settings in A90Rot.ini as five lines in fixed order: add string, rotation
    ''' code, naming code, unit code and folder. Form90Rotation_Load reads them back in that order,
    ''' so the two methods must change together.
    ''' </summary>
    Private Sub Form90Rotation_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim j As Integer
        Dim sr As New System.IO.StreamWriter(Curdr & "\A90Rot.ini")
        sr.WriteLine(TextAdd.Text)
        If RBtnMigi.Checked = True Then
            sr.WriteLine("1")
        ElseIf RBtnHidari.Checked = True Then
            sr.WriteLine("2")
        Else
            sr.WriteLine("3")
        End If

        If RBtn1.Checked = True Then
            sr.WriteLine("1")
        ElseIf RBtn2.Checked = True Then
            sr.WriteLine("2")
        Else
            sr.WriteLine("3")
        End If

        ' Unit code: rbn1 is 1, rbn1000 is 2, and anything else is 3, which Load turns back into
        ' rbn100.
        If rbn1.Checked = True Then
            sr.WriteLine("1")
        ElseIf rbn1000.Checked = True Then
            sr.WriteLine("2")
        Else
            sr.WriteLine("3")
        End If


        sr.WriteLine(txtDir.Text)
        sr.Close()

        Dim srD As New System.IO.StreamWriter(Curdr & "\A90RotData.ini")
        Dim fname, sfname As String
        Num2 = DataGridView1.RowCount
        ' Each row is saved as input|output, and saving stops at the first row whose two cells are
        ' both empty.
        For j = 0 To Num2 - 1
            fname = DataGridView1(0, j).Value
            sfname = DataGridView1(1, j).Value
            If fname = "" And sfname = "" Then Exit For
            srD.WriteLine(fname & "|" & sfname)
        Next
        srD.Close()
    End Sub

    '開始時
    Private Sub Form90Rotation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim reto, Num As Integer
        Dim Line() As String
        Dim str As String

        ' Settings are loaded only when A90Rot.ini exists, and the name pairs only when the data
        ' file exists as well; otherwise the designer defaults stay.
        If System.IO.File.Exists(Curdr & "\A90Rot.ini") Then
            Dim sr As New System.IO.StreamReader(Curdr & "\A90Rot.ini")
            TextAdd.Text = sr.ReadLine
            ' The line read is converted to Integer on assignment, so the saved codes 1 and 2
            ' choose the first two buttons and any other value falls to the last one.
            reto = sr.ReadLine
            If reto = 1 Then
                RBtnMigi.Checked = True
            ElseIf reto = 2 Then
                RBtnHidari.Checked = True
            Else
                RBtn180.Checked = True
            End If
            reto = sr.ReadLine
            If reto = 1 Then
                RBtn1.Checked = True
            ElseIf reto = 2 Then
                RBtn2.Checked = True
            Else
                RBtn3.Checked = True
            End If
            reto = sr.ReadLine
            If reto = 1 Then
                rbn1.Checked = True
            ElseIf reto = 2 Then
                rbn1000.Checked = True
            Else
                rbn100.Checked = True
            End If

            txtDir.Text = sr.ReadLine
            ' DirName is set here too, because the edit and display buttons can be used on
            ' restored rows without choosing files again.
            DirName = txtDir.Text
            sr.Close()


            If System.IO.File.Exists(Curdr & "\A90RotData.ini") Then
                Dim srD As New System.IO.StreamReader(Curdr & "\A90RotData.ini")
                Num = 0
                Do
                    str = srD.ReadLine
                    If str Is Nothing Then
                        Exit Do
                    End If
                    ' Each line is split at | into the input name and the output name written by
                    ' FormClosing.
                    Line = str.Split("|")
                    DataGridView1.Rows.Add()
                    DataGridView1(0, Num).Value = Line(0)
                    DataGridView1(1, Num).Value = Line(1)
                    Num = Num + 1

                Loop
                srD.Close()
            End If
        End If

        ' Captions are replaced only for English; otherwise the designer's text is kept.
        If English = True Then
            Me.Text = "90 DEGREE ROTATION"
            Label5.Text = "90 DEGREE ROTATION"
            Label1.Text = "Add String"
            Label3.Text = "Add to New File Name"
            RBtn1.Text = "Add to Head"
            RBtn2.Text = "Add to Tail"
            RBtn3.Text = "Add Extention"
            RBtnMigi.Text = "Right 90 Degree"
            RBtnHidari.Text = "Left 90 Degree"
            RBtn180.Text = "180 Degree"
            BtnSelect.Text = "Select File"
            Label2.Text = "Multi Select"
            BtnStart.Text = "START"
            BtnCancel.Text = "CANCEL"
            DataGridView1.Columns(0).HeaderText = "File Name"
            DataGridView1.Columns(1).HeaderText = "90 Rot File Name"
            Label6.Text = "Folder"
            btnEdit.Text = "EDIT"
            btnDisp.Text = "NC DISP"
            btnDispAll.Text = "DISP 2 FILE"
            LblTani1.Text = "Min Unit for NC"
        End If
    End Sub

    Private Sub btnEditSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim fname As String
        ' The name comes from whichever cell is current, so a cell in column 1 opens the rotated
        ' file instead of the source.
        fname = DataGridView1.CurrentCell.Value

        If fname = "" Then
            If English = True Then
                MsgBox("File is not selected.", , "Error")
            Else
                MsgBox("ファイルが選択されていません。", , "エラー")
            End If
            Exit Sub
        End If

        NcFile = DirName & IO.Path.DirectorySeparatorChar & fname
        If System.IO.File.Exists(NcFile) = False Then
            If English = True Then
                MsgBox("There is not a File.", , "Error")
            Else
                MsgBox("ファイルが存在しません。", , "エラー")
            End If
            Exit Sub
        End If

        ' The path is quoted so that a folder or name with spaces reaches the editor in UseEditor
        ' as one argument.
        Shell(UseEditor & " " & ControlChars.Quote & NcFile & ControlChars.Quote & " ", AppWinStyle.NormalFocus)
    End Sub

    Private Sub btnDispSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisp.Click
        Dim fname As String
        Dim reto As Integer

        fname = DataGridView1.CurrentCell.Value
        If fname = "" Then
            If English = True Then
                MsgBox("File is not selected.", , "Error")
            Else
                MsgBox("ファイルが選択されていません。", , "エラー")
            End If
            Exit Sub
        End If

        NcFile = DirName & "\" & fname
        If System.IO.File.Exists(NcFile) = False Then
            If English = True Then
                MsgBox("There is no File.", , "Error")
            Else
                MsgBox("ファイルが存在しません。", , "エラー")
            End If
            Exit Sub
        End If

        ' Tani takes the unit code and Tanni the size of one NC unit: 1 for rbn1, 0.001 for
        ' rbn1000, 0.01 for rbn100. With none checked, both keep their earlier values.
        If rbn1.Checked = True Then
            Tani = 1
            Tanni = 1
        ElseIf rbn1000.Checked = True Then
            Tani = 2
            Tanni = 0.001
        ElseIf rbn100.Checked = True Then
            Tani = 3
            Tanni = 0.01
        End If
        ' A return of 1 from ncplotC means the file cannot be drawn, and the graph form is not
        ' opened.
        reto = ncplotC(NcFile)
        If reto = 1 Then
            If English = True Then
                MessageBox.Show("Ther is an Error. and Can't Display.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので描画できません。", "確認")
            End If
            Exit Sub
        End If

        '描画
        Dim frm1 As Object = New FormGraphCircle()
        frm1.ShowDialog()
    End Sub

    Private Sub btnDispAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDispAll.Click
        Dim ii, ix As Integer
        Dim fname1, fname2 As String
        Dim NcFile2 As String

        ' Both names come from the current row, so a row that has not been converted yet has no
        ' output file and the pair is refused.
        ii = DataGridView1.CurrentRow.Index
        fname1 = DataGridView1(0, ii).Value
        fname2 = DataGridView1(1, ii).Value
        NcFile = DirName & "\" & fname1
        NcFile2 = DirName & "\" & fname2
        If System.IO.File.Exists(NcFile) = False Or System.IO.File.Exists(NcFile2) = False Then
            If English = True Then
                MsgBox("There are no 2 File.", , "Error")
            Else
                MsgBox("両方または片方のファイルが存在しません。", , "エラー")
            End If
            Exit Sub
        End If

        If rbn1.Checked = True Then
            Tani = 1
            Tanni = 1
        ElseIf rbn1000.Checked = True Then
            Tani = 2
            Tanni = 0.001
        ElseIf rbn100.Checked = True Then
            Tani = 3
            Tanni = 0.01
        End If

        DispNC1 = True
        DispNC2 = True

        ' Ssw is opened on File30 in Curdr before ncplotX is called for the source; after a good
        ' return a -9999 line is appended and the stream closed. File40 follows the same pattern
        ' for the rotated file.
        Ssw = New System.IO.StreamWriter(Curdr & "\File30")

        ix = ncplotX(1, Tanni, NcFile)

        If ix = 1 Then
            If English = True Then
                MessageBox.Show("There is an Error. and Can't Display.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので描画できません。", "確認")
            End If
            Ssw.Close()
            Exit Sub
        End If
        Ssw.WriteLine("-9999")
        Ssw.Close()

        Ssw = New System.IO.StreamWriter(Curdr & "\File40")
        ix = ncplotX(2, Tanni, NcFile2)
        If ix = 1 Then
            If English = True Then
                MessageBox.Show("There is an Error. and Can't Display.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので描画できません。", "確認")
            End If
            Ssw.Close()
            Exit Sub
        End If
        Ssw.WriteLine("-9999")
        Ssw.Close()
        '色の設定
        If ColorNC1 = Color.Empty Then
            If System.IO.File.Exists(Curdr & "\DispNC.ini") Then
                Dim ssr1 As New System.IO.StreamReader(Curdr & "\DispNC.ini")
                For ix = 1 To 6
                    ssr1.ReadLine()
                Next
                ColorNC1 = Color.FromArgb(ssr1.ReadLine)
                ColorNC2 = Color.FromArgb(ssr1.ReadLine)
                ssr1.Close()
            End If
        End If
        '描画
        Dim frm1 As New FormGraphDispNC
        frm1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Marks the cell being edited with an Aqua background and dark blue text, saving its own
    ''' colours in the shared fields first.
    ''' </summary>
    Private Sub DataGridView1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit
        Dim X, Y As Integer

        X = DataGridView1.CurrentCellAddress.X
        Y = DataGridView1.CurrentCellAddress.Y
        OrgColorB = DataGridView1(X, Y).Style.BackColor
        OrgColorF = DataGridView1(X, Y).Style.ForeColor
        DataGridView1(X, Y).Style.BackColor = System.Drawing.Color.Aqua
        DataGridView1(X, Y).Style.ForeColor = System.Drawing.Color.DarkBlue

    End Sub

    ''' <summary>
    ''' Puts back the colours saved when editing began, finding the cell through the current cell
    ''' address.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        Dim X, Y As Integer
        X = DataGridView1.CurrentCellAddress.X
        Y = DataGridView1.CurrentCellAddress.Y
        DataGridView1(X, Y).Style.BackColor = OrgColorB
        DataGridView1(X, Y).Style.ForeColor = OrgColorF
    End Sub
End Class
