' Shows one channel's forward and reflected power and SWR as text over a background bitmap, along
' with an alarm lamp and a power bar. The constructors set default channel data, put the channel
' description into the background, and draw once. After that, a new meterData value redraws at
' once, and the timer tick redraws one time. Each redraw builds the full frame off-screen and then
' renders it in one step. Context menu items send scale commands for channel A or B, then restart
' the data stream.
Imports SWMx.CommonSWMx

Partial Public Class PanelDigital

    Dim img As Image
    Dim cx, cy As Single
    Dim sl As Integer
    Dim mDeg As Integer
    Dim r21, rsl As Double
    Dim min, meterValue As Double
    Dim chNumber As Integer

    Dim channelData As data.chData
    Dim needlePwr, needleSwr As Needle
    Dim needlePwrLine, needleSwrLine As Needle.dataNeedle

    Dim meterPic As Bitmap
    Dim newMeterpic As Bitmap   'meterPic as loaded, without the description

    Dim font1 As Font
    Dim font2 As Font
    Dim font3 As Font
    Dim _brush As SolidBrush
    Dim brush0 As SolidBrush

    Dim flagPwr As Boolean = True

    Dim PwrBar1 As PwrBar
    Private _meterType As Integer

    Sub New()
        channelData.setDefault()
        ' Chiamata richiesta da Progettazione
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        refreshMeterPic()
        redraw()
    End Sub

    ''' <summary>
    ''' chNumber is set before refreshMeterPic so the description is read from this channel's
    ''' configuration. The parameterless constructor leaves it at 0.
    ''' </summary>
    Public Sub New(ByVal channelNumber As Integer)

        ' Chiamata richiesta da Progettazione
        chNumber = channelNumber
        channelData.setDefault()

        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        refreshMeterPic()
        redraw()

    End Sub

    ''' <summary>
    ''' Rebuilds meterPic from the stored copy of the loaded picture and then draws the current
    ''' channel description on top.
    ''' </summary>
    Private Sub refreshMeterPic()
        Dim g As Graphics
        ' The copy is made only on the first call, while meterPic still has no description. If it
        ' were taken later, an old description would become part of the base picture.
        If newMeterpic Is Nothing Then newMeterpic = New Bitmap(meterPic)
        g = Graphics.FromImage(meterPic)
        g.Clear(Color.Transparent)
        g.DrawImage(newMeterpic, 0, 0)
        ' The description is drawn into meterPic itself, so every later redraw shows it as
        ' background. meterPic starts again from the picture as loaded, so a new channel's
        ' description replaces the old one.
        g.DrawString(dataRead.channelConfig(channelNumber).channelDescription, font1, brush0, 10, 80)
        g.Dispose()
    End Sub

    Public Overrides Sub redraw()
        Dim bufMeter As BufferedGraphics
        Dim context As BufferedGraphicsContext
        Dim strFfd, strRev As String

        Dim pen As Pen = New System.Drawing.Pen(System.Drawing.Color.Black, 2)

        context = BufferedGraphicsManager.Current
        Dim g As Graphics = Me.CreateGraphics()
        ' Every layer is drawn into this buffer first and shown only at Render, so the control
        ' never shows a half-drawn frame.
        bufMeter = context.Allocate(g, Me.DisplayRectangle)
        bufMeter.Graphics.DrawImage(meterPic, 0, 0)

        Dim img As Bitmap
        ' The SWR alarm switches the lamp image, the bar colour and the text brush together, so
        ' all readings turn red at once.
        If CBool(channelData.swrAlarm) Then
            img = My.Resources.red_on
            Me.PwrBar1.ProgressBarColor = Color.Red
            _brush = Brushes.Red
        Else
            img = My.Resources.red_off
            Me.PwrBar1.ProgressBarColor = Color.Black
            _brush = Brushes.Black
        End If

        bufMeter.Graphics.DrawImage(img, 172, 55, 20, 20)

        'Disegna Barra Potenza
        Me.PwrBar1.Scale = channelData.scala
        Me.PwrBar1.drawBar(bufMeter.Graphics, channelData.wFwd, channelData.wFwdMax)

        ' Small scale factors show one decimal. For example, 12.34 becomes "12.3" and is padded to
        ' " 12.3W". Other factors drop decimals and add grouping, so 1234.6 becomes "1,235W".
        ' Format returns a string, so only the width part of the composite format takes effect.
        If channelData.fattScalaWatt < 1 Then
            strFfd = String.Format("{0,5:g}W", Format(channelData.wFwdMax, "0.0"))
            strRev = String.Format("{0,3:G}W", Format(channelData.wRevMax, "0.0"))
        Else
            strFfd = String.Format("{0,5:G}W", Format(channelData.wFwdMax, "#,##0"))
            strRev = String.Format("{0,3:G}W", Format(channelData.wRevMax, "##0"))
        End If

        bufMeter.Graphics.DrawString(strFfd, font2, _brush, 10, 55)
        bufMeter.Graphics.DrawString(strRev, font3, _brush, 70, 59)

        ' The SWR checks run in order. A value of 5 or more shows HIG even when forward power is
        ' zero. Zero forward power shows dashes, and any other case shows the ratio.
        If channelData.swrValue >= 5 Then
            strFfd = String.Format("HIG")
        ElseIf channelData.wFwdMax = 0 Then
            strFfd = "---"
        Else
            strFfd = "1:" + Format(channelData.swrValue, FORMAT_SWR)
        End If
        bufMeter.Graphics.DrawString(strFfd, font2, _brush, 120, 55)

        bufMeter.Render()
        bufMeter.Dispose()
        g.Dispose()
        img.Dispose()
        pen.Dispose()
        context.Dispose()

    End Sub

    Public Overrides Property meterData As data.chData
        Get
            Return Me.channelData
        End Get
        Set(ByVal value As data.chData)
            ' Assigning new data redraws the meter immediately.
            Me.channelData = value
            Me.redraw()
        End Set
    End Property

    Public Overrides Property channelNumber As Integer
        Get
            Return chNumber
        End Get
        Set(ByVal value As Integer)

            ' The description is rebuilt here, but it does not appear until the next redraw.
            chNumber = value
            refreshMeterPic()

        End Set
    End Property

    Public Overrides Sub processingEventMinimize(ByVal sender As Object, ByVal parameter As Integer)
        ' The event is always raised with parameter 0, whatever value was passed in.
        OnProcessingEventMinimize(Me, 0)
    End Sub

    Private Sub btnMinimize_Click(sender As Object, e As EventArgs) Handles btnMinimize.Click
        processingEventMinimize(Me, 0)
    End Sub

    Private Sub tmrRedrawMeter_Tick(sender As Object, e As EventArgs) Handles tmrRedrawMeter.Tick

        ' The timer works as a one-shot: it redraws once and then stops itself.
        redraw()
        tmrRedrawMeter.Stop()

    End Sub

    Private Sub tsmAutoscale_Click(sender As Object, e As EventArgs) Handles tsmAutoscale.Click

        ' Any channel other than chA_idx is treated as channel B. The command is sent and also
        ' shown on frmCommand, then StartData resumes the data stream.
        If Me.chNumber = chA_idx Then
            frmConnectSWMx.sendAck(CMD_ScalaAutoA)
            frmCommand.pushButton("AutoA")
        Else
            frmConnectSWMx.sendAck(CMD_ScalaAutoB)
            frmCommand.pushButton("AutoB")
        End If
        frmConnectSWMx.sendCMD(CMD_StartData)


    End Sub


    Private Sub tsmScale1_Click(sender As Object, e As EventArgs) Handles tsmScale1.Click

        If Me.chNumber = chA_idx Then
            frmCommand.pushButton("Scala1A")
            frmConnectSWMx.sendAck(CMD_Scala100A)
        Else
            frmCommand.pushButton("Scala1B")
            frmConnectSWMx.sendAck(CMD_Scala100B)
        End If
        frmConnectSWMx.sendCMD(CMD_StartData)

    End Sub

    Private Sub tsmScale2_Click(sender As Object, e As EventArgs) Handles tsmScale2.Click

        If Me.chNumber = chA_idx Then
            frmCommand.pushButton("Scala2A")
            frmConnectSWMx.sendAck(CMD_Scala1KA)
        Else
            frmCommand.pushButton("Scala2B")
            frmConnectSWMx.sendAck(CMD_Scala1KB)
        End If
        frmConnectSWMx.sendCMD(CMD_StartData)

    End Sub

    ''' <summary>
    ''' Exit is handled by the main form's exit handler.
    ''' </summary>
    Private Sub tsmExit_Click(sender As Object, e As EventArgs) Handles tsmExit.Click
        frmMain.btnExit_Click(Me, e)
    End Sub

    Private Sub ContextMenuStrip1_Opened(sender As Object, e As EventArgs) Handles ContextMenuStrip1.Opened

        ' Menu labels come from the channel configuration each time the menu opens.
        Me.tsmScale1.Text = dataRead.channelConfig(chNumber).scala1Desc
        Me.tsmScale2.Text = dataRead.channelConfig(chNumber).scala2Desc

        tsmAutoscale.Checked = False
        tsmScale1.Checked = False
        tsmScale2.Checked = False

        ' fsScala values 0 and 3 mean autoscale. Any value outside 0 to 3 leaves every item
        ' unchecked.
        Select Case Me.channelData.fsScala
            Case 0, 3
                tsmAutoscale.Checked = True
            Case 1
                tsmScale1.Checked = True
            Case 2
                tsmScale2.Checked = True
        End Select

    End Sub
End Class
