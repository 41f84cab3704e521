' Looks up localized strings by numeric ID in the assembly's MultiLang resource table, using the
' ID's decimal text as the key, so 42 reads the entry named "42".
Imports System.Resources

Module MLString
    Public ResMgr As ResourceManager = New ResourceManager(System.Reflection.Assembly.GetExecutingAssembly().GetName().Name & ".MultiLang", System.Reflection.Assembly.GetExecutingAssembly())

    Public Function ml_string(ByVal StringID As Integer, Optional ByVal Text As String = "") As String
        Dim ret As String

        ret = MLString.ResMgr.GetString(StringID.ToString)
        ml_string = ret
    End Function

    Public Function ml_resource(ByVal StringID As Integer) As String
        Dim ret As String

        ret = MLString.ResMgr.GetString(StringID.ToString)
        ml_resource = ret
    End Function
End Module
