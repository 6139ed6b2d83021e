Imports System.IO

Module CommonSWMx

	Public Const CURRENT_SW As String = "01.09" ''' Need use in SWA.
	Public Const DEBUG_LOG_FILENAME As String = "SWMxDebug.log"
	Public Const DATA_LOG_FILENAME As String = "SWMx.csv"
	Public Const VENDOR_ID As UShort = &H4D8US
	Public Const PRODUCT_ID As UShort = &HFE01US

	Public unitType As Integer
	''' <summary>
	''' Both arrays have eight entries indexed by SWM_Type, so keep them in enum order. The trailing
	''' spaces in some IDs are part of the value.
	''' </summary>
	Public unitDescr() As String = New String(7) {"None","RS232","SWM3","SWM3 QRP","SWM3 LOG","GRAPHIC LCD","SWM5 GRAPHIC LCD", "GRAPHIC TFT"}
    Public unitID() As String = New String(7) {"None", "2ChSWR-1  ", "2ChSWR-2", "QRP-SWM3  ", "2ChSWR-3", "SWM4-2CH  ", "SWM5-2CH  ", "SWM6-2CH  "}
	Public versionFW As String = "--.--"
	Public descrFW As String = ""
    Public TFT_mode As Boolean
	
	''' <summary>
	''' These values index unitDescr and unitID; a new type needs an entry at the same position in
	''' both arrays.
	''' </summary>
	Public Enum SWM_Type As Integer
		None = 0
		RS232 = 1
		SWM3 = 2
		SWM3_QRP = 3
		SWM3_LOG = 4
		SWM4 = 5
		SWM5 = 6
		SWM6 = 7
	End Enum
	
	''' <summary>
	''' The unit type whose bridge type is read with :47 and chosen in Setup.
	''' </summary>
	Public Const T_TYPE_AM As Integer = SWM_Type.SWM3_LOG

	''' <summary>
	''' The unitType values as frmCommand names them.
	''' </summary>
	Public Enum UnitTypeDef As Integer
		flexCabCOM
		flexCabV2
		USB_SWM6_2MB
		USB_SWMD_512KB
		GoLiath
		SWM6LC
		USB_SWM6_512KB
		I216_USB
	End Enum

	Public Const C_AlarmOFF As Integer = 0
	Public Const chA_idx As Integer = 0
	Public Const chB_idx As Integer = 1

	''' <summary>
	''' The meter panel of a channel, in the style of its meterType, as ComboMeter lists them.
	''' </summary>
	Public Function newMeterPanel(ByVal channel As Integer) As panelBaseClass
		Dim meterType As Integer = dataRead.channelConfig(channel).meterType
		Select Case meterType
			Case 2, 3, 6
				Return New Panel1Meter(meterType, channel)
			Case 4
				Return New PanelDigital(channel)
			Case Else
				Return New Panel2Meter(meterType, channel)
		End Select
	End Function

	'******************************************************************************
	'COMANDO MAIN
	'******************************************************************************
	' Comandi per impostare i valori delle CHANNEL
	' A& STR\r ( & sta per B e oppure per &)
	' :91& (COMANDO IUTILE PER RINETTARE LA CPU NEL CASO SIA "ImPALLATA"
	'******************************************************************************
	
	Public Const CMD_SYNC As String = ":11" & vbCr
	Public Const CMD_AutoChannel As String = ":00" & vbCr ''' Set Auto Channel (strings :00\r). SWM. OK.
	Public Const CMD_SWRA As String = ":01" & vbCr ''' Set SWR for channel A (strings :01a\r, a = (0 - 300):(SWR)). SWM?
	Public Const CMD_SWRB As String = ":02" & vbCr ''' Set SWR for channel B (strings :02a\r, a = (0 - 300):(SWR)). SWM?
	Public Const CMD_AB As String = ":03" & vbCr ''' Set Power Scale Mode(strings :03a\r, a = (0, 1, 2)). SWM?
	Public Const CMD_PWRA As String = ":04" & vbCr ''' Set Power Scale Value for channel A (strings :04a\r, a = (0 - 1000), Parameter is power scale value (W)). SWM. OK.
	Public Const CMD_PWRB As String = ":05" & vbCr ''' Set Power Scale Value for channel B (strings :05a\r, a = (0 - 1000), Parameter is power scale value (W)). SWM. OK.
	Public Const CMD_ScaleMode As String = ":06" & vbCr
	Public Const CMD_StopData As String = ":10" & vbCr ''' Stop Data (strings :10\r). SWM. OK.
	''' <summary>
	''' This is the same text as CMD_SYNC; GetCMDTable lists ":11" once, as CMD_StartData.
	''' </summary>
	Public Const CMD_StartData As String = ":11" & vbCr ''' Start Data (strings :11\r). SWM. OK.
	Public Const CMD_OneShot As String = ":12" & vbCr ''' One read of meter data. SWM. OK.

    Public Const CMD_Config As String = ":16" & vbCr
    Public Const CMD_RxScaleMultiplier As String = ":17" & vbCr
    ''' <summary>
    ''' Constants without vbCr are prefixes: the caller appends the argument and the closing
    ''' carriage return, as in ":41" followed by a value from 0 to 4095.
    ''' </summary>
    Public Const CMD_RxScaleCoeff As String = ":18"
    Public Const CMD_SetnFwdMin As String = ":20"
    Public Const CMD_SetSwrMaxA As String = ":21"
    Public Const CMD_SetSwrMaxB As String = ":22"
    Public Const CMD_SetDelay1 As String = ":23"
    Public Const CMD_SetDelay2 As String = ":24"
    Public Const CMD_SetScaleMinA As String = ":25"
    Public Const CMD_SetScaleMaxA As String = ":26"
    Public Const CMD_SetScaleMinB As String = ":27"
    Public Const CMD_SetScaleMaxB As String = ":28"
    Public Const CMD_SetScaleDelay As String = ":29"
    Public Const CMD_ScalaAutoA As String = ":30" & vbCr
    Public Const CMD_Scala100A As String = ":31" & vbCr
    Public Const CMD_Scala1KA As String = ":32" & vbCr
    Public Const CMD_ScalaAutoB As String = ":33" & vbCr
    Public Const CMD_Scala100B As String = ":34" & vbCr
    Public Const CMD_Scala1KB As String = ":35" & vbCr
    ''' <summary>
    ''' Both share code :36 and differ only by the trailing sign; GetCMDTable lists only ":36".
    ''' </summary>
    Public Const CMD_LCDplus As String = ":36+" & vbCr
    Public Const CMD_LCDminus As String = ":36-" & vbCr
    '''' <summary>
    '''' Request for read power parameters. -- SWM.
    '''' </summary>
    '''' <remarks>Replay strings ":36\12345x\r". \1 = multiplier for scale 01 - x0.1W(QRP), x1W(QRO); \2 = multiplier for scale 02 - x1W(QRP1), x10W(QRO); \3 = multiplier for scale 11 - x10W(QRO), x100W(QRO); \4 = multiplier for scale 12 - x50W(QRP), x400W(QRO); \5 = multiplier for scale 21 - x100W(QRO), x1KW(QRO); \6 = multiplier for scale 22 - x200W(QRP2), x1.5KW(QRP3), x4KW(QRO); \x = "\r".: 37-38, 40-50.</remarks>
    Public Const CMD_TxScaleMultiplier As String = ":37" 'richiesta la lettura valori vari
    '''' <summary>
    '''' Request for read swr parameters. -- SWM.
    '''' </summary>
    '''' <remarks>Replay strings ":41a4a3a2a1s1s2s3s4D2D1D4D3\r".: \a...\a = swr level alam; \1 = scale B expend; \2 = scale A expand; \s1...\s4 = scala value; \D1...\D4 = peak program delay value; \D5 = scala delay value; \x = "\r". 51-53 52-53.</remarks>
    Public Const CMD_ScalaExpA As String = ":38" 'TX
    Public Const CMD_ScalaExpB As String = ":39" 'TX
    Public Const CMD_GetFreqAdjust As String = ":40" & vbCr '"request to read oscillator adjusting (value 0-4095) -- SWM. 
    'replay is ":40000\r"
    Public Const CMD_SetFreqAdjust As String = ":41" '"Set oscillator adjust (value 0-4095) ----------- SWM. 
    'strings is ":41xxxx\r" x = 0-4095
    Public Const CMD_GetFreqOffset As String = ":42" & vbCr '"request to read frequency offset -- SWM. 
    'replay is ":42xxxx\r"
    Public Const CMD_SetFreqOffset As String = ":43" '"set frequency offset
    'strings is ":43nnnn\r"
    Public Const CMD_SetScaleAdjustA As String = ":44"
    Public Const CMD_GetScaleAdjustA As String = ":45"
    Public Const CMD_SetBridgeType As String = ":46"
    Public Const CMD_GetBridgeType As String = ":47" & vbCr
    Public Const CMD_SetMemID As String = ":50" 'strings ":50ssss\r"
    Public Const CMD_SetChannelDescr As String = ":51" 'strings ":51text-descriptor\r"
    '
    ' Comandi per eseguire azioni direttamente sulla CPU
    Public Const CMD_RESET_PIC As String = ":90" & vbCr '"Reset cpu" -- SWM.
    ''' <summary>
    ''' This is code :91 with a 1 or 0 suffix; GetCMDTable lists only ":91".
    ''' </summary>
    Public Const CMD_LCD_OFF As String = ":911" & vbCr '"Lcd off, channel disable" -- SWM.
    Public Const CMD_LCD_ON As String = ":910" & vbCr '"Lcd on, channel enable" -- SWM.
    Public Const CMD_SET_CONFIG As String = ":92" 'strings :92\r\2\1\2\1\2\1\2 channel a / channel b\r. Return ":92\1/channel a/0/channel b/0/\r" otherwise 92 = strings error. --
    Public Const CMD_GET_CONFIG As String = ":93" & vbCr
    Public Const CMD_TAKECONTROL As String = ":95" & vbCr
    Public Const CMD_EXITCONTROL As String = ":96" & vbCr
    Public Const CMD_ALIVE As String = ":98" & vbCr
    Public Const CMD_ID As String = ":99" & vbCr

    Public Const SwrDataLengh As Integer = 21 'meter data

	''' <summary>
	''' Maps three-character codes, without the carriage return, to readable names. Hashtable.Add
	''' throws on a duplicate key, so each code may appear only once. A new prefix constant that
	''' shares a code with a literal here makes the first call throw.
	''' </summary>
	Public Function GetCMDTable() As System.Collections.Hashtable
		Dim table As New System.Collections.Hashtable
		
		table.Add(":00", "CMD_AutoChannel")
		table.Add(":01", "CMD_SwrA")
		table.Add(":02", "CMD_SwrB")
		table.Add(":03", "CMD_A&B")
		table.Add(":04", "CMD_PwrA")
		table.Add(":05", "CMD_PwrB")
		table.Add(":06", "CMD_ScaleMode")
		table.Add(":10", "CMD_StopData")
		table.Add(":11", "CMD_StartData")
		table.Add(":12", "CMD_OneShot")
		table.Add(":16", "CMD_CONFIG")
		table.Add(":17", "CMD_RxScaleMultiplier")
		table.Add(CMD_RxScaleCoeff, "CMD_RxScaleCoeff")
		table.Add(CMD_SetnFwdMin, "CMD_SetnFwdMin")
        table.Add(CMD_SetSwrMaxA, "CMD_SetSwrMaxA")
        table.Add(CMD_SetSwrMaxB, "CMD_SetSwrMaxB")
        table.Add(CMD_SetDelay1, "CMD_SetDelay1")
        table.Add(CMD_SetDelay2, "CMD_SetDelay2")
        table.Add(CMD_SetScaleMinA, "CMD_SetScaleMinA")
        table.Add(CMD_SetScaleMaxA, "CMD_SetScaleMaxA")
        table.Add(CMD_SetScaleMinB, "CMD_SetScaleMinB")
		table.Add(CMD_SetScaleMaxB, "CMD_SetScaleMaxB")
        table.Add(CMD_SetScaleDelay, "CMD_SetScaleDelay")
		table.Add(":30", "CMD_ScalaAutoA")
		table.Add(":31", "CMD_Scala100A")
		table.Add(":32", "CMD_Scala1KA")
		table.Add(":33", "CMD_ScalaAutoB")
		table.Add(":34", "CMD_Scala100B")
		table.Add(":35", "CMD_Scala1KB")
		table.Add(":36", "CMD_LcdBacklight")
		table.Add(CMD_TxScaleMultiplier, "CMD_TxScaleMultiplier")
		table.Add(CMD_ScalaExpA, "CMD_ScalaExpA")
		table.Add(CMD_ScalaExpB, "CMD_ScalaExpB")
		table.Add(":40", "CMD_GetFreqAdjust")
		table.Add(CMD_SetFreqAdjust, "CMD_SetFreqAdjust")
		table.Add(":42", "CMD_GetFreqOffset")
		table.Add(CMD_SetFreqOffset, "CMD_SetFreqOffset")
		table.Add(CMD_SetScaleAdjustA, "CMD_SetScaleAdjustA")
		table.Add(CMD_GetScaleAdjustA, "CMD_GetScaleAdjustA")
		table.Add(CMD_SetBridgeType, "CMD_SetBridgeType")
		table.Add(":47", "CMD_GetBridgeType")
		table.Add(CMD_SetMemID, "CMD_SetMemID")
		table.Add(CMD_SetChannelDescr, "CMD_SetChannelDescr")
		table.Add(":90", "CMD_ResetPIC")
		table.Add(":91", "CMD_LcdOnOff")
		table.Add(CMD_SET_CONFIG, "CMD_SetConfig")
		table.Add(":93", "CMD_GetConfig")
		table.Add(":95", "CMD_TakeControl")
		table.Add(":96", "CMD_ExitControl")
		table.Add(":98", "CMD_Alive")
        table.Add(":99", "CMD_RequestID")

        Return table
    End Function

    ''' <summary>
    ''' Closes the main form and starts a fresh instance. ExitAndSwitchOff is cleared before Close
    ''' so that code run while closing reads False. It is restored afterwards so the new instance
    ''' sees the saved value.
    ''' </summary>
    Public Sub restartApplication()
        Dim fileName As String = System.IO.Path.GetFileName(System.Windows.Forms.Application.ExecutablePath)
        MsgBox(fileName & " now restarts.", MsgBoxStyle.Information, "SWMeter by N0CALL")

        Dim tempBool As Boolean = CBool(reg.registryRead("Main", "ExitAndSwitchOff", False))
        reg.registryWrite("Main", "ExitAndSwitchOff", False)

        frmMain.Close()
        ' Pumps messages 51 times with short sleeps so the close can finish before the flag is
        ' written back.
        For i As Integer = 0 To 50
            Application.DoEvents()
            System.Threading.Thread.Sleep(1)
        Next

        reg.registryWrite("Main", "ExitAndSwitchOff", tempBool)
        ' End stops this process at once, so no code after this call runs.
        Application.Restart()
        Beep()
        End
    End Sub


End Module
