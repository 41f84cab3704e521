' Tests dialog logic by calling the forms' methods directly instead of showing them: refusal of
' licence keys, how frmSearch fills the shared SearchInfo and its history, and how
' frmChangeLanguage moves a language's rows in the project database. Each search test sets
' SearchInfo.SearchHistory first, since StoreSearchInfo changes that shared list. Only the
' language test needs an AddInSession, for CurrentProject and its database.
Imports System.Globalization

' Rules of the add-in's dialogs, driven without showing them. No valid licence key is ever made
' here: only keys that the check must refuse.
Public Class DialogTests

    <Fact>
    Public Sub LicenceEditorRefusesAWrongKeyAndLicensesNothing()
        Dim f As New frmLicenseEditor
        Assert.False(f.TryLicense("Jane Example", "12-345"))
        Assert.False(f.TryLicense("Jane Example", "ab-cd"))
        Assert.False(f.TryLicense("Jane Example", "99999999999-1"))
        Assert.False(IsLicensed)
        Assert.Equal(0, mLicenseCount)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub SearchOptionsFillSearchInfo()
        SearchInfo.SearchHistory = New ArrayList
        Dim f As New frmSearch
        f.cboText.Text = "Hello"
        f.chkCaseSensitive.Checked = True
        f.chkMatchFullString.Checked = True
        f.rbAllLanguages.Checked = True
        f.rbSourceCode.Checked = True
        f.StoreSearchInfo()
        Assert.True(SearchInfo.Valid)
        Assert.Equal("Hello", SearchInfo.SearchText)
        Assert.True(SearchInfo.CaseSensitive And SearchInfo.MatchFullString)
        Assert.Equal(enumSearchLanguages.slAllLanguages, SearchInfo.LanguageMode)
        Assert.Equal(enumSearchMode.smSourceCode, SearchInfo.SearchMode)
        ' With all languages chosen, SearchLangId is -1 rather than a language ID.
        Assert.Equal(-1, SearchInfo.SearchLangId)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub EmptySearchTextIsNoSearch()
        SearchInfo.SearchHistory = New ArrayList
        Dim f As New frmSearch
        f.cboText.Text = ""
        f.StoreSearchInfo()
        Assert.False(SearchInfo.Valid)
        Assert.Empty(SearchInfo.SearchHistory)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub RepeatedSearchTextMovesToTheTopOfTheHistory()
        SearchInfo.SearchHistory = New ArrayList From {"One", "Two"}
        Dim f As New frmSearch
        f.cboText.Text = "Two"
        f.StoreSearchInfo()
        ' "Two" was already in the history, so it moves to the front instead of being added twice.
        Assert.Equal(New Object() {"Two", "One"}, SearchInfo.SearchHistory.ToArray)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ChangingTheOriginalLanguageMovesItsRowsAndAttribute()
        Using s As New AddInSession
            ProjectDatabaseTests.OpenTemplateCopy(s)
            Dim Pdb As ADODB.Connection = CurrentProject.Pdb
            ' German 1031 is the original language here, stored as the NumValue of
            ' OriginalLanguage, with English 1033 as a second language.
            Pdb.Execute("INSERT INTO Languages VALUES (1031, 'German')")
            Pdb.Execute("INSERT INTO Languages VALUES (1033, 'English')")
            Pdb.Execute("INSERT INTO GeneralTexts VALUES (1, 1031, 'Hallo')")
            Pdb.Execute("INSERT INTO GeneralTexts VALUES (1, 1033, 'Hello')")
            Pdb.Execute("INSERT INTO GeneralAttributes VALUES ('OriginalLanguage', 'German', 1031)")
            Dim Lang As New MyCultureInfo(New CultureInfo(1031))
            Dim Austrian As New CultureInfo(3079)

            ' Changing 1031 to 3079 with True as the last argument replaces the German row in
            ' Languages with one named by Austrian.DisplayName, moves its GeneralTexts rows,
            ' updates OriginalLanguage and sets Lang's CultureInfo; the 1033 rows stay as they
            ' were.
            frmChangeLanguage.ChangeLanguageInPdb(Pdb, Lang, Austrian, True)

            Assert.Same(Austrian, Lang.CultureInfo)
            Assert.Equal(Austrian.DisplayName, Pdb.Execute("SELECT LanguageName FROM Languages WHERE LanguageID = 3079").Fields("LanguageName").Value)
            Assert.Equal("Hallo", Pdb.Execute("SELECT LanguageText FROM GeneralTexts WHERE LanguageID = 3079").Fields("LanguageText").Value)
            Assert.True(Pdb.Execute("SELECT * FROM Languages WHERE LanguageID = 1031").EOF)
            Assert.Equal("Hello", Pdb.Execute("SELECT LanguageText FROM GeneralTexts WHERE LanguageID = 1033").Fields("LanguageText").Value)
            Assert.Equal(3079, CInt(Pdb.Execute("SELECT NumValue FROM GeneralAttributes WHERE Name = 'OriginalLanguage'").Fields("NumValue").Value))
            CurrentProject.CloseDatabase()
        End Using
    End Sub

End Class
