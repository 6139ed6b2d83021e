''' <summary>
''' Base for meter panels: subclasses supply channel data, channel number, redraw and minimize
''' handling, and signal minimizing to the parent through minimizeParent, raised by
''' OnProcessingEventMinimize.
''' </summary>
Public MustInherit Class panelBaseClass : Inherits Panel
    Public MustOverride Property meterData As data.chData
    Public MustOverride Property channelNumber As Integer
    Public MustOverride Sub redraw()
    Public MustOverride Sub processingEventMinimize(sender As Object, parameter As Integer)
    Public Event minimizeParent(ByVal sender As Object, ByVal parameter As Integer)

    Protected Overridable Sub OnProcessingEventMinimize(
                         ByVal sender As Object, ByVal parameter As Integer)
        RaiseEvent minimizeParent(sender, parameter)
    End Sub
End Class
