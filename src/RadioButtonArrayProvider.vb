Imports System.ComponentModel  ' Component, ISite

''' <summary>
''' Adds a design-time ArrayIndex property to every RadioButton on the form. Only buttons with an
''' index other than -1 are stored and have their Click forwarded, together with their index.
''' </summary>
<ToolboxBitmap(GetType(RadioButtonArrayProvider), "control_array.bmp"), _
 ProvideProperty("ArrayIndex", GetType(RadioButton)), _
 DefaultEvent("Click")> _
Public Class RadioButtonArrayProvider
    Inherits Component
    Implements IExtenderProvider

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Adding itself to the container lets the form dispose this component along with its other
    ''' components.
    ''' </summary>
    Public Sub New(ByVal Container As IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows.Forms Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows.Forms Component Designer
    Private components As IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    End Sub

#End Region

    ' The click event handler.
    Public Event Click(ByVal Index As Integer, ByVal sender As RadioButton)

    ' Map clients to their IndexInfo objects.
    Private m_IndexInfo As New Hashtable

    ' Return True if we can extend this control.
    Public Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
        Return (TypeOf extendee Is RadioButton)
    End Function

    ' Return the control's array index.
    <Category("Data"), _
     DefaultValue("-1")> _
    Public Function GetArrayIndex(ByVal client_control As RadioButton) As Integer
        Dim index_info As IndexInfo

        ' For a button not in the table, this returns a fresh default, so reading never adds an
        ' entry and gives -1.
        index_info = GetIndexInfo(client_control)
        Return index_info.ArrayIndex
    End Function
    ' VB6 style
    Public Function GetButton(ByVal index As Integer) As RadioButton
        ' Hashtable order is unspecified and duplicate indexes are not rejected. If two buttons
        ' share an index, either one may be returned. Returns Nothing if no button has the index.
        For Each index_info As IndexInfo In m_IndexInfo.Values
            If index_info.ArrayIndex = index Then
                Return index_info.ClientControl
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns an empty string when no button has the index.
    ''' </summary>
    Public Function GetButtonText(ByVal index As Integer) As String
        For Each index_info As IndexInfo In m_IndexInfo.Values
            If index_info.ArrayIndex = index Then
                Return index_info.ClientControl.Text
            End If
        Next
        Return ""
    End Function

    ' Set the control's array index.
    <Category("Data"), _
     DefaultValue("-1")> _
    Public Sub SetArrayIndex(ByVal client_control As RadioButton, _
        ByVal array_index As Integer)
        ' Changing one non-default index to another updates the stored object in place. The
        ' handler is already attached, so no second one is added.
        Dim index_info As IndexInfo

        ' Get the control's IndexInfo.
        index_info = GetIndexInfo(client_control)

        ' Make any changes.
        index_info.ArrayIndex = array_index

        ' Add or remove the entry in the hash table as appropriate.
        AddOrRemoveIfNecessary(client_control, index_info)
    End Sub

    ' Remove the control from the array.
    <Category("Data")> _
    Public Sub RemoveArrayIndex(ByVal client_control As RadioButton)
        SetArrayIndex(client_control, -1)
    End Sub

    ' Translate and pass on client control events.
    Private Sub Client_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim index_info As IndexInfo

        ' Get this control's array index and pass the event along.
        Dim client As RadioButton
        client = DirectCast(sender, RadioButton)
        index_info = GetIndexInfo(client)
        ' Only buttons stored in the table have this handler attached, so the index passed on is
        ' the stored one.
        RaiseEvent Click(index_info.ArrayIndex, sender)
    End Sub

    ' Return a client control's IndexInfo object.
    Private Function GetIndexInfo(ByVal client_control As RadioButton) _
        As IndexInfo
        ' If there already is an entry, return it.
        If m_IndexInfo.Contains(client_control) Then _
            Return DirectCast(m_IndexInfo(client_control), IndexInfo)

        ' Otherwise make a new one.
        Return New IndexInfo(client_control)
    End Function

    ' If the index is not -1 and the control is not in m_IndexInfo,
    ' add it. Likewise, if the index is -1 and the control is in
    ' m_IndexInfo, remove it.
    Private Sub AddOrRemoveIfNecessary(ByVal client_control As RadioButton, _
        ByVal index_info As IndexInfo)
        ' See if index_info is consistent with the existence 
        ' of this control's entry in the hash table.
        If index_info.IsDefault <> Not m_IndexInfo.Contains(client_control) Then
            ' The hash table needs to change.
            If index_info.IsDefault Then
                ' Remove the control from the hash table.
                m_IndexInfo.Remove(client_control)

                ' Stop translating events for the control.
                RemoveHandler client_control.Click, AddressOf Client_Click
            Else
                ' Add the control to the hash table.
                m_IndexInfo.Add(client_control, index_info)

                ' Start translating events for the control.
                AddHandler client_control.Click, AddressOf Client_Click
            End If
        End If
    End Sub

    ' A class to hold information about the controls.
    Private Class IndexInfo
        Public ClientControl As RadioButton
        Public ArrayIndex As Integer

        Public Sub New(ByVal client_control As RadioButton)
            ClientControl = client_control
            ' -1 means not in the array. IsDefault and the add/remove logic depend on this value.
            ArrayIndex = -1     '<=--- il valore di default
        End Sub

        ' Return True if IndexInfo contains default values.
        Public Function IsDefault() As Boolean
            Return (ArrayIndex = -1)
        End Function
    End Class

    'Provide Collection for replacement
    Public Function Controls() As Microsoft.VisualBasic.Collection
        ' Microsoft.VisualBasic.Collection is 1-based. Items come in Hashtable order, not
        ' ArrayIndex order.
        Dim c As New Microsoft.VisualBasic.Collection
        Dim i As IndexInfo
        For Each i In m_IndexInfo.Values
            c.Add(i.ClientControl)
        Next
        Return c
    End Function

End Class
