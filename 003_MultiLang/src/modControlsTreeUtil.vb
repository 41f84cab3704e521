' Locates a component's node in the global controls tree, setting CompIndex to its row, or to -1
' when the tree is empty or no node matches.
Option Strict On
Option Explicit On

Module modControlsTreeUtil

    Public stControlsGlobal As AxSftTree.AxSftTree

    Public Sub IndexForComponentInControlsTree(ByVal CompName As String, ByRef CompIndex As Integer)
        Dim ValueNode As ControlsNodeInfo
        With stControlsGlobal
            If .ListCount = 0 Then
                CompIndex = -1
            Else
                CompIndex = 0
            End If
            ' Each pass finds the next row at or after CompIndex whose item data is 0 and compares
            ' its component name. A mismatch resumes one row later, and running off the end gives
            ' -1.
            Do While CompIndex <> -1
                CompIndex = .FindItemData(CompIndex, 0)
                If CompIndex <> -1 Then
                    ValueNode = ControlsInfoArray.GetForIndex(CompIndex)
                    If StrComp(ValueNode.ComponentName, CompName) = 0 Then Exit Do
                    CompIndex = CompIndex + 1
                    If CompIndex >= .ListCount Then CompIndex = -1
                End If
            Loop
        End With
    End Sub
End Module
