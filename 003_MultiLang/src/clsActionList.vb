' Keeps an ordered list of clsAction steps and walks it with a cursor: NextStep moves forward,
' Current returns the step under the cursor, PrevStep moves back and Finished reports when the
' cursor has passed the end. Public fields carry the project item, document, window and designer
' host that the steps are working on. When WaitForLoad is set, the designer host's LoadComplete is
' passed on once as this list's own LoadComplete event and the flag is cleared. Clear empties the
' list and resets the cursor, so a refilled list starts again at its first step.
Option Strict Off
Option Explicit On 
Public Class clsActionList
    Inherits System.Collections.ArrayList

    'New class variables
    Public WithEvents oHost As System.ComponentModel.Design.IDesignerHost
    Public oPit As EnvDTE.ProjectItem
    Public Language As MyCultureInfo
    Public oDoc As EnvDTE.Document
    Public oWnd As EnvDTE.Window
    Public HasDesigner As Boolean
    Public WasOpen As Boolean
    Public CompCount As Integer
    Public WaitForLoad As Boolean = False

    ''' <summary>
    ''' -1 means "before the first step". With three steps, NextStep returns True three times (index
    ''' 0, 1, 2), then False at index 3, where Finished becomes True.
    ''' </summary>
    Private CurrentIndex As Integer = -1

    Public Event LoadComplete()

    'Add (NewAction)
    'Adds clsAction

    Public Overloads Function Add(ByVal Value As clsAction) As Integer
        Return MyBase.Add(Value)
    End Function

    ''' <summary>
    ''' Builds a clsAction from the arguments and returns the index that ArrayList.Add gave it,
    ''' boxed as Object.
    ''' </summary>
    Public Function AddNew(ByVal ActionType As enumActionType, _
                           ByVal AppliesToPit As EnvDTE.ProjectItem, _
                           ByVal Language As MyCultureInfo) As Object

        Dim oAction As New clsAction
        oAction.ActionType = ActionType
        oAction.Pit = AppliesToPit
        oAction.Language = Language
        Return Add(oAction)

    End Function

    ''' <summary>
    ''' This and the next two shortcuts leave the target they do not take as Nothing.
    ''' </summary>
    Public Function AddNewAction(ByVal ActionType As enumActionType) As Object
        Return AddNew(ActionType, Nothing, Nothing)
    End Function

    Public Function AddNewPitAction(ByVal ActionType As enumActionType, ByVal AppliesToPit As EnvDTE.ProjectItem) As Object
        Return AddNew(ActionType, AppliesToPit, Nothing)
    End Function

    Public Function AddNewLanguageAction(ByVal ActionType As enumActionType, ByVal Language As MyCultureInfo) As Object
        Return AddNew(ActionType, Nothing, Language)
    End Function

    'Item (Get/Set)
    'Overridden to let the compiler know what we are dealing with

    Default Public Overloads Property Item(ByVal Index As Integer) As clsAction
        Get
            ' Casts the stored element back to clsAction, so callers get typed access without
            ' casting.
            Return CType(MyBase.Item(Index), clsAction)
        End Get
        Set(ByVal Value As clsAction)
            MyBase.Item(Index) = Value
        End Set
    End Property

    Public Overrides Sub Clear()
        MyBase.Clear()
        ' Resetting the cursor here means the next NextStep lands on index 0 of the refilled list.
        CurrentIndex = -1
    End Sub

    Public Function NextStep() As Boolean
        ' The cursor is incremented before the test, so each extra call past the end moves it
        ' further; Current and Finished both treat any index at or beyond Count as the end.
        CurrentIndex += 1
        Return CurrentIndex < MyBase.Count
    End Function

    Public Function PrevStep() As Boolean
        ' The cursor never goes below 0 here, so PrevStep returns False at the first step and
        ' cannot return to the before-first position.
        If CurrentIndex > 0 Then
            CurrentIndex -= 1
            Return True
        Else : Return False
        End If
    End Function

    Public Function Current() As clsAction
        ' Past the end, Current returns Nothing instead of throwing.
        If CurrentIndex >= MyBase.Count Then
            Return Nothing
        Else
            Return CType(MyBase.Item(CurrentIndex), clsAction)
        End If
    End Function

    ReadOnly Property Finished()
        Get
            ' On an empty list this becomes True after the first NextStep (index 0 is not less
            ' than Count 0).
            Return CurrentIndex >= MyBase.Count
        End Get
    End Property

    Private Sub oHost_LoadComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles oHost.LoadComplete
        ' Only a load the caller asked to wait for is passed on; clearing the flag before raising
        ' the event means later designer loads are ignored until WaitForLoad is set again.
        If WaitForLoad Then
            WaitForLoad = False
            RaiseEvent LoadComplete()
        End If
    End Sub
End Class
