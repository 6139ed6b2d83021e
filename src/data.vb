Public Class data
	''' <summary>
	''' Latest reading for one channel. setDefault starts SWR at 1, matching readMeter, which
	''' reports a raw 0 as 1, and starts the factor label at "x1".
	''' </summary>
	Public Structure chData
		Public nFwd As Single
		Public nRev As Single
		Public wFwd As Single
		Public wRev As Single
		Public wFwdMax As Single
		Public wRevMax As Single
		Public scala As PwrBar.scaleType
		Public fattScalaWatt As Single
		Public fsScala As Integer
		Public swrAlarm As Integer
		Public swrValue As Single
		Public XfattScalaWatt As String
		Public frequency As Single
		Public freqError As Integer
		
		Public Sub setDefault()
			Me.nFwd = 0
			Me.nRev = 0
			Me.wFwd = 0
			Me.wRev = 0
			Me.wFwdMax = 0
			Me.wRevMax = 0
			Me.scala = PwrBar.scaleType.Scale_100
			Me.fattScalaWatt = 1
			Me.fsScala = 1
			Me.swrAlarm = 0
			Me.swrValue = 1
			Me.XfattScalaWatt = "x1"
			Me.frequency = 0
			Me.freqError = 0
		End Sub
	End Structure
	
	Public Structure dataConfig
		Public nFwdMin As Integer
		Public wDelay1 As Integer
		Public wDelay2 As Integer
		Public scalaDelay As Integer
		
		Public Sub setDefault()
			Me.nFwdMin = 25
			Me.wDelay1 = 10
			Me.wDelay2 = 100
			Me.scalaDelay = 35
		End Sub
	End Structure
	
	''' <summary>
	''' Per-channel settings; dataRead keeps two of these, index 0 for channel A and 1 for channel
	''' B. readBridgeConfig, readScaleMultiplier and readLocalConfig overwrite these defaults.
	''' </summary>
	Public Structure chConfig
		Public maxSWR As Integer
		Public wScalaMin As Integer
		Public wScalaMax As Integer
		Public scalaExp As Integer
		Public scala1 As Integer
		Public scala2 As Integer
		Public scala1Watt As Single
		Public scala2Watt As Single
		Public scala1Desc As String
		Public scala2Desc As String
		Public channelDescription As String
		Public peakDelay As Single
		Public peakDown As Single
		Public bridgeType As Integer
        Public meterType As Integer

		
		Public Sub setDefault()
			Me.maxSWR = 300
			Me.wScalaMin = 75
			Me.wScalaMax = 90
			Me.scalaExp = 0
			Me.scala1 = 1
			Me.scala2 = 4
			Me.scala1Watt = 1
			Me.scala1Desc = "100W"
			Me.scala2Watt = 4
			Me.scala2Desc = "1KW"
            Me.peakDelay = 0
            Me.peakDown = 2
            Me.channelDescription = "Channel Name"
            Me.bridgeType = 0
            Me.meterType = 0
		End Sub
	End Structure

End Class
