Module dataRead

    Public meterConfig As data.dataConfig
    Public channelConfig(1) As data.chConfig
    Public channelData As data.chData
    Private scalaWatt As Single
    Private scalaDesc As String

    Public Const WTCAMP As Integer = 20736 'ATTENZIONE (V4.17 32760)
    Public Const WREF As Integer = 2 '(V4.17 20520)
    Public Const VREF As Integer = 2500 '2500 vero valore
    Public Const VPCAMP As Integer = 144

    ''' <summary>
    ''' Positions 2 and 3 hold one digit each, for channel A and B; a non-digit or a short string
    ''' makes Convert.ToInt32 throw to the caller.
    ''' </summary>
    Public Sub readBridgeType(ByVal strBridge As String)
        channelConfig(chA_idx).bridgeType = Convert.ToInt32(Mid(strBridge, 2, 1))
        channelConfig(chB_idx).bridgeType = Convert.ToInt32(Mid(strBridge, 3, 1))
    End Sub

    ''' <summary>
    ''' Positions 2 to 5 hold one-digit codes: A first, A second, B first, B second. A bad digit
    ''' silently leaves the later codes unchanged, and labels and factors are still rebuilt from the
    ''' codes now held.
    ''' </summary>
    Public Sub readScaleMultiplier(ByVal strScale As String)
        '12345... :36
        Try
            channelConfig(chA_idx).scala1 = Convert.ToInt32(Mid(strScale, 2, 1))
            channelConfig(chA_idx).scala2 = Convert.ToInt32(Mid(strScale, 3, 1))
            channelConfig(chB_idx).scala1 = Convert.ToInt32(Mid(strScale, 4, 1))
            channelConfig(chB_idx).scala2 = Convert.ToInt32(Mid(strScale, 5, 1))
        Catch ex As Exception
        End Try
        valoriScala(channelConfig(chA_idx).scala1)
        channelConfig(chA_idx).scala1Desc = scalaDesc
        channelConfig(chA_idx).scala1Watt = scalaWatt
        valoriScala(channelConfig(chA_idx).scala2)
        channelConfig(chA_idx).scala2Desc = scalaDesc
        channelConfig(chA_idx).scala2Watt = scalaWatt
        valoriScala(channelConfig(chB_idx).scala1)
        channelConfig(chB_idx).scala1Desc = scalaDesc
        channelConfig(chB_idx).scala1Watt = scalaWatt
        valoriScala(channelConfig(chB_idx).scala2)
        channelConfig(chB_idx).scala2Desc = scalaDesc
        channelConfig(chB_idx).scala2Watt = scalaWatt
    End Sub

    ''' <summary>
    ''' Columns are 0 label, 1 code, 2 watt factor. The first matching row wins, and an unknown code
    ''' falls back to row 1.
    ''' </summary>
    Private Sub valoriScala(ByVal n As Integer)
        scalaDesc = CStr(pwrScaleArray(1, 0))
        scalaWatt = CSng(pwrScaleArray(1, 2))
        For i As Integer = 0 To pwrScaleArray.GetUpperBound(0)
            If n = pwrScaleArray(i, 1) Then
                scalaDesc = pwrScaleArray(i, 0)
                scalaWatt = pwrScaleArray(i, 2)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fixed five-character fields from position 2; Val gives 0 for blank or non-numeric text
    ''' instead of throwing. Scale limits arrive in tenths, so "00755" becomes 75.
    ''' </summary>
    Public Sub readBridgeConfig(ByVal strConfig As String)
        meterConfig.nFwdMin = CInt(Val(Mid(strConfig, 2, 5)))
        meterConfig.wDelay1 = CInt(Val(Mid(strConfig, 7, 5)))
        meterConfig.wDelay2 = CInt(Val(Mid(strConfig, 12, 5)))
        channelConfig(chA_idx).maxSWR = CInt(Val(Mid(strConfig, 17, 5)))
        channelConfig(chB_idx).maxSWR = CInt(Val(Mid(strConfig, 22, 5)))
        channelConfig(chA_idx).wScalaMin = CInt(Val(Mid(strConfig, 27, 5)) \ 10)
        channelConfig(chA_idx).wScalaMax = CInt(Val(Mid(strConfig, 32, 5)) \ 10)
        channelConfig(chB_idx).wScalaMin = CInt(Val(Mid(strConfig, 37, 5)) \ 10)
        channelConfig(chB_idx).wScalaMax = CInt(Val(Mid(strConfig, 42, 5)) \ 10)
        meterConfig.scalaDelay = CInt(Val(Mid(strConfig, 47, 5)))
        channelConfig(chA_idx).scalaExp = CInt(Val(Mid(strConfig, 52, 5)))
        channelConfig(chB_idx).scalaExp = CInt(Val(Mid(strConfig, 57, 5)))
    End Sub

    Public Sub readLocalConfig()
        channelConfig(chA_idx).channelDescription = CStr(reg.registryRead("ChA", "Name", "Channel A"))
        channelConfig(chB_idx).channelDescription = CStr(reg.registryRead("ChB", "Name", "Channel B"))
        channelConfig(chA_idx).peakDelay = CSng(reg.registryRead("ChA", "PeakDelay", 1))
        channelConfig(chB_idx).peakDelay = CSng(reg.registryRead("ChB", "PeakDelay", 1))
        channelConfig(chA_idx).peakDown = CSng(reg.registryRead("ChA", "PeakDown", 2))
        channelConfig(chB_idx).peakDown = CSng(reg.registryRead("ChB", "PeakDown", 2))
        channelConfig(chA_idx).meterType = CInt(reg.registryRead("ChA", "Meter", 0))
        channelConfig(chB_idx).meterType = CInt(reg.registryRead("ChB", "Meter", 0))
        channelConfig(chA_idx).bridgeType = CInt(reg.registryRead("ChA", "BridgeType", 0))
        channelConfig(chB_idx).bridgeType = CInt(reg.registryRead("ChB", "BridgeType", 0))
    End Sub

    Public Function readSwrAlarm(ByVal bufferRx() As Byte) As Boolean
        Dim swr_A As Single
        Dim swr_B As Single
        Dim swr_Alarm As Long

        ' Words are little-endian with the high byte at the odd index, and channel B sits 18 bytes
        ' after A. If both SWR words are zero there is no alarm, whatever the alarm bytes hold.
        swr_A = Val(bufferRx(13)) * 256 + Val(bufferRx(12))
        swr_B = Val(bufferRx(31)) * 256 + Val(bufferRx(30))
        If (swr_A = 0) And (swr_B = 0) Then
            Return (False)
        End If
        swr_Alarm = CLng(Val(bufferRx(21)) Or Val(bufferRx(39)))
        If swr_Alarm Then
            Return (True)
        Else
            Return (False)
        End If
    End Function

    Private msgOld(2) As String

    ''' <summary>
    ''' Channel 0 or 1 selects an 18-byte block, so the buffer needs at least 45 bytes. Frequency
    ''' and its error byte are shared by both channels.
    ''' </summary>
    Public Function readMeter(ByVal bufferRX() As Byte, ByVal channel As Integer) As data.chData
        'append;TimeStamp;fwd A;rev A;swr A;scala WM;ATT A;fwd MAX A;rev MAX A;fwd B;rev B;swr B;scala MAX B;ATT B;fwd MAX B;rev MAX B
        channelData.nFwd = CSng((Val(bufferRX(channel * 18 + 5)) * 256) + Val(bufferRX(channel * 18 + 4)))
        channelData.nRev = CSng((Val(bufferRX(channel * 18 + 7)) * 256) + Val(bufferRX(channel * 18 + 6)))
        ' Raw SWR is in hundredths and the last digit is dropped: 153 gives 15, then 1.5. Values
        ' over 5 are capped at 5, and 0 is shown as 1.
        channelData.swrValue = CLng((Val(bufferRX(channel * 18 + 9)) * 256) + Val(bufferRX(channel * 18 + 8))) \ 10
        channelData.swrValue = channelData.swrValue / 10
        If channelData.swrValue < 0 Or channelData.swrValue > 5 Then channelData.swrValue = 5
        If channelData.swrValue = 0 Then channelData.swrValue = 1

        channelData.wFwdMax = CSng(((Val(bufferRX(channel * 18 + 13)) * 256) + Val(bufferRX(channel * 18 + 12))) / 10)
        channelData.wRevMax = CSng(((Val(bufferRX(channel * 18 + 15)) * 256) + Val(bufferRX(channel * 18 + 14))) / 10)
        channelData.wFwd = CSng(((Val(bufferRX(channel * 18 + 17)) * 256) + Val(bufferRX(channel * 18 + 16))) / 10)
        channelData.wRev = CSng(((Val(bufferRX(channel * 18 + 19)) * 256) + Val(bufferRX(channel * 18 + 18))) / 10)
        channelData.fsScala = CInt(Val(bufferRX(channel * 18 + 20)))
        channelData.swrAlarm = CInt(Val(bufferRX(channel * 18 + 21)))
        ' Needs fsScala set first, since it switches on it.
        calcolaDescScala(channel, channelData)
        channelData.frequency = CSng((Val(bufferRX(43)) * 16777216) + (Val(bufferRX(42)) * 65536) + (Val(bufferRX(41)) * 256) + Val(bufferRX(40)))
        channelData.freqError = CInt(Val(bufferRX(44)))
        readMeter = channelData
    End Function

    ''' <summary>
    ''' Channel, alarm and scale digits, then the factor in tenths ("010" for 1), then five
    ''' six-digit fields in hundredths (12.3 gives "001230"). A repeat with zero peak forward power
    ''' returns Nothing. Values of 10000 or more, or below zero, widen a field and shift the
    ''' positions readMeterWM reads.
    ''' </summary>
    Public Function prepareWM(ByVal channel As Integer, ByVal channelData As data.chData) As String
        Dim ris As String
        ris = channel.ToString
        ris = ris & channelData.swrAlarm.ToString
        ris = ris & CInt(channelData.scala).ToString
        ris = ris & Format(channelData.fattScalaWatt * 10, "000")
        ris = ris & Format(channelData.wFwdMax * 100, "000000")
        ris = ris & Format(channelData.wRevMax * 100, "000000")
        ris = ris & Format(channelData.wFwd * 100, "000000")
        ris = ris & Format(channelData.wRev * 100, "000000")
        ris = ris & Format(channelData.swrValue * 100, "000000")
        If (channelData.wFwdMax = 0 And msgOld(channel) = ris) Then
            msgOld(channel) = ris
            Return (Nothing)
        Else
            msgOld(channel) = ris
            Return (ris)
        End If
    End Function

    ''' <summary>
    ''' Reads the layout prepareWM builds, skipping the channel digit. The factor gives 0 on bad
    ''' text; the other fields throw.
    ''' </summary>
    Public Function readMeterWM(ByVal data As String) As data.chData
        'S&AAfff FFFFFFRRRRRRFFFFFFRRRRRRSSSSSS

        channelData.swrAlarm = Convert.ToInt16(Mid(data, 2, 1))
        channelData.scala = Convert.ToInt16(Mid(data, 3, 1))
        channelData.fattScalaWatt = CSng(Val(Mid(data, 4, 3)) / 10)
        channelData.wFwdMax = Convert.ToSingle(Mid(data, 7, 6)) / 100
        channelData.wRevMax = Convert.ToSingle(Mid(data, 13, 6)) / 100
        channelData.wFwd = Convert.ToSingle(Mid(data, 19, 6)) / 100
        channelData.wRev = Convert.ToSingle(Mid(data, 25, 6)) / 100
        channelData.swrValue = Convert.ToSingle(Mid(data, 31, 6)) / 100
        Return channelData
    End Function

    ''' <summary>
    ''' Power follows the square of the reading, and readings up to nFwdMin give 0. With nV 100 and
    ''' factor 1: 200000 \ 20736 = 9, then 9 / 10 rounds to 1.
    ''' </summary>
    Private Function calcolaWatt(ByVal channel As Integer, ByVal nV As Integer, ByVal fsScala As Integer) As Integer
        Dim tempS As Single
        If nV > meterConfig.nFwdMin Then
            If fsScala < 2 Then
                tempS = CLng(Math.Pow(CDbl(nV), 2) * channelConfig(channel).scala1Watt * 20) \ WTCAMP
            Else
                tempS = CLng(Math.Pow(CDbl(nV), 2) * channelConfig(channel).scala2Watt * 20) \ WTCAMP
            End If
            calcolaWatt = CInt(tempS / 10)
        Else
            calcolaWatt = 0
        End If
    End Function

    ''' <summary>
    ''' fsScala 0 or 1 selects the first scale and 2 or 3 the second; any other value changes
    ''' nothing. Above meterType 4 the label shows half the factor, blank when that is 1, so a
    ''' factor of 4 gives "x2".
    ''' </summary>
    Private Sub calcolaDescScala(ByVal channel As Integer, ByRef channelData As data.chData)
        Dim fattDiv As Single
        Select Case channelData.fsScala
            Case 0, 1
                channelData.fattScalaWatt = channelConfig(channel).scala1Watt
                channelData.scala = channelConfig(channel).scala1
                fattDiv = channelConfig(channel).scala1Watt / 2
                If (channelConfig(channel).meterType > 4) Then
                    If (fattDiv = 1) Then
                        channelData.XfattScalaWatt = " "
                    Else
                        channelData.XfattScalaWatt = "x" & fattDiv.ToString
                    End If
                Else
                    channelData.XfattScalaWatt = "x" & channelConfig(channel).scala1Watt.ToString '100
                End If
            Case 2, 3
                channelData.fattScalaWatt = channelConfig(channel).scala2Watt
                channelData.scala = channelConfig(channel).scala2
                fattDiv = channelConfig(channel).scala2Watt / 2
                If (channelConfig(channel).meterType > 4) Then
                    If (fattDiv = 1) Then
                        channelData.XfattScalaWatt = " "
                    Else
                        channelData.XfattScalaWatt = "x" & fattDiv.ToString
                    End If
                Else
                    channelData.XfattScalaWatt = "x" & channelConfig(channel).scala2Watt.ToString
                End If
        End Select
    End Sub

End Module
