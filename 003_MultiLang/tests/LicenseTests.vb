' The licence rules of modLicenseCalc. No valid key is ever made here: only keys that the
' check must refuse.
Public Class LicenseTests

    <Fact>
    Public Sub MadeUpOwnerAndKeyGiveNoLicence()
        Assert.Equal(0, CalcLicenseCount("Jane Example", UnformatKey("12-345")))
    End Sub

    <Fact>
    Public Sub KeyWithoutTwoPartsUnformatsToZero()
        Assert.Equal(0L, UnformatKey("12345"))
        Assert.Equal(0L, UnformatKey("1-2-3"))
    End Sub

    <Fact>
    Public Sub KeyPartsAreJoinedAsHighAndLowWord()
        Assert.Equal(65536L * 3 + 7, UnformatKey("3-7"))
    End Sub

    <Fact>
    Public Sub NonNumericKeyPartThrows()
        Assert.Throws(Of InvalidCastException)(Function() UnformatKey("ab-cd"))
    End Sub

End Class
