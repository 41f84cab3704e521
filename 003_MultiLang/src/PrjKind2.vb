''' <summary>
''' Project-kind GUID strings that the code generator compares with Project.Kind, alongside PrjKind,
''' to choose which language's syntax to emit.
''' </summary>
Public Class PrjKind2
    ' Microsoft Visual C++
    Public Const prjKindCpp As String = "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"
    Public Const prjKindSDECSharpProject As String = "{20D4826A-C6FA-45db-90F4-C717570B9F32}"
    Public Const prjKindSDEVBProject As String = "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}"
    Public Const prjKindVJSharpProject As String = "{E6FDF86B-F3D1-11D4-8576-0002A516ECE8}"

End Class
