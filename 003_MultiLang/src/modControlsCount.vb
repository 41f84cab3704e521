' Caches a controls count and a line count per project item in a ComponentInfoCache table, working
' on a disconnected batch recordset. OpenControlsCountTable must run first: it creates the table
' if it is missing and loads every row. SavedControlsCount and CorrectControlsCount then read and
' change rows in memory. SaveControlsCountTable reconnects, writes all pending changes in one
' batch and closes the recordset.
Option Strict On
Option Explicit On

Imports EnvDTE

Module modControlsCount

    ''' <summary>
    ''' Defaults used when an item has no row yet.
    ''' </summary>
    Private Const DefaultControlsCount As Integer = 15
    Private Const DefaultLineCount As Integer = 400
    Private rsControlsCount As ADODB.Recordset
    Private cn As ADODB.Connection
    
    Public Sub CheckForControlsCountTable(ByVal Pdb As ADODB.Connection)
        Dim Cat As ADOX.Catalog
        Dim tb As ADOX.Table
        Dim ErrObj As Exception

        Cat = New ADOX.Catalog
        Cat.ActiveConnection = Pdb
        ' Looking up a missing table raises an error, which here means the table must be created.
        Try
            tb = Cat.Tables("ComponentInfoCache")
        Catch ErrObj
            tb = Nothing
        End Try
        If tb Is Nothing Then
            tb = New ADOX.Table
            tb.Name = "ComponentInfoCache"
            tb.Columns.Append("ProjectItem", ADOX.DataTypeEnum.adVarWChar, 255)
            tb.Columns.Append("ControlsCount", ADOX.DataTypeEnum.adInteger)
            tb.Columns.Append("LineCount", ADOX.DataTypeEnum.adInteger)
            ' ProjectItem is the primary key, so each item has at most one row.
            tb.Keys.Append("PK_ComponentInfoCache", ADOX.KeyTypeEnum.adKeyPrimary, "ProjectItem")
            Cat.Tables.Append(tb)
        End If
    End Sub

    Public Sub OpenControlsCountTable(ByVal Pdb As ADODB.Connection)
        CheckForControlsCountTable(Pdb)
        cn = Pdb
        rsControlsCount = New ADODB.Recordset()
        rsControlsCount.Open("SELECT * FROM ComponentInfoCache", cn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockBatchOptimistic)
        ' Detaching the connection keeps edits local until SaveControlsCountTable reattaches it.
        rsControlsCount.ActiveConnection = Nothing
    End Sub

    Public Sub SaveControlsCountTable()
        rsControlsCount.ActiveConnection = cn
        rsControlsCount.UpdateBatch()
        rsControlsCount.Close()
        rsControlsCount = Nothing
        cn = Nothing
    End Sub
    
    Public Function SavedControlsCount(ByVal ProjectItemName As String) As Integer
        ' Single quotes are doubled for the Find criterion, so Form'1 is searched as 'Form''1'.
        MoveFirstAndFind(rsControlsCount, "ProjectItem = '" & Replace(ProjectItemName, "'", "''") & "'")
        If rsControlsCount.EOF OrElse _
                (IsDBNull(rsControlsCount.Fields("ControlsCount").Value)) Then
            SavedControlsCount = DefaultControlsCount
        Else
            SavedControlsCount = CInt(rsControlsCount.Fields("ControlsCount").Value)
        End If
    End Function

    ''' <summary>
    ''' Stores CorrectValue for the item and returns how much it changed; an unknown item counts as
    ''' 15, so storing 20 returns 5. A new row also gets the default line count of 400.
    ''' </summary>
    Public Function CorrectControlsCount(ByVal ProjectItemName As String, ByVal CorrectValue As Integer) As Integer
        Dim OldValue As Integer
        
        MoveFirstAndFind(rsControlsCount, "ProjectItem = '" & Replace(ProjectItemName, "'", "''") & "'")
        If rsControlsCount.EOF Then
            OldValue = DefaultControlsCount
            rsControlsCount.AddNew()
            rsControlsCount.Fields("ProjectItem").Value = ProjectItemName
            rsControlsCount.Fields("LineCount").Value = DefaultLineCount
        Else
            OldValue = CInt(rsControlsCount.Fields("ControlsCount").Value)
        End If
        rsControlsCount.Fields("ControlsCount").Value = CorrectValue
        CorrectControlsCount = CorrectValue - OldValue
    End Function
End Module
