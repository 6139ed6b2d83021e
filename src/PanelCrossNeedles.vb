' Shows one channel's power and SWR readings as two needles over a meter picture, with peak
' forward and reflected power and the SWR printed as text. Setting meterData computes both needle
' lines through the Needle objects and repaints at once. Setting channelNumber rebuilds the
' picture with that channel's description. A context menu changes the channel's full scale by
' sending a command for channel A or B and then restarting data, and on opening it marks the scale
' reported in the data.
Imports System.Windows.Forms
Imports System.Drawing


Partial Public Class PanelCrossNeedles
    Inherits panelBaseClass


    Dim img As Image

    Dim cx, cy As Single
    Dim sl As Integer
    Dim mDeg As Integer
    Dim r21, rsl As Double
    Dim min As Double


    Dim meterValue As Double

    Dim chNumber As Integer 'numero del canale che rappresenta il meter

    Dim channelData As data.chData 'data channel

    Dim needlePwr As Needle  'oggetto per il calcolo della posizione dell'ago potenza
    Dim needleSwr As Needle  'oggetto per il calcolo della posizione dell'ago swr

    Dim needlePwrLine As Needle.dataNeedle 'dati per il disegno dell'ago potenza
    Dim needleSwrLine As Needle.dataNeedle 'dati per il disegno dell'ago swr

    Dim meterPic As Bitmap 'immagine dello strumento

    Dim newMeterpic As Bitmap

    Dim font1 As Font 'font stringhe
    Dim font2 As Font 'font potenza fs
    Dim font3 As Font 'font rw    'font potenza W
    Dim _brush As Brush 'paint string
    Dim brush0, brush1, brush2, brush3 As Brush


    Dim _meterType As Integer

    Public Event minimize()

    Public Sub New()
        ' Resets the channel data to its defaults before the controls are created.
        channelData.setDefault()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal meterType As Integer, ByVal channelNumber As Integer)

        channelData.setDefault()

        ' The fields are set directly, not through channelNumber, so the meter picture is not
        ' rebuilt here.
        chNumber = channelNumber
        _meterType = meterType

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Draws straight onto meterPic, which is also the BackgroundImage and the base of every
    ''' redraw, so the label and box persist until the next call, which starts again from the
    ''' picture as loaded.
    ''' </summary>
    Private Sub refreshMeterPic()
        Dim g As Graphics

        ' The copy is made only once, so it keeps the picture as it was before any label was drawn
        ' on it.
        If newMeterpic Is Nothing Then newMeterpic = New Bitmap(meterPic)
        g = Graphics.FromImage(meterPic)

        ' Clearing first means areas that are transparent in the copy do not keep the previous
        ' label.
        g.Clear(Color.Transparent)
        g.DrawImage(newMeterpic, 0, 0)

        g.DrawString(dataRead.channelConfig(channelNumber).channelDescription, font1, brush0, 25, 130)

        Dim r1 As New Rectangle(150, 130, 160, 20)

        g.FillRectangle(brush2, r1)
        g.DrawRectangle(Pens.DarkBlue, r1)

        g.Dispose()
    End Sub

    Public Overrides Sub redraw()
        'redoraw on buffered surface
        Dim pen1 As Pen = New Pen(Color.Black, 2)

        Dim currentContext As BufferedGraphicsContext = BufferedGraphicsManager.Current
        Dim g As Graphics = Me.CreateGraphics()
        ' Everything is drawn off-screen into this buffer and shown with a single Render, so
        ' partial frames are not seen.
        Dim Buffer As BufferedGraphics = currentContext.Allocate(g, Me.DisplayRectangle)

        Buffer.Graphics.DrawImage(meterPic, 0, 0)
        ' The alarm colour applies only to the SWR text drawn below.
        If channelData.swrAlarm Then
            _brush = Brushes.Red
        Else
            _brush = Brushes.Black
        End If
        Buffer.Graphics.DrawString("x" & channelData.fattScalaWatt.ToString, font1, brush1, 100, 80)

        Dim s As String
        Dim ss As String

        ' Power figures appear only while forward power is above zero; otherwise only the scale
        ' factor, SWR and needles are drawn.
        If channelData.wFwd > 0 Then

            ' Scale factors below 1 use one decimal, e.g. 0.42 gives "0.4"; otherwise whole watts
            ' with culture group separators, e.g. 1234.6 gives "1,235". The {0,5} alignment
            ' left-pads the string to five characters.
            If channelData.fattScalaWatt < 1 Then
                s = String.Format("{0,5:g}W", Format(channelData.wFwdMax, "0.0"))
                ss = String.Format("{0,3:G}W", Format(channelData.wRevMax, "0.0"))
            Else
                s = String.Format("{0,5:G}W", Format(channelData.wFwdMax, "#,##0"))
                ss = String.Format("{0,3:G}W", Format(channelData.wRevMax, "##0"))
            End If

            Buffer.Graphics.DrawString(s, font2, brush3, 150, 132)
            Buffer.Graphics.DrawString(ss, font3, brush3, 215, 138)

        End If
        ' Readings of 5 or more show "HIG" instead of a ratio; e.g. 1.5 shows "1:" followed by 1.5
        ' in FORMAT_SWR.
        If channelData.swrValue >= 5 Then
            s = "HIG"
        Else
            s = "1:" & Format(channelData.swrValue, FORMAT_SWR)
        End If
        Buffer.Graphics.DrawString(s, font2, _brush, 250, 132)

        Buffer.Graphics.DrawLine(pen1, needlePwrLine.x1, needlePwrLine.y1, needlePwrLine.x2, needlePwrLine.y2)
        Buffer.Graphics.DrawLine(pen1, needleSwrLine.x1, needleSwrLine.y1, needleSwrLine.x2, needleSwrLine.y2)

        Buffer.Render()
        Buffer.Dispose()
        g.Dispose()
        pen1.Dispose()
        currentContext.Dispose()


    End Sub


    Public Overrides Property meterData() As data.chData
        Get
            Return channelData
        End Get
        Set(ByVal value As data.chData)
            channelData = value

            ' The power needle takes peak forward power divided by the scale factor, e.g. 250 W at
            ' factor 10 gives 25. The SWR needle takes the ratio minus one, so 1:1 maps to 0. Both
            ' lines are computed here, and redraw only draws them.
            needlePwrLine = needlePwr.drawNeedle(value.wFwdMax / value.fattScalaWatt)
            needleSwrLine = needleSwr.drawNeedle(value.swrValue - 1)

            Me.redraw()

        End Set
    End Property

    Public Overrides Property channelNumber() As Integer
        Get
            Return chNumber
        End Get
        Set(ByVal value As Integer)
            chNumber = value
            Me.refreshMeterPic()
        End Set
    End Property

    Public Overrides Sub processingEventMinimize(ByVal sender As Object, ByVal parameter As Integer)
        ' The incoming parameter is not passed on; 0 is always forwarded.
        OnProcessingEventMinimize(Me, 0)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        processingEventMinimize(Me, 0)
    End Sub

    Private Sub tsmAutoscale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAutoscale.Click

        ' Any channel other than chA_idx is treated as channel B.
        If chNumber = chA_idx Then
            frmConnectSWMx.sendAck(CMD_ScalaAutoA)

            frmCommand.pushButton("AutoA")

        Else

            frmConnectSWMx.sendAck(CMD_ScalaAutoB)
            frmCommand.pushButton("AutoB")
        End If

        ' Each scale handler ends by sending the start-data command after the scale command.
        frmConnectSWMx.sendCMD(CMD_StartData)

    End Sub

    Private Sub tsmScale1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmScale1.Click

        If chNumber = chA_idx Then
            frmCommand.pushButton("Scala1A")
            frmConnectSWMx.sendAck(CMD_Scala100A)
        Else
            frmCommand.pushButton("Scala1B")
            frmConnectSWMx.sendAck(CMD_Scala100B)
        End If
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub

    Private Sub tsmScale2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmScale2.Click

        If chNumber = chA_idx Then
            frmCommand.pushButton("Scala2A")
            frmConnectSWMx.sendAck(CMD_Scala1KA)
        Else
            frmCommand.pushButton("Scala2B")
            frmConnectSWMx.sendAck(CMD_Scala1KB)
        End If

        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub

    Private Sub tsmExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmExit.Click
        ' Passes this panel as sender to the main form's exit handler.
        frmMain.btnExit_Click(Me, e)
    End Sub

    Private Sub ContextMenuStrip1_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuStrip1.Opened

        ' Menu labels are read from the channel's configuration each time the menu opens.
        tsmScale1.Text = dataRead.channelConfig(chNumber).scala1Desc
        tsmScale2.Text = dataRead.channelConfig(chNumber).scala2Desc

        ' All marks are cleared first, so only the current scale stays checked. fsScala values 0
        ' and 3 both count as autoscale, and any other value leaves all three unchecked.
        tsmAutoscale.Checked = False
        tsmScale1.Checked = False
        tsmScale2.Checked = False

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
