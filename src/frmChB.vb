''' <summary>
''' Channel B's window, with the setting section ChB.
''' </summary>
Public Class frmChB
    Inherits frmChannel

    Public Sub New()
        MyBase.New(chB_idx)
    End Sub

    Public ReadOnly Property panelChB As panelBaseClass
        Get
            Return panel
        End Get
    End Property

    Public Sub saveChB()
        savePlace()
    End Sub
End Class
