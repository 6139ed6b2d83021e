''' <summary>
''' Shows a frequency in a large label on a window the user can drag by its body and resize, with
''' its place and size kept in the registry through reg. On load it reads back the location and size
''' that saveFrequency wrote under the same keys and applies them. Closing the form calls
''' saveFrequency, which writes them again. The form's and the label's mouse handlers share one drag
''' flag and one grab offset, so a drag can be started from either surface. Setting frequency keeps
''' the raw value and shows it divided by 100 in both the label and the window title.
''' </summary>
Public Class frmFrequency
    ' window coordinates
    Private frmX As Integer
    Private frmY As Integer
    Private frmWidth As Single
    Private frmHeight As Single

    ' variables for dragging a borderless form
    Private IsFormBeingDragged As Boolean = False
    Private MouseDownX As Integer
    Private MouseDownY As Integer
    Private myEnable As Boolean = False
    Private myBlink As Boolean = False
    Private myFrequency As Single

    Private Sub frmFrequency_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' save coordinates
        saveFrequency()
    End Sub

    Private Sub frmFrequency_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' get last coordinates and size
        frmX = reg.registryRead("Frequency", "FreqPosX", 0)
        frmY = reg.registryRead("Frequency", "FreqPosY", 0)
        frmWidth = reg.registryRead("Frequency", "FreqWidth", 335)
        frmHeight = reg.registryRead("Frequency", "FreqHeight", 75)

        'put form on screen
        Me.Location = New Point(frmX, frmY)
        Me.Width = frmWidth
        Me.Height = frmHeight
        ' Makes the label as large as the whole form, so most clicks land on it and its mouse
        ' handlers must also drag the form.
        lblFrequency.Size = Size

        lblFrequency.BackColor = Color.Transparent
        BackColor = Color.LightGray
        lblFrequency.ForeColor = Color.Black
        lblFrequency.Visible = True
    End Sub

#Region "Moveable Borderless Form"
    Private Sub frmFrequency_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            IsFormBeingDragged = True
            MouseDownX = e.X
            MouseDownY = e.Y
        End If
    End Sub

    Private Sub frmFrequency_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If IsFormBeingDragged Then
            Dim temp As Point
            ' e.X is relative to the form, so moving the form by the distance from the grab point
            ' keeps the cursor at that point. For example, grabbed at x 10 with the cursor now at
            ' 15, the form moves 5 right.
            temp.X = Me.Location.X + (e.X - MouseDownX)
            temp.Y = Me.Location.Y + (e.Y - MouseDownY)
            Me.Location = temp
        End If
    End Sub

    Private Sub frmFrequency_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            IsFormBeingDragged = False
        End If
    End Sub

    Private Sub frmFrequency_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' scale the label font to the form width
        Dim mySize As Single = ClientSize.Width * 0.13
        Dim MyFont As System.Drawing.Font = New System.Drawing.Font("Tahoma", mySize, FontStyle.Bold)
        Dim oldFont As System.Drawing.Font = lblFrequency.Font
        ' Sets the label height to the new font's line height so the taller text is not cut off.
        lblFrequency.Height = MyFont.Height
        lblFrequency.Font = MyFont
        ' The old font is released only after the label has switched to the new one.
        oldFont.Dispose()
    End Sub

    Private Sub lblFrequency_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblFrequency.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            IsFormBeingDragged = True
            MouseDownX = e.X
            MouseDownY = e.Y
        End If
    End Sub

    Private Sub lblFrequency_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblFrequency.MouseMove
        If IsFormBeingDragged Then
            Dim temp As Point
            ' The offsets are in label coordinates here, matching the grab point that
            ' lblFrequency_MouseDown stored.
            temp.X = Me.Location.X + (e.X - MouseDownX)
            temp.Y = Me.Location.Y + (e.Y - MouseDownY)
            Me.Location = temp
        End If
    End Sub

    Private Sub lblFrequency_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblFrequency.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            IsFormBeingDragged = False
        End If
    End Sub
#End Region

    Public Property frequency As Single
        Get
            Return myFrequency
        End Get
        Set(ByVal value As Single)
            myFrequency = value
            ' For example, a value of 1455000 shows as "14,550.0".
            lblFrequency.Text = Format((value / 100), "###,###,##0.0")
            Me.Text = lblFrequency.Text & " KHz"
        End Set
    End Property

    Public Sub saveFrequency()
        ' save coordinates
        If Me.Visible Then
            reg.registryWrite("Frequency", "FreqPosX", Me.Location.X)
            reg.registryWrite("Frequency", "FreqPosY", Me.Location.Y)
            reg.registryWrite("Frequency", "FreqWidth", Me.Width)
            reg.registryWrite("Frequency", "FreqHeight", Me.Height)
        End If
    End Sub
End Class
