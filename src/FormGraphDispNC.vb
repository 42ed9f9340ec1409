''' <summary>
''' Shows Curdr\File30 in ColorNC1 when DispNC1 and Curdr\File40 in ColorNC2 when DispNC2, in one
''' view.
''' </summary>
Public Class FormGraphDispNC

    Private Sub FormGraphDispNC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If English Then
            Me.Text = "NC Display (2 files)"
            btnClose.Text = "Close"
        End If
        ' The combo starts at -1, so this raises SelectedIndexChanged and draws the first view
        ' while the form loads.
        cmbView.SelectedIndex = 0
    End Sub

    Private Sub cmbView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbView.SelectedIndexChanged
        Dim files As New List(Of String), colors As New List(Of Color)
        ' In a one-line If, both statements after Then belong to it, so files and colors grow
        ' together and stay paired by index, as DrawPlot needs. Color.Empty means no colour was
        ' chosen, so a default pen colour is used.
        If DispNC1 Then files.Add(Curdr & "\File30") : colors.Add(If(ColorNC1 = Color.Empty, Color.Lime, ColorNC1))
        If DispNC2 Then files.Add(Curdr & "\File40") : colors.Add(If(ColorNC2 = Color.Empty, Color.Magenta, ColorNC2))
        ' If neither DispNC1 nor DispNC2 is set, both arrays are empty and the picture shows only
        ' the axes.
        PictureBox1.Image = DrawPlot(PictureBox1.Width, PictureBox1.Height, cmbView.SelectedIndex, files.ToArray, colors.ToArray)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
