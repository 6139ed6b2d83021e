' Draws a horizontal segmented power bar with a numeric scale into a Graphics supplied by the
' caller, inside a rectangle fixed at construction. Setting Scale fills in the range and both step
' sizes that drawBar relies on. drawBar then stores the current and peak readings, writes labels
' along the bottom strip, fills blocks up to the current reading and outlines the peak in red.
' Nothing is drawn until the caller calls drawBar.
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Public Class PwrBar
    ' --- Memebers Variables Here   
    Private _Minimun As Integer
    Private _Maximun As Integer
    Private _Value As Integer
    Private _ValueMax As Integer
    Private _StepScaleText As Integer
    Private _StepScale As Integer

    Private _Scale As scaleType
    ''' <summary>
    ''' Scale_250, Scale_1500 and Scale_10 come after Scale_AUTO, so their ordinals are 7, 8 and 9;
    ''' CommonFunctions.pwrScaleArray stores these numbers, so reordering the enum breaks that
    ''' table.
    ''' </summary>
    Public Enum scaleType
        Scale_50
        Scale_100
        Scale_200
        Scale_500
        Scale_1000
        Scale_2000
        Scale_AUTO
        Scale_250
        Scale_1500
        Scale_10
    End Enum

    ''' <summary>
    ''' Set only by the constructor; every drawing position derives from it.
    ''' </summary>
    Private usableRect As Rectangle
    Private barBrush As SolidBrush
    Private barColor As Color

    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        usableRect = New Rectangle(x, y, width, height)
        barBrush = New SolidBrush(Color.Black)
    End Sub

    ' Disegna il grafico a barre
    Public Sub drawBar(ByVal g As Graphics, ByVal pwr As Integer, ByVal pwrMax As Integer)
        Dim stringFont As Font
        Dim stringLocation As Point
        Dim i As Integer
        Dim pixelsPerUnit As Single
        Dim width As Single

        ' Stored directly, so the non-negative clamps in the Value and ValueMax properties do not
        ' apply here.
        _Value = pwr
        _ValueMax = pwrMax

        pixelsPerUnit = CSng((usableRect.Width) / (_Maximun - _Minimun))
        ' Falls back to 1 pixel per unit when the rectangle has zero width.
        If pixelsPerUnit = 0 Then pixelsPerUnit = 1

        stringFont = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))

        ' Labels sit in the bottom 19 pixels, below the bars, which stop 20 pixels short of the
        ' bottom.
        stringLocation = New Point(usableRect.X, (usableRect.Y + usableRect.Height) - 19)

        ' One label every _StepScaleText units from minimum to maximum. Scale, or StepScaleText,
        ' must hold a non-zero step before drawing, or the loop does not advance. With Scale_100
        ' in a 200-pixel rectangle there are 2 pixels per unit, so labels 0, 25, 50, 75 and 100
        ' fall at offsets 0, 50, 100, 150 and 200.
        For i = _Minimun To _Maximun Step _StepScaleText
            g.DrawString((i).ToString, stringFont, Brushes.Black, stringLocation.X + pixelsPerUnit * (i - _Minimun), stringLocation.Y)
        Next

        'geometro l'effetto tacca
        width = _StepScale * pixelsPerUnit * 0.6

        With usableRect
            ' One block per _StepScale units from the minimum up to the reading, each 60% of a
            ' step wide so gaps separate the blocks. With Scale_100 and 200 pixels, pwr 23 draws
            ' blocks at units 0, 5, 10, 15 and 20, each 6 pixels wide and 10 pixels apart. The red
            ' outline that follows marks the peak with the same block width.
            For i = _Minimun To _Value Step _StepScale
                g.FillRectangle(barBrush, (.X + pixelsPerUnit * (i - _Minimun)), .Y, width, .Height - 20)
            Next i
        End With

        'mostro il massimo di potenza raggiunto sulla barra
        g.DrawRectangle(Pens.Red, usableRect.X + pixelsPerUnit * (_ValueMax - _Minimun), usableRect.Y, width, usableRect.Height - 20)
        ' The font is created on every call and released here.
        stringFont.Dispose()

    End Sub


