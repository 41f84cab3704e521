' Stands in for the ActiveX tree control's Windows Forms wrapper (AxSftTree): the control with its indexed properties and host members.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace AxSftTree

    Public Class AxSftTree
        Inherits SftTreeBase
        Implements ISupportInitialize

        ''' <summary>
        ''' A plain stored value here: setting OcxState or ContainingControl only keeps what was
        ''' assigned, whereas on AxHost setting OcxState reloads a running control's state and
        ''' reading ContainingControl while unset searches the parent chain for a container.
        ''' </summary>
        Public Property OcxState As AxHost.State
        Public Property ContainingControl As ContainerControl

        Public Shadows Property RightToLeft As Boolean
            Get
                Return MyBase.RightToLeft = Windows.Forms.RightToLeft.Yes
            End Get
            Set(ByVal value As Boolean)
                MyBase.RightToLeft = If(value, Windows.Forms.RightToLeft.Yes, Windows.Forms.RightToLeft.No)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BulkUpdate = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            BulkUpdate = False
        End Sub

        ' DependentType 1 (the default) counts the whole subtree.
        Public Shadows ReadOnly Property DependentCount(ByVal Index As Integer, Optional ByVal DependentType As Short = 1) As Integer
            Get
                Return MyBase.get_DependentCount(Index, DependentType)
            End Get
        End Property

        Public Shadows Property CellText(ByVal Index As Integer, ByVal ColNum As Short) As String
            Get
                Return MyBase.get_CellText(Index, ColNum)
            End Get
            Set(ByVal value As String)
                MyBase.set_CellText(Index, ColNum, value)
            End Set
        End Property

        Public Shadows Property CellItemData(ByVal Index As Integer, ByVal ColNum As Short) As Integer
            Get
                Return MyBase.get_CellItemData(Index, ColNum)
            End Get
            Set(ByVal value As Integer)
                MyBase.set_CellItemData(Index, ColNum, value)
            End Set
        End Property

        Public Shadows Property CellItemDataString(ByVal Index As Integer, ByVal ColNum As Short) As String
            Get
                Return MyBase.get_CellItemDataString(Index, ColNum)
            End Get
            Set(ByVal value As String)
                MyBase.set_CellItemDataString(Index, ColNum, value)
            End Set
        End Property

        Public Shadows WriteOnly Property CellForeColor(ByVal Index As Integer, ByVal ColNum As Short) As UInteger
            Set(ByVal value As UInteger)
                MyBase.set_CellForeColor(Index, ColNum, value)
            End Set
        End Property

        Public Shadows WriteOnly Property CellBackColor(ByVal Index As Integer, ByVal ColNum As Short) As UInteger
            Set(ByVal value As UInteger)
                MyBase.set_CellBackColor(Index, ColNum, value)
            End Set
        End Property

        Public Shadows Property CellFont(ByVal Index As Integer, ByVal ColNum As Short) As stdole.StdFont
            Get
                Return MyBase.get_CellFont(Index, ColNum)
            End Get
            Set(ByVal value As stdole.StdFont)
                MyBase.set_CellFont(Index, ColNum, value)
            End Set
        End Property

        Public Shadows WriteOnly Property CellPicture(ByVal Index As Integer, ByVal ColNum As Short) As stdole.StdPicture
            Set(ByVal value As stdole.StdPicture)
                MyBase.set_CellPicture(Index, ColNum, value)
            End Set
        End Property

        Public Shadows WriteOnly Property CellPictureH(ByVal Index As Integer, ByVal ColNum As Short) As Integer
            Set(ByVal value As Integer)
                MyBase.set_CellPictureH(Index, ColNum, value)
            End Set
        End Property

        Public Shadows WriteOnly Property ColumnText(ByVal ColNum As Short) As String
            Set(ByVal value As String)
                MyBase.set_ColumnText(ColNum, value)
            End Set
        End Property

        Public Shadows WriteOnly Property ColumnWidth(ByVal ColNum As Short) As Single
            Set(ByVal value As Single)
                MyBase.set_ColumnWidth(ColNum, value)
            End Set
        End Property

        Public Shadows WriteOnly Property ColumnMinWidth(ByVal ColNum As Short) As Single
            Set(ByVal value As Single)
                MyBase.set_ColumnMinWidth(ColNum, value)
            End Set
        End Property

        Public Shadows Property ColumnStyle(ByVal ColNum As Short) As SftTree.SftTreeColumnStyleConstants
            Get
                Return MyBase.get_ColumnStyle(ColNum)
            End Get
            Set(ByVal value As SftTree.SftTreeColumnStyleConstants)
                MyBase.set_ColumnStyle(ColNum, value)
            End Set
        End Property

        Public Shadows WriteOnly Property ColumnButtonRemainUp(ByVal ColNum As Short) As Boolean
            Set(ByVal value As Boolean)
                MyBase.set_ColumnButtonRemainUp(ColNum, value)
            End Set
        End Property

        Public Shadows Property ItemData(ByVal Index As Integer) As Integer
            Get
                Return MyBase.get_ItemData(Index)
            End Get
            Set(ByVal value As Integer)
                MyBase.set_ItemData(Index, value)
            End Set
        End Property

        Public Shadows WriteOnly Property ItemDataString(ByVal Index As Integer) As String
            Set(ByVal value As String)
                MyBase.set_ItemDataString(Index, value)
            End Set
        End Property

        Public Shadows Property ItemDataTag(ByVal Index As Integer) As Object
            Get
                Return MyBase.get_ItemDataTag(Index)
            End Get
            Set(ByVal value As Object)
                MyBase.set_ItemDataTag(Index, value)
            End Set
        End Property

        Public Shadows WriteOnly Property ItemExpand(ByVal Index As Integer) As Boolean
            Set(ByVal value As Boolean)
                MyBase.set_ItemExpand(Index, value)
            End Set
        End Property

        Public Shadows Property ItemLevel(ByVal Index As Integer) As Short
            Get
                Return MyBase.get_ItemLevel(Index)
            End Get
            Set(ByVal value As Short)
                MyBase.set_ItemLevel(Index, value)
            End Set
        End Property

        Public Shadows WriteOnly Property LabelPicture(ByVal Index As Integer) As stdole.StdPicture
            Set(ByVal value As stdole.StdPicture)
                MyBase.set_LabelPicture(Index, value)
            End Set
        End Property

        Public Shadows WriteOnly Property Selected(ByVal Index As Integer) As Boolean
            Set(ByVal value As Boolean)
                MyBase.set_Selected(Index, value)
            End Set
        End Property

    End Class

End Namespace
