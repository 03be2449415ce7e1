''' <summary>
''' Holds one motion job as nine integer members and converts it to and from an eight-word memory
''' image. PutXram unpacks the words into members and GetXram packs them back. Two byte pairs share
''' a word each, and the target position is split across the last two words. CopyContent duplicates
''' another job member by member.
''' </summary>
Public Class C_JobData
    Public FlagField As Integer
    Public NextJob As Integer
    Public DataInput As Integer
    Public OperationMode As Integer
    Public Speed As Integer
    Public CurrentProzent As Integer
    Public AccelerationLimit As Integer
    Public DecelerationLimit As Integer
    Public TargetPosition As Integer

    Public Const XRAM_START_SENTENCE As Integer = &H2000
    Public Const JOB_END_Index As Integer = &H7F
    Public Const JOB_START_Index As Integer = &H0
    Public Const DEFAULT_SPEED_MARK As Integer = -32768
    Public Const DEFAULT_RAMP_MARK As Integer = &H0

    ''' <summary>
    ''' OperationMode is not assigned here and keeps the Integer default of 0.
    ''' </summary>
    Public Sub New()
        FlagField = 0
        NextJob = 0
        DataInput = 0
        Speed = 0
        CurrentProzent = 0
        AccelerationLimit = 0
        DecelerationLimit = 0
        TargetPosition = 0
    End Sub

    Public Sub CopyContent(ByVal Job As C_JobData)
        FlagField = Job.FlagField
        NextJob = Job.NextJob
        DataInput = Job.DataInput
        OperationMode = Job.OperationMode
        Speed = Job.Speed
        CurrentProzent = Job.CurrentProzent
        AccelerationLimit = Job.AccelerationLimit
        DecelerationLimit = Job.DecelerationLimit
        TargetPosition = Job.TargetPosition
    End Sub

    Public Sub PutXram(ByRef XramData() As Integer, ByVal dic As C_DictionaryApp)
        ' Selector 1 matches the high byte that GetXram writes for FlagField and OperationMode,
        ' and selector 0 matches the low byte. XramData needs at least eight elements.
        FlagField = dic.Types.GetInt8uFromInteger(XramData(0), 1)
        NextJob = dic.Types.GetInt8uFromInteger(XramData(0), 0)
        DataInput = dic.Types.GetInt16uFromInteger(XramData(1), 0)
        OperationMode = dic.Types.GetInt8uFromInteger(XramData(2), 1)
        CurrentProzent = dic.Types.GetInt8uFromInteger(XramData(2), 0)
        Speed = dic.Types.GetInt16sFromInteger(XramData(3), 0)
        AccelerationLimit = dic.Types.GetInt16sFromInteger(XramData(4), 0)
        DecelerationLimit = dic.Types.GetInt16sFromInteger(XramData(5), 0)
        ' The high word is shifted by 16 and added to the low word. For example, words 1 and
        ' &H1170 give 65536 + 4464 = 70000.
        TargetPosition = (XramData(6) << 16) + (XramData(7))
    End Sub

    Public Sub GetXram(ByRef XramData() As Integer, ByVal dic As C_DictionaryApp)
        ' FlagField 3 and NextJob 5 pack as ((3 << 8) And &HFF00) + 5 = &H0305. Each value is cut
        ' to its low byte.
        XramData(0) = ((FlagField << 8) And &HFF00) + (NextJob And &HFF)
        XramData(1) = DataInput
        XramData(2) = ((OperationMode << 8) And &HFF00) + (CurrentProzent And &HFF)
        XramData(3) = Speed
        XramData(4) = AccelerationLimit
        XramData(5) = DecelerationLimit
        XramData(6) = dic.Types.GetInt16uFromInteger(TargetPosition, 1)
        XramData(7) = dic.Types.GetInt16uFromInteger(TargetPosition, 0)
    End Sub

End Class
