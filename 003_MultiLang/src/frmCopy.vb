''' <summary>
''' Runs a modal dialog that reads and stores the copy options in the shared CopyInfo object: which
''' text to copy from, which language to copy to, and the scope. ShowCopyDialog first sets the
''' controls from CopyInfo, or from a language passed in by the caller, and then shows the form.
''' Only when the user confirms does it write the choices back. While the form is open, the
''' CheckedChanged and SelectedIndexChanged handlers keep the enabled states and the preview label
''' in step. They read a recordset of the selected string's translations that ShowCopyDialog opens
''' and always closes.
''' </summary>
Public Class frmCopy
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StringID is -1 when there is no single text, and pit is Nothing when there is no component;
    ''' both values turn the matching scope options off. The result is the DialogResult of
    ''' ShowDialog.
    ''' </summary>
    Public Function ShowCopyDialog(ByVal SelectedLang As MyCultureInfo, ByVal CurrentText As String, ByVal CurrentTab As enumTabNumbers, ByVal CurrentIndex As Integer, ByVal StringID As Integer, ByVal pit As EnvDTE.ProjectItem) As DialogResult
        Dim Lang As MyCultureInfo
        mCurrentText = CurrentText
        If StringID <> -1 Then
            ' Loads every translation row of this string once, so the From-language combo can
            ' preview a language's text by filtering instead of querying again.
            rsTexts = CurrentProject.Pdb.Execute("SELECT * FROM GeneralTexts WHERE StringID = " & StringID)
        End If

        'fill the 2 combo boxes
        MyCultureInfo.mNameMode = MyCultureInfo.enumCultureName.cnSystem
        ' Both combos must hold the languages before SelectedItem is set below.
        With cbFromLanguage.Items
            .Clear()
            For Each Lang In CurrentProject.Languages
                .Add(Lang)
            Next Lang
        End With
        With cbToLanguage.Items
            .Clear()
            For Each Lang In CurrentProject.Languages
                .Add(Lang)
            Next Lang
        End With

        If SelectedLang Is Nothing Then
            'set the copy mode
            Select Case CopyInfo.SourceSelect
                Case enumCopySelect.ctCurrentText
                    rbFromCurrent.Checked = True
                Case enumCopySelect.ctSelectedLang
                    rbFromSelected.Checked = True
                Case enumCopySelect.ctResources
                    rbFromResources.Checked = True
                Case enumCopySelect.ctAllLanguages
                    rbFromCurrent.Checked = True
            End Select

            ' Any exception from restoring the stored language is ignored, so the rest of the
            ' setup still runs.
            Try
                cbFromLanguage.SelectedItem = CopyInfo.SourceLang
            Catch
            End Try

            Select Case CopyInfo.DestSelect
                ' A destination of ctResources has no radio button of its own, so it shows as the
                ' current-text option.
                Case enumCopySelect.ctCurrentText, enumCopySelect.ctResources
                    rbToCurrent.Checked = True
                Case enumCopySelect.ctSelectedLang
                    rbToSelected.Checked = True
                Case enumCopySelect.ctAllLanguages
                    rbToAll.Checked = True
            End Select

            Try
                cbToLanguage.SelectedItem = CopyInfo.DestLang
            Catch
            End Try
        Else
            'coming from the advanced search dialog
            rbFromCurrent.Checked = True
            rbToSelected.Checked = True

            ' Setting SelectedItem here can raise cbFromLanguage_SelectedIndexChanged. The label
            ' it sets is then replaced by CurrentText below.
            cbFromLanguage.SelectedItem = SelectedLang
            cbToLanguage.SelectedItem = SelectedLang

        End If

        Select Case CopyInfo.Scope1
            ' For example, StringID = -1 and pit = Nothing with a stored csSingleText selects the
            ' project scope.
            Case enumCopyScope.csSingleText
                ' Single-text scope needs a StringID, otherwise the component scope is used
                ' instead, or the project scope when no component is given.
                If StringID <> -1 Then
                    rbScopeSingle.Checked = True
                ElseIf pit Is Nothing Then
                    rbScopeProject.Checked = True
                Else
                    rbScopeComponent.Checked = True
                End If
            Case enumCopyScope.csComponent
                If pit Is Nothing Then
                    rbScopeProject.Checked = True
                Else
                    rbScopeComponent.Checked = True
                End If
            Case enumCopyScope.csProject
                rbScopeProject.Checked = True
        End Select

        Select Case CopyInfo.Scope2
            Case enumSearchMode.smControls
                rbControls.Checked = True
            Case enumSearchMode.smSourceCode
                rbSourceCode.Checked = True
            Case enumSearchMode.smBoth
                rbBoth.Checked = True
        End Select

        'display the information about the current text and the current component
        lblSelectedText.Text = CurrentText
        If pit Is Nothing Then
            lblComponent.Text = ""
        Else
            lblComponent.Text = pit.Name
        End If

        'set the enable state of various controls
        cbFromLanguage.Enabled = rbFromSelected.Checked
        cbToLanguage.Enabled = rbToSelected.Checked

        rbScopeSingle.Enabled = (StringID <> -1)
        rbScopeComponent.Enabled = Not (pit Is Nothing)

        ' The second scope (controls, source code or both) is only for the wider scopes.
        gbMode.Enabled = Not rbScopeSingle.Checked
        rbControls.Enabled = Not rbScopeSingle.Checked
        rbSourceCode.Enabled = Not rbScopeSingle.Checked
        rbBoth.Enabled = Not rbScopeSingle.Checked

        'now ask the user and eventually apply the options
        ShowCopyDialog = ShowDialog()
        ' On Cancel, CopyInfo is left unchanged.
        If ShowCopyDialog = System.Windows.Forms.DialogResult.OK Then
            'set the new values
            If rbFromCurrent.Checked Then
                CopyInfo.SourceSelect = enumCopySelect.ctCurrentText
            ElseIf rbFromSelected.Checked Then
                CopyInfo.SourceSelect = enumCopySelect.ctSelectedLang
                ' SelectedItem can be Nothing if no language was chosen, and that Nothing is
                ' stored as is.
                CopyInfo.SourceLang = CType(cbFromLanguage.SelectedItem, MyCultureInfo)
            ElseIf rbFromResources.Checked Then
                CopyInfo.SourceSelect = enumCopySelect.ctResources
            End If

            If rbToCurrent.Checked Then
                CopyInfo.DestSelect = enumCopySelect.ctCurrentText
            ElseIf rbToAll.Checked Then
                CopyInfo.DestSelect = enumCopySelect.ctAllLanguages
            ElseIf rbToSelected.Checked Then
                CopyInfo.DestSelect = enumCopySelect.ctSelectedLang
                CopyInfo.DestLang = CType(cbToLanguage.SelectedItem, MyCultureInfo)
            End If

            If rbScopeSingle.Checked Then
                CopyInfo.Scope1 = enumCopyScope.csSingleText
            ElseIf rbScopeComponent.Checked Then
                CopyInfo.Scope1 = enumCopyScope.csComponent
            ElseIf rbScopeProject.Checked Then
                CopyInfo.Scope1 = enumCopyScope.csProject
            End If

            If rbControls.Checked Then
                CopyInfo.Scope2 = enumSearchMode.smControls
            ElseIf rbSourceCode.Checked Then
                CopyInfo.Scope2 = enumSearchMode.smSourceCode
            ElseIf rbBoth.Checked Then
                CopyInfo.Scope2 = enumSearchMode.smBoth
            End If

            ' These values record where the copy was started, and ComponentName is "" when no
            ' component was passed.
            CopyInfo.CurrentTab = CurrentTab
            CopyInfo.CurrentIndex = CurrentIndex
            CopyInfo.StringID = StringID
            CopyInfo.ComponentName = lblComponent.Text
        End If
        ' Runs for both OK and Cancel, so the recordset opened above never outlives the dialog.
        If Not (rsTexts Is Nothing) Then rsTexts.Close()
        rsTexts = Nothing
    End Function

    ''' <summary>
    ''' Mirrors the initial enabling in ShowCopyDialog whenever the single-text option changes.
    ''' </summary>
    Private Sub rbScopeSingle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbScopeSingle.CheckedChanged
        gbMode.Enabled = Not rbScopeSingle.Checked
        rbControls.Enabled = Not rbScopeSingle.Checked
        rbSourceCode.Enabled = Not rbScopeSingle.Checked
        rbBoth.Enabled = Not rbScopeSingle.Checked
    End Sub

    Private Sub rbFromSelected_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFromSelected.CheckedChanged
        cbFromLanguage.Enabled = rbFromSelected.Checked
        If rbFromSelected.Checked Then
            ' Refreshes the preview for the language already in the combo, because choosing this
            ' option does not change the combo's index.
            cbFromLanguage_SelectedIndexChanged(sender, e)
        End If
    End Sub

    Private Sub rbToSelected_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbToSelected.CheckedChanged
        cbToLanguage.Enabled = rbToSelected.Checked
    End Sub

    Private Sub cbFromLanguage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFromLanguage.SelectedIndexChanged
        Dim Lang As MyCultureInfo

        ' With no language or no recordset (StringID was -1), the preview falls back to the text
        ' passed in.
        If cbFromLanguage.SelectedItem Is Nothing OrElse rsTexts Is Nothing Then
            lblSelectedText.Text = mCurrentText
        Else
            Lang = CType(cbFromLanguage.SelectedItem, MyCultureInfo)
            ' The filter narrows the rows to one language by its LCID, and the first matching row
            ' is shown. If there is no row for that language, EOF is true and the current text is
            ' shown instead.
            rsTexts.Filter = "LanguageID = " & Lang.CultureInfo.LCID
            If Not rsTexts.EOF Then
                lblSelectedText.Text = CStr(rsTexts.Fields("LanguageText").Value)
            Else
                lblSelectedText.Text = mCurrentText
            End If
        End If
    End Sub

    Private Sub rbFromCurrent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFromCurrent.CheckedChanged
        If rbFromCurrent.Checked Then lblSelectedText.Text = mCurrentText
    End Sub

    Private Sub rbFromResources_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFromResources.CheckedChanged
        ' Resources have no preview text, so the label is cleared.
        If rbFromResources.Checked Then lblSelectedText.Text = ""
    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click
        Try
            ' Any failure opening help is reported through frmError instead of escaping the click
            ' handler.
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim frmE As New frmError
            frmE.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Holds rows only while ShowCopyDialog is running; it is Nothing otherwise.
    ''' </summary>
    Private rsTexts As ADODB.Recordset
    Private mCurrentText As String

    ''' <summary>
    ''' Fills each caption through ml_string with a numeric key and a default text. Keys 78, 81 and
    ''' 82 are each reused, so those pairs of controls always show the same caption.
    ''' </summary>
    Private Sub ml_UpdateControls()
        Me.Text = ml_string(78, "Copy Texts")
        btCancel.Text = ml_string(43, "Cancel")
        btCopy.Text = ml_string(92, "Copy")
        btHelp.Text = ml_string(44, "Help")
        gbFrom.Text = ml_string(79, "From")
        gbMode.Text = ml_string(89, "Scope (2)")
        gbScope.Text = ml_string(85, "Scope (1)")
        gbTo.Text = ml_string(83, "To")
        Label1.Text = ml_string(78, "Copy Texts")
        rbBoth.Text = ml_string(91, "Both")
        rbControls.Text = ml_string(25, "Controls")
        rbFromCurrent.Text = ml_string(82, "Current texts in the project")
        rbFromResources.Text = ml_string(80, "Resources")
        rbFromSelected.Text = ml_string(81, "Selected Language")
        rbScopeComponent.Text = ml_string(86, "Selected component")
        rbScopeProject.Text = ml_string(87, "Complete project")
        rbScopeSingle.Text = ml_string(88, "Selected text only")
        rbSourceCode.Text = ml_string(90, "Source code")
        rbToAll.Text = ml_string(84, "All Languages")
        rbToCurrent.Text = ml_string(82, "Current texts in the project")
        rbToSelected.Text = ml_string(81, "Selected Language")
    End Sub
End Class
