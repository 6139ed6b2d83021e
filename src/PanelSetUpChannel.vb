''' <summary>
''' Keeps the two scale-multiplier boxes in step with the bridge box. Index 0 disables both, indexes
''' 1 to 3 enable only the first and copy its selection into the second, and index 4 enables both
''' for independent choice.
''' </summary>
Public Class PanelSetUpChannel

    Private Sub comboSwrBridge_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboSwrBridge.TextChanged
        Select Case comboSwrBridge.SelectedIndex
            Case 0
                comboScaleMult1.Enabled = False
                comboScaleMult2.Enabled = False
            Case 1, 2, 3
                comboScaleMult1.Enabled = True
                comboScaleMult2.Enabled = False
                comboScaleMult2.SelectedIndex = comboScaleMult1.SelectedIndex
            Case 4
                comboScaleMult1.Enabled = True
                comboScaleMult2.Enabled = True
        End Select

    End Sub

    Private Sub comboScaleMult1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboScaleMult1.TextChanged
        Select Case comboSwrBridge.SelectedIndex
            Case 0
            Case 1, 2, 3
                ' Copies the index again on each change of the first box, so the disabled second
                ' box keeps matching it while indexes 1 to 3 are selected.
                comboScaleMult2.SelectedIndex = comboScaleMult1.SelectedIndex
            Case 4
        End Select
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
