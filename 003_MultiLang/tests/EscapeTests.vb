' The escape rules of modEscape, which the source scan uses to compare C# and C++ literals with
' the texts in the database.
Public Class EscapeTests

    <Fact>
    Public Sub CSharpEscapesAreDecoded()
        Assert.Equal("a""b\c" & vbLf & "d" & vbTab, UnEscapeCS("a\""b\\c\nd\t"))
    End Sub

    <Fact>
    Public Sub UnknownCSharpEscapeIsDropped()
        Assert.Equal("ab", UnEscapeCS("a\qb"))
        Assert.Equal("a", UnEscapeCS("a\"))
    End Sub

    <Fact>
    Public Sub NumericEscapesAreReadInGroups()
        Assert.Equal(ChrW(&H4142) & "4", UnEscapeCS("\x41424"))
        Assert.Equal("A4", UnEscapeCPP("\1014"))
    End Sub

    <Fact>
    Public Sub CppEscapesAreDecoded()
        Assert.Equal("x" & vbCr & vbLf & "'y", UnEscapeCPP("x\r\n\'y"))
    End Sub

    <Fact>
    Public Sub AnyBackslashCountsAsEscape()
        Assert.True(ContainsEscapeCharacter("a\b"))
        Assert.False(ContainsEscapeCharacter("plain"))
    End Sub

End Class
