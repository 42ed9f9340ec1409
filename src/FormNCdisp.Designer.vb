<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormNCdisp
    Inherits System.Windows.Forms.Form
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFile1 = New System.Windows.Forms.TextBox()
        Me.btnSel1 = New System.Windows.Forms.Button()
        Me.chkDisp1 = New System.Windows.Forms.CheckBox()
        Me.btnColor1 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFile2 = New System.Windows.Forms.TextBox()
        Me.btnSel2 = New System.Windows.Forms.Button()
        Me.chkDisp2 = New System.Windows.Forms.CheckBox()
        Me.btnColor2 = New System.Windows.Forms.Button()
        Me.LblTani1 = New System.Windows.Forms.Label()
        Me.rbn1 = New System.Windows.Forms.RadioButton()
        Me.rbn1000 = New System.Windows.Forms.RadioButton()
        Me.rbn100 = New System.Windows.Forms.RadioButton()
        Me.btnDisp = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ファイル１"
        Me.Label1.AutoSize = True
        '
        'txtFile1
        '
        Me.txtFile1.Location = New System.Drawing.Point(80, 12)
        Me.txtFile1.Name = "txtFile1"
        Me.txtFile1.Size = New System.Drawing.Size(300, 19)
        Me.txtFile1.TabIndex = 1
        '
        'btnSel1
        '
        Me.btnSel1.Location = New System.Drawing.Point(390, 10)
        Me.btnSel1.Name = "btnSel1"
        Me.btnSel1.Size = New System.Drawing.Size(60, 23)
        Me.btnSel1.TabIndex = 2
        Me.btnSel1.Text = "選択"
        Me.btnSel1.UseVisualStyleBackColor = True
        '
        'chkDisp1
        '
        Me.chkDisp1.Location = New System.Drawing.Point(460, 12)
        Me.chkDisp1.Name = "chkDisp1"
        Me.chkDisp1.Size = New System.Drawing.Size(60, 16)
        Me.chkDisp1.TabIndex = 3
        Me.chkDisp1.Text = "表示"
        Me.chkDisp1.Checked = True
        '
        'btnColor1
        '
        Me.btnColor1.Location = New System.Drawing.Point(530, 10)
        Me.btnColor1.Name = "btnColor1"
        Me.btnColor1.Size = New System.Drawing.Size(70, 23)
        Me.btnColor1.TabIndex = 4
        Me.btnColor1.Text = "色"
        Me.btnColor1.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "ファイル２"
        Me.Label2.AutoSize = True
        '
        'txtFile2
        '
        Me.txtFile2.Location = New System.Drawing.Point(80, 47)
        Me.txtFile2.Name = "txtFile2"
        Me.txtFile2.Size = New System.Drawing.Size(300, 19)
        Me.txtFile2.TabIndex = 6
        '
        'btnSel2
        '
        Me.btnSel2.Location = New System.Drawing.Point(390, 45)
        Me.btnSel2.Name = "btnSel2"
        Me.btnSel2.Size = New System.Drawing.Size(60, 23)
        Me.btnSel2.TabIndex = 7
        Me.btnSel2.Text = "選択"
        Me.btnSel2.UseVisualStyleBackColor = True
        '
        'chkDisp2
        '
        Me.chkDisp2.Location = New System.Drawing.Point(460, 47)
        Me.chkDisp2.Name = "chkDisp2"
        Me.chkDisp2.Size = New System.Drawing.Size(60, 16)
        Me.chkDisp2.TabIndex = 8
        Me.chkDisp2.Text = "表示"
        Me.chkDisp2.Checked = True
        '
        'btnColor2
        '
        Me.btnColor2.Location = New System.Drawing.Point(530, 45)
        Me.btnColor2.Name = "btnColor2"
        Me.btnColor2.Size = New System.Drawing.Size(70, 23)
        Me.btnColor2.TabIndex = 9
        Me.btnColor2.Text = "色"
        Me.btnColor2.UseVisualStyleBackColor = False
        '
        'LblTani1
        '
        Me.LblTani1.Location = New System.Drawing.Point(12, 90)
        Me.LblTani1.Name = "LblTani1"
        Me.LblTani1.Size = New System.Drawing.Size(100, 12)
        Me.LblTani1.TabIndex = 10
        Me.LblTani1.Text = "ＮＣの最小単位"
        Me.LblTani1.AutoSize = True
        '
        'rbn1
        '
        Me.rbn1.Location = New System.Drawing.Point(120, 88)
        Me.rbn1.Name = "rbn1"
        Me.rbn1.Size = New System.Drawing.Size(50, 16)
        Me.rbn1.TabIndex = 11
        Me.rbn1.Text = "1"
        Me.rbn1.Checked = True
        '
        'rbn1000
        '
        Me.rbn1000.Location = New System.Drawing.Point(180, 88)
        Me.rbn1000.Name = "rbn1000"
        Me.rbn1000.Size = New System.Drawing.Size(70, 16)
        Me.rbn1000.TabIndex = 12
        Me.rbn1000.Text = "1/1000"
        '
        'rbn100
        '
        Me.rbn100.Location = New System.Drawing.Point(260, 88)
        Me.rbn100.Name = "rbn100"
        Me.rbn100.Size = New System.Drawing.Size(70, 16)
        Me.rbn100.TabIndex = 13
        Me.rbn100.Text = "1/100"
        '
        'btnDisp
        '
        Me.btnDisp.Location = New System.Drawing.Point(390, 170)
        Me.btnDisp.Name = "btnDisp"
        Me.btnDisp.Size = New System.Drawing.Size(100, 30)
        Me.btnDisp.TabIndex = 14
        Me.btnDisp.Text = "表示"
        Me.btnDisp.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(500, 170)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 30)
        Me.btnClose.TabIndex = 15
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        '
        'ColorDialog1
        '
        '
        'FormNCdisp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(620, 230)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnDisp)
        Me.Controls.Add(Me.rbn100)
        Me.Controls.Add(Me.rbn1000)
        Me.Controls.Add(Me.rbn1)
        Me.Controls.Add(Me.LblTani1)
        Me.Controls.Add(Me.btnColor2)
        Me.Controls.Add(Me.chkDisp2)
        Me.Controls.Add(Me.btnSel2)
        Me.Controls.Add(Me.txtFile2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnColor1)
        Me.Controls.Add(Me.chkDisp1)
        Me.Controls.Add(Me.btnSel1)
        Me.Controls.Add(Me.txtFile1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FormNCdisp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ＮＣデータの重ね書き"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFile1 As System.Windows.Forms.TextBox
    Friend WithEvents btnSel1 As System.Windows.Forms.Button
    Friend WithEvents chkDisp1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnColor1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFile2 As System.Windows.Forms.TextBox
    Friend WithEvents btnSel2 As System.Windows.Forms.Button
    Friend WithEvents chkDisp2 As System.Windows.Forms.CheckBox
    Friend WithEvents btnColor2 As System.Windows.Forms.Button
    Friend WithEvents LblTani1 As System.Windows.Forms.Label
    Friend WithEvents rbn1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn1000 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn100 As System.Windows.Forms.RadioButton
    Friend WithEvents btnDisp As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog

End Class
