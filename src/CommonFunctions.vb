' Shared helpers and program-wide state for the application. It declares Win32 functions for
' locale lookup, HTML Help and mouse capture, plus status codes, timing constants, and lookup
' tables for bridge types and power scales. It also provides folder lookup, rounding,
' decimal-separator handling, bitmap merging and UTF-8 conversion. The public fields are
' module-level, so any part of the program can read or replace them. decimalSeparator finds the
' separator from how 0.5 is formatted, and aggiornaSepDecimale uses it to rewrite numbers read as
' text.
Imports System
Imports System.Drawing.Image
Imports System.Text

Module CommonFunctions
    ''' <summary>
    ''' ThousandSeparator passes the user-default locale and the thousands-separator type to
    ''' GetLocaleInfo.
    ''' </summary>
    Const LOCALE_USER_DEFAULT As Integer = &H400
    Const LOCALE_SDECIMAL As Integer = &HE
    Const LOCALE_STHOUSAND As Integer = &HF
    ''' <summary>
    ''' ANSI entry point: the ByVal String is passed as a buffer that the call writes into and that
    ''' is copied back, so callers must pre-size it and give its length in cchData.
    ''' </summary>
    Public Declare Function GetLocaleInfo Lib "kernel32" Alias "GetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String, ByVal cchData As Integer) As Integer

    ' Windows Message
    Public Const WM_DEVICECHANGE As Integer = 537

    'Added for Htmlhelp contextsensitive help
    Public Const HH_DISPLAY_TOPIC As Integer = &H0
    Public Const HH_DISPLAY_TOC As Integer = &H1
    Public Const HH_DISPLAY_INDEX As Integer = &H2
    Public Const HH_DISPLAY_SEARCH As Integer = &H3
    Public Const HH_HELP_CONTEXT As Integer = &HF
    Public Const HH_CLOSE_ALL As Integer = &H12
    ''' <summary>
    ''' The first argument is the owner window; the call returns the help window's handle, or 0 when
    ''' it fails.
    ''' </summary>
    Public Declare Function HtmlHelp Lib "hhctrl.ocx" Alias "HtmlHelpA" (ByVal hwnd As Integer, ByVal lpHelpFile As String, ByVal wCommand As Integer, ByVal dwData As String) As Integer

    Public Declare Function ReleaseCapture Lib "user32" () As Integer

    Public clientIpList As New clientList
    ''' <summary>
    ''' Not created here; it stays Nothing until some caller assigns a list.
    ''' </summary>
    Public RemoteEPClients As List(Of System.Net.IPEndPoint)
    ''' <summary>
    ''' Starts True and is shared by the whole program.
    ''' </summary>
    Public flagAliveMsg As Boolean = True

    'DALLO STANDARD è inserito il carattere separatore
    Public Const CSV_CHAR As String = ";" 'Delimitatore

    ''' <summary>
    ''' FORMAT_SWR keeps one decimal (1.53 shows as "1.5"); FORMAT_Z5 pads to five digits (42 shows
    ''' as "00042").
    ''' </summary>
    Public Const FORMAT_SWR As String = "0.0"
    Public Const FORMAT_Z5 As String = "00000"

    ''' <summary>
    ''' Each row pairs a display name with a numeric code (0 or 1). In the power-scale table below,
    ''' column 1 holds PwrBar.scaleType ordinals (the 10W row uses 9, Scale_10; the 250W row uses 7,
    ''' Scale_250), so its rows do not follow enum order. Column 2 is the nominal power divided by
    ''' 100.
    ''' </summary>
    Public bridgeTypeArray As Object(,) = New Object(,) {{"Diode", 0}, {"Logaritmic [AD8307]", 1}}
    ' 0 Text,1 Swrcal,2 value,3 image
    Public pwrScaleArray As Object(,) = New Object(,) {{"10W", 9, 0.1, 1.41}, _
                                                        {"50W", 0, 0.5, 10.0}, _
                                                        {"100W", 1, 1.0, 141}, _
                                                        {"200W", 2, 2.0, 200}, _
                                                        {"250W", 7, 2.5, 224}, _
                                                        {"500W", 3, 5.0, 316}, _
                                                        {"1KW", 4, 10.0, 447}, _
                                                        {"1.5KW", 8, 15.0, 547}, _
                                                        {"2KW", 5, 20.0, 632}}


    ' StateObject Headers
    Public Const RETRY_MAX As Integer = 3
    Public Const CONNECTION_ALIVE_TIME = 2000
    Public Const RX_TIMEOUT As Integer = 500
    Public Const RX_BACKGROUND_TIMEOUT As Integer = 3000

    Public Const RTX_DEFAULT_TIMEOUT As Integer = 500
    Public Const RTX_BACKGROUND_TIMEOUT As Integer = 3000

    Public Const TX_TIME As Integer = 150

    ''' <summary>
    ''' Ordinals run 0 to 5 in declaration order; the C_Status constants below copy them, so
    ''' reordering the enum changes those codes as well.
    ''' </summary>
    Public Enum onLineStatus
        offLine
        inProgress
        onLine
        onLineLogging
        onHold
        wait
    End Enum

    Public Const C_StatusOffline As Integer = onLineStatus.offLine
    Public Const C_StatusConnecting As Integer = onLineStatus.inProgress
    Public Const C_StatusOnline As Integer = onLineStatus.onLine
    Public Const C_StatusCollecting As Integer = onLineStatus.onLineLogging
    Public Const C_StatusHold As Integer = onLineStatus.onHold
    Public Const C_StatusWait As Integer = onLineStatus.wait

    Public Enum runningStatus
        DoNothing      'Tutto fermo
        Sweeping       'Programma SWM 11 in corso
    End Enum


    ' IniDir e DataDir
    Public Function getdataDir() As String
        ' Returns the BrareVik folder under the common application-data directory and creates it
        ' when missing. If Create throws, the function returns "C:" instead.
        Dim strDataDir As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\BrareVik"
        Dim data As New System.IO.DirectoryInfo(strDataDir)
        Try
            If (data.Exists = True) Then Return strDataDir
            data.Create()

        Catch
            ' unexpected operation
            strDataDir = "C:"
        End Try
        Return strDataDir
    End Function

    Public Function getIniDir() As String
        ' Each suffix test runs on the already trimmed value. For example, "D:\App\bin\Debug"
        ' fails the "\bin" test, then the next test cuts 10 characters to leave "D:\App". Any
        ' other startup path comes back unchanged.
        Dim IniDir As String = Application.StartupPath
        If IniDir.EndsWith("\bin") Then IniDir = IniDir.Substring(0, IniDir.Length - 4)
        If IniDir.EndsWith("\bin\Debug") Then IniDir = IniDir.Substring(0, IniDir.Length - 10)
        If IniDir.EndsWith("\bin\Release") Then IniDir = IniDir.Substring(0, IniDir.Length - 12)
        Return IniDir
    End Function


    Function Arrotonda10(ByVal Valore As Double) As Double
        Dim ValCalcolo As Double
        Dim PartInt As Double

        ' Rounds up to the next multiple of 10 and leaves exact multiples as they are: 23 gives
        ' 2.3, Int 2, result 30, while 40 stays 40. Int floors, so -23 gives -20.
        ValCalcolo = Valore / 10
        If Int(ValCalcolo) = ValCalcolo Then
            Arrotonda10 = Valore
        Else
            PartInt = Int(ValCalcolo) + 1
            Arrotonda10 = PartInt * 10
        End If

    End Function

    ''' <summary>
    ''' Packs a two-digit decimal into one character whose hex digits repeat the decimal digits. For
    ''' 45: (45 - 5) / 10 * 16 + 5 = 69, which is code 0x45. Above 99 the tens part spans more than
    ''' one nibble: 123 gives 12*16+3 = 195.
    ''' </summary>
    Function Dec2BCD(ByRef N10 As Integer)
        'convert last two digit into Hexadecimal 
        Dec2BCD = Chr((N10 - N10 Mod 10) / 10 * 16 + N10 Mod 10)
    End Function


    Function ThousandSeparator() As String
        Dim result As Integer
        ' The buffer is pre-filled to 10 characters so the ANSI call has room to write into it.
        ' cchData must match this length. The count returned includes the terminating null,
        ' which is left out. A return of 0 yields an empty string.
        Dim Separator As String = New String("a"c, 10)
        result = GetLocaleInfo(LOCALE_USER_DEFAULT, LOCALE_STHOUSAND, Separator, 10)
        ThousandSeparator = Microsoft.VisualBasic.Left(Separator, Math.Max(result - 1, 0))
    End Function

    Function decimalSeparator() As String
        Dim LocalTestVal As Double
        Dim DefaultDecSep As String

        ' Formats 0.5 in the current culture ("0.5" or "0,5") and takes the second character,
        ' which relies on a leading zero and a one-character separator.
        LocalTestVal = 1 / 2
        DefaultDecSep = CStr(LocalTestVal)
        decimalSeparator = Mid(DefaultDecSep, 2, 1)
    End Function

    Public Function aggiornaSepDecimale(ByRef record) As String
        ' When the separator is ".", commas become dots; otherwise dots become the local
        ' separator, so "3.14" reads "3,14" under a comma locale.
        If Mid(CStr(1 / 2), 2, 1) = "." Then
            aggiornaSepDecimale = Replace(record, ",", decimalSeparator())
        Else
            aggiornaSepDecimale = Replace(record, ".", decimalSeparator())
        End If
    End Function

    Function mergeImgSideBySide(ByVal pic1 As Image, ByVal pic2 As Image) As Image
        ' su due file affiancati

        Dim w, h As Integer

        'I want both images to be side by side
        w = pic1.Width + pic2.Width

        ' The canvas is the summed width by the taller height: 100x50 beside 80x70 gives 180x70,
        ' with pic2 starting at x=100. The area the shorter image leaves uncovered keeps a new
        ' Bitmap's transparent pixels.
        If pic1.Height >= pic2.Height Then
            h = pic1.Height
        Else
            h = pic2.Height
        End If

        Dim bmp As New Bitmap(w, h)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.DrawImage(pic1, 0, 0)
        g.DrawImage(pic2, pic1.Width, 0)
        ' Assigning to the function name sets the result without returning, so the Graphics is
        ' still disposed; the bitmap goes to the caller, who owns it.
        mergeImgSideBySide = bmp
        g.Dispose()
    End Function

    Function mergeImgUpDown(ByVal pic1 As Image, ByVal pic2 As Image) As Image
        ' su due file uno sotto l'altro

        Dim w, h As Integer

        'I want both images one over the other
        If pic1.Width >= pic2.Width Then
            w = pic1.Width
        Else
            w = pic2.Width
        End If

        h = pic1.Height + pic2.Height

        Dim bmp As New Bitmap(w, h)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.DrawImage(pic1, 0, 0)
        g.DrawImage(pic2, 0, pic1.Height)
        mergeImgUpDown = bmp
        g.Dispose()
    End Function

    Public Function resizeImg(ByVal pic As Image, ByVal wide As Integer, ByVal high As Integer) As Image

        ' Draws pic at its own size, without scaling, onto a new wide-by-high bitmap cleared to
        ' aqua; anything past the canvas edges is clipped.
        Dim bmp As New Bitmap(wide, high)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.Clear(Color.Aqua)
        g.DrawImage(pic, (wide - pic.Width) \ 20, 0)
        resizeImg = bmp
        g.Dispose()

    End Function

    Public Function StrToByteArray(ByVal str As String) As Byte()
        ' StrToByteArray and ByteArrayToStr both use UTF-8, so each decodes what the other
        ' produces; GetBytes adds no byte-order mark.
        Dim encoding As New System.Text.UTF8Encoding
        Return encoding.GetBytes(str)
    End Function

    Public Function ByteArrayToStr(ByVal ba As Byte()) As String
        Dim encoding As New System.Text.UTF8Encoding
        Return encoding.GetString(ba)
    End Function

    Public Sub DisplayException(ByVal moduleName As String, ByVal methodName As String, ByVal e As Exception)
        ' Displays the exception.
        Dim msg As String = "Exception: " & e.Message & _
            vbCrLf & "Module: " & moduleName & vbCrLf & _
            "Method: " & methodName
        Dim caption As String = "Unexpected Exception"
        ' Blocks until the user presses OK; the exception is neither logged nor rethrown.
        MessageBox.Show(msg, caption, MessageBoxButtons.OK)
    End Sub

End Module
