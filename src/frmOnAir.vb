''' <summary>
''' A floating indicator window that turns red while an "on air" signal keeps arriving and drops
''' back to grey once the signal stops. On load it restores its position, size, blink choice and
''' delay from stored "Main" settings. The form and its label share one set of drag fields, so the
''' user can move the window by either one. OnAir(True) lights the window and starts the delay
''' timer, and each further call restarts that timer. When the delay expires, the timer tick stops
''' both timers and restores the idle look. saveOnAir writes the current geometry back.
''' </summary>
Public Class frmOnAir
    Private frmX As Integer
    Private frmY As Integer
    Private frmWidth As Single
    Private frmHeight As Single
    ''' <summary>
    ''' Drag state is shared by the form and label mouse handlers; MouseDownX and MouseDownY hold
    ''' the grab point in the sender's client coordinates.
    ''' </summary>
    Private IsFormBeingDragged As Boolean = False
    Private MouseDownX As Integer
    Private MouseDownY As Integer
    ''' <summary>
    ''' myEnable is True while the window is lit, which makes OnAir restart the delay instead of
    ''' lighting the window again.
    ''' </summary>
    Private myEnable As Boolean = False
    Private myBlink As Boolean = False

    Private Sub frmOnAir_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        ' Retrieve screen information
        '
        frmX = registryRead("Main", "OnAirPosX", 0)
        frmY = registryRead("Main", "OnAirPosY", 0)
        ' 215 by 72 is used when nothing is stored yet.
        frmWidth = CSng(registryRead("Main", "OnAirWidth", 215))
        frmHeight = CSng(registryRead("Main", "OnAirHeight", 72))
        '
        ' Form position
        '
        Me.Location = New Point(frmX, frmY)
        Me.Width = CInt(frmWidth)
        Me.Height = CInt(frmHeight)
        '
        ' Label Width
        '
        Me.lblOnAir.Size = Me.Size
        '
        ' Label OnAir
        '
        Me.lblOnAir.BackColor = Color.Transparent
        Me.BackColor = Color.LightGray
        Me.lblOnAir.ForeColor = Color.DarkGray
        Me.lblOnAir.Visible = True
        ' Only OnAir starts blinking, and only when the stored blink setting is on.
        Me.tmrBlink.Enabled = False
        myBlink = registryRead("Main", "OnAirBlink", False)
        ' The stored delay is in seconds, but the timer counts milliseconds, so the default of 1
        ' gives 1000.
        Me.tmrDelay.Interval = registryRead("Main", "OnAirDelay", 1) * 1000
        Me.tmrDelay.Enabled = False
    End Sub

    Private Sub frmOnAir_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            IsFormBeingDragged = True
            MouseDownX = e.X
            MouseDownY = e.Y
        End If
    End Sub

    Private Sub frmOnAir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        If IsFormBeingDragged Then
            Dim tmpLoc As Point = New Point()
            ' As the window moves under the cursor, the offset from the grab point equals the
            ' mouse travel: grabbed at (10,5), a move to (14,5) shifts the window 4 right.
            tmpLoc.X = Me.Location.X + (e.X - MouseDownX)
            tmpLoc.Y = Me.Location.Y + (e.Y - MouseDownY)
            Me.Location = tmpLoc
        End If
    End Sub

    Private Sub frmOnAir_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            IsFormBeingDragged = False
        End If
    End Sub

    Private Sub frmOnAir_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        '
        ' Resize label font proportionally
        '
        Dim fontSize As Single
        Dim fontNew As Font
        ' Font size is 17% of the width, so the default 215 gives 36.55 points; this also runs
        ' when Load sets Width.
        fontSize = CSng(Me.Width * 0.17)
        fontNew = New Font("Tahoma", fontSize, FontStyle.Bold)
        Dim fontOld As Font = lblOnAir.Font
        lblOnAir.Font = fontNew
        ' The new font is assigned before the old one is disposed, so the label never holds a
        ' disposed font.
        fontOld.Dispose()
    End Sub

    Private Sub lblOnAir_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblOnAir.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            IsFormBeingDragged = True
            MouseDownX = e.X
            MouseDownY = e.Y
        End If
    End Sub

    Private Sub lblOnAir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblOnAir.MouseMove
        If IsFormBeingDragged Then
            Dim tmpLoc As Point = New Point()
            tmpLoc.X = Me.Location.X + (e.X - MouseDownX)
            tmpLoc.Y = Me.Location.Y + (e.Y - MouseDownY)
            Me.Location = tmpLoc
        End If
    End Sub

    Private Sub lblOnAir_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblOnAir.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            IsFormBeingDragged = False
        End If
    End Sub

    Private Sub tmrBlink_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrBlink.Tick
        ' Each tick flips visibility, which makes the lit label flash.
        lblOnAir.Visible = Not lblOnAir.Visible
    End Sub

    Private Sub tmrDelay_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrDelay.Tick
        ' A blink tick may have left the label hidden, so it is stopped and the label forced
        ' visible. The delay runs once: the next airing starts it again from its beginning.
        Me.tmrBlink.Stop()
        Me.tmrDelay.Stop()

        Me.BackColor = Color.LightGray
        Me.lblOnAir.ForeColor = Color.DarkGray
        Me.lblOnAir.Visible = True
        myEnable = False

    End Sub

    '''''''''''''''''''''''''''''''''''
    '''''''''''' PUBLIC API '''''''''''
    '''''''''''''''''''''''''''''''''''

    Public Sub OnAir(ByVal enable As Boolean)

        ' A hidden window ignores signals and never lights.
        If Me.Visible = False Then Exit Sub

        ' OnAir(False) changes nothing, and only the delay tick turns the window off.
        If enable Then
            If myEnable = False Then
                Me.BackColor = Color.Red
                Me.lblOnAir.ForeColor = Color.White
                If myBlink Then
                    Me.tmrBlink.Start()
                End If
                Me.tmrDelay.Start()
                myEnable = True
            Else
                ' Stopping and then starting the timer restarts the countdown, so with a 1 s
                ' delay, calls every 0.5 s keep the window lit.
                Me.tmrDelay.Stop()
                Me.tmrDelay.Start()
            End If
        End If
    End Sub


    Public Sub saveOnAir()
        ' Geometry is saved only while the window is shown.
        If Me.Visible Then
            registryWrite("Main", "OnAirPosX", Me.Location.X)
            registryWrite("Main", "OnAirPosY", Me.Location.Y)
            registryWrite("Main", "OnAirWidth", Me.Width)
            registryWrite("Main", "OnAirHeight", Me.Height)
        End If
    End Sub


End Class
