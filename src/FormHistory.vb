Public Class FormHistory
    Private Sub FormHistory_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Lists the packages saved by btGenerate_Click in FormMain.
        For Each sTmp As String In My.Settings.ModsHistory
            Me.listHistory.Items.Add(sTmp)
        Next
    End Sub
End Class
