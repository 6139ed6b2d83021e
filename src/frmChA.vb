''' <summary>
''' Channel A's window, with the setting section ChA.
''' </summary>
Public Class frmChA
    Inherits frmChannel

    Public Sub New()
        MyBase.New(chA_idx)
    End Sub

    Public ReadOnly Property panelChA As panelBaseClass
        Get
            Return panel
        End Get
    End Property

    Public Sub saveChA()
        savePlace()
    End Sub
End Class
