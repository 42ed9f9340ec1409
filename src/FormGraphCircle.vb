''' <summary>
''' Shows Curdr\File10 (written by ncplotC) with the machining time and length of NcFile.
''' </summary>
Public Class FormGraphCircle

    Private Sub FormGraphCircle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Called before the label text is built, because the label formats NcTime, NcTime0,
        ' NcTime1 and NcLeng as they stand after this call on NcFile.
        GetNcTime3(NcFile)
        If English Then
            Me.Text = "NC Display"
            btnClose.Text = "Close"
            ' F1 gives one decimal place, so a time of 12.345 s is shown as "12.3".
            lblTime.Text = String.Format("Time {0:F1} s (G00 {1:F1} s, G01-G03 {2:F1} s)  Length {3:F1} mm", NcTime, NcTime0, NcTime1, NcLeng)
        Else
            lblTime.Text = String.Format("加工時間 {0:F1} 秒 (G00 {1:F1} 秒, G01-G03 {2:F1} 秒)  移動量 {3:F1} mm", NcTime, NcTime0, NcTime1, NcLeng)
        End If
        ' The combo starts at -1, so setting 0 raises SelectedIndexChanged, which draws the first
        ' picture while the form loads.
        cmbView.SelectedIndex = 0
    End Sub

    Private Sub cmbView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbView.SelectedIndexChanged
        ' The picture is drawn at the box's current size, with one file and one lime pen; DrawPlot
        ' opens File10 with a StreamReader, which throws if the file does not exist.
        PictureBox1.Image = DrawPlot(PictureBox1.Width, PictureBox1.Height, cmbView.SelectedIndex, _
                                     New String() {Curdr & "\File10"}, New Color() {Color.Lime})
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
