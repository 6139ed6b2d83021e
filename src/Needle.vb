''' <summary>
''' A meter needle: its line for a value. Angles are in sixtieths of a turn, 15 pointing straight
''' up; the minimum lies at angleEnd (left) and the maximum at angleStart (right). The line runs
''' from radius inner to radius length about the pivot (cx, cy), with y growing downward.
''' </summary>
Public Class Needle
    Public Structure dataNeedle
        Public x1 As Single
        Public y1 As Single
        Public x2 As Single
        Public y2 As Single
    End Structure

    Private _min, _max, _angleStart, _angleEnd, _length, _cx, _cy, _inner As Single

    ''' <summary>
    ''' The first argument is taken as given: no caller shows what it changes.
    ''' </summary>
    Public Sub New(ByVal a As Integer, ByVal min As Single, ByVal max As Single, ByVal angleStart As Single, ByVal angleEnd As Single, _
                   ByVal length As Single, ByVal cx As Single, ByVal cy As Single, ByVal inner As Single)
        _min = min
        _max = max
        _angleStart = angleStart
        _angleEnd = angleEnd
        _length = length
        _cx = cx
        _cy = cy
        _inner = inner
    End Sub

    Public Function drawNeedle(ByVal value As Single) As dataNeedle
        Dim line As dataNeedle
        Dim angle As Double = _angleEnd - (value - _min) / (_max - _min) * (_angleEnd - _angleStart)
        Dim t As Double = angle * Math.PI / 30
        line.x1 = CSng(_cx + _inner * Math.Cos(t))
        line.y1 = CSng(_cy - _inner * Math.Sin(t))
        line.x2 = CSng(_cx + _length * Math.Cos(t))
        line.y2 = CSng(_cy - _length * Math.Sin(t))
        Return line
    End Function
End Class
