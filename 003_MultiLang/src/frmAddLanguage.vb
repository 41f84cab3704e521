' Runs a modal dialog that adds a language to a project. AddLanguage fills the copy-from combo
' with the project's languages, shows the form, and after it closes reads Response and
' addedCulture to decide how the new language is initialised. The OK handler validates the chosen
' culture, may also add or substitute its parent culture, and registers the result through
' Languages.AddToPdb before closing. Captions are refreshed by ml_UpdateControls whenever
' LanguageChanged is raised.
Imports ADODB
Imports MLRuntime.MlRuntime
Imports System.Globalization
Imports System.Windows.Forms

Friend Class frmAddLanguage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reset to Cancel at the start of each AddLanguage call; only a successful btOk_Click sets OK,
    ''' so closing by any other route counts as cancel.
    ''' </summary>
    Private Response As DialogResult
    Private Project As clsProject
    Private rsLang As Recordset
    ''' <summary>
    ''' Set only when OK succeeds and read by AddLanguage after ShowDialog returns.
    ''' </summary>
    Private addedCulture As MyCultureInfo

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName
        ' Keeps the captions in step with the current UI language whenever LanguageChanged is
        ' raised.
        AddHandler LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Public Overloads Function AddLanguage(ByVal prj As clsProject, ByRef CopyCurrentToThisLangId As Integer) As DialogResult
        Response = DialogResult.Cancel

        ' -1 tells the caller not to copy current strings; it becomes the new LCID only when
        ' rbInitCurrent is chosen.
        CopyCurrentToThisLangId = -1
        Project = prj

        Dim culi As MyCultureInfo

        ' list all languages in the translate from
        With cboCopyFrom.Items
            .Clear()
            For Each culi In prj.Languages
                .Add(culi)
            Next culi
        End With

        ' current language in local database is default from combo
        cboCopyFrom.SelectedItem = prj.OriginalLanguage

        ' Each opening of the dialog starts with no initialisation selected.
        rbInitNone.Checked = True
        ShowDialog()

        Dim newCulture As MyCultureInfo
        Dim copyCulture As MyCultureInfo

        ' get desired language
        newCulture = addedCulture

        ' this code is going to be a mess :-(
        If Response = DialogResult.OK Then
            ' Copying current strings is left to the caller through the LCID, while copying from
            ' another language is done here. One INSERT…SELECT duplicates every GeneralTexts row
            ' of the source language under the new language id, so source rows with LanguageID
            ' 1031 reappear with LanguageID 1036 when 1036 is the new LCID.
            If rbInitCurrent.Checked Then
                CopyCurrentToThisLangId = newCulture.CultureInfo.LCID
            ElseIf rbInitLang.Checked Then
                copyCulture = cboCopyFrom.SelectedItem
                ' With no source selected nothing is copied, yet the result is still OK.
                If Not copyCulture Is Nothing Then
                    prj.Pdb.Execute("INSERT INTO GeneralTexts (StringID,LanguageID,LanguageText)    SELECT StringID," & CStr(newCulture.CultureInfo.LCID) & ",LanguageText      FROM GeneralTexts     WHERE LanguageID = " & CStr(copyCulture.CultureInfo.LCID))
                End If
            End If
        End If

        AddLanguage = Response
    End Function

    Private Sub CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbInitCurrent.CheckedChanged, rbInitLang.CheckedChanged, rbInitNone.CheckedChanged
        ' The combo is only usable when copying from another language.
        cboCopyFrom.Enabled = rbInitLang.Checked
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        Dim localCulture As MyCultureInfo
        Dim canLeave As Boolean = False

        localCulture = LangList.SelectedMyCulture
        If Not localCulture Is Nothing Then
            ' A language already in the project, matched by LCID, is refused with a warning and
            ' the dialog stays open.
            If Project.Languages.ExistsByLCID(localCulture.CultureInfo.LCID) Then
                clsMessage.ShowMessage(ml_string(304, "The selected language") &
                           ControlChars.NewLine & localCulture.CultureInfo.DisplayName & ControlChars.NewLine &
                           ml_string(305, "has already been added to the project."), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' A neutral culture needs no parent check.
                If localCulture.CultureInfo.IsNeutralCulture Then
                    canLeave = True
                Else
                    'we have selected a specific language, check that the parent is in the db
                    Dim parentCulture As CultureInfo = localCulture.CultureInfo.Parent
                    If Project.Languages.ExistsByLCID(parentCulture.LCID) Then
                        'found parent in datab, so lets pass
                        canLeave = True
                    Else
                        'parent isnt in the db, ask if the user should be added too
                        Dim dr As DialogResult = DialogResult.Cancel
                        Dim AddParentForm As frmAddParentCulture

                        Try
                            AddParentForm = New frmAddParentCulture
                            ' OK keeps the specific culture and also adds the parent, No replaces
                            ' the selection with the parent, and any other answer leaves canLeave
                            ' False so the dialog stays open.
                            dr = AddParentForm.ShowAddParentCulture(localCulture.CultureInfo.DisplayName,
                                                                    parentCulture.DisplayName)
                        Finally
                            AddParentForm.Dispose()
                            AddParentForm = Nothing
                        End Try

                        If dr = DialogResult.OK Then
                            Dim culi As MyCultureInfo

                            culi = New MyCultureInfo(parentCulture)
                            Project.Languages.AddToPdb(culi, Project.Pdb)
                            canLeave = True
                        ElseIf dr = DialogResult.No Then
                            localCulture = New MyCultureInfo(parentCulture)
                            canLeave = True
                        End If
                    End If
                End If
            End If
        End If

        ' addedCulture and Response must be set before Close, because AddLanguage reads them once
        ' ShowDialog returns.
        If canLeave = True Then
            Project.Languages.AddToPdb(localCulture, Project.Pdb)
            addedCulture = localCulture
            Response = DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Response = DialogResult.Cancel
        Close()
    End Sub

    Private Sub LangList_DoubleClick(ByVal sender As ctlLanguageList2, ByVal e As EventArgs) Handles LangList.DoubleClick
        ' A double-click runs the same validation as the OK button.
        btOk_Click(sender, e)
    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click
        Dim frmErr As frmError
        Try
            'Display context sensitive help
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            ' A help failure is shown in the error form rather than escaping the click handler.
            frmErr = New frmError
            frmErr.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub ml_UpdateControls()
        ' Each caption comes from ml_string by its numeric id, with the English text passed
        ' alongside.
        Text = ml_string(42, "Add Language")
        btCancel.Text = ml_string(43, "Cancel")
        btHelp.Text = ml_string(44, "Help")
        btOk.Text = ml_string(40, "OK")

        gbInit.Text = ml_string(46, "Initialisation")
        lblCopyFrom.Text = ml_string(47, "Copy from")
        lblNewLanguage.Text = ml_string(45, "Select the new language")
        rbInitCurrent.Text = ml_string(49, "Initialise from current text strings")
        rbInitLang.Text = ml_string(48, "Copy strings from another language")
        rbInitNone.Text = ml_string(50, "No initialisation")
    End Sub
End Class
