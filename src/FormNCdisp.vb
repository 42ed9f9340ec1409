Imports System.IO

''' <summary>
''' Overlay of two chosen NC files. DispNC.ini in Curdr, read on load and written on close: 1 file
''' 1, 2 file 2, 3 DispNC1, 4 DispNC2, 5 unit (1/2/3), 6 folder, 7 ColorNC1, 8 ColorNC2 (ToArgb).
''' </summary>
Public Class FormNCdisp

    Private Sub FormNCdisp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The lines are read in the same order in which FormNCdisp_FormClosing writes them, so the
        ' two methods must change together.
        If File.Exists(Curdr & "\DispNC.ini") Then
            Dim sr As New StreamReader(Curdr & "\DispNC.ini")
            txtFile1.Text = sr.ReadLine
            txtFile2.Text = sr.ReadLine
            ' CBool reads the "True" or "False" text that WriteLine writes for a Boolean.
            chkDisp1.Checked = CBool(sr.ReadLine)
            chkDisp2.Checked = CBool(sr.ReadLine)
            ' The text line is converted to Integer without an explicit cast. Any value other than
            ' 1 or 2 selects rbn100, which matches the "3" written on close.
            Dim kk As Integer = sr.ReadLine
            If kk = 1 Then
                rbn1.Checked = True
            ElseIf kk = 2 Then
                rbn1000.Checked = True
            Else
                rbn100.Checked = True
            End If
            OpenFileDialog1.InitialDirectory = sr.ReadLine
            ' The colour comes back from the Integer that ToArgb wrote, alpha included.
            ColorNC1 = Color.FromArgb(sr.ReadLine)
            ColorNC2 = Color.FromArgb(sr.ReadLine)
            sr.Close()
        End If
        ' The buttons show the current colours. When no ini file exists, these are whatever
        ' ColorNC1 and ColorNC2 already hold.
        btnColor1.BackColor = ColorNC1
        btnColor2.BackColor = ColorNC2
        If English Then
            Me.Text = "NC Display(multi)"
            Label1.Text = "File 1"
            Label2.Text = "File 2"
            btnSel1.Text = "Select"
            btnSel2.Text = "Select"
            chkDisp1.Text = "Display"
            chkDisp2.Text = "Display"
            btnColor1.Text = "Color"
            btnColor2.Text = "Color"
            LblTani1.Text = "Min Unit for NC"
            btnDisp.Text = "DISPLAY"
            btnClose.Text = "CLOSE"
        End If
    End Sub

    Private Sub btnSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSel1.Click, btnSel2.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' One handler serves both Select buttons, and the sender decides which text box gets
            ' the path.
            If sender Is btnSel1 Then txtFile1.Text = OpenFileDialog1.FileName Else txtFile2.Text = OpenFileDialog1.FileName
            ' The next dialog opens in the folder of the last chosen file, and this folder is
            ' saved to the ini file on close.
            OpenFileDialog1.InitialDirectory = Path.GetDirectoryName(OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor1.Click, btnColor2.Click
        ' sender is an Object, so BackColor is resolved late. The button's colour is the colour
        ' the dialog starts from.
        ColorDialog1.Color = sender.BackColor
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            sender.BackColor = ColorDialog1.Color
            ' The colour is stored in the shared globals, where FormGraphDispNC reads it.
            If sender Is btnColor1 Then ColorNC1 = ColorDialog1.Color Else ColorNC2 = ColorDialog1.Color
        End If
    End Sub

    Private Sub btnDisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisp.Click
        ' Both files must exist, even when only one Display box is ticked. Or evaluates both
        ' File.Exists calls.
        If File.Exists(txtFile1.Text) = False Or File.Exists(txtFile2.Text) = False Then
            If English Then
                MsgBox("There are no 2 File.", MsgBoxStyle.OkOnly, "Error")
            Else
                MsgBox("両方または片方のファイルが存在しません。", MsgBoxStyle.OkOnly, "エラー")
            End If
            Exit Sub
        End If
        ' Tani keeps the unit code (1, 2 or 3, the same as the ini value), and Tanni keeps the
        ' factor passed to ncplotX: 1, 0.001 or 0.01.
        If rbn1.Checked Then
            Tani = 1 : Tanni = 1
        ElseIf rbn1000.Checked Then
            Tani = 2 : Tanni = 0.001
        Else
            Tani = 3 : Tanni = 0.01
        End If
        DispNC1 = chkDisp1.Checked
        DispNC2 = chkDisp2.Checked
        ' File 1 is plotted first because nf 1 starts new bounds and nf 2 only widens them. If
        ' either call fails, the method exits and the display window does not open.
        If Not PlotTo(1, txtFile1.Text, Curdr & "\File30") Then Exit Sub
        If Not PlotTo(2, txtFile2.Text, Curdr & "\File40") Then Exit Sub
        Dim frm As New FormGraphDispNC
        ' The display window is shown modally and takes DispNC1, DispNC2 and the colours from the
        ' globals set above.
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Writes one plot file through ncplotX, as btnDispAll does; False after its error message.
    ''' </summary>
    Private Function PlotTo(ByVal nf As Integer, ByVal nc As String, ByVal plot As String) As Boolean
        ' Ssw is the shared writer that ncplotX writes into, so it must be open before the call. A
        ' new StreamWriter replaces any earlier content of the plot file.
        Ssw = New StreamWriter(plot)
        ' On an exception, ncplotX shows its own message box first, and then this message follows
        ' it.
        If ncplotX(nf, Tanni, nc) = 1 Then
            If English Then
                MessageBox.Show("There is an Error. and Can't Display.", "Confirmation")
            Else
                MessageBox.Show("エラーがあるので描画できません。", "確認")
            End If
            ' The plot file is closed without its end marker, and nothing reads it because
            ' btnDisp_Click stops here.
            Ssw.Close()
            Return False
        End If
        ' PlotFile stops reading when it meets this code line.
        Ssw.WriteLine("-9999")
        Ssw.Close()
        Return True
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' This runs on every close, including the window's close box, and overwrites DispNC.ini in the
    ''' order that FormNCdisp_Load reads it.
    ''' </summary>
    Private Sub FormNCdisp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim sw As New StreamWriter(Curdr & "\DispNC.ini")
        sw.WriteLine(txtFile1.Text)
        sw.WriteLine(txtFile2.Text)
        sw.WriteLine(chkDisp1.Checked)
        sw.WriteLine(chkDisp2.Checked)
        ' The unit is saved as the same 1, 2 or 3 code that Tani uses.
        sw.WriteLine(If(rbn1.Checked, "1", If(rbn1000.Checked, "2", "3")))
        sw.WriteLine(OpenFileDialog1.InitialDirectory)
        sw.WriteLine(ColorNC1.ToArgb)
        sw.WriteLine(ColorNC2.ToArgb)
        sw.Close()
    End Sub
End Class
