Public Class frmAbout
    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblAbout.Text = My.Application.Info.ProductName & " v" & CURRENT_SW & vbCrLf & _
                        "SWMx unit firmware: " & versionFW
    End Sub
End Class
