''' <summary>
''' Edits the global SearchInfo. The caller searches right after the dialog whenever
''' SearchInfo.Valid is set, so only OK with a search text sets it.
''' </summary>
Public Class frmSearch

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ml_UpdateControls()
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

        ' SearchInfo is a Structure in a module field, so it is read and written in place.
        cboText.Items.AddRange(SearchInfo.SearchHistory.ToArray)
        ' Set after AddRange, so the last search text shows in the edit box even if the history
        ' lacks it.
        cboText.Text = SearchInfo.SearchText
        chkCaseSensitive.Checked = SearchInfo.CaseSensitive
        chkMatchFullString.Checked = SearchInfo.MatchFullString
        chkIgnoreAndSigns.Checked = SearchInfo.IgnoreAndSigns
        chkSearchHidden.Checked = SearchInfo.SearchHidden
        If Not CurrentProject Is Nothing Then
            For Each Lang As MyCultureInfo In CurrentProject.Languages
                cboLanguage.Items.Add(Lang)
                ' The language searched last, matched by LCID, is preselected.
                If Lang.CultureInfo.LCID = SearchInfo.SearchLangId Then cboLanguage.SelectedItem = Lang
            Next
            ' Otherwise the first language is taken, so a stored LCID that is no longer in the
            ' project falls back to it. With no project or no languages, nothing is selected.
            If cboLanguage.SelectedIndex < 0 AndAlso cboLanguage.Items.Count > 0 Then cboLanguage.SelectedIndex = 0
        End If
        ' Each radio button is checked only if it matches the stored mode. A mode that matches
        ' none leaves all four unchecked, which StoreSearchInfo then saves as
        ' slAllLanguagesAndCurrentText.
        rbCurrentText.Checked = (SearchInfo.LanguageMode = enumSearchLanguages.slCurrentText)
        rbSelectedLanguage.Checked = (SearchInfo.LanguageMode = enumSearchLanguages.slSelectedLanguage)
        rbAllLanguages.Checked = (SearchInfo.LanguageMode = enumSearchLanguages.slAllLanguages)
        rbAllLanguagesAndCurrentText.Checked = (SearchInfo.LanguageMode = enumSearchLanguages.slAllLanguagesAndCurrentText)
        ' The scope works the same way: an unmatched SearchMode leaves all three unchecked and is
        ' stored as smBoth.
        rbControls.Checked = (SearchInfo.SearchMode = enumSearchMode.smControls)
        rbSourceCode.Checked = (SearchInfo.SearchMode = enumSearchMode.smSourceCode)
        rbBoth.Checked = (SearchInfo.SearchMode = enumSearchMode.smBoth)
        ' Set here too, because the CheckedChanged handler runs only when the check actually
        ' changes.
        cboLanguage.Enabled = rbSelectedLanguage.Checked
    End Sub

    ''' <summary>
    ''' Copies the options into SearchInfo. An empty text leaves Valid False, so nothing is
    ''' searched; a new text goes to the top of the history.
    ''' </summary>
    Friend Sub StoreSearchInfo()
        SearchInfo.SearchText = cboText.Text
        SearchInfo.CaseSensitive = chkCaseSensitive.Checked
        SearchInfo.MatchFullString = chkMatchFullString.Checked
        SearchInfo.IgnoreAndSigns = chkIgnoreAndSigns.Checked
        SearchInfo.SearchHidden = chkSearchHidden.Checked
        If rbCurrentText.Checked Then
            SearchInfo.LanguageMode = enumSearchLanguages.slCurrentText
        ElseIf rbSelectedLanguage.Checked Then
            SearchInfo.LanguageMode = enumSearchLanguages.slSelectedLanguage
        ElseIf rbAllLanguages.Checked Then
            SearchInfo.LanguageMode = enumSearchLanguages.slAllLanguages
        Else
            SearchInfo.LanguageMode = enumSearchLanguages.slAllLanguagesAndCurrentText
        End If
        If cboLanguage.SelectedItem Is Nothing Then
            ' -1 marks no language, because no project was open or the project has no languages.
            SearchInfo.SearchLangId = -1
        Else
            SearchInfo.SearchLangId = CType(cboLanguage.SelectedItem, MyCultureInfo).CultureInfo.LCID
        End If
        If rbControls.Checked Then
            SearchInfo.SearchMode = enumSearchMode.smControls
        ElseIf rbSourceCode.Checked Then
            SearchInfo.SearchMode = enumSearchMode.smSourceCode
        Else
            SearchInfo.SearchMode = enumSearchMode.smBoth
        End If
        SearchInfo.Valid = (SearchInfo.SearchText.Length > 0)
        If SearchInfo.Valid Then
            ' Removing first keeps the history free of duplicates. Example: the history "b", "a"
            ' with the search text "a" becomes "a", "b".
            SearchInfo.SearchHistory.Remove(SearchInfo.SearchText)
            SearchInfo.SearchHistory.Insert(0, SearchInfo.SearchText)
        End If
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        ' The options are written only on OK; Cancel leaves SearchInfo as it was, apart from
        ' Valid.
        StoreSearchInfo()
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Closing by the title bar also ends with a result other than OK, so it clears Valid just as
    ''' Cancel does.
    ''' </summary>
    Private Sub frmSearch_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' The caller searches after the dialog whenever Valid is set; Cancel searches nothing.
        If DialogResult <> DialogResult.OK Then SearchInfo.Valid = False
    End Sub

    Private Sub rbSelectedLanguage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSelectedLanguage.CheckedChanged
        ' The language box can be used only while searching one selected language.
        cboLanguage.Enabled = rbSelectedLanguage.Checked
    End Sub

    Private Sub ml_UpdateControls()
        Text = ml_string(730, "Search")
        lblText.Text = ml_string(731, "Find what:")
        chkCaseSensitive.Text = ml_string(732, "Match case")
        chkMatchFullString.Text = ml_string(733, "Match whole text")
        ' The doubled && shows a single & on the checkbox, since a single & marks a mnemonic.
        chkIgnoreAndSigns.Text = ml_string(734, "Ignore && signs")
        chkSearchHidden.Text = ml_string(735, "Search hidden texts")
        gbLanguages.Text = ml_string(736, "Texts")
        rbCurrentText.Text = ml_string(737, "Current text")
        rbSelectedLanguage.Text = ml_string(738, "Language")
        rbAllLanguages.Text = ml_string(739, "All languages")
        rbAllLanguagesAndCurrentText.Text = ml_string(740, "All languages and current text")
        gbScope.Text = ml_string(741, "Look in")
        rbControls.Text = ml_string(742, "Controls")
        rbSourceCode.Text = ml_string(743, "Source code")
        rbBoth.Text = ml_string(744, "Both")
        btOk.Text = ml_string(40, "OK")
        btCancel.Text = ml_string(43, "Cancel")
    End Sub
End Class
