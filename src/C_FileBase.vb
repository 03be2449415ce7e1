' Abstract base for register files. It keeps the dictionary and device explorer given at
' construction, plus a growable array of comment lines that starts with one default line. Read and
' Write store the file name first and then call the subclass's ContentsRead or ContentsWrite, so
' those methods always find FileName already set.
Option Explicit On
Option Strict On
Option Infer Off

Public MustInherit Class C_FileBase
    Protected Const COMMENT_DEFAULT As String = "..."
    Protected dic As C_DictionaryApp
    Protected Explorer As C_DeviceExplorerDeviceBase
    Protected FileName As String
    Public Structure RegList_t
        Public Description As C_DescriptionBase
        Public Value As Integer
    End Structure
    Protected Comment() As String

    Public Sub New(ByRef newDic As C_DictionaryApp, ByRef NewExplorer As C_DeviceExplorerDeviceBase)
        ' set language for Enum-Translation
        dic = newDic
        Explorer = NewExplorer
        CommentReset()
    End Sub

    Public Sub CommentReset()
        ReDim Comment(0)
        Comment(0) = COMMENT_DEFAULT
    End Sub

    Public Sub CommentClear()
        ' ReDim to -1 leaves an empty array, so CommentLines returns 0 and CommentGetLine returns
        ' String.Empty for any index.
        ReDim Comment(-1)
    End Sub

    Public Sub CommentAdd(ByVal NewLine As String)
        ' Resizing to the current length adds exactly one slot, so after CommentClear the first
        ' add gives a length of 1.
        ReDim Preserve Comment(Comment.Length)
        Comment(Comment.Length - 1) = NewLine
    End Sub

    Public Function CommentLines() As Integer
        Return Comment.Length
    End Function

    Public Function CommentGetLine(ByVal Index As Integer) As String
        If (Index < 0) Then Return String.Empty
        If (Index < Comment.Length) Then
            Return Comment(Index)
        Else
            Return String.Empty
        End If
    End Function

    Public Function Read(ByVal NewFileName As String, ByVal NeedOpen As Boolean) As Boolean
        ' reads RegList
        FileName = NewFileName
        Return ContentsRead(NeedOpen)
    End Function

    Public Function Write(ByVal NewFileName As String) As Boolean
        ' Writes RegList
        FileName = NewFileName
        Return ContentsWrite()
    End Function

    Protected MustOverride Function ContentsRead(ByVal NeedOpen As Boolean) As Boolean

    Protected MustOverride Function ContentsWrite() As Boolean

End Class
