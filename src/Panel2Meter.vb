' Shows one channel's forward power and SWR as an analogue meter panel with a red peak-hold
' needle, a black power needle and an SWR needle. A repeating timer calls updateMeter. It moves
' the two power values toward the live reading in meterData, runs the hold and decay timers,
' computes needle lines and text, then calls redraw. Redraw paints everything double-buffered over
' the background prepared by refreshMeterPic. The context menu sends scale commands for channel A
' or the other channel, and the minimize button raises the base class event.
Imports System.IO.Ports
Imports SWMx.data
Imports System.ComponentModel

Partial Public Class Panel2Meter : Inherits panelBaseClass

    Private img As Image
    Private cx As Single
    Private cy As Single
    Private sl As Integer
    Private mDeg As Integer
    Private r21, rsl, min, meterValue As Double
    Private chNumber As Integer
    Private channelData As data.chData
    Private needlePwr As Needle
    Private needleSwr As Needle
    Private needlePwrLine As Needle.dataNeedle
    Private needlePwrMaxLine As Needle.dataNeedle
    Private needleSwrLine As Needle.dataNeedle
    Private meterPic, newMeterpic As Bitmap
    Private font1, font2, font3 As Font
    Private brush0, brush1, brush2 As Brush
    Private brush3, brush4 As Brush
    Private _brush As Brush
    Private strPwrMax As String
    ''' <summary>
    ''' Watts shown by the red peak needle and the black needle; both follow the live forward power
    ''' upward at once and fall back in steps set by the channel's peakDown.
    ''' </summary>
    Private wFwdRed, wFwdBlack As Single

    Friend WithEvents btnMinimize As Button
    Friend WithEvents tmrPeakDelay As Timer
    Friend WithEvents tmrDownRed As Timer
    Friend WithEvents tmrDownBlack As Timer
    Friend WithEvents tmrRedrawMeter As Timer
    Public Event minimize()
    Private _meterType As Integer

    Public Sub New()

        channelData.setDefault()

        InitializeComponent()
        ' refresh the background meter picture
        refreshMeterPic()
        ' refresh the watt needle to Off
        needlePwrLine = needlePwr.drawNeedle(0.0)
        needleSwrLine = needleSwr.drawNeedle(0.0)
        ' update the meter
        redraw()
    End Sub
    ''' <summary>
    ''' chNumber is set before InitializeComponent and refreshMeterPic because the background
    ''' description is looked up through channelNumber; unlike the parameterless constructor no
    ''' needles are drawn here, so they appear once the redraw timer first runs updateMeter.
    ''' </summary>
    Public Sub New(meterType As Integer, channelNumber As Integer)

        channelData.setDefault()

        ' data of the channel to set up
        chNumber = channelNumber
        ' meter type
        _meterType = meterType

        InitializeComponent()

        ' refresh the background meter picture
        refreshMeterPic()


    End Sub

    ' This procedure is used when a meter's background change e.g Classic/Ambra
    Private Sub refreshMeterPic()


        ' keep the background picture as loaded, without description and box
        If newMeterpic Is Nothing Then newMeterpic = New Bitmap(meterPic)
        ' newMeterpic keeps the first copy of meterPic untouched, so each later call clears
        ' meterPic and repaints from that copy instead of stacking a new description over the old
        ' one; meterPic must already hold an image at the first call because it is copied.
        Dim gx = Graphics.FromImage(meterPic)

        ' draw the background picture
        gx.Clear(Color.Transparent)
        gx.DrawImage(newMeterpic, 0, 0)

        ' draw the channel description
        gx.DrawString(dataRead.channelConfig(channelNumber).channelDescription, font1, brush0, 25, 130)

        ' Draw the white 200 box
        Dim r0 As New Rectangle(150, 130, 160, 20)
        gx.FillRectangle(brush2, r0)
        gx.DrawRectangle(Pens.DarkBlue, r0)

        gx.Dispose()

    End Sub

    Public Overrides Sub redraw()

        Dim penWatt = New Pen(Color.Black, 2)
        Dim penWattMax = New Pen(Color.Red, 2)

        Dim bm As Bitmap
        Dim strRev, strSwr As String

        Dim space As Integer

        ' Operazioni grafiche su memoria bitbuffer
        Dim cntx As BufferedGraphicsContext = BufferedGraphicsManager.Current
        Dim gx As Graphics = CreateGraphics()
        ' Everything is drawn into an off-screen buffer sized to DisplayRectangle and copied to
        ' the panel by one Render call, so a partly drawn frame is never shown.
        Dim Buffer As BufferedGraphics = cntx.Allocate(gx, DisplayRectangle)

        ' Redraw background
        Buffer.Graphics.DrawImage(meterPic, 0, 0)

        ' Needle Main S or W
        Buffer.Graphics.DrawString(channelData.XfattScalaWatt, font1, brush1, 100, 80)

        ' draw power peak
        If channelData.fattScalaWatt < 1 Then
            ' Scales below 1 W show the peak reverse power with one decimal, larger scales as
            ' whole watts, right-aligned in at least three characters before the W.
            strRev = String.Format("{0,3:G}W", Format(channelData.wRevMax, "0.0"))
        Else
            strRev = String.Format("{0,3:G}W", Format(channelData.wRevMax, "##0"))
        End If

        Buffer.Graphics.DrawString(strPwrMax, font2, brush3, 153, 132)
        Buffer.Graphics.DrawString(strRev, font3, brush3, 215, 136)

        ' check if the Alarm Swr is active
        If channelData.swrAlarm <> 0 Then
            ' The alarm state picks both the lamp image and the brush, so the SWR text drawn below
            ' turns red together with the lamp.
            bm = My.Resources.red_on
            _brush = Brushes.Red
        Else
            bm = My.Resources.red_off
            _brush = brush3
        End If

        ' draw SWR alarm
        Buffer.Graphics.DrawImage(bm, 215, 15, 20, 20)

        ' draw SWR value
        If channelData.swrValue >= 5 Then
            ' Readings of 5 or more show HIG, and with no forward peak (wFwdMax 0) no ratio is
            ' shown; otherwise a swrValue of 1.5 is drawn as 1: followed by the value in
            ' FORMAT_SWR.
            strSwr = "HIG"
        ElseIf channelData.wFwdMax = 0 Then
            strSwr = "---"
        Else
            strSwr = "1:" + Format(channelData.swrValue, FORMAT_SWR)
        End If

        Buffer.Graphics.DrawString(strSwr, font2, _brush, 250, 132)

        ' disegno ago meter principale
        Buffer.Graphics.DrawLine(penWattMax, needlePwrMaxLine.x1, needlePwrMaxLine.y1, needlePwrMaxLine.x2, needlePwrMaxLine.y2)
        ' The red peak needle is drawn first so the black power and SWR needles stay on top where
        ' they overlap.
        Buffer.Graphics.DrawLine(penWatt, needlePwrLine.x1, needlePwrLine.y1, needlePwrLine.x2, needlePwrLine.y2)
        Buffer.Graphics.DrawLine(penWatt, needleSwrLine.x1, needleSwrLine.y1, needleSwrLine.x2, needleSwrLine.y2)

        Buffer.Render()
        Buffer.Dispose()
        gx.Dispose()
        bm.Dispose()
        penWatt.Dispose()
        penWattMax.Dispose()
        cntx.Dispose()

    End Sub

    Private Sub updateMeter()

        ' With peakDown 0 the red needle has no hold or decay and simply tracks the live reading.
        If dataRead.channelConfig(chNumber).peakDown = 0 Then
            wFwdRed = channelData.wFwd
            tmrDownRed.Stop()
        Else
            ' A red value above 100 times the scale (over 1000 W with fattScalaWatt 10) is reset
            ' to the live reading and left to decay; the sub then exits, so this tick skips the
            ' black needle and the repaint.
            If wFwdRed > channelData.fattScalaWatt * 100.0 Then
                wFwdRed = channelData.wFwd
                tmrDownRed.Start()
                tmrPeakDelay.Stop()
                Exit Sub
            End If
            ' A new higher reading is held: the hold timer restarts, and while it runs decay stays
            ' stopped; once tmrPeakDelay_Tick has stopped it, the next update starts tmrDownRed.
            If channelData.wFwd > wFwdRed Then
                tmrDownRed.Stop()
                tmrPeakDelay.Stop()
                wFwdRed = channelData.wFwd
                tmrPeakDelay.Start()
            Else

                If tmrPeakDelay.Enabled Then
                    tmrDownRed.Stop()
                Else
                    tmrDownRed.Start()
                End If

            End If

        End If

        ' The black needle uses the same out-of-range reset, rises at once, and starts decaying
        ' whenever the live reading is not above it.
        If wFwdBlack > channelData.fattScalaWatt * 100.0 Then
            wFwdBlack = channelData.wFwd
            tmrDownBlack.Start()
            Exit Sub
        End If
        If channelData.wFwd > wFwdBlack Then
            tmrDownBlack.Stop()
            wFwdBlack = channelData.wFwd
        Else
            tmrDownBlack.Start()
        End If
        ' calculate needle position angle Power
        needlePwrLine = needlePwr.drawNeedle(wFwdBlack / channelData.fattScalaWatt)
        needlePwrMaxLine = needlePwr.drawNeedle(wFwdRed / channelData.fattScalaWatt)
        ' calculate needle position angle SWR
        needleSwrLine = needleSwr.drawNeedle(channelData.swrValue - 1)

        ' update  Red Power
        If channelData.fattScalaWatt < 1.0 Then
            ' 0.00 - 9.99
            strPwrMax = String.Format("{0,5:g}W", Format(wFwdRed, "0.0"))
        Else
            ' 00.0 - 999 
            strPwrMax = String.Format("{0,5:G}W", Format(wFwdRed, "#,##0"))
        End If

        ' strPwrMax, built just above, shows the red peak with one decimal below a 1 W scale,
        ' otherwise whole watts with a thousands separator right-aligned in five characters, e.g.
        ' 250 becomes "  250W".
        redraw()

    End Sub
    ''' <summary>
    ''' Setting this only stores the reading; the panel changes on the next redraw timer tick.
    ''' </summary>
    Public Overrides Property meterData As chData
        Get
            Return channelData
        End Get
        Set(ByVal value As chData)
            channelData = value
        End Set
    End Property
    Public Overrides Property channelNumber As Integer

        Get
            Return chNumber
        End Get
        Set(ByVal value As Integer)
            chNumber = value
            ' Changing channel repaints the background so the new channel's description is shown.
            refreshMeterPic()

        End Set
    End Property
    Public Overrides Sub processingEventMinimize(sender As Object, parameter As Integer)
        ' Raises the base class minimizeParent event with this panel as sender and parameter 0,
        ' whatever arguments were passed.
        OnProcessingEventMinimize(Me, 0)
    End Sub

    Private Sub btnMinimize_Click(sender As Object, e As EventArgs) Handles btnMinimize.Click
        processingEventMinimize(Me, 0)
    End Sub

    Private Sub tmrPeakDelay_Tick(sender As Object, e As EventArgs) Handles tmrPeakDelay.Tick
        ' End of the peak hold: stopping both timers lets the next updateMeter find the hold over
        ' and start the red decay.
        tmrPeakDelay.Stop()
        tmrDownRed.Stop()
    End Sub

    Private Sub tmrDownRed_Tick(sender As Object, e As EventArgs) Handles tmrDownRed.Tick

        tmrDownRed.Stop()
        If wFwdRed = channelData.wFwd Then
            Exit Sub
        End If
        ' Each tick lowers the red peak by peakDown times the scale, rounded to 0.1 W, e.g.
        ' peakDown 2 on a 10 W scale takes 500 to 480; it stops at the live reading and otherwise
        ' re-arms the timer.
        wFwdRed = Math.Round(wFwdRed - (dataRead.channelConfig(chNumber).peakDown * channelData.fattScalaWatt), 1)

        If wFwdRed < channelData.wFwd Then
            wFwdRed = channelData.wFwd
            Exit Sub
        End If
        tmrDownRed.Start()

    End Sub

    Private Sub tmrDownBlack_Tick(sender As Object, e As EventArgs) Handles tmrDownBlack.Tick
        tmrDownBlack.Stop()
        If wFwdBlack = channelData.wFwd Then
            Exit Sub
        End If
        ' Same stepped decay as tmrDownRed_Tick, applied to the black needle.
        wFwdBlack = Math.Round(wFwdBlack - (dataRead.channelConfig(chNumber).peakDown * channelData.fattScalaWatt), 1)
        ' A peakDown of 0 decays nothing, so the needle goes to the live reading at once.
        If wFwdBlack < channelData.wFwd Or dataRead.channelConfig(chNumber).peakDown = 0 Then
            wFwdBlack = channelData.wFwd
            Exit Sub
        End If
        tmrDownBlack.Start()
    End Sub

    Private Sub tmrRedrawMeter_Tick(sender As Object, e As EventArgs) Handles tmrRedrawMeter.Tick

        ' Each periodic tick runs updateMeter, which also repaints the panel.
        updateMeter()

    End Sub

    Private Sub tsmAutoscale_Click(sender As Object, e As EventArgs) Handles tsmAutoscale.Click
        ' Sends the autoscale command for channel A or for the other channel, mirrors it on the
        ' command form, then sends CMD_StartData so data flow resumes; the two fixed-scale
        ' handlers below follow the same sequence.
        If chNumber = chA_idx Then
            frmConnectSWMx.sendAck(CMD_ScalaAutoA)
            frmCommand.pushButton("AutoA")
        Else
            frmConnectSWMx.sendAck(CMD_ScalaAutoB)
            frmCommand.pushButton("AutoB")
        End If


        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub

    Private Sub tsmScale1_Click(sender As Object, e As EventArgs) Handles tsmScale1.Click
        If chNumber = chA_idx Then
            frmCommand.pushButton("Scala1A")
            frmConnectSWMx.sendAck(CMD_Scala100A)
        Else
            frmCommand.pushButton("Scala1B")
            frmConnectSWMx.sendAck(CMD_Scala100B)

        End If
        frmConnectSWMx.sendCMD(CMD_StartData)

    End Sub

    Private Sub tsmScale2_Click(sender As Object, e As EventArgs) Handles tsmScale2.Click
        If chNumber = chA_idx Then
            frmCommand.pushButton("Scala2A")
            frmConnectSWMx.sendAck(CMD_Scala1KA)
        Else
            frmCommand.pushButton("Scala2B")
            frmConnectSWMx.sendAck(CMD_Scala1KB)

        End If
        frmConnectSWMx.sendCMD(CMD_StartData)

    End Sub

    Private Sub tsmExit_Click(sender As Object, e As EventArgs) Handles tsmExit.Click
        frmMain.btnExit_Click(Me, e)

    End Sub

    Private Sub ContextMenuStrip1_Opened(sender As Object, e As EventArgs) Handles ContextMenuStrip1.Opened

        ' Menu labels come from the channel configuration, and the check mark follows fsScala: 0
        ' or 3 autoscale, 1 and 2 the fixed scales, any other value leaves all three unchecked.
        tsmScale1.Text = dataRead.channelConfig(chNumber).scala1Desc
        tsmScale2.Text = dataRead.channelConfig(chNumber).scala2Desc

        tsmAutoscale.Checked = False
        tsmScale1.Checked = False
        tsmScale2.Checked = False

        Select Case channelData.fsScala

            Case 0, 3 ' autoscala e senza comando autoscala
                tsmAutoscale.Checked = True
            Case 1 'scala1
                tsmScale1.Checked = True
            Case 2 'scala2
                tsmScale2.Checked = True
        End Select

    End Sub
End Class
