' The add-in's own strings come from MultiLang.resources, keyed by the id's decimal text.
Public Class ResourceTests

    <Fact>
    Public Sub MlStringReadsTheTextOfAnId()
        Assert.Equal("Refresh the project trees", MLString.ml_string(8, ""))
        Assert.Equal("Multiple distinct texts for StringID=3 and LanguageID=7",
                     String.Format(MLString.ml_string(381, ""), 3, 7))
    End Sub

    <Fact>
    Public Sub UnknownIdGivesNothing()
        Assert.Null(MLString.ml_string(1, "Text is not used"))
    End Sub

End Class
