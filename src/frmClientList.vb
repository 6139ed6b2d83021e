''' <summary>
''' A form for editing the client IP list held by clientIpList and the UDP port stored in the
''' registry under "Net". Load restores the window position and the port, reads the list only if
''' none is loaded yet, and binds the grid. Cell edits, port changes, added rows and deleted rows
''' set flagEdit. On close, an edited form saves the list and port, reads the list back, rebinds it
''' and refreshes its status with the port. Every list change clears DataSource, changes the list,
''' then calls attachIpList.
''' </summary>
Public Class frmClientList
    ''' <summary>
    ''' Load sets txtPortUDP.Text, which fires TextChanged and sets this to True, so Load clears it
    ''' again after binding; otherwise every opened form would count as edited.
    ''' </summary>
    Dim flagEdit As Boolean = False
    Private Sub frmClientList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If flagEdit = True Then
            clientIpList.saveIpList()
            '--- v3.0.4 save UDP port; a box that holds no number keeps the saved port
            If Not IsNumeric(txtPortUDP.Text) Then txtPortUDP.Text = reg.registryRead("Net", "UDPport", 80).ToString
            reg.registryWrite("Net", "UDPport", CInt(txtPortUDP.Text))
            Log.logMsg(MessageType.Normal, "NET: UDP port [" & txtPortUDP.Text & "].")
            Me.Cursor = Cursors.WaitCursor
            lblStatus.Text = "Closing, rebuilding list ... , please wait."
            Me.enableButtons(False)
            ' The grid is unbound before the list is read again and rebound, the same order that
            ' add and delete use.
            dgvIP.DataSource = Nothing
            clientIpList.readIpList()
            Call attachIpList()
            Me.Refresh()
            ' The status refresh gets the port as text, already replaced by the saved port if it
            ' held no number.
            clientIpList.refreshIpStatus(txtPortUDP.Text)
            dgvIP.Refresh()
            ' Blocks the UI thread for one second after the grid refresh, before the form finishes
            ' closing.
            System.Threading.Thread.Sleep(1000)

            Me.Cursor = Cursors.Default
        End If

        '--- v3.1 main window save pos
        If Me.WindowState <> FormWindowState.Minimized Then
            reg.registryWrite("Net", "ClientListPosX", Me.Location.X)
            reg.registryWrite("Net", "ClientListPosY", Me.Location.Y)
        End If
        Log.logTitle("Exit SetUp Client List")

    End Sub
    Private Sub frmClientList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Log.logTitle("Start SetUp Client List")

        '--- v3.1 main window se pos
        Dim X As Integer = reg.registryRead("Net", "ClientListPosX", 0)
        Dim Y As Integer = reg.registryRead("Net", "ClientListPosY", 0)
        Me.Location = New Point(X, Y)
        '--- v3.0.4 save UDP port 
        txtPortUDP.Text = reg.registryRead("Net", "UDPport", 80).ToString
        ' Only the first opening reads and refreshes the list; later openings bind the list
        ' already in memory as it stands.
        If clientIpList.IPlist Is Nothing Then
            clientIpList.readIpList()
            lblStatus.Text = "Refreshing IP's, please wait"
            clientIpList.refreshIpStatus(txtPortUDP.Text)
        End If
        lblStatus.Text = ""
        Try
            Call attachIpList()
        Catch ex As Exception
            Log.logMsg(MessageType.Error, "NET: frmClientList_Load [" & ex.Message & "].")
        End Try
        flagEdit = False
        Me.enableButtons(True)
        ' Hidden at load, so saving normally happens in FormClosing when flagEdit is set.
        btnSave.Visible = False
    End Sub
    ''' <summary>
    ''' Called with False while the list is rebuilt on close, so no click can start another list
    ''' change mid-rebuild.
    ''' </summary>
    Private Sub enableButtons(ByRef flag As Boolean)
        btnAddRow.Enabled = flag
        btnDelete.Enabled = flag
        btnExit.Enabled = flag
        btnSave.Enabled = flag
        btnStatus.Enabled = flag
    End Sub
    ''' <summary>
    ''' The column indexes assume the bound list exposes at least six columns, or Columns throws.
    ''' Only Load catches that; add and delete do not. Columns 3 to 5 are read-only and shaded grey.
    ''' </summary>
    Private Sub attachIpList()
        dgvIP.DataSource = clientIpList.IPlist
        dgvIP.Columns(2).Width = 50
        dgvIP.Columns(4).Width = 40
        dgvIP.Columns(3).ReadOnly = True
        dgvIP.Columns(4).ReadOnly = True
        dgvIP.Columns(5).ReadOnly = True

        dgvIP.Columns(3).HeaderText = "Sending to"
        dgvIP.EnableHeadersVisualStyles = False
        dgvIP.Columns(3).HeaderCell.Style.BackColor = Drawing.Color.DarkGray
        dgvIP.Columns(3).DefaultCellStyle.BackColor = Drawing.Color.LightGray
        dgvIP.Columns(4).HeaderCell.Style.BackColor = Drawing.Color.DarkGray
        dgvIP.Columns(4).DefaultCellStyle.BackColor = Drawing.Color.LightGray
        dgvIP.Columns(5).HeaderCell.Style.BackColor = Drawing.Color.DarkGray
        dgvIP.Columns(5).DefaultCellStyle.BackColor = Drawing.Color.LightGray

    End Sub
    ''' <summary>
    ''' Fires for any committed cell change, including ones made by the grid itself after binding.
    ''' </summary>
    Private Sub dgvIP_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvIP.CellValueChanged
        flagEdit = True
    End Sub
    Private Sub txtPortUDP_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPortUDP.TextChanged
        flagEdit = True
    End Sub
    Private Sub btnAddRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRow.Click
        lblStatus.Text = "Adding row ..."
        dgvIP.DataSource = Nothing
        clientIpList.addIpRow()
        Call attachIpList()
        flagEdit = True
        lblStatus.Text = ""
    End Sub
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        lblStatus.Text = "Saving..."
        clientIpList.saveIpList()
        '--- v3.0.4 save UDP port; a box that holds no number keeps the saved port
        If Not IsNumeric(txtPortUDP.Text) Then txtPortUDP.Text = reg.registryRead("Net", "UDPport", 80).ToString
        reg.registryWrite("Net", "UDPport", CInt(txtPortUDP.Text))
        Log.logMsg(MessageType.Normal, "NET: UDP port [" & txtPortUDP.Text & "].")
        lblStatus.Text = ""
    End Sub
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' The grid row index is used as the list index: an empty list, or the grid's new row,
        ' has no row to delete.
        If dgvIP.CurrentRow Is Nothing OrElse dgvIP.CurrentRow.IsNewRow Then Exit Sub
        lblStatus.Text = "Deleting row ..."
        clientIpList.deleteIpRow(dgvIP.CurrentRow.Index)
        ' The form keeps one CurrencyManager for the list: told of the change, its position does not
        ' stay past the end when the grid binds again.
        CType(BindingContext(clientIpList.IPlist), CurrencyManager).Refresh()
        dgvIP.DataSource = Nothing
        Call attachIpList()
        flagEdit = True
        lblStatus.Text = ""
    End Sub
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Closing runs FormClosing, which saves and rebuilds only if flagEdit is set.
        Me.Close()
    End Sub
    Private Sub btnStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStatus.Click
        Me.Cursor = Cursors.WaitCursor
        lblStatus.Text = "Quering DNS, resolving IP's, please wait ..."
        Me.Refresh()
        ' A status refresh alone does not set flagEdit, so it does not trigger a save on close.
        clientIpList.refreshIpStatus(txtPortUDP.Text)
        lblStatus.Text = ""
        dgvIP.Refresh()
        Me.Cursor = Cursors.Default
    End Sub
End Class
