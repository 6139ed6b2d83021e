''' <summary>
''' Sends a typed command, such as :16, to the unit, with CR added. The unit's streaming is paused
''' while the window is open.
''' </summary>
Public Class frmTestCommand
    Private Sub frmTestCommand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        frmConnectSWMx.stopContinuosRxData()
    End Sub

    Private Sub frmTestCommand_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If frmConnectSWMx.status = C_StatusOnline Then frmConnectSWMx.startContinuosRxData()
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        frmConnectSWMx.sendCMD(txtCommand.Text & vbCr)
        lstAnswer.Items.Add(txtCommand.Text)
    End Sub

    Private Sub btnSendReceive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendReceive.Click
        lstAnswer.Items.Add(txtCommand.Text & " -> " & frmConnectSWMx.sendAndReceive(txtCommand.Text & vbCr))
    End Sub
End Class
