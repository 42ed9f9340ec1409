''' <summary>
''' The editor command, rapid speeds (mm/min) and time corrections (s). FormMain saves them on exit.
''' </summary>
Public Class FormSet

    Private Sub FormSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The current global values are shown as text. Nothing changes unless OK passes all its
        ' checks.
        txtEditor.Text = UseEditor
        txtFastX.Text = FastX
        txtFastY.Text = FastY
        txtFastZ.Text = FastZ
        txtG00.Text = G00Hosei
        txtG01.Text = G01Hosei
        If English Then
            Me.Text = "Parameter"
            Label1.Text = "Editor"
            Label2.Text = "Rapid X (mm/min)"
            Label3.Text = "Rapid Y (mm/min)"
            Label4.Text = "Rapid Z (mm/min)"
            Label5.Text = "G00 correction (s)"
            Label6.Text = "G01 correction (s)"
            btnOK.Text = "OK"
            btnCancel.Text = "Cancel"
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim t As TextBox
        ' The five numeric boxes are checked in this order. The first one that is not numeric gets
        ' the focus, and nothing is saved. The editor text is not checked.
        For Each t In New TextBox() {txtFastX, txtFastY, txtFastZ, txtG00, txtG01}
            ' IsNumeric accepts text such as "1500.5", and CInt then rounds it to even, giving
            ' 1500. A number too large for Integer passes this check, but CInt then throws
            ' OverflowException.
            If Not IsNumeric(t.Text) Then
                If English Then
                    MsgBox("Please enter a number.", MsgBoxStyle.OkOnly, "Error")
                Else
                    MsgBox("数値を入力してください。", MsgBoxStyle.OkOnly, "エラー")
                End If
                t.Focus()
                Exit Sub
            End If
        Next
        ' The assignments come only after every check has passed, so the globals are never partly
        ' updated.
        UseEditor = txtEditor.Text
        FastX = CInt(txtFastX.Text)
        FastY = CInt(txtFastY.Text)
        FastZ = CInt(txtFastZ.Text)
        G00Hosei = CDbl(txtG00.Text)
        G01Hosei = CDbl(txtG01.Text)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel closes without assigning anything, so the globals keep their earlier values.
        Me.Close()
    End Sub
End Class
