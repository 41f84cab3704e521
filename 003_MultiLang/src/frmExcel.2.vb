' Runs a step-by-step dialog that imports language columns from an Excel workbook into the current
' project or exports them to one, driving Excel through late-bound automation. ShowExcelDialog
' resets the per-call state, starts Excel under the en-US culture, shows the form modally, then
' closes any open workbook, quits Excel and restores the thread culture. Next and Back move
' between five panels through GetNextStep and GetPrevStep, with OkToGotoNextStep gating forward
' moves and SetStep swapping panels and loading worksheet names and the language list. ExcelApp,
' ExcelWorkbook, WorksheetsReadFromFile and InitLanguageDone are shared across these steps, so
' each step builds on what earlier steps loaded.
Imports EnvDTE

Partial Public Class frmExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stacks Panel2 to Panel5 exactly over Panel1 and sizes the client area so btFinish sits one
    ''' margin from the right and bottom edges; with Panel1.Left = 8 and btFinish at left 400, width
    ''' 75, top 300, height 23, the client size becomes 483 x 331.
    ''' </summary>
    Private Sub AdjustFormSize()
        Dim margin As Integer

        ' Panel1's left offset serves as the one margin for both the panel origin and the space
        ' around btFinish.
        margin = Panel1.Left
        Panel2.SetBounds(margin, margin, Panel1.Width, Panel1.Height)
        Panel3.SetBounds(margin, margin, Panel1.Width, Panel1.Height)
        Panel4.SetBounds(margin, margin, Panel1.Width, Panel1.Height)
        Panel5.SetBounds(margin, margin, Panel1.Width, Panel1.Height)

        Me.SetClientSizeCore(btFinish.Left + btFinish.Width + margin, btFinish.Top + btFinish.Height + margin)
    End Sub

    'This is the function that should be called from the Addin object to display the Excel import/export dialog.
    '
    'PARAMETERS:
    '   IsLicensed - Boolean indicating if user has a license
    '   OutputPane - Pane for outputting status information
    '   LanguageAdded - Reference to boolean for returning if any language was added
    '                       True if a language was impored
    '
    'RETURN:
    '   vbOK if worksheet(s) was imported
    '   vbCancel if the dialog was cancelled or no worksheets were imported
    Public Function ShowExcelDialog(ByVal IsLicensed As Boolean, ByVal OutputPane As EnvDTE.OutputWindowPane, ByRef LanguageAdded As Boolean) As DialogResult
        Dim usCulture As System.Globalization.CultureInfo
        Dim savedCulture As System.Globalization.CultureInfo

        ' Resets the results on every call so a reused form does not keep an earlier outcome;
        ' Response stays Cancel unless an import is started.
        Response = DialogResult.Cancel
        mLangAdded = False
        mIsLicensed = IsLicensed
        mOutputPane = OutputPane
        NewFile = True
        ' An empty value differs from any file name, so the first visit to the worksheet step
        ' always reads the file.
        WorksheetsReadFromFile = ""

        InitLanguageDone = False

        'Always create workbooks in US english
        savedCulture = System.Threading.Thread.CurrentThread.CurrentCulture
        ' The culture object is created outside the Try, but the saved culture is restored in
        ' Finally even if starting Excel or the dialog throws.
        usCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-Us")
        Try
            ' This culture change forces the application version of excel to the correct language, independent of the current thread culture'
            System.Threading.Thread.CurrentThread.CurrentCulture = usCulture

            ' Any failure from CreateObject is caught and treated like a missing Excel, so it
            ' leads to the message below instead of an error.
            Try
                'Start Excel and get Application object
                ExcelApp = CreateObject("Excel.Application")

            Catch
                ExcelApp = Nothing
            End Try

            ' Without Excel the form is never shown and the function returns Cancel with
            ' LanguageAdded False.
            If ExcelApp Is Nothing Then
                clsMessage.ShowMessage(ml_string(324, "Unable to start Excel.") & vbCrLf & ml_string(325, "Excel must be installed to perform Excel Import or Export."), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                'Add filename to use
                Dim cp As String
                cp = CurrentProject.Project.FullName
                ' Builds the default workbook path from the project file, replacing its extension;
                ' C:\Src\App\App.vbproj becomes C:\Src\App\App.xls.
                cp = System.IO.Path.GetDirectoryName(cp) & "\" & System.IO.Path.GetFileNameWithoutExtension(cp) & ".xls"
                txtFilename.Text = cp
                ' Shows the first panel and sets the button states before the form appears.
                SetStep(enumSteps.stepDirection)

                ' Blocks until the form is closed by Cancel, Finish or the window's close box.
                Me.ShowDialog()

                ' SetStep can leave a workbook open; Close(False) shuts it without saving pending
                ' changes.
                If Not ExcelWorkbook Is Nothing Then
                    ExcelWorkbook.Close(False)
                    ExcelWorkbook = Nothing
                End If

                'Release Excel
                ExcelApp.Quit()
                ExcelApp = Nothing
            End If

        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = savedCulture
        End Try

        ' Hands the flag back through the ByRef parameter to the caller.
        LanguageAdded = mLangAdded
        ShowExcelDialog = Response

    End Function

    ''' <summary>
    ''' Closing leaves Response as it is, so it reports Cancel unless an import was started.
    ''' </summary>
    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Try
            Me.Close()

        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Finish only closes the form; SetStep keeps it disabled until the progress step, and there it
    ''' stays off until btStart has run.
    ''' </summary>
    Private Sub btFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFinish.Click
        'Here so we can get an enter event on the last page.
        Try
            Me.Close()

        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' The move happens only when the current step validates, and SetStep then re-evaluates the
    ''' buttons for the new step.
    ''' </summary>
    Private Sub btNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNext.Click
        Try
            If OkToGotoNextStep() Then
                SetStep(GetNextStep())
            End If

        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Going back needs no validation; on the first step GetPrevStep returns the same step.
    ''' </summary>
    Private Sub btBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBack.Click
        Try
            SetStep(GetPrevStep())

        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click
        Try
            ' Opens the add-in help file at the keyword assigned to this form in HelpProvider1.
            System.Windows.Forms.Help.ShowHelp(Me, _
            AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))

        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Fixed forward order direction, file, worksheet, languages, progress; progress maps to itself
    ''' and any other value restarts at direction.
    ''' </summary>
    Private Function GetNextStep() As enumSteps
        Select Case CurrentStep
            Case enumSteps.stepDirection
                GetNextStep = enumSteps.stepFile
            Case enumSteps.stepFile
                GetNextStep = enumSteps.stepWorksheet
            Case enumSteps.stepWorksheet
                GetNextStep = enumSteps.stepLanguages
            Case enumSteps.stepLanguages
                GetNextStep = enumSteps.stepProgress
            Case enumSteps.stepProgress
                GetNextStep = enumSteps.stepProgress
            Case Else
                GetNextStep = enumSteps.stepDirection
        End Select

    End Function

    ''' <summary>
    ''' Reverse of GetNextStep; direction maps to itself so Back never leaves the first step.
    ''' </summary>
    Private Function GetPrevStep() As enumSteps
        Select Case CurrentStep
            Case enumSteps.stepDirection
                GetPrevStep = enumSteps.stepDirection
            Case enumSteps.stepFile
                GetPrevStep = enumSteps.stepDirection
            Case enumSteps.stepWorksheet
                GetPrevStep = enumSteps.stepFile
            Case enumSteps.stepLanguages
                GetPrevStep = enumSteps.stepWorksheet
            Case enumSteps.stepProgress
                GetPrevStep = enumSteps.stepLanguages
            Case Else
                GetPrevStep = enumSteps.stepDirection
        End Select
    End Function

    Private Function OkToGotoNextStep() As Boolean
        Dim i As Integer

        ' Starts False, so any step without a rule, including progress, reports False.
        OkToGotoNextStep = False

        Select Case CurrentStep
            Case enumSteps.stepDirection
                ' One of the two direction options must be selected.
                OkToGotoNextStep = optExport.Checked Or optImport.Checked
            Case enumSteps.stepFile
                ' An empty name always fails; import also needs the file to exist, while export
                ' accepts any non-empty name.
                If txtFilename.Text <> "" Then
                    If optImport.Checked Then
                        'Import needs to have the file to exist
                        If System.IO.File.Exists(txtFilename.Text) Then
                            OkToGotoNextStep = True
                        End If
                    Else
                        'If we are exporting, we do not check
                        OkToGotoNextStep = True
                    End If
                End If
            Case enumSteps.stepWorksheet
                ' On import the combo is a drop-down list, so a non-empty text means an existing
                ' sheet was chosen.
                OkToGotoNextStep = cboWorksheet.Text <> ""
            Case enumSteps.stepLanguages
                With stLanguages
                    ' Passes as soon as one language has ItemDataTag True; an empty list fails.
                    For i = 0 To .ListCount - 1
                        If .ItemDataTag(i) = True Then
                            OkToGotoNextStep = True
                            Exit For
                        End If
                    Next
                End With

            Case enumSteps.stepProgress
                'Nothing here

        End Select
    End Function

    ''' <summary>
    ''' Shows the panel for NewStep, loads the data that step needs, and then refreshes Back, Next
    ''' and Finish.
    ''' </summary>
    Private Sub SetStep(ByVal NewStep As enumSteps)
        Dim ws As Object
        Dim bFound As Boolean
        Dim temp As String

        CurrentStep = NewStep
        Select Case CurrentStep
            Case enumSteps.stepDirection
                Panel1.BringToFront()
            Case enumSteps.stepFile
                Panel2.BringToFront()
            Case enumSteps.stepWorksheet
                Panel3.BringToFront()
            Case enumSteps.stepLanguages
                Panel4.BringToFront()
            Case enumSteps.stepProgress
                Panel5.BringToFront()
        End Select

        ' Back is disabled on the direction step.
        btBack.Enabled = CurrentStep > enumSteps.stepDirection

        Select Case CurrentStep
            Case enumSteps.stepDirection
                'Nothing here
            Case enumSteps.stepFile
                'Nothing here
            Case enumSteps.stepWorksheet
                ' Re-reads the file only when its name changed since the last read; switching the
                ' direction option also clears WorksheetsReadFromFile, which forces a re-read.
                If WorksheetsReadFromFile <> txtFilename.Text Then
                    If System.IO.File.Exists(txtFilename.Text) Then
                        NewFile = False
                    Else
                        NewFile = True
                    End If

                    ' The project name is the worksheet name looked for on import and offered by
                    ' default on export.
                    temp = CurrentProject.Project.Name

                    ' Closes the previously opened workbook without saving before another may be
                    ' opened.
                    If Not ExcelWorkbook Is Nothing Then
                        ExcelWorkbook.Close(False)
                        ExcelWorkbook = Nothing
                    End If

                    ' The language list is built from the workbook, so it must be rebuilt after
                    ' the workbook changes.
                    InitLanguageDone = False

                    ' Import allows only existing sheets, while export also lets the user type a
                    ' new sheet name.
                    If optImport.Checked Then
                        cboWorksheet.DropDownStyle = ComboBoxStyle.DropDownList
                    Else
                        cboWorksheet.DropDownStyle = ComboBoxStyle.DropDown
                    End If

                    With cboWorksheet.Items
                        .Clear()
                        If Not NewFile Then
                            ' The workbook stays open in ExcelWorkbook for the language step and
                            ' the later import or export; ShowExcelDialog closes it at the end.
                            ExcelWorkbook = ExcelApp.Workbooks.Open(txtFilename.Text)
                            bFound = False
                            For Each ws In ExcelWorkbook.Worksheets
                                .Add(ws.Name)
                                ' bFound records whether any sheet carries the project name.
                                If ws.Name = temp Then
                                    bFound = True
                                End If
                            Next
                        End If
                    End With

                    If optImport.Checked Then
                        ' For import the file step already required an existing file, so this
                        ' message appears only if the file vanished in between.
                        If NewFile Then
                            clsMessage.ShowMessage(ml_string(326, "File does not exist."), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            ' The project-name button is enabled only when a matching sheet
                            ' exists.
                            btUseProjectName.Enabled = bFound
                            If bFound Then
                                cboWorksheet.Text = temp
                            Else
                                clsMessage.ShowMessage(ml_string(327, "The file does not contain a worksheet with the") & vbCrLf & ml_string(328, "same name as the .NET project."), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    Else
                        ' Export prefills the project name whether or not such a sheet already
                        ' exists.
                        cboWorksheet.Text = temp
                        btUseProjectName.Enabled = True
                    End If

                    ' Remembers which file filled the list so returning to this step does not
                    ' reopen it.
                    WorksheetsReadFromFile = txtFilename.Text
                End If
            Case enumSteps.stepLanguages
                ' Built once per loaded workbook; InitLanguageDone is cleared at the start of
                ' ShowExcelDialog and whenever the worksheet list is re-read.
                If Not InitLanguageDone Then
                    If optImport.Checked Then
                        InitLanguageListForImport()
                    Else
                        InitLanguageListForExport()
                    End If
                    InitLanguageDone = True
                End If
            Case enumSteps.stepProgress
                'Nothing here
        End Select

        ' Next works on every step except progress; there Finish follows OkToGotoNextStep, which
        ' is False for progress, so Finish starts disabled until btStart runs.
        If CurrentStep <> enumSteps.stepProgress Then
            btNext.Enabled = OkToGotoNextStep()
            btFinish.Enabled = False
        Else
            btNext.Enabled = False
            btFinish.Enabled = OkToGotoNextStep()
        End If
    End Sub

    Private Sub optExport_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optExport.CheckedChanged
        Try
            ' Only the option that became checked acts, so the paired handler for the unchecked
            ' option does nothing.
            If optExport.Checked Then
                btNext.Enabled = OkToGotoNextStep()
                lblTitle2.Text = ml_string(329, "Excel Export")
                lblTitle3.Text = ml_string(329, "Excel Export")
                lblTitle4.Text = ml_string(329, "Excel Export")
                lblTitle5.Text = ml_string(329, "Excel Export")
                ' Forces the worksheet step to re-read the file, since the combo style and checks
                ' differ by direction.
                WorksheetsReadFromFile = ""
                btStart.Text = ml_string(330, "Start Export")
            End If

        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the export handler, setting the import titles and button caption.
    ''' </summary>
    Private Sub optImport_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optImport.CheckedChanged
        Try
            If optImport.Checked Then
                btNext.Enabled = OkToGotoNextStep()
                lblTitle2.Text = ml_string(331, "Excel Import")
                lblTitle3.Text = ml_string(331, "Excel Import")
                lblTitle4.Text = ml_string(331, "Excel Import")
                lblTitle5.Text = ml_string(331, "Excel Import")
                WorksheetsReadFromFile = ""
                btStart.Text = ml_string(332, "Start Import")
            End If

        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub btBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowse.Click
        Dim DlgRes As DialogResult

        'Browse for file to load
        Try
            With dlgExcelFile
                .FileName = txtFilename.Text
                If optImport.Checked Then
                    ' Import browsing accepts only existing files, while export may name a new
                    ' file.
                    .CheckFileExists = True
                Else
                    .CheckFileExists = False
                End If
                DlgRes = .ShowDialog()
                ' On Cancel the file name box keeps its old text.
                If DlgRes = DialogResult.OK Then
                    txtFilename.Text = .FileName
                    btNext.Enabled = OkToGotoNextStep()
                End If
            End With

        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the language list from the project's languages, storing each LCID in ItemData, showing
    ''' the checked image in column 0 and setting ItemDataTag True.
    ''' </summary>
    Private Sub InitLanguageListForExport()
        Dim sicLang As MyCultureInfo
        Dim idx As Integer

        'Fill the sfTree with the list of project languages
        With Me.stLanguages
            'Clear out the language list
            .BulkUpdate = True
            ' BulkUpdate is set True before clearing and back to False once all items are added.
            .Clear()

            'Fill the language list:
            For Each sicLang In CurrentProject.Languages
                'First add the display name of the language.
                idx = .AddItem(sicLang.CultureInfo.DisplayName)

                'Set the ItemData to the LCID
                .ItemData(idx) = sicLang.CultureInfo.LCID

                'Set the falg in the first column
                .CellPicture(idx, 0) = OLECvt.ToOLEPic(ilForStWorksheet.Images(enumImages.imChecked))

                'Initialze ItemDataTag to True
                .ItemDataTag(idx) = True
            Next
            .BulkUpdate = False
        End With

    End Sub

    ''' <summary>
    ''' Collects languages from the header rows of every worksheet: from column 2 on, row 1 holds
    ''' the language name and row 2 a numeric LCID; columns with a non-numeric row 2 are skipped.
    ''' </summary>
    Private Sub InitLanguageListForImport()
        Dim sheet As Object
        Dim colIndex As Integer
        Dim lcid As Integer
        Dim langName As String
        Dim isLangValue As String
        Dim hit As Integer

        'Get Languages from Columns
        Dim noRows As Integer

        'Clear out the language list
        With stLanguages
            .BulkUpdate = True
            .Clear()
            For Each sheet In ExcelWorkbook.Worksheets
                With sheet.UsedRange
                    ' Despite its name, noRows counts the used columns.
                    noRows = .Columns.Count
                    For colIndex = 2 To noRows
                        'Check for Norm-LCID number
                        isLangValue = .Cells(2, colIndex).Text
                        If IsNumeric(isLangValue) Then
                            lcid = .Cells(2, colIndex).Value
                            langName = .Cells(1, colIndex).Value

                            'Check for language already handled
                            If stLanguages.ListCount = 0 Then
                                hit = -1
                            Else
                                hit = stLanguages.FindItemData(0, lcid)
                            End If

                            'Add Language to language listview
                            If hit = -1 Then
                                hit = stLanguages.AddItem(langName)
                                stLanguages.ItemData(hit) = lcid
                                stLanguages.CellPicture(hit, 0) = OLECvt.ToOLEPic(ilForStWorksheet.Images(enumImages.imChecked))

                                'Initialze ItemDataTag to True
                                stLanguages.ItemDataTag(hit) = True
                            End If

                        End If
                    Next
                End With
            Next

            .BulkUpdate = False
        End With

    End Sub

    ''' <summary>
    ''' Runs the chosen operation; only import sets Response to OK, so an export alone still returns
    ''' Cancel.
    ''' </summary>
    Private Sub btStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btStart.Click
        Try
            If optImport.Checked Then
                DoImport()
                Response = DialogResult.OK
            Else
                DoExport()
            End If

            ' Finish is enabled only when the operation returned without throwing; an error leaves
            ' it disabled and shows the error dialog.
            btFinish.Enabled = True

        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub
End Class
