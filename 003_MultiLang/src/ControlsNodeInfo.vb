Imports SftTree

''' <summary>
''' Data behind one row of the controls tree. StringID and ControlsScanID are -1 until assigned.
''' </summary>
Public Class ControlsNodeInfo

    Public ComponentName As String 'name of component when added with the wizard
    Public FullPropName As String
    Public SimpleName As String 'containing row description for the property.
    '                           Track bar nodes have a row for each possible marker.
    Public StringID As Integer = -1
    Public ArrayIndexOrCount As Integer
    Public ResourceName As String 'name of source of label for this string
    '                   ie Form1, ListEditForm, ImageEditForm for Loc1, Loc2, Loc3 strings
    Public ControlsScanID As Integer = -1

    Public ClassName As String = ""
    Public ProgID As String = ""
    Public IsHidden As Boolean = False

End Class

''' <summary>
''' Links tree rows to list entries: each row's cell in column mItemDataCol holds the list position
''' of its ControlsNodeInfo.
''' </summary>
Public Class ControlsNodeInfos
    Inherits ArrayList

    Private mSftTree As AxSftTree.AxSftTree
    Private mItemDataCol As Integer

    Public Sub New(ByVal stTree As AxSftTree.AxSftTree, ByVal ItemDataCol As Integer)
        mSftTree = stTree
        mItemDataCol = ItemDataCol
    End Sub

    ' only NodeInfo objects can be added to this collection
    Public Overloads Function Add(ByVal Value As ControlsNodeInfo) As Integer
        Return MyBase.Add(Value)
    End Function

    Default Public Overloads Property Item(ByVal Index As Integer) As ControlsNodeInfo
        Get
            Return MyBase.Item(Index)
        End Get
        Set(ByVal Value As ControlsNodeInfo)
            MyBase.Item(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Index is a tree row. The new object's list position is stored in that row's cell, so the
    ''' stored positions stay valid only while no entries are removed or inserted.
    ''' </summary>
    Public Function AddNewForIndex(ByVal Index As Integer) As ControlsNodeInfo
        Dim NewObj As New ControlsNodeInfo, CellItemData As Integer
        CellItemData = Add(NewObj)
        mSftTree.CellItemData(Index, mItemDataCol) = CellItemData
        Return NewObj
    End Function

    ''' <summary>
    ''' Reads back the position stored by AddNewForIndex and returns the entry at that position.
    ''' </summary>
    Public Function GetForIndex(ByVal Index As Integer) As ControlsNodeInfo
        Dim CellItemData As Integer
        CellItemData = mSftTree.CellItemData(Index, mItemDataCol)
        Return Me.Item(CellItemData)
    End Function

End Class
