' Builds Jet OLE DB connection strings for an .mdb file, either shared read-write or read-only, as
' the Admin user with an empty password. Also provides helpers that search a recordset from its
' first row.
Option Strict On
Option Explicit On

Module modDbUtil

    Public Function MakeConnectString(ByVal MdbFile As String) As String
        MakeConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                            "Password=" & Chr(34) & Chr(34) & ";" & _
                            "User ID=Admin;" & _
                            "Data Source=" & MdbFile & ";Mode=Share Deny None"
    End Function

    Public Function MakeReadOnlyConnectString(ByVal MdbFile As String) As String
        MakeReadOnlyConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                    "Password=" & Chr(34) & Chr(34) & ";" & _
                                    "User ID=Admin;" & _
                                    "Data Source=" & MdbFile & ";Mode=Read"
    End Function

    Public Sub MoveFirst(ByVal rs As ADODB.Recordset)
        ' An empty recordset has BOF set, so MoveFirst is skipped for it.
        If rs.BOF = False Then rs.MoveFirst()
    End Sub

    Public Sub MoveFirstAndFind(ByVal rs As ADODB.Recordset, ByVal Condition As String)
        MoveFirst(rs)
        ' Find leaves the recordset at EOF when no row matches, which is the case callers test
        ' for.
        rs.Find(Condition)
    End Sub

End Module
