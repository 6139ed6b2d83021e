Imports System
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Text
''' <summary>
''' One font collection is shared by every caller and is filled once from the embedded resource.
''' </summary>
Module CustomFont
    Private _pfc As PrivateFontCollection = Nothing

    ' We have an option to add flexiable fontObjct in case it is requested to change the font size to match the size of other elements
    ' or in case we want the freedom to change its boldness etc. 
    ' Also, if a part of your form has a different visual look (meaning, different combination
    ' of font boldness, size, etc.), then the user of custom controls will be able to set the desired font into it.
    Public ReadOnly Property GetInstance(ByVal Size As Single, ByVal style As System.Drawing.FontStyle) As Font
        Get
            If _pfc Is Nothing Then LoadFont()
            ' Only the first family in the collection is used. Each call returns a new Font, which
            ' the caller owns and should dispose.
            Return New Font(_pfc.Families(0), Size, style)
        End Get
    End Property

    Private Sub LoadFont()
        Try
            _pfc = New PrivateFontCollection()
            ' Get memory for font and copy from Resources to that point
            Dim FontMemPointer As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.sellenia_c2.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.sellenia_c2, 0, FontMemPointer, My.Resources.sellenia_c2.Length)

            ' Configure font render pointer with our loaded font
            _pfc.AddMemoryFont(FontMemPointer, My.Resources.sellenia_c2.Length)

            ' The collection reads the font from this memory for as long as it lives, so the
            ' memory is kept and never freed.
        Catch ex As System.Exception
        End Try
    End Sub

End Module
