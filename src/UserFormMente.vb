''' <summary>
''' Licence status: the holder from the licence library and the state of markers S1 and S2.
''' </summary>
Public Class UserFormMente

    Private Sub UserFormMente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim R As Boolean, S As Boolean
        Dim usr As RightUser = RUser
        If usr Is Nothing Then usr = New RightUser
        lblUser.Text = usr.CustomerName() & "  " & usr.MachineName()
        CheckRegS1(R, S)
        lblS1.Text = MarkerState(R, S)
        CheckRegS2(R, S)
        lblS2.Text = MarkerState(R, S)
        If English Then
            Me.Text = "Maintenance"
            Label1.Text = "License"
            Label2.Text = "Record S1"
            Label3.Text = "Record S2"
            btnClose.Text = "Close"
        End If
    End Sub

    ''' <summary>
    ''' none when the marker is missing, valid when it decrypts right, removed otherwise.
    ''' </summary>
    Private Function MarkerState(ByVal R As Boolean, ByVal S As Boolean) As String
        If Not R Then
            Return If(English, "None", "なし")
        ElseIf S Then
            Return If(English, "Valid", "有効")
        Else
            Return If(English, "Removed", "削除済み")
        End If
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
