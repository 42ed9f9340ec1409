' Main launcher window for the axis-rotation tools. On load it reads Language.ini (language, then
' whether the language button shows) and Parameter.ini (six settings) from the startup folder into
' shared variables. It then uses the named mutex to stop a second instance, and Hyoji labels the
' controls. Three buttons open their modal dialogs only after UserRightCheck.UserCheckRight
' returns True; the other buttons open the settings, maintenance and web forms. On closing, the
' first instance writes the six settings back in the order Load reads them and then closes the
' mutex.
Imports System.Threading
Imports System.IO
Public Class FormMain
    ''' <summary>
    ''' A system-wide named mutex; created unowned, it is claimed by the WaitOne call at the end of
    ''' Load.
    ''' </summary>
    Dim objMutex As Mutex
    ' Set when another instance already runs; this one then closes without touching Parameter.ini.
    Dim DoubleStart As Boolean

    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Created before the Try, so the instance check and FormClosing still have it when reading
        ' the files fails.
        objMutex = New Mutex(False, "AxisRot")

        Dim sr As StreamReader = Nothing
        Try
            'カレントディレクトリ
            Curdr = Application.StartupPath

            '言語設定ファイルの参照
            If System.IO.File.Exists(Curdr & "\Language.ini") Then
                ' Only a first line of exactly "ENGLISH" selects English; any other text, or an
                ' empty file, selects Japanese. Only a second line of exactly "OFF" hides the
                ' button. For example, "ENGLISH" then "OFF" gives English labels and no toggle
                ' button.
                sr = New StreamReader(Curdr & "\Language.ini")
                Dim dmy As String = ""
                Dim dmy2 As String = ""
                dmy = sr.ReadLine
                dmy2 = sr.ReadLine
                sr.Close()

                'ENGLISHをJAPANESEボタン
                If dmy = "ENGLISH" Then
                    English = True
                Else
                    English = False
                End If

                ' On->JAPANESE Offはボタンなし
                If dmy2 = "OFF" Then
                    LangButton = False
                Else
                    LangButton = True
                End If

                If LangButton Then
                    ' The button caption names the language a click switches to, not the current
                    ' one.
                    btnEnglish.Visible = True
                    If English Then
                        btnEnglish.Text = "Japanese"
                    Else
                        btnEnglish.Text = "English"
                    End If
                Else
                    btnEnglish.Visible = False
                End If

            End If

            'パラメータファイル(UseEditor,FastX,FastY,FastZ,G00Hosei,G01Hosei)の参照
            If System.IO.File.Exists(Curdr & "\Parameter.ini") Then
                ' Lines are read in the same order FormClosing writes them. A missing or
                ' non-numeric line makes CInt/CDbl throw, values already read are kept, and the
                ' Catch below closes the file and reports it.
                sr = New StreamReader(Curdr & "\Parameter.ini")
                UseEditor = sr.ReadLine
                FastX = CInt(sr.ReadLine)
                FastY = CInt(sr.ReadLine)
                FastZ = CInt(sr.ReadLine)
                G00Hosei = CDbl(sr.ReadLine)
                G01Hosei = CDbl(sr.ReadLine)
                sr.Close()
            End If
        Catch ex As Exception
            ' sr may still point to the Language.ini reader, which is already closed; closing it
            ' again has no effect.
            If sr IsNot Nothing Then sr.Close()
            MsgBox(Curdr & "\Language.iniまたは、Parameter.iniファイルが読めません。" & vbCrLf & ex.Message)
        End Try

        '２重起動の制御 (after Language.ini is read, so the message is in the chosen language)
        If objMutex.WaitOne(0, False) = False Then
            If English Then
                MessageBox.Show("Already Program has started!")
            Else
                MessageBox.Show("すでにアプリケーションが起動しています。")
            End If
            DoubleStart = True
            Me.Close()
            Exit Sub
        End If

        '画面表示（言語）
        Hyoji()

    End Sub

    Private Sub BtnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStart.Click
        ' The dialog is made and opens only when the check returns True, and is freed after it.
        If UserRightCheck.UserCheckRight = True Then
            Dim FormAxisRot As New FormAxisRotation
            FormAxisRot.ShowDialog()
            FormAxisRot.Dispose()
        Else
            Exit Sub
        End If

    End Sub
    Private Sub BtnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnd.Click

        Me.Close()
        ' Application.Exit also ends the message loop, closing any modeless windows such as
        ' FormWeb.
        Application.Exit()
    End Sub

    Private Sub btnMente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMente.Click
        Dim viewU As New UserFormMente

        viewU.ShowDialog()

    End Sub

    ''' <summary>
    ''' Only the in-memory flag changes; Language.ini is not rewritten, so the next start uses the
    ''' file's language again.
    ''' </summary>
    Private Sub btnEnglish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnglish.Click
        '日本語⇒英語対応
        If English Then
            English = False
            btnEnglish.Text = "English"
        Else
            English = True
            btnEnglish.Text = "Japanese"
        End If

        '画面表示（言語）
        Hyoji()
    End Sub

    ''' <summary>
    ''' Every caption is reset from the English flag. Panel2 shows only in Japanese and Panel4 only
    ''' in English, and Label2 reads the same in both.
    ''' </summary>
    Private Sub Hyoji()
        If English Then
            Me.Text = "Axis Rotation & 90 degree Rotation"
            Label1.Text = "Axis Rotation & 90 degree Rotation"
            Label2.Text = "Ｇ１７　→　Ｇ１８±、Ｇ１９±"
            Label3.Text = "New Information"
            Panel2.Visible = False
            Panel4.Visible = True
            btnMente.Text = "Maintenance"
            btnSet.Text = "Parameter"
            BtnStart.Text = "Axis Rot"
            btn90rot.Text = "±９０°Rotation"
            btnPlot.Text = "NC Display(multi)"
            BtnEnd.Text = "END"
        Else
            Me.Text = "軸変換　＆　９０°回転"
            Label1.Text = "軸変換　＆　９０°回転"
            Label2.Text = "Ｇ１７　→　Ｇ１８±、Ｇ１９±"
            Label3.Text = " 　　　最新情報"
            Panel2.Visible = True
            Panel4.Visible = False
            btnMente.Text = "メンテナンス"
            btnSet.Text = "設定"
            BtnStart.Text = "軸変換"
            btn90rot.Text = "±９０°回転"
            btnPlot.Text = "ＮＣデータの重ね書き"
            BtnEnd.Text = "終了"
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Shown modeless and not disposed here, so each click opens another window.
        Dim frmWeb As New FormWeb

        frmWeb.Show()
    End Sub
    Private Sub FormMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim sw As System.IO.StreamWriter

        ' A second instance only closes its mutex handle, leaving the running instance's
        ' Parameter.ini untouched.
        If DoubleStart Then objMutex.Close() : Exit Sub
        ' The file is overwritten in the line order Load reads. The doubles are written and parsed
        ' in the current culture, so they read back correctly on the same machine.
        sw = New StreamWriter(Curdr & "\Parameter.ini")

        sw.WriteLine(UseEditor)
        sw.WriteLine(FastX)
        sw.WriteLine(FastY)
        sw.WriteLine(FastZ)
        sw.WriteLine(G00Hosei)
        sw.WriteLine(G01Hosei)
        sw.Close()
        objMutex.Close()
    End Sub

    Private Sub btnPlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlot.Click
        ' Same pattern as BtnStart: the dialog is created only when the check passes and is
        ' disposed after it closes.
        If UserRightCheck.UserCheckRight = True Then

            Dim FormNC As New FormNCdisp
            FormNC.ShowDialog()
            FormNC.Dispose()

        Else
            Exit Sub
        End If


    End Sub

    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        ' Unlike the checked dialogs, this form opens without the rights check.
        Dim frmSet = New FormSet()
        frmSet.showdialog()
    End Sub

    Private Sub btn90rot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn90rot.Click
        ' Same rights check and dispose pattern as the other tool buttons.
        If UserRightCheck.UserCheckRight = True Then
            Dim Form90Rot As New Form90Rotation
            Form90Rot.ShowDialog()
            Form90Rot.Dispose()
        Else
            Exit Sub
        End If
    End Sub
End Class
