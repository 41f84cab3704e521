' Holds per-row data for a tree of source strings and ties each tree row to its data.
' SourceNodeInfos stores the records in list order and writes a record's list index into the item
' data of a chosen column of that row. GetForIndex reads that number back to find the record.
' Because rows point to list positions, records must stay at the positions they were added at.
Imports SftTree

Public Class SourceNodeInfo

    Public ComponentName As String
    ''' <summary>
    ''' Numeric fields start at -1 until the code filling a row sets them.
    ''' </summary>
    Public LineNumber As Integer = -1
    Public IndexOnLine As Integer = -1
    Public StringID As Integer = -1
    Public IsHidden As Boolean = False
    Public StartOfStatement As Integer = -1
    Public EndOfStatement As Integer = -1
    Public SourceScanID As Integer = -1
    Public IsVerbatim As Boolean = False

    Public ContainsEscape As Boolean

End Class
Public Class SourceNodeInfos
    Inherits ArrayList

    Private mSftTree As AxSftTree.AxSftTree
    Private mItemDataCol As Integer

    Public Sub New(ByVal stTree As AxSftTree.AxSftTree, ByVal ItemDataCol As Integer)
        mSftTree = stTree
        mItemDataCol = ItemDataCol
    End Sub

    ' only NodeInfo objects can be added to this collection
    'lint !exportedtype!parramnotderived
    Public Overloads Function Add(ByVal Value As SourceNodeInfo) As Object
        Return MyBase.Add(Value)
    End Function

    Default Public Overloads Property Item(ByVal Index As Integer) As SourceNodeInfo
        Get
            Return MyBase.Item(Index)
        End Get
        Set(ByVal Value As SourceNodeInfo)
            MyBase.Item(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' If the list already holds 3 records, the new one is stored at index 3, and 3 is written into
    ''' the row's item-data cell; GetForIndex on that row later returns it.
    ''' </summary>
    Public Function AddNewForIndex(ByVal Index As Integer) As SourceNodeInfo
        Dim NewObj As New SourceNodeInfo, CellItemData As Integer
        CellItemData = Add(NewObj)
        mSftTree.CellItemData(Index, mItemDataCol) = CellItemData
        Return NewObj
    End Function

    Public Function GetForIndex(ByVal Index As Integer) As SourceNodeInfo
        Dim CellItemData As Integer
        CellItemData = mSftTree.CellItemData(Index, mItemDataCol)
        Return Me.Item(CellItemData)
    End Function

End Class
