' Draws one channel's forward-power and SWR meter and moves its needles from the channel data. A
' redraw timer calls updateMeter, which turns the live forward reading into two needle values, a
' held peak (red) and a falling needle (black), sets the peak readout text and then calls redraw.
' Three more timers pace the peak hold and the step-by-step fall of each needle, and what they
' change shows at the next updateMeter. redraw paints everything in one buffered step, and the
' context menu sends scale commands for channel A or B.
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Drawing

Public Class Panel1Meter
    Inherits panelBaseClass

    'Declares

    Private img As Image
    Private cx, cy As Single
    Private sl As Integer 'lunghezza aghi o pointers
    Private mDeg As Integer
    Private r21, rsl, min As Double

    Private meterValue As Double

    Private chNumber As Integer             'numero canale 0 o 1
    ''' <summary>
    ''' Replaced whole through meterData; every needle step and every readout reads its values from
    ''' here.
    ''' </summary>
    Private channelData As chData

    Private needlePwr, needleSwr As Needle
    Private needlePwrLine, needlePwrMaxLine, needleSwrLine As Needle.dataNeedle

    Private meterPic As Bitmap
    Private newMeterpic As Bitmap           'meterPic as loaded, without description and box
    Private font1, font2, font3 As Font
    Private _brush As SolidBrush
    Private brush0, brush1, brush2, brush3 As SolidBrush
    ''' <summary>
    ''' True shows the two power needles, False the SWR needle; only btnPwrSwr_Click changes it.
    ''' </summary>
    Private flagPwr As Boolean = True
    Private _meterType As Integer
    ''' <summary>
    ''' Needle values in the units of wFwd: wFwdRed holds the peak, and wFwdBlack follows rises at
    ''' once but falls in timed steps.
    ''' </summary>
    Private wFwdRed, wFwdBlack As Single

    Private strPwrMax As String

    ''' <summary>
    ''' Same steps as the other constructor, but chNumber stays 0 and the meter type is fixed at 2.
    ''' </summary>
    Public Sub New() 'per test
        MyBase.New()
        channelData.setDefault()
        _meterType = 2
        InitializeComponent()
        refreshMeterPic()
        needlePwrLine = needlePwr.drawNeedle(0)
        needleSwrLine = needleSwr.drawNeedle(0)
        redraw()
    End Sub
    Public Sub New(meterType As Integer, channelNumber As Integer)
        MyBase.New()

        ' The Me.InitializeComponent call is required for Windows Forms designer support.
        channelData.setDefault()
        chNumber = channelNumber
        _meterType = meterType
        Me.InitializeComponent()
        refreshMeterPic()
        ' Needle lines start at zero so the first redraw has lines to draw before any timer tick.
        needlePwrLine = needlePwr.drawNeedle(0)
        needleSwrLine = needleSwr.drawNeedle(0)
        redraw()

        ' Add any initialization after the Me.InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' The description and the readout box are drawn into meterPic itself. redraw therefore gets
    ''' them with the background and does not draw them again. Each call starts again from the
    ''' background as loaded, so a new channel's description replaces the old one.
    ''' </summary>
    Private Sub refreshMeterPic()
        ' Only the first call takes this copy, so meterPic must still be the plain background at
        ' that moment.
        If newMeterpic Is Nothing Then newMeterpic = New Bitmap(meterPic)
        Dim gr As Graphics = Graphics.FromImage(meterPic)
        gr.Clear(Color.Transparent)
        gr.DrawImage(newMeterpic, 0, 0)
        gr.DrawString(dataRead.channelConfig(channelNumber).channelDescription, font1, brush0, 10, 175)

        Dim rect As Rectangle
        ' The readout box holds both readouts that redraw writes at x 148 and 208.
        rect = New Rectangle(145, 175, 105, 20)

        gr.FillRectangle(brush2, rect)
        gr.DrawRectangle(Pens.DarkBlue, rect)

        gr.Dispose()

    End Sub

    ''' <summary>
    ''' Builds the picture in a buffer the size of DisplayRectangle and shows it with one Render, so
    ''' no half-drawn frame is seen. The drawing order is the layering: background first, then lamp
    ''' and readouts, then needles.
    ''' </summary>
    Public Overrides Sub redraw()

        Dim pen1 As New Pen(Color.Black, 2)
        Dim pen2 As New Pen(Color.Red, 2)

        Dim context As BufferedGraphicsContext = BufferedGraphicsManager.Current

        Dim g As Graphics = Me.CreateGraphics
        Dim grp As BufferedGraphics = context.Allocate(g, Me.DisplayRectangle)
        grp.Graphics.DrawImage(meterPic, 0, 0)

        Dim bmp As Bitmap
        ' Any nonzero swrAlarm lights the lamp and turns both readouts red.
        If channelData.swrAlarm <> 0 Then
            bmp = My.Resources.red_on
            _brush = System.Drawing.Brushes.Red
        Else
            bmp = My.Resources.red_off
            _brush = brush3
        End If
        grp.Graphics.DrawImage(bmp, 265, 135, 20, 20)

        grp.Graphics.DrawString(strPwrMax, font2, _brush, 148, 177) 'XX.XW

        Dim swrStr As String  'XXX
        ' SWR of 5 or more reads "HIG"; with wFwdMax at zero there is no reading yet, so "---" is
        ' shown.
        If channelData.swrValue >= 5 Then
            swrStr = "HIG"
        ElseIf (channelData.wFwdMax = 0) Then
            swrStr = "---"

        Else
            swrStr = "1:" & Format(channelData.swrValue, FORMAT_SWR)
        End If
        grp.Graphics.DrawString(swrStr, font2, _brush, 208, 177)

        If flagPwr Then
            grp.Graphics.DrawString("FWD WATT " & channelData.XfattScalaWatt, font1, brush1, 100, 100)
            ' The red peak needle is drawn before the black one, so black lies on top when both
            ' point the same way.
            grp.Graphics.DrawLine(pen2, needlePwrMaxLine.x1, needlePwrMaxLine.y1, needlePwrMaxLine.x2, needlePwrMaxLine.y2)
            grp.Graphics.DrawLine(pen1, needlePwrLine.x1, needlePwrLine.y1, needlePwrLine.x2, needlePwrLine.y2)
        Else
            grp.Graphics.DrawString("SWR", font1, brush1, 125, 100)
            grp.Graphics.DrawLine(pen1, needleSwrLine.x1, needleSwrLine.y1, needleSwrLine.x2, needleSwrLine.y2)
        End If

        grp.Render()
        grp.Dispose()
        g.Dispose()
        bmp.Dispose()
        pen1.Dispose()
        pen2.Dispose()
        context.Dispose()

    End Sub
    ''' <summary>
    ''' Sets both needle values from the live reading, starts and stops the hold and fall timers,
    ''' then builds the peak text and redraws.
    ''' </summary>
    Private Sub updateMeter()


        ' With peakDown at zero there is no hold: the red needle simply follows the live reading.
        If dataRead.channelConfig(chNumber).peakDown = 0 Then
            wFwdRed = channelData.wFwd
            tmrDownRed.Stop()
        Else
            ' A value over 100 times full scale is reset to the live reading. Example: full scale
            ' 10 and wFwdRed 1500 resets at once; Exit Sub then skips the black needle, the needle
            ' lines and redraw for this tick.
            If wFwdRed > (channelData.fattScalaWatt * 100) Then
                wFwdRed = channelData.wFwd
                tmrDownRed.Start()
                tmrPeakDelay.Stop()
                Exit Sub
            End If

            ' A new peak: the hold delay restarts and the fall waits until it ends.
            If channelData.wFwd > wFwdRed Then
                tmrDownRed.Stop()
                tmrPeakDelay.Stop()
                wFwdRed = channelData.wFwd
                tmrPeakDelay.Start()
            Else
                ' While the hold delay runs the red needle stays put; after it the fall timer
                ' takes over.
                If tmrPeakDelay.Enabled = True Then
                    tmrDownRed.Stop()
                Else
                    tmrDownRed.Start()
                End If
            End If
        End If

        If wFwdBlack > (channelData.fattScalaWatt * 100) Then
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

        ' Needles get the value over full scale, and SWR minus 1, so SWR 1 puts the needle at 0.
        ' Example: 50 with full scale 100 gives drawNeedle(0.5).
        needlePwrLine = needlePwr.drawNeedle(wFwdBlack / channelData.fattScalaWatt)
        needlePwrMaxLine = needlePwr.drawNeedle(wFwdRed / channelData.fattScalaWatt)
        needleSwrLine = needleSwr.drawNeedle(channelData.swrValue - 1)
        ' Below a full scale of 1 the peak shows one decimal, such as 0.5 giving "  0.5W"; else a
        ' whole number with group separators, left-padded to five characters.
        If channelData.fattScalaWatt < 1 Then
            strPwrMax = String.Format("{0,5:g}W", Format(wFwdRed, "0.0"))
        Else
            strPwrMax = String.Format("{0,5:G}W", Format(wFwdRed, "#,##0"))

        End If
        redraw()

    End Sub

    Public Overrides Property meterData() As chData

        Get
            Return channelData
        End Get
        Set(ByVal value As chData)
            channelData = value
        End Set
    End Property
    ''' <summary>
    ''' Setting a channel redraws the background so the description matches the new channel.
    ''' </summary>
    Public Overrides Property channelNumber() As Integer
        Get
            Return chNumber
        End Get
        Set(ByVal value As Integer)
            chNumber = value
            refreshMeterPic()
        End Set
    End Property

    ''' <summary>
    ''' The parameter is ignored; the event is always raised with 0.
    ''' </summary>
    Public Overrides Sub processingEventMinimize(ByVal sender As Object, ByVal parameter As Integer)

        Me.OnProcessingEventMinimize(Me, 0)

    End Sub
    Private Sub btnMinimize_Click(sender As System.Object, e As System.EventArgs) Handles btnMinimize.Click
        processingEventMinimize(Me, 0)
    End Sub
    ''' <summary>
    ''' The button text names the mode a click switches to. Nothing is redrawn here; the change
    ''' shows at the next redraw.
    ''' </summary>
    Private Sub btnPwrSwr_Click(sender As System.Object, e As System.EventArgs) Handles btnPwrSwr.Click
        If flagPwr Then
            flagPwr = False
            btnPwrSwr.BackgroundImage = My.Resources.btnGreen
            btnPwrSwr.Text = "FWD"
        Else
            flagPwr = True
            btnPwrSwr.BackgroundImage = My.Resources.btnRed
            btnPwrSwr.Text = "SWR"
        End If


    End Sub
    ''' <summary>
    ''' Ending the hold only stops timers; the next updateMeter sees the delay off and starts the
    ''' fall.
    ''' </summary>
    Private Sub tmrPeakDelay_Tick(sender As System.Object, e As System.EventArgs) Handles tmrPeakDelay.Tick
        tmrPeakDelay.Stop()
        tmrDownRed.Stop()
    End Sub
    ''' <summary>
    ''' Each tick takes one step of peakDown times full scale, rounded to 0.1, and restarts itself
    ''' until it meets the live value. Example: peakDown 2, full scale 10, peak 100, live 50 gives
    ''' 80, 60, then 40 clamped to 50 and stop.
    ''' </summary>
    Private Sub tmrDownRed_Tick(sender As System.Object, e As System.EventArgs) Handles tmrDownRed.Tick
        tmrDownRed.Stop()
        If wFwdRed = channelData.wFwd Then Exit Sub
        wFwdRed = CSng(Math.Round(wFwdRed - dataRead.channelConfig(chNumber).peakDown * channelData.fattScalaWatt, 1))
        If wFwdRed < channelData.wFwd Then
            wFwdRed = channelData.wFwd
        Else
            tmrDownRed.Start()
        End If
    End Sub
    ''' <summary>
    ''' Same steps as tmrDownRed_Tick, applied to the black needle.
    ''' </summary>
    Private Sub tmrDownBlack_Tick(sender As System.Object, e As System.EventArgs) Handles tmrDownBlack.Tick
        tmrDownBlack.Stop()
        If wFwdBlack = channelData.wFwd Then Exit Sub
        wFwdBlack = CSng(Math.Round(wFwdBlack - dataRead.channelConfig(chNumber).peakDown * channelData.fattScalaWatt, 1))
        ' With peakDown at zero nothing decays, so the needle goes to the live reading at once.
        If wFwdBlack < channelData.wFwd Or dataRead.channelConfig(chNumber).peakDown = 0 Then
            wFwdBlack = channelData.wFwd

        Else
            tmrDownBlack.Start()
        End If

    End Sub
    Private Sub tmrRedrawMeter_Tick(sender As System.Object, e As System.EventArgs) Handles tmrRedrawMeter.Tick
        updateMeter()
    End Sub
    Private Sub tsmAutoscale_Click(sender As System.Object, e As System.EventArgs) Handles tsmAutoscale.Click
        ' The chA_idx channel gets the A commands and any other channel the B commands; data
        ' streaming is asked for again afterwards.
        If chNumber = chA_idx Then
            frmConnectSWMx.sendAck(CMD_ScalaAutoA)
            frmCommand.pushButton("AutoA")
        Else
            frmConnectSWMx.sendAck(CMD_ScalaAutoB)
            frmCommand.pushButton("AutoB")
        End If
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub
    Private Sub tsmScale1_Click(sender As System.Object, e As System.EventArgs) Handles tsmScale1.Click
        If chNumber = chA_idx Then
            frmCommand.pushButton("Scala1A")
            frmConnectSWMx.sendAck(CMD_Scala100A)
        Else
            frmCommand.pushButton("Scala1B")
            frmConnectSWMx.sendAck(CMD_Scala100B)
        End If
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub
    Private Sub tsmScale2_Click(sender As System.Object, e As System.EventArgs) Handles tsmScale2.Click
        If chNumber = chA_idx Then
            frmCommand.pushButton("Scala2A")
            frmConnectSWMx.sendAck(CMD_Scala1KA)
        Else
            frmCommand.pushButton("Scala2B")
            frmConnectSWMx.sendAck(CMD_Scala1KB)
        End If
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub
    Private Sub tsmExit_Click(sender As System.Object, e As System.EventArgs) Handles tsmExit.Click
        frmMain.btnExit_Click(Me, e)
    End Sub

    Private Sub ContextMenuStrip1_Opened(sender As System.Object, e As System.EventArgs) Handles ContextMenuStrip1.Opened
        tsmScale1.Text = dataRead.channelConfig(chNumber).scala1Desc
        tsmScale2.Text = dataRead.channelConfig(chNumber).scala2Desc

        tsmAutoscale.Checked = False
        tsmScale1.Checked = False
        tsmScale2.Checked = False

        ' Values 0 and 3 both count as autoscale; any other value leaves no item checked.
        Select Case channelData.fsScala
            Case 0, 3
                tsmAutoscale.Checked = True
            Case 1
                tsmScale1.Checked = True
            Case 2
                tsmScale2.Checked = True

        End Select

    End Sub

End Class
