Option Strict Off

Public Class C_NbSlot
    
    ''' <summary>
    ''' A fresh slot points at address 0 with byte size. SetObj replaces both, and an address of -1
    ''' switches the slot off for sending.
    ''' </summary>
    Protected RegisterSize As C_NbMap.E_ObjSize = C_NbMap.E_ObjSize.ND_BYTE
    Protected RegisterAddress As Integer = 0

    Protected TsRead As TransmissionState_e
    Protected DataReadFromNbSlave As Long = 0

    Protected TsWrite As TransmissionState_e
    Protected NewDataToWriteToNbSlave As Long = 0

    ''' <summary>
    ''' A write moves from Idle to NewJob when SetData queues it, to Started when
    ''' MessageCommandEncode builds the telegram, and to Accomplished when the reply is decoded.
    ''' Reads go from Idle straight to Started.
    ''' </summary>
    Protected Enum TransmissionState_e
        Idle
        NewJob
        Started
        Accomplished
    End Enum
   
    ''' <summary>
    ''' The members take the values 0 to 9 in declaration order, and these numbers are written into
    ''' telegrams, so reordering the list changes the encoded commands.
    ''' </summary>
    Protected Enum NbServerCommand_e
        NDGETSTATUS
        NDRESETH8
        NDREADBYTE
        NDREADWORD
        NDREADWORDX
        NDREADLONG
        NDWRITEBYTE
        NDWRITEWORD
        NDWRITEWORDX
        NDWRITELONG
    End Enum

    'Hilfsfunktionen zum Kodieren und Dekodieren von Telegrammen

    Public Function Stream2Int(ByRef Buffer() As Byte, ByVal StartIndex As Integer, ByVal Length As Integer) As Long
        Dim Counter As Integer
        Dim Shift As Long
        Dim Value As Long

        ' Bytes are combined least significant first. For example, bytes &H34 and &H12 with Length
        ' 2 give &H34 + &H12 * 256 = &H1234.
        Value = 0
        For Counter = StartIndex To StartIndex + Length - 1
            Shift = CLng(Buffer(Counter) * Math.Pow(256, Counter - StartIndex))
            Value += Shift
        Next
        Return Value
    End Function

    Public Sub Int2Stream(ByRef Stream() As Byte, ByVal pos As Integer, ByVal Value As Long)
        ' The loop always writes exactly four bytes, least significant first, so Stream needs room
        ' up to pos + 3.
        For i As Integer = 0 To 3
            Stream(pos + i) = Value And &HFF
            Value = Value \ 256
        Next
    End Sub

    Public Sub Short2Stream(ByRef Stream() As Byte, ByVal pos As Integer, ByVal Value As Long)
        ' Bits above the low 16 are dropped. For example, &H12345 writes &H45 and then &H23.
        For i As Integer = 0 To 1
            Stream(pos + i) = Value And &HFF
            Value = Value \ 256
        Next
    End Sub

    'Abarbeitung eingegangener Telegramme
    Private Sub ActionAfterWrite()
        TsWrite = TransmissionState_e.Accomplished
    End Sub

    Private Sub ActionAfterRead(ByVal NewRegisterData As Long)
        ' Only a read in Started takes the reply. A reply arriving while Idle, NewJob or already
        ' Accomplished leaves DataReadFromNbSlave unchanged.
        Select Case TsRead
            Case TransmissionState_e.Idle
            Case TransmissionState_e.NewJob
            Case TransmissionState_e.Started
                TsRead = TransmissionState_e.Accomplished
                DataReadFromNbSlave = NewRegisterData
            Case TransmissionState_e.Accomplished
        End Select
    End Sub

    'Telegrammkodierung

    Private Sub GetCommandWrite(ByRef CommandId As Integer)
        Select Case RegisterSize
            Case C_NbMap.E_ObjSize.ND_BYTE
                CommandId = NbServerCommand_e.NDWRITEBYTE
            Case C_NbMap.E_ObjSize.ND_WORD
                CommandId = NbServerCommand_e.NDWRITEWORD
            Case C_NbMap.E_ObjSize.ND_LONG
                CommandId = NbServerCommand_e.NDWRITELONG
            Case C_NbMap.E_ObjSize.ND_XWORD
                CommandId = NbServerCommand_e.NDWRITEWORDX
            Case C_NbMap.E_ObjSize.ND_RESET
                CommandId = NbServerCommand_e.NDRESETH8
        End Select
    End Sub

    Private Sub GetCommandRead(ByRef CommandId As Integer)
        Select Case RegisterSize
            Case C_NbMap.E_ObjSize.ND_BYTE
                CommandId = NbServerCommand_e.NDREADBYTE
            Case C_NbMap.E_ObjSize.ND_WORD
                CommandId = NbServerCommand_e.NDREADWORD
            Case C_NbMap.E_ObjSize.ND_LONG
                CommandId = NbServerCommand_e.NDREADLONG
            Case C_NbMap.E_ObjSize.ND_XWORD
                CommandId = NbServerCommand_e.NDREADWORDX
            Case C_NbMap.E_ObjSize.ND_RESET
                ' A reset slot has no read command, and -1 marks that. HaveReadDataToSend keeps
                ' such slots from being encoded for reading.
                CommandId = -1
        End Select
    End Sub

    Public Sub MessageCommandEncode(ByRef Buffer() As Byte, ByVal WriteAction As Boolean)
        Dim NbCommand As Integer

        ' Marking the direction Started is what lets the later decode of the reply be accepted.
        If WriteAction = True Then
            GetCommandWrite(NbCommand)
            TsWrite = TransmissionState_e.Started
        Else
            GetCommandRead(NbCommand)
            TsRead = TransmissionState_e.Started
        End If

        ' The command goes in as four bytes at offset 8, the address as two bytes at 15 and the
        ' data as four bytes at 17, so Buffer needs at least 21 bytes. The pending write value is
        ' sent for reads too.
        Int2Stream(Buffer, 8, NbCommand)
        Short2Stream(Buffer, 15, RegisterAddress)
        Int2Stream(Buffer, 17, NewDataToWriteToNbSlave)
    End Sub

    'Telegrammdekodierung

    Public Sub MessageCommandDecode(ByRef Buffer() As Byte)
        Dim NbCommand As Long
        Dim ErrorCode As Long
        Dim RegisterAddressReceived As Integer
        Dim RegisterContentReceived As Long

        ' These are the same offsets MessageCommandEncode writes, and the values come back as
        ' non-negative Long numbers.
        NbCommand = Stream2Int(Buffer, 8, 4)
        RegisterAddressReceived = CInt(Stream2Int(Buffer, 15, 2))
        RegisterContentReceived = Stream2Int(Buffer, 17, 4)

        Select Case NbCommand
            Case NbServerCommand_e.NDREADBYTE
                ' The data is stored before the address and size check, so when the exception is
                ' raised TsRead is already Accomplished with the received value.
                ActionAfterRead(RegisterContentReceived)
                If RegisterAddressReceived <> RegisterAddress Or RegisterSize <> C_NbMap.E_ObjSize.ND_BYTE Then
                    Throw New Exception("object definition changed")
                End If
            Case NbServerCommand_e.NDWRITEBYTE
                ' Write replies are not checked against the slot's address. Any of them completes
                ' the pending write.
                ActionAfterWrite()
            Case NbServerCommand_e.NDREADWORD
                ActionAfterRead(RegisterContentReceived)
                If RegisterAddressReceived <> RegisterAddress Or RegisterSize <> C_NbMap.E_ObjSize.ND_WORD Then
                    Throw New Exception("object definition changed")
                End If
            Case NbServerCommand_e.NDWRITEWORD
                ActionAfterWrite()
            Case NbServerCommand_e.NDREADLONG
                ActionAfterRead(RegisterContentReceived)
                If RegisterAddressReceived <> RegisterAddress Or RegisterSize <> C_NbMap.E_ObjSize.ND_LONG Then
                    Throw New Exception("object definition changed")
                End If
            Case NbServerCommand_e.NDWRITELONG
                ActionAfterWrite()
            Case NbServerCommand_e.NDREADWORDX
                ActionAfterRead(RegisterContentReceived)
                If RegisterAddressReceived <> RegisterAddress Or RegisterSize <> C_NbMap.E_ObjSize.ND_XWORD Then
                    Throw New Exception("object definition changed")
                End If
            Case NbServerCommand_e.NDWRITEWORDX
                ActionAfterWrite()
            Case NbServerCommand_e.NDRESETH8
                ActionAfterWrite()
            Case Else
                ' Any other command word is treated as an error reply whose code is its negation
                ' cut to 16 bits. For example, &HFFFFFFFE gives 2.
                ErrorCode = ((Not NbCommand) + 1) And &HFFFF&
                Throw New Exception("message received with error " + ErrorCode.ToString)
        End Select
    End Sub

    'Statusabfragen 
    Public Function IsReadDataAvailable() As Boolean
        ' Reset slots always report data as available.
        If TsRead = TransmissionState_e.Accomplished Then
            Return True
        ElseIf RegisterSize = C_NbMap.E_ObjSize.ND_RESET Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function HaveWriteDataToSend() As Boolean
        ' Address -1 from SetObj disables the slot. Otherwise, only a write that SetData queued
        ' and that has not yet been encoded is due.
        If RegisterAddress < 0 Then Return False
        If TsWrite = TransmissionState_e.NewJob Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function HaveReadDataToSend() As Boolean
        If RegisterAddress < 0 Then Return False
        If RegisterSize = C_NbMap.E_ObjSize.ND_RESET Then Return False
        Return True
    End Function

    Public Sub Reset()
        TsRead = TransmissionState_e.Idle
        DataReadFromNbSlave = 0

        TsWrite = TransmissionState_e.Idle
        NewDataToWriteToNbSlave = 0
    End Sub
    Public Sub SetObj(ByVal NewRegisterAddress As Integer, ByVal NewRegisterSize As C_NbMap.E_ObjSize)
        ' Setting the same address and size again keeps the pending states and data. A change
        ' discards the read value and both states, but NewDataToWriteToNbSlave stays.
        If RegisterAddress <> NewRegisterAddress Or RegisterSize <> NewRegisterSize Then
            RegisterSize = NewRegisterSize
            ' -1 is kept as the off marker. Any other address is cut to 16 bits, so &H12345
            ' becomes &H2345.
            If NewRegisterAddress = -1 Then
                RegisterAddress = NewRegisterAddress
            Else
                RegisterAddress = NewRegisterAddress And &HFFFF
            End If
            DataReadFromNbSlave = 0
            TsRead = TransmissionState_e.Idle
            TsWrite = TransmissionState_e.Idle
        End If
    End Sub

    Public Function GetAddress() As Integer
        Return RegisterAddress
    End Function

    Public Function GetSize() As C_NbMap.E_ObjSize
        Return RegisterSize
    End Function

    Public Sub SetData(ByVal NewData As Long)
        ' A size outside the listed cases leaves both states and values untouched.
        Select Case RegisterSize
            ' The value is masked to the register width, so &H1234 on a byte slot becomes &H34. It
            ' is also copied into the read side as Accomplished, so GetData returns it before any
            ' reply arrives.
            Case C_NbMap.E_ObjSize.ND_BYTE, C_NbMap.E_ObjSize.ND_RESET
                TsWrite = TransmissionState_e.NewJob
                NewDataToWriteToNbSlave = NewData And &HFFL
                TsRead = TransmissionState_e.Accomplished
                DataReadFromNbSlave = NewDataToWriteToNbSlave
            Case C_NbMap.E_ObjSize.ND_WORD, C_NbMap.E_ObjSize.ND_XWORD
                TsWrite = TransmissionState_e.NewJob
                NewDataToWriteToNbSlave = NewData And &HFFFFL
                TsRead = TransmissionState_e.Accomplished
                DataReadFromNbSlave = NewDataToWriteToNbSlave
            Case C_NbMap.E_ObjSize.ND_LONG
                TsWrite = TransmissionState_e.NewJob
                NewDataToWriteToNbSlave = NewData And &HFFFFFFFFL
                TsRead = TransmissionState_e.Accomplished
                DataReadFromNbSlave = NewDataToWriteToNbSlave
        End Select
    End Sub

    Public Function GetData() As Long
        Return DataReadFromNbSlave
    End Function

    Public Function GetRawWriteData() As Long
        Return NewDataToWriteToNbSlave
    End Function

    Public Function GetRawReadData() As Long
        Return DataReadFromNbSlave
    End Function

    Public Sub New()
        ' Reset clears states and data but leaves the initialised address 0 and byte size in
        ' place.
        Reset()
    End Sub

End Class
