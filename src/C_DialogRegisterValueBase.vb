''' <summary>
''' Edits one integer register value in a modal form and can write it to a device map. A caller
''' stores a dictionary with Configure, binds a map and main/sub index with ConnectToDevice, seeds
''' the value with PreSelect, shows the form and then reads SelectionGet. Accept and Apply call the
''' overridable ValueSelectedExtract, which subclasses use to copy the edited value into
''' RegisterValueAccept, while Cancel copies back the seeded snapshot.
''' </summary>
Public Class C_DialogRegisterValueBase
    Inherits System.Windows.Forms.Form


    Protected RegisterValueAccept As Integer
    ''' <summary>
    ''' Holds the PreSelect value so Cancel can undo anything that Accept or Apply already extracted
    ''' into RegisterValueAccept.
    ''' </summary>
    Protected RegisterValueCancel As Integer

    Protected MainIndex As C_NbMap.E_MI
    Protected SubIndex As Integer
    Protected dic As C_DictionaryApp
    Protected map As C_NbMap

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub Configure(ByRef NewDictionary As C_DictionaryApp)
        dic = NewDictionary
    End Sub

    Public Sub ConnectToDevice(ByRef NewMap As C_NbMap, ByVal NewMainIndex As C_NbMap.E_MI, ByVal NewSubIndex As Integer)
        map = NewMap
        MainIndex = NewMainIndex
        SubIndex = NewSubIndex

        ' Apply is enabled only when a map is set and both indices are positive, so binding
        ' MainIndex 0 leaves it disabled.
        BN_Apply.Enabled = HaveDeviceAccess()
    End Sub


    Public Sub PreSelect(ByVal RegisterDataPrevious As Integer)
        RegisterValueAccept = RegisterDataPrevious
        RegisterValueCancel = RegisterDataPrevious
    End Sub

    Public Function ShowDialogInsideWindow() As DialogResult
        Return ShowDialog()
    End Function

    Public Function SelectionGet() As Integer
        Return RegisterValueAccept
    End Function

    Protected Function HaveDeviceAccess() As Boolean
        Return Not IsNothing(map) And 0 < MainIndex And 0 < SubIndex
    End Function

    Protected Overridable Sub ValueSelectedExtract()
    End Sub

    Protected Overridable Sub ValueCancelExtract()
        RegisterValueAccept = RegisterValueCancel
    End Sub

    Protected Overridable Sub BN_Accept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BN_Accept.Click
        ValueSelectedExtract()

    End Sub

    Protected Overridable Sub BN_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BN_Cancel.Click
        ValueCancelExtract()
    End Sub

    Protected Overridable Sub BN_Apply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BN_Apply.Click
        If HaveDeviceAccess() Then
            ValueSelectedExtract()
            map.setData(MainIndex, SubIndex, RegisterValueAccept)
        End If
    End Sub

End Class
