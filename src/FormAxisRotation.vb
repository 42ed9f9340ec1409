' Converts NC program files so that a part can be cut from another side, by swapping axis letters
' and signs and adding a plane code. The user picks files into the grid and chooses a direction
' and a naming mode. BtnStart reads each file into ListBox2, has Henshu rewrite the lines there,
' writes them under a new name in the same folder, and records that name in the grid's second
' column. The folder is kept both in txtDir and in the shared DirName, and every later path is
' built from DirName. Settings and the grid's name pairs are saved to two ini files under Curdr on
' closing and read back on load, so the write order and the read order must stay matched.
Option Explicit On

Imports System.IO
Imports System.Windows.Forms
Imports AxisRot_UserMath.ModUserMath


Public Class FormAxisRotation
    ''' <summary>
    ''' Num takes the count of files from the last selection; Num2 is re-read from the grid's
    ''' RowCount at the start of BtnStart and of FormClosing.
    ''' </summary>
    Dim Num, Num2 As Integer
    ''' <summary>
    ''' Style colours of the cell being edited. CellBeginEdit saves them and CellEndEdit puts them
    ''' back, so the two handlers must run in pairs, because one pair of fields serves every cell.
    ''' </summary>
    Dim OrgColorF, OrgColorB As Color

    ''' <summary>
    ''' The grid is cleared only when the dialog returns OK, so cancelling leaves the list and
    ''' folder as they were. Each chosen file's bare name goes into column 0, and column 1 stays
    ''' empty until a conversion fills it.
    ''' </summary>
    Private Sub BtnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect.Click
        Dim FName, FN As String
        Dim cnum, kai, cnt As Integer

        OpenFileDialog1.Filter = "All files (*.*)|*.*"
        OpenFileDialog1.InitialDirectory = txtDir.Text

        ' kai marks that the folder has been taken, so only the first file sets txtDir and
        ' DirName. cnum is both the count of rows added and the index of the next row.
        kai = 0 : cnum = 0

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            DataGridView1.Rows.Clear()

            For Each FName In OpenFileDialog1.FileNames
                ' InStrRev gives the 1-based position of the last separator. Example: "C:\NC\O1000"
                ' gives 6, so the name is "O1000" and the folder is "C:\NC" without a trailing
                ' separator.
                cnt = InStrRev(FName, IO.Path.DirectorySeparatorChar)
                FN = FName.Substring(cnt)
                If kai = 0 Then
                    txtDir.Text = FName.Substring(0, cnt - 1)
                    DirName = txtDir.Text
                    kai = 1
                End If
                DataGridView1.Rows.Add()
                DataGridView1.Item(0, cnum).Value = FN
                cnum = cnum + 1
            Next
            Num = cnum
        End If

    End Sub

    ''' <summary>
    ''' Checks the add string and the file list, fixes the direction, then converts the listed files
    ''' one by one.
    ''' </summary>
    Private Sub BtnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStart.Click
        Dim ss As Integer
        Dim sbuf, addkind As Integer
        Dim addstr As String
        Dim buf As Integer
        Dim FN1, FN2, FN2a, FN3 As String
        Dim kstr As String

        ' With head or tail mode an empty add string would make the output path the same as the
        ' source, so it is refused before anything is written.
        If TextAdd.Text = "" Then
            If English Then
                MsgBox("There is no Add string.", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            Else
                MsgBox("追加文字列がありません。", MsgBoxStyle.OkOnly, "エラー")
                Exit Sub
            End If
        End If

        addstr = TextAdd.Text

        ' Example with the name "O1000" and the string "R": mode 1 gives "RO1000", mode 2 gives
        ' "O1000R", mode 3 gives "O1000.R".
        If RBtn1.Checked = True Then
            addkind = 1
        ElseIf RBtn2.Checked = True Then
            addkind = 2
        Else
            addkind = 3
        End If

        Num2 = DataGridView1.RowCount

        If Num2 = 0 Then
            If English Then
                MsgBox("There is no File to read.", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            Else
                MsgBox("読み込みファイルがありません。", MsgBoxStyle.OkOnly, "エラー")
                Exit Sub
            End If
        End If

        ' If no direction button is checked, AxisFlag keeps whatever value it already held.
        If RbtnYM.Checked = True Then
            AxisFlag = 1
        ElseIf RbtnXP.Checked = True Then
            AxisFlag = 2
        ElseIf RbtYP.Checked = True Then
            AxisFlag = 3
        ElseIf RbtnXM.Checked = True Then
            AxisFlag = 4
        End If

        For buf = 0 To Num2 - 1
            FN1 = DataGridView1.Item(0, buf).Value
            ' Rows with no name are skipped. A cell whose value is Nothing also counts as empty,
            ' because VB compares a Nothing string as equal to "".
            If FN1 <> "" Then

                FN2 = DirName & "\" & FN1
                ' A missing source stops the whole run, but files converted earlier in the loop
                ' stay written and keep their names in column 1.
                If IO.File.Exists(FN2) = False Then
                    If English Then
                        MsgBox("There is not a NC File. ", MsgBoxStyle.OkOnly, "Error!")
                        Exit Sub
                    Else
                        MsgBox("ＮＣファイルがありません。", MsgBoxStyle.OkOnly, "エラー！")
                        Exit Sub
                    End If
                End If

                If addkind = 1 Then
                    FN2a = addstr & FN1
                ElseIf addkind = 2 Then
                    FN2a = FN1 & addstr
                Else
                    FN2a = FN1 & "." & addstr
                End If
                ' The output always goes into the source's folder, and an existing file of that
                ' name is overwritten by the StreamWriter below.
                FN3 = DirName & "\" & FN2a

                '輪郭読み込み
                Ssr = New StreamReader(FN2)
                ' ListBox2 is the line buffer shared by reading, Henshu and writing. After the run
                ' it holds the converted text of the last file.
                ListBox2.Items.Clear()
                Do
                    kstr = Ssr.ReadLine()
                    If kstr Is Nothing Then Exit Do
                    ListBox2.Items.Add(kstr)
                Loop
                Ssr.Close()

                '行列の変換
                Call Henshu()

                ' The first line also passes through Henshu, unless it begins with "(".
                ss = ListBox2.Items.Count()
                Ssw = New StreamWriter(FN3)
                For sbuf = 0 To ss - 1
                    kstr = ListBox2.Items.Item(sbuf)
                    Ssw.WriteLine(kstr)
                    '変換後のファイル
                    If sbuf = 0 Then
                        ' The direction note and the plane code are written once per file, right
                        ' after the first line. Directions 1 and 3 get G18, and directions 2 and 4
                        ' get G19.
                        If AxisFlag = 1 Then
                            Ssw.WriteLine("(AXIS ROTATION FROM Y MINUS)")
                            Ssw.WriteLine("G18")
                        ElseIf AxisFlag = 2 Then
                            Ssw.WriteLine("(AXIS ROTATION FROM X PLUS)")
                            Ssw.WriteLine("G19")
                        ElseIf AxisFlag = 3 Then
                            Ssw.WriteLine("(AXIS ROTATION FROM Y PLUS)")
                            Ssw.WriteLine("G18")
                        ElseIf AxisFlag = 4 Then
                            Ssw.WriteLine("(AXIS ROTATION FROM X MINUS)")
                            Ssw.WriteLine("G19")
                        End If
                    End If
                Next
                Ssw.Close()

                ' The output name is written back so that the save on closing and the two-file
                ' display can find the converted file.
                DataGridView1.Item(1, buf).Value = FN2a

            End If

        Next buf

        If English Then
            MsgBox("Finished!")
        Else
            MsgBox("完了！")
        End If
    End Sub

    ''' <summary>
    ''' Rewrites each line held in ListBox2 for the chosen direction (AxisFlag 1 to 4). Letters are
    ''' swapped with plain Replace calls, so every matching letter in the line is changed, not just
    ''' the address words. W and a line feed, which no line read from a file holds, serve as
    ''' temporary holders, which makes each swap an exchange. Example with AxisFlag 1:
    ''' "G02 X10. Y20. Z-5. J3." becomes "G03 X10. Z20. Y5. K3.".
    ''' </summary>
    Private Sub Henshu()
        Dim aa As Integer
        Dim ma, apo As String

        For aa = 0 To ListBox2.Items.Count() - 1
            ma = ListBox2.Items(aa)
            apo = Mid(ma, 1, 1)
            ' Only a line beginning with "(" is left whole. A parenthesised note further along a
            ' line is rewritten like the rest of it, letters included.
            If apo <> "(" Then
                If AxisFlag = 1 Then
                    ma = ma.Replace("Y", "W")
                    ' Adding "-" and then deleting "--" flips the sign: "Z3." becomes "Y-3.",
                    ' while "Z-5." becomes "Y--5." and then "Y5.".
                    ma = ma.Replace("Z", "Y-")
                    ma = ma.Replace("W", "Z")
                    ma = ma.Replace("J", "K")
                    ma = ma.Replace("--", "")
                    ' G02 and G03 are exchanged, and so are G41 and G42, through a line feed, so a
                    ' dwell G04 or a tool length G43 stays as it is. This keeps the arc direction
                    ' and cutter compensation side correct on the mirrored side.
                    ma = ma.Replace("G03", vbLf)
                    ma = ma.Replace("G02", "G03")
                    ma = ma.Replace(vbLf, "G02")
                    ma = ma.Replace("G42", vbLf)
                    ma = ma.Replace("G41", "G42")
                    ma = ma.Replace(vbLf, "G41")
                ElseIf AxisFlag = 2 Then
                    ' W holds X while the others move, so the letters rotate: "X1. Y2. Z3."
                    ' becomes "Y1. Z2. X3.". No sign changes and no G02/G03 exchange happen for
                    ' this direction.
                    ma = ma.Replace("X", "W")
                    ma = ma.Replace("Z", "X")
                    ma = ma.Replace("Y", "Z")
                    ma = ma.Replace("W", "Y")
                    ma = ma.Replace("J", "K")
                    ma = ma.Replace("I", "J")
                ElseIf AxisFlag = 3 Then
                    ma = ma.Replace("X", "X-")
                    ma = ma.Replace("Y", "W")
                    ma = ma.Replace("Z", "Y")
                    ma = ma.Replace("W", "Z")
                    ma = ma.Replace("I", "I-")
                    ma = ma.Replace("J", "K")
                    ma = ma.Replace("--", "")
                Else
                    ma = ma.Replace("X", "W")
                    ma = ma.Replace("Z", "X-")
                    ma = ma.Replace("Y", "Z")
                    ma = ma.Replace("W", "Y-")
                    ma = ma.Replace("J", "K")
                    ma = ma.Replace("I", "J-")
                    ma = ma.Replace("--", "")
                    ma = ma.Replace("G03", vbLf)
                    ma = ma.Replace("G02", "G03")
                    ma = ma.Replace(vbLf, "G02")
                    ma = ma.Replace("G42", vbLf)
                    ma = ma.Replace("G41", "G42")
                    ma = ma.Replace(vbLf, "G41")
                End If
                ListBox2.Items(aa) = ma
            End If
        Next aa
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the form settings, and then the grid's name pairs, under Curdr each time the form
    ''' closes.
    ''' </summary>
    Private Sub FormAxisRotation_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim FName, bb As String
        Dim buf As Integer
        Dim Sw, Sw2 As System.IO.StreamWriter

        '初期値設定ファイル
        Sw = New System.IO.StreamWriter(Curdr & "\AxisRot.ini")

        ' The line order here must match the reading order in FormAxisRotation_Load: add string,
        ' name mode, direction, unit, folder.
        Sw.WriteLine(TextAdd.Text)  '追加文字列

        If RBtn1.Checked = True Then     '先頭追加
            Sw.WriteLine("1")
        ElseIf RBtn2.Checked = True Then '末尾追加
            Sw.WriteLine("2")
        Else                             '拡張子に追加
            Sw.WriteLine("3")
        End If

        If RbtnYM.Checked = True Then    'Y-
            Sw.WriteLine("1")
        ElseIf RbtnXP.Checked = True Then  'X+
            Sw.WriteLine("2")
        ElseIf RbtYP.Checked = True Then  'Y+
            Sw.WriteLine("3")
        ElseIf RbtnXM.Checked = True Then  'X-
            Sw.WriteLine("4")
        End If

        ' Unit codes: 1 is rbn1, 2 is rbn1000, and anything else is stored as 3, which Load maps
        ' back to rbn100.
        If rbn1.Checked = True Then
            Sw.WriteLine("1")
        ElseIf rbn1000.Checked = True Then
            Sw.WriteLine("2")
        Else
            Sw.WriteLine("3")
        End If

        Sw.WriteLine(txtDir.Text)  'フォルダ１
        Sw.Close()

        '前回値設定ファイル
        Sw2 = New System.IO.StreamWriter(Curdr & "\AxisRotData.ini")

        ' Each row is saved as "source|converted". Saving stops at the first row where both cells
        ' are empty, because Nothing compares equal to "".
        Num2 = DataGridView1.RowCount
        For buf = 0 To Num2 - 1
            FName = DataGridView1.Item(0, buf).Value      '元ファイル名
            bb = DataGridView1.Item(1, buf).Value               '軸変換ファイル名
            If FName = "" And bb = "" Then
                Exit For
            End If
            Sw2.WriteLine(FName & "|" & bb)
        Next
        Sw2.Close()

        '終了
    End Sub

    ''' <summary>
    ''' Restores the settings only when AxisRot.ini exists. The grid file is read only inside that
    ''' case, and the English labels are applied afterwards either way.
    ''' </summary>
    Private Sub FormAxisRotation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim kk, buf As Integer
        Dim IStr As String

        If File.Exists(Curdr & "\AxisRot.ini") = True Then
            Dim Istr2() As String
            Dim Sr1 As StreamReader
            Sr1 = New StreamReader(Curdr & "\AxisRot.ini")

            TextAdd.Text = Sr1.ReadLine
            ' The line is converted to Integer implicitly, so it must hold a number. For naming
            ' mode and unit, any unknown code falls to the last button, while an unknown direction
            ' leaves the designer's choice unchanged.
            kk = Sr1.ReadLine
            If kk = 1 Then
                RBtn1.Checked = True
            ElseIf kk = 2 Then
                RBtn2.Checked = True
            Else
                RBtn3.Checked = True
            End If

            kk = Sr1.ReadLine()
            If kk = 1 Then
                RbtnYM.Checked = True
            ElseIf kk = 2 Then
                RbtnXP.Checked = True
            ElseIf kk = 3 Then
                RbtYP.Checked = True
            ElseIf kk = 4 Then
                RbtnXM.Checked = True
            End If

            kk = Sr1.ReadLine
            If kk = 1 Then
                rbn1.Checked = True
            ElseIf kk = 2 Then
                rbn1000.Checked = True
            Else
                rbn100.Checked = True
            End If

            ' DirName is set along with txtDir, so the buttons can build paths before any new
            ' selection is made.
            txtDir.Text = Sr1.ReadLine  'フォルダ１
            DirName = txtDir.Text

            Sr1.Close()

            If IO.File.Exists(Curdr & "\AxisRotData.ini") = True Then
                Dim Sr2 As StreamReader
                Sr2 = New StreamReader(Curdr & "\AxisRotData.ini")
                buf = 0
                Do
                    IStr = Sr2.ReadLine
                    If IStr Is Nothing Then Exit Do
                    ' FormClosing always writes the separator, so every line splits into two parts
                    ' even when the converted name is empty.
                    Istr2 = IStr.Split("|")
                    DataGridView1.Rows.Add()
                    DataGridView1.Item(0, buf).Value = Istr2(0)
                    DataGridView1.Item(1, buf).Value = Istr2(1)
                    buf = buf + 1
                Loop
                Sr2.Close()
            End If

        End If

        ' When English is off, the designer's text stays as it is.
        If English = True Then
            Me.Text = "Axis Rotation (Change Cutting plane)"
            Label5.Text = "Axis Rotation"
            Label1.Text = "Add String"
            Label3.Text = "Add to New File Name"
            RBtn1.Text = "Add to Head"
            RBtn2.Text = "Add to Tail"
            RBtn3.Text = "Add Extention"
            RbtnYM.Text = "From Y- direction ①"
            RbtnXP.Text = "From X+ direction ②"
            RbtYP.Text = "From Y+ direction ③"
            RbtnXM.Text = "From X- direction ④"
            BtnSelect.Text = "Select File"
            Label2.Text = "Multi Select"
            BtnStart.Text = "START"
            BtnCancel.Text = "CANCEL"
            DataGridView1.Columns(0).HeaderText = "File Name"
            DataGridView1.Columns(1).HeaderText = "Axis Rot File Name"
            Label6.Text = "Folder"
            btnEdit.Text = "EDIT"
            btnDisp.Text = "NC DISP"
            btnDispAll.Text = "DISP 2 FILE"
            LblTani1.Text = "Min Unit for NC"
        End If

    End Sub

    ''' <summary>
    ''' Opens the file in the current cell, which may be a source or a converted name, depending on
    ''' the column selected.
    ''' </summary>
    Private Sub btnEditSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim bb As String

        bb = DataGridView1.CurrentCell.Value

        If bb = "" Then
            If English Then
                MsgBox("File is not selected.", MsgBoxStyle.OkOnly, "Error")
            Else
                MsgBox("ファイルが選択されていません。", MsgBoxStyle.OkOnly, "エラー")
            End If
            Exit Sub
        End If

        NcFile = DirName & IO.Path.DirectorySeparatorChar & bb
        If IO.File.Exists(NcFile) = False Then
            If English Then
                MsgBox("There is not a File.", MsgBoxStyle.OkOnly, "Error")
            Else
                MsgBox("ファイルが存在しません。", MsgBoxStyle.OkOnly, "エラー")
            End If
            Exit Sub
        End If

        ' The path is wrapped in quotes so that a folder or file name containing spaces reaches
        ' UseEditor as a single argument.
        Shell(UseEditor + " """ & NcFile & """ ", AppWinStyle.NormalFocus, False)
    End Sub

    ''' <summary>
    ''' Sets the unit and passes the current cell's file to ncplotC; a return of 1 is treated as an
    ''' error, and otherwise the circle graph form is shown.
    ''' </summary>
    Private Sub btnDispSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisp.Click
        Dim bb As String
        Dim nn As Integer
        Dim Form5 As Object

        bb = DataGridView1.CurrentCell.Value

        If bb = "" Then
            If English Then
                MsgBox("File is not selected.", MsgBoxStyle.OkOnly, "Error")
            Else
                MsgBox("ファイルが選択されていません。", MsgBoxStyle.OkOnly, "エラー")
            End If
            Exit Sub
        End If

        NcFile = DirName & "\" & bb
        If IO.File.Exists(NcFile) = False Then
            If English Then
                MsgBox("There is no File.", MsgBoxStyle.OkOnly, "Error")
            Else
                MsgBox("ファイルが存在しません。", MsgBoxStyle.OkOnly, "エラー")
            End If
            Exit Sub
        End If

        ' Tanni is the unit step matching the code in Tani: 1 for rbn1, 0.001 for rbn1000, and
        ' 0.01 for rbn100.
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
        nn = ncplotC(NcFile)  '工具選択後
        If nn = 1 Then
            If English Then
                Windows.Forms.MessageBox.Show("Ther is an Error. and Can't Display.", "Confirmation")
            Else
                Windows.Forms.MessageBox.Show("エラーがあるので描画できません。", "確認")
            End If
            Exit Sub
        End If

        ' Form5 is declared as Object, so ShowDialog is bound at run time.
        Form5 = New FormGraphCircle
        Form5.ShowDialog()

    End Sub

    ''' <summary>
    ''' Works on the current row and needs both the source and the converted file to exist, so it
    ''' can be used only after a conversion has filled column 1.
    ''' </summary>
    Private Sub btnDispAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDispAll.Click
        Dim aa As Integer
        Dim bb, bb2 As String
        Dim FN1, FN2, FN3 As String
        Dim Form1 As FormGraphDispNC

        aa = DataGridView1.CurrentRow.Index   'カーソル行

        bb = DataGridView1.Item(0, aa).Value  '元ファイル名
        bb2 = DataGridView1.Item(1, aa).Value '軸変換ファイル名

        FN1 = DirName & "\" & bb
        FN2 = DirName & "\" & bb2

        If IO.File.Exists(FN1) = False Or IO.File.Exists(FN2) = False Then
            If English Then
                MsgBox("There are no 2 File.", MsgBoxStyle.OkOnly, "Error")
            Else
                MsgBox("両方または片方のファイルが存在しません。", MsgBoxStyle.OkOnly, "エラー")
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

        DispNC1 = True   '描画する
        DispNC2 = True

        ' File30 stays open on the shared Ssw while ncplotX runs for the source file. Only after
        ' success is the closing "-9999" line added; on failure the file is closed without it.
        FN3 = Curdr & "\File30"
        Ssw = New StreamWriter(FN3)
        If ncplotX(1, Tanni, FN1) = 1 Then  'ファイル操作　ファイル番号 ; 0-First / 1-Next　2-描画後新規作成
            If English Then
                Windows.Forms.MessageBox.Show("There is an Error. and Can't Display.", "Confirmation")
            Else
                Windows.Forms.MessageBox.Show("エラーがあるので描画できません。", "確認")
            End If
            Ssw.Close()
            Exit Sub
        End If
        Ssw.WriteLine("-9999")
        Ssw.Close()

        ' The same sequence runs for the converted file, using number 2 and File40.
        FN3 = Curdr & "\File40"
        Ssw = New StreamWriter(FN3)
        If ncplotX(2, Tanni, FN2) = 1 Then  'ファイル操作　ファイル番号 ; 0-First / 1-Next　2-描画後新規作成
            If English Then
                Windows.Forms.MessageBox.Show("There is an Error. and Can't Display.", "Confirmation")
            Else
                Windows.Forms.MessageBox.Show("エラーがあるので描画できません。", "確認")
            End If
            Ssw.Close()
            Exit Sub
        End If
        Ssw.WriteLine("-9999")
        Ssw.Close()

        '色のセット
        If ColorNC1 = Color.Empty Then
            If IO.File.Exists(Curdr & "\DispNC.ini") = True Then
                Dim Sr2 As StreamReader
                Dim kk As Integer
                Sr2 = New StreamReader(Curdr & "\DispNC.ini")
                For kk = 1 To 6
                    Sr2.ReadLine()
                Next
                ColorNC1 = System.Drawing.Color.FromArgb(Sr2.ReadLine())  '重ね書きの時の色
                ColorNC2 = System.Drawing.Color.FromArgb(Sr2.ReadLine())  '重ね書きの時の色
                Sr2.Close()
            End If
        End If

        '描画
        Form1 = New FormGraphDispNC
        Form1.ShowDialog()

    End Sub

    ''' <summary>
    ''' Highlights the cell being edited, after saving its colours for CellEndEdit to restore.
    ''' </summary>
    Private Sub DataGridView1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit
        'セルの色を変える
        Dim colnum, rownum As Integer
        colnum = DataGridView1.CurrentCellAddress.X    'column index
        rownum = DataGridView1.CurrentCellAddress.Y    'row index
        OrgColorB = DataGridView1.Item(colnum, rownum).Style.BackColor
        OrgColorF = DataGridView1.Item(colnum, rownum).Style.ForeColor
        DataGridView1.Item(colnum, rownum).Style.BackColor = Color.Aqua
        DataGridView1.Item(colnum, rownum).Style.ForeColor = Color.DarkBlue
    End Sub

    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        Dim colnum, rownum As Integer
        colnum = DataGridView1.CurrentCellAddress.X    'column index
        rownum = DataGridView1.CurrentCellAddress.Y    'row index
        DataGridView1.Item(colnum, rownum).Style.BackColor = OrgColorB
        DataGridView1.Item(colnum, rownum).Style.ForeColor = OrgColorF
    End Sub

End Class
