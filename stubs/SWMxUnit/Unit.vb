' Stand-in for the SWMx unit (a USB HID device), used because the device is not here.
' It answers the program's commands over a pty and takes its readings from stdin.
Module Unit

    Private idText As String = "SWM6-2CH"
    Private fwText As String = "01.09"
    Private tft As String = "0"

    ' The unit's memory. cfg is in :16 order: nFwdMin, wDelay1, wDelay2, maxSWR A, maxSWR B,
    ' scale min A, max A, min B, max B (x10), scale delay, scalaExp A, scalaExp B.
    Private cfg() As Integer = {25, 10, 100, 300, 300, 750, 900, 750, 900, 35, 0, 0}
    Private scaleCode() As Integer = {1, 4, 1, 4}
    Private bridge() As Integer = {0, 0}
    Private freqAdjust As Short = 0
    Private freqOffset As Integer = 0
    Private scaleAdjust As Short = 100
    Private chName() As String = {"Channel A", "Channel B"}
    ' cfg index for the set commands :20 to :29
    Private setIndex() As Integer = {0, 3, 4, 1, 2, 5, 6, 7, 8, 9}

    ' Not kept: range mode (0 auto, 1 scale 1, 2 scale 2) and the readings.
    Private rangeMode(1) As Integer
    Private fwdW(1) As Double
    Private refW(1) As Double
    Private freqHz As Double
    Private readingsLock As New Object
    Private polling As Boolean
    Private ended As Boolean

    ' pwrScaleArray columns 1 (code) and 2 (watt factor)
    Private scaleCodes() As Integer = {9, 0, 1, 2, 7, 3, 4, 8, 5}
    Private scaleFactors() As Double = {0.1, 0.5, 1.0, 2.0, 2.5, 5.0, 10.0, 15.0, 20.0}

    Private ReadOnly devicesFile As String = Path.Combine(Path.GetTempPath(), "SWMx-hid-devices.txt")
    Private ReadOnly stateFile As String = Path.Combine(Path.GetTempPath(), "SWMx-unit-state.txt")

    Sub Main(ByVal args() As String)
        If args.Length > 0 Then idText = args(0)
        If args.Length > 1 Then fwText = args(1)
        If args.Length > 2 Then tft = If(args(2).Trim() = "1", "1", "0")
        idText = Left(idText.PadRight(10), 10)
        fwText = Left(fwText.PadRight(5), 5)
        LoadState()

        OpenPty()
        File.WriteAllText(devicesFile, slavePath & ";04D8;FE01;0100" & vbLf)
        AddHandler Console.CancelKeyPress, Sub(s, e)
                                               Shutdown()
                                               Environment.Exit(0)
                                           End Sub
        Say("SWMx unit " & idText.Trim() & " fw " & fwText & " on " & slavePath)
        Serve(AddressOf HandleReport)

        Dim line As String = Console.ReadLine()
        While line IsNot Nothing
            If Not ReadingLine(line.Trim()) Then Exit While
            line = Console.ReadLine()
        End While
        Shutdown()
    End Sub

    Public Sub Say(ByVal s As String)
        SyncLock Console.Out
            Console.WriteLine(s)
            Console.Out.Flush()
        End SyncLock
    End Sub

    Private Sub Shutdown()
        SyncLock readingsLock
            If ended Then Return
            ended = True
        End SyncLock
        ClosePty()
        Try
            File.Delete(devicesFile)
        Catch ex As Exception
        End Try
        Say("unit off")
    End Sub

    ' A <fwdW> <refW>, B <fwdW> <refW>, F <Hz>; False on quit.
    Private Function ReadingLine(ByVal line As String) As Boolean
        If line = "" Then Return True
        Dim p() As String = line.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
        Dim cmd As String = p(0).ToUpperInvariant()
        If cmd = "QUIT" Then Return False
        Dim a, b As Double
        Dim ok As Boolean = p.Length > 1 AndAlso Double.TryParse(p(1), NumberStyles.Float, CultureInfo.InvariantCulture, a)
        If cmd = "A" Or cmd = "B" Then
            ok = ok AndAlso p.Length > 2 AndAlso Double.TryParse(p(2), NumberStyles.Float, CultureInfo.InvariantCulture, b)
        ElseIf cmd <> "F" Then
            ok = False
        End If
        If Not ok Then
            Say("? use: A <fwdW> <refW> | B <fwdW> <refW> | F <Hz> | quit")
            Return True
        End If
        SyncLock readingsLock
            If cmd = "F" Then
                freqHz = Math.Max(0, a)
            Else
                Dim ch As Integer = If(cmd = "A", 0, 1)
                fwdW(ch) = Math.Max(0, a)
                refW(ch) = Math.Max(0, b)
            End If
        End SyncLock
        Return True
    End Function

    Private Sub HandleReport(ByVal r() As Byte)
        Dim code As String = Encoding.ASCII.GetString(r, 1, 3)
        Dim text As String
        Dim shown As String
        If code = ":41" Or code = ":43" Then
            ' fixed length: the binary value may hold 0x0D or 0x00; shown with the byte after it
            text = code
            shown = Printable(r, 1, If(code = ":41", 6, 8), 4)
        Else
            Dim e As Integer = 1
            While e < REPORT_LEN AndAlso r(e) <> 13 AndAlso r(e) <> 0
                e += 1
            End While
            text = Encoding.UTF8.GetString(r, 1, e - 1)
            shown = text
            ' a command ends with CR: without it the unit takes nothing
            If e = REPORT_LEN OrElse r(e) <> 13 Then
                Say(shown & " (no CR, not taken)")
                Return
            End If
        End If

        If text = ":12" Then
            If Not polling Then Say("polling")
            polling = True
            SendReport(DataFrame())
            Return
        End If
        polling = False

        Dim known As Boolean = True
        Dim answer() As Byte = Command(text, r, known)
        If Not known Then
            Say(shown & " -> (no answer, unknown)")
        ElseIf answer Is Nothing Then
            Say(shown & " -> (no answer)")
        Else
            Dim report(REPORT_LEN - 1) As Byte
            Array.Copy(answer, 0, report, 1, answer.Length)
            SendReport(report)
            Say(shown & " -> " & Printable(answer, 0, answer.Length - 1, If(code = ":40" Or code = ":42" Or code = ":45", 1, REPORT_LEN)))
        End If
    End Sub

    ' Returns the answer from byte 1 on (ending with CR), or Nothing for no answer.
    Private Function Command(ByVal text As String, ByVal r() As Byte, ByRef known As Boolean) As Byte()
        Dim code As String = Left(text, 3)
        Dim arg As String = Mid(text, 4)
        Select Case text
            Case ":910", ":911", ":36+", ":36-"
                Return Nothing
            Case ":502"
                Return Txt(":ACK ")
        End Select
        Select Case code
            Case ":99"
                Return Txt(":99SWMx" & idText & " " & fwText)
            Case ":16"
                Dim s As String = ":"
                For Each v As Integer In cfg
                    s &= Format(v, "00000")
                Next
                Return Txt(s)
            Case ":17"
                Return Txt(":" & String.Join(Of Integer)("", scaleCode))
            Case ":93"
                Return Txt(":" & tft)
            Case ":47"
                Return Txt(":" & bridge(0) & bridge(1))
            Case ":40"
                Return Bin(BitConverter.GetBytes(freqAdjust))
            Case ":42"
                Return Bin(BitConverter.GetBytes(freqOffset))
            Case ":45"
                Return Bin(BitConverter.GetBytes(scaleAdjust))
            Case ":20", ":21", ":22", ":23", ":24", ":25", ":26", ":27", ":28", ":29"
                cfg(setIndex(CInt(Mid(code, 3, 1)))) = CInt(Val(Left(arg, 5)))
            Case ":38", ":39"
                cfg(If(code = ":38", 10, 11)) = CInt(Val(Left(arg, 5)))
            Case ":37"
                For i As Integer = 0 To 3
                    scaleCode(i) = CInt(Val(Mid(arg, i + 1, 1)))
                Next
            Case ":46"
                bridge(0) = CInt(Val(Mid(arg, 1, 1)))
                bridge(1) = CInt(Val(Mid(arg, 2, 1)))
            Case ":51"
                chName(0) = Mid(arg, 1, 15).TrimEnd()
                chName(1) = Mid(arg, 16, 15).TrimEnd()
            Case ":95", ":96", ":00", ":01", ":02", ":03", ":04", ":05", ":06"
                Return Txt(":ACK ")
            Case ":30", ":31", ":32", ":33", ":34", ":35"
                Dim n As Integer = CInt(Mid(code, 3, 1))
                SyncLock readingsLock
                    rangeMode(n \ 3) = n Mod 3
                End SyncLock
                Return Txt(":ACK ")
            Case ":10", ":11", ":90"
                Return Nothing
            Case ":44"
                scaleAdjust = CShort(Math.Min(32767, Val(Left(arg, 5))))
                SaveState()
                Return Nothing
            Case ":41"
                freqAdjust = BitConverter.ToInt16(r, 4)
                SaveState()
                Return Nothing
            Case ":43"
                freqOffset = BitConverter.ToInt32(r, 4)
                SaveState()
                Return Nothing
            Case Else
                known = False
                Return Nothing
        End Select
        ' the setting commands that fall through here are kept and acknowledged
        SaveState()
        Return Txt(":ACK ")
    End Function

    Private Function Txt(ByVal s As String) As Byte()
        Return Encoding.ASCII.GetBytes(s & vbCr)
    End Function

    Private Function Bin(ByVal value() As Byte) As Byte()
        Dim b(value.Length + 1) As Byte
        b(0) = 58
        value.CopyTo(b, 1)
        b(value.Length + 1) = 13
        Return b
    End Function

    ' bytes from index binFrom on are binary values and always shown in hex
    Private Function Printable(ByVal b() As Byte, ByVal start As Integer, ByVal count As Integer, ByVal binFrom As Integer) As String
        Dim s As New StringBuilder
        For i As Integer = start To start + count - 1
            If b(i) >= 32 And b(i) < 127 And i < binFrom Then s.Append(ChrW(b(i))) Else s.Append("<" & b(i).ToString("X2") & ">")
        Next
        Return s.ToString()
    End Function

    Private Function DataFrame() As Byte()
        Dim f(REPORT_LEN - 1) As Byte
        f(1) = 58
        f(2) = 15
        f(3) = 21
        SyncLock readingsLock
            For ch As Integer = 0 To 1
                Dim b As Integer = 5 + ch * 18
                Dim fw As Double = fwdW(ch)
                Dim rw As Double = refW(ch)
                Dim swr As Integer = 0
                If fw > 0 Then
                    If rw >= fw Then
                        swr = 9999
                    Else
                        Dim rho As Double = Math.Sqrt(rw / fw)
                        swr = CInt(Math.Min(9999, Math.Round((1 + rho) / (1 - rho) * 100, MidpointRounding.AwayFromZero)))
                    End If
                End If
                Dim fs As Integer = rangeMode(ch)
                If fs = 0 AndAlso fw > Factor(scaleCode(ch * 2)) * 100 * (cfg(6 + ch * 2) / 10) / 100 Then fs = 3
                Dim fac As Double = Factor(scaleCode(ch * 2 + If(fs >= 2, 1, 0)))
                PutWord(f, b, Counts(fw, fac))
                PutWord(f, b + 2, Counts(rw, fac))
                PutWord(f, b + 4, swr)
                PutWord(f, b + 8, fw * 10)
                PutWord(f, b + 10, rw * 10)
                PutWord(f, b + 12, fw * 10)
                PutWord(f, b + 14, rw * 10)
                f(b + 16) = CByte(fs)
                f(b + 17) = If(swr > cfg(3 + ch), CByte(1), CByte(0))
            Next
            Dim fq As Double = Math.Min(UInteger.MaxValue, Math.Round(freqHz / 10, MidpointRounding.AwayFromZero))
            BitConverter.GetBytes(CUInt(fq)).CopyTo(f, 41)
        End SyncLock
        f(47) = 13
        Return f
    End Function

    ' first matching code wins; an unknown code falls back to row 1, as dataRead.valoriScala does
    Private Function Factor(ByVal code As Integer) As Double
        For i As Integer = 0 To scaleCodes.Length - 1
            If scaleCodes(i) = code Then Return scaleFactors(i)
        Next
        Return scaleFactors(1)
    End Function

    ' detector counts that dataRead.calcolaWatt turns back into these watts
    Private Function Counts(ByVal watts As Double, ByVal fac As Double) As Double
        If watts <= 0 Then Return 0
        Return Math.Sqrt(watts * 10368 / fac)
    End Function

    Private Sub PutWord(ByVal f() As Byte, ByVal i As Integer, ByVal v As Double)
        Dim n As Integer = CInt(Math.Round(Math.Max(0, Math.Min(65535, v)), MidpointRounding.AwayFromZero))
        f(i) = CByte(n And 255)
        f(i + 1) = CByte(n >> 8)
    End Sub

    Private Sub SaveState()
        Dim s As New StringBuilder
        s.AppendLine("cfg=" & String.Join(Of Integer)(",", cfg))
        s.AppendLine("scales=" & String.Join(Of Integer)("", scaleCode))
        s.AppendLine("bridges=" & bridge(0) & bridge(1))
        s.AppendLine("freqAdjust=" & freqAdjust)
        s.AppendLine("freqOffset=" & freqOffset)
        s.AppendLine("scaleAdjust=" & scaleAdjust)
        s.AppendLine("nameA=" & chName(0))
        s.AppendLine("nameB=" & chName(1))
        File.WriteAllText(stateFile, s.ToString())
    End Sub

    Private Sub LoadState()
        If Not File.Exists(stateFile) Then Return
        Try
            For Each line As String In File.ReadAllLines(stateFile)
                Dim k As Integer = line.IndexOf("="c)
                If k < 0 Then Continue For
                Dim v As String = line.Substring(k + 1)
                Select Case line.Substring(0, k)
                    Case "cfg"
                        Dim p() As String = v.Split(","c)
                        For i As Integer = 0 To Math.Min(cfg.Length, p.Length) - 1
                            cfg(i) = CInt(Val(p(i)))
                        Next
                    Case "scales"
                        For i As Integer = 0 To 3
                            scaleCode(i) = CInt(Val(Mid(v, i + 1, 1)))
                        Next
                    Case "bridges"
                        bridge(0) = CInt(Val(Mid(v, 1, 1)))
                        bridge(1) = CInt(Val(Mid(v, 2, 1)))
                    Case "freqAdjust"
                        freqAdjust = CShort(Val(v))
                    Case "freqOffset"
                        freqOffset = CInt(Val(v))
                    Case "scaleAdjust"
                        scaleAdjust = CShort(Val(v))
                    Case "nameA"
                        chName(0) = v
                    Case "nameB"
                        chName(1) = v
                End Select
            Next
        Catch ex As Exception
            Say("state file not read: " & ex.Message)
        End Try
    End Sub

End Module