#Region "NEW PROPERTY"

    Public Property Scale As scaleType
        Get
            Return _Scale
        End Get
        Set(ByVal Value As scaleType)
            _Scale = Value

            ' Each case sets the range and both steps together; Scale_AUTO sets nothing, so the
            ' previous range and steps stay in force.
            Select Case _Scale
                Case scaleType.Scale_10
                    _Minimun = 0
                    _Maximun = 10
                    _StepScaleText = 2
                    _StepScale = 1
                Case scaleType.Scale_50
                    _Minimun = 0
                    _Maximun = 50
                    _StepScaleText = 10
                    _StepScale = 5
                Case scaleType.Scale_100
                    _Minimun = 0
                    _Maximun = 100
                    _StepScaleText = 25
                    _StepScale = 5
                Case scaleType.Scale_200
                    _Minimun = 0
                    _Maximun = 200
                    _StepScaleText = 50
                    _StepScale = 10
                Case scaleType.Scale_500
                    _Minimun = 0
                    _Maximun = 500
                    _StepScaleText = 100
                    _StepScale = 20
                Case scaleType.Scale_1000
                    _Minimun = 0
                    _Maximun = 1000
                    _StepScaleText = 250
                    _StepScale = 50
                Case scaleType.Scale_2000
                    _Minimun = 0
                    _Maximun = 2000
                    _StepScaleText = 1000
                    _StepScale = 50
                Case scaleType.Scale_AUTO
                Case scaleType.Scale_250
                    _Minimun = 0
                    _Maximun = 250
                    _StepScaleText = 50
                    _StepScale = 10
                Case scaleType.Scale_1500
                    _Minimun = 0
                    _Maximun = 1500
                    _StepScaleText = 500
                    _StepScale = 50
            End Select

        End Set
    End Property


#End Region


    ' --- Public minimum property here
    Public Property Minimum() As Integer
        Get
            Return _Minimun
        End Get
        Set(ByVal Value As Integer)
            ' Negatives are clamped to 0; the value is not compared with Maximum.
            If Value < 0 Then
                _Minimun = 0
            Else
                _Minimun = Value
            End If
        End Set
    End Property

    ' --- Public maximum property here 
    Public Property Maximum() As Integer
        Get
            Return _Maximun
        End Get
        Set(ByVal Value As Integer)
            ' Setting a maximum below the minimum pulls the minimum down to match, and a stored
            ' reading above the new maximum is cut to it.
            If Value < _Minimun Then
                _Minimun = Value
            End If
            _Maximun = Value

            If _Value > _Maximun Then
                _Value = _Maximun
            End If
        End Set
    End Property

    Public Property StepScale() As Integer
        Get
            Return _StepScale
        End Get
        Set(ByVal Value As Integer)
            ' Stored unchecked; drawBar uses it as the block spacing and, scaled by 0.6, as the
            ' block width.
            _StepScale = Value
        End Set
    End Property

    Public Property StepScaleText() As Integer
        Get
            Return _StepScaleText
        End Get
        Set(ByVal Value As Integer)
            _StepScaleText = Value
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return _Value
        End Get
        Set(ByVal Value As Integer)
            ' Only negatives are clamped; drawBar overwrites this field with its pwr argument on
            ' every call.
            If Value < 0 Then
                _Value = 0
            Else
                _Value = Value
            End If
        End Set
    End Property

    Public Property ValueMax() As Integer
        Get
            Return _ValueMax
        End Get
        Set(ByVal Value As Integer)
            If Value < 0 Then
                _ValueMax = 0
            Else
                _ValueMax = Value
            End If
        End Set
    End Property

    ' --- Public fill color property here 
    Public Property ProgressBarColor() As Color
        Get
            ' The brush drawBar fills the blocks with; it is black from the constructor until
            ' changed.
            Return barBrush.Color
        End Get
        Set(ByVal Value As Color)
            barBrush.Color = Value
        End Set
    End Property


    Private Sub Draw3DBorder(ByVal g As Graphics, ByVal usableRect As Rectangle)
        Dim offset As Integer

        offset = Pens.White.Width

        ' Draw the lines.
        g.DrawLine(Pens.DarkGray, New Point(usableRect.Left, usableRect.Top), New Point(usableRect.Width - offset, usableRect.Top))
        g.DrawLine(Pens.DarkGray, New Point(usableRect.Left, usableRect.Top), New Point(usableRect.Left, usableRect.Height - offset))
        g.DrawLine(Pens.White, New Point(usableRect.Left, usableRect.Height - offset), New Point(usableRect.Width - offset, usableRect.Height - offset))
        g.DrawLine(Pens.White, New Point(usableRect.Width - offset, usableRect.Top), New Point(usableRect.Width - offset, usableRect.Height - offset))

    End Sub


End Class
