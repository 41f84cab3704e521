''' <summary>
''' Adds or removes runtime language-switching support in the forms and controls of the current
''' project. AddSupport caches the cell pictures, fills two grids and shows the form modally.
''' stActions lists four tickable steps with their outcome. stComponents lists each form or control
''' class found in the project items, showing whether it has an ml_UpdateControls method and a
''' LanguageChanged registration. The Add and Remove buttons run the ticked steps in row order: they
''' edit source text through EnvDTE edit points, change the solution's projects and references, and
''' write results into both grids, with mMLRuntimeProject carrying the found or added project
''' between steps.
''' </summary>
Public Class frmLanguageSwitching

    'Declarations

    ' Image list rows

    Private Enum enumCheckmarkImages

        ''' <summary>
        ''' Indexes into ilCheckMarks; the tick and cross are converted once in AddSupport and
        ''' reused for every status cell.
        ''' </summary>
        ciTick = 0
        ciCross = 1
        ciQuestion = 2

    End Enum

    ' Component columns

    Private Enum enumComponentsColumns

        ''' <summary>
        ''' Column indexes of the stComponents grid; column 0 holds the class name that
        ''' FindStringExact looks up whenever a step reports a per-class result.
        ''' </summary>
        colName = 0
        colMlUpdateControls = 1
        colAddHandler = 2

    End Enum

    ' Actions columns

    Private Enum enumActionsColumns

        ''' <summary>
        ''' Column indexes of the stActions grid: the step caption, a tick box whose state lives in
        ''' the cell's item data as 1 or 0, and the outcome text and picture.
        ''' </summary>
        colAction = 0
        colSelect = 1
        colDone = 2

    End Enum

    ' Actions rows

    Private Enum enumActionsRows

        ''' <summary>
        ''' Row indexes the Add and Remove buttons use to read and report each step; they line up
        ''' with the grid only as long as InitActionList adds its four rows in this same order, so a
        ''' new step must go in both places at the matching position.
        ''' </summary>
        rowMlUpdateControls = 0
        rowProjectMLRuntime = 1
        rowReferenceMLRuntime = 2
        rowLanguageChangedHandler = 3

    End Enum

    ''' <summary>
    ''' Indexes into ilCheckBoxes for the ticked and unticked box drawn in the select column of
    ''' stActions.
    ''' </summary>
    Private Enum enumCheckBoxImages

        cbiChecked = 0
        cbiUnchecked = 1

    End Enum

    ' Instance variables

    Private mstControls As AxSftTree.AxSftTree
    ''' <summary>
    ''' The solution's MLRuntime project, set when InitActionList or AddProjectMlRuntime finds or
    ''' adds it and cleared by RemoveProjectMlRuntime; AddReferenceMlRuntime can only add a
    ''' reference while it is set.
    ''' </summary>
    Private mMLRuntimeProject As EnvDTE.Project
    ''' <summary>
    ''' OLE picture copies of image-list entries, made in AddSupport because the tree control's
    ''' CellPicture takes stdole.StdPicture values; they must be set before either grid is filled.
    ''' </summary>
    Private mGreenCheck As stdole.StdPicture
    Private mRedCross As stdole.StdPicture
    Private mChecked As stdole.StdPicture
    Private mUnchecked As stdole.StdPicture

    ''' <summary>
    ''' Builds the designer controls and then subscribes the form's caption refresh to the runtime's
    ''' language-change event.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Hooks ml_UpdateControls to the shared LanguageChanged event so the form's captions are
        ' rewritten whenever the language changes while the form exists.
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub

    ''' <summary>
    ''' Returns the result of the modal dialog. Pictures are cached first because InitActionList and
    ''' InitComponentList draw with them; the action list is built before the component list, and
    ''' mstControls is cleared once the dialog closes.
    ''' </summary>
    Public Function AddSupport(ByVal stControls As AxSftTree.AxSftTree) As DialogResult

        ' Stash the stControls argument 

        mstControls = stControls

        ' Cache some useful pictures

        mGreenCheck = OLECvt.ToOLEPic(ilCheckMarks.Images(enumCheckmarkImages.ciTick))
        mRedCross = OLECvt.ToOLEPic(ilCheckMarks.Images(enumCheckmarkImages.ciCross))

        mChecked = OLECvt.ToOLEPic(ilCheckBoxes.Images(enumCheckBoxImages.cbiChecked))
        mUnchecked = OLECvt.ToOLEPic(ilCheckBoxes.Images(enumCheckBoxImages.cbiUnchecked))

        ' Initialize the list of actions

        InitActionList()

        ' Initialize the list of components

        InitComponentList()

        ' Show the form

        AddSupport = ShowDialog()

        ' Release resources

        mstControls = Nothing

    End Function

    ''' <summary>
    ''' Rebuilds the component grid from scratch, one row per form or control class in the current
    ''' project's items, with two status cells each. Both checks read the class source as it stands
    ''' now, so calling this again after an edit gives fresh results.
    ''' </summary>
    Private Sub InitComponentList()

        Dim iIndex As Integer
        Dim cdeClass As EnvDTE.CodeElement
        Dim cdeHandler As EnvDTE.CodeElement
        Dim ciClass As EnvDTE.CodeClass
        Dim vcClass As Microsoft.VisualStudio.VCCodeModel.VCCodeClass
        Dim stComponents As AxSftTree.AxSftTree
        Dim strClassName As String
        Dim pntStart As EnvDTE.TextPoint
        Dim pntEnd As EnvDTE.TextPoint
        Dim pitCurr As EnvDTE.ProjectItem
        Dim bAddHandlerFound As Boolean
        Dim pntConstructor As EnvDTE.EditPoint
        Dim pntLCHandler As EnvDTE.EditPoint

        stComponents = Me.stComponents
        ' BulkUpdate stays on while rows are added and is switched off at the end after the
        ' columns are sized, so the grid's layout work is batched.
        stComponents.BulkUpdate = True
        stComponents.Clear()

        ' Loop through the VB classes

        For Each pitCurr In New clsProjectItemArray(CurrentProject.Project)

            ' Loop through the VB controls

            For Each cdeClass In New clsClassArray(pitCurr)

                ' Only classes accepted by IsCodeElementFormOrControl get a row; the later
                ' per-class steps look each class up by name in this grid and skip any class
                ' without a row.
                If IsCodeElementFormOrControl(cdeClass) Then

                    ' The general code-model class and the VC++ code-model class both expose a
                    ' name and start and end points, but through different interfaces, so each is
                    ' cast separately to read them.
                    If TypeOf cdeClass Is EnvDTE.CodeClass Then

                        ciClass = cdeClass
                        strClassName = ciClass.Name

                        pntStart = ciClass.StartPoint
                        pntEnd = ciClass.EndPoint

                    ElseIf TypeOf cdeClass Is Microsoft.VisualStudio.VCCodeModel.VCCodeClass Then

                        vcClass = cdeClass
                        strClassName = vcClass.Name

                        pntStart = vcClass.StartPoint
                        pntEnd = vcClass.EndPoint

                    End If

                    ' AddItem returns the new row's index, which addresses both status cells of
                    ' this class.
                    iIndex = stComponents.AddItem(strClassName)

                    ' Check whether we have a ml_UpdateControls

                    cdeHandler = FindFunctionRecursive2(cdeClass, "ml_UpdateControls")

                    ' FindFunctionRecursive2 gives Nothing when the class has no member of that
                    ' name; that shows as Missing with a red cross.
                    If (cdeHandler Is Nothing) Then
                        stComponents.CellText(iIndex, enumComponentsColumns.colMlUpdateControls) = "Missing"
                        stComponents.CellPicture(iIndex, enumComponentsColumns.colMlUpdateControls) = mRedCross
                    Else
                        stComponents.CellText(iIndex, enumComponentsColumns.colMlUpdateControls) = "Present"
                        stComponents.CellPicture(iIndex, enumComponentsColumns.colMlUpdateControls) = mGreenCheck
                    End If

                    ' Check whether we have an AddHandler for LanguageChanged

                    pntConstructor = pntStart.CreateEditPoint()

                    ' The search pattern depends on the project kind: the first pair of kinds
                    ' looks for an AddHandler line naming LanguageChanged, the other three for a
                    ' line that builds a LanguageChangedDelegate.
                    Select Case CurrentProject.Project.Kind

                        Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}"

                            ' FindPattern searches forward from the class start and may run past
                            ' the class end into the rest of the file; pntLCHandler receives the
                            ' end of the match.
                            bAddHandlerFound = pntConstructor.FindPattern("AddHandler.*LanguageChanged", EnvDTE.vsFindOptions.vsFindOptionsRegularExpression, pntLCHandler)

                        Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{20D4826A-C6FA-45db-90F4-C717570B9F32}"

                            bAddHandlerFound = pntConstructor.FindPattern("LanguageChanged.*LanguageChangedDelegate", EnvDTE.vsFindOptions.vsFindOptionsRegularExpression, pntLCHandler)

                        Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"

                            bAddHandlerFound = pntConstructor.FindPattern("LanguageChanged.*LanguageChangedDelegate", EnvDTE.vsFindOptions.vsFindOptionsRegularExpression, pntLCHandler)

                    End Select

                    ' The LessThan test keeps a match only if it lies inside this class. Example:
                    ' class A has no registration but class B later in the same file does; the
                    ' match lands in B, beyond A's end point, so A is reported Missing.
                    If bAddHandlerFound AndAlso pntLCHandler.LessThan(pntEnd) Then
                        stComponents.CellText(iIndex, enumComponentsColumns.colAddHandler) = "Present"
                        stComponents.CellPicture(iIndex, enumComponentsColumns.colAddHandler) = mGreenCheck
                    Else
                        stComponents.CellText(iIndex, enumComponentsColumns.colAddHandler) = "Missing"
                        stComponents.CellPicture(iIndex, enumComponentsColumns.colAddHandler) = mRedCross
                    End If

                End If

            Next

        Next

        ' Sizes the columns to their contents and recalculates the horizontal scroll extent before
        ' the bulk update ends.
        stComponents.MakeColumnOptimal(-1)
        stComponents.RecalcHorizontalExtent()
        stComponents.BulkUpdate = False
        stComponents = Nothing

    End Sub


    ''' <summary>
    ''' Adds the four step rows, each ticked by default, and fills the outcome column of the project
    ''' and reference steps with whether MLRuntime is already there.
    ''' </summary>
    Private Sub InitActionList()

        Dim lRowId As Long
        Dim prjObj As EnvDTE.Project
        Dim refObj As VSLangProj.Reference
        Dim strRefName As String
        Dim bFound As Boolean
        Dim vssrProject As VSLangProj.VSProject
        Dim stActions As AxSftTree.AxSftTree

        stActions = Me.stActions

        ' Add MLUpdateControls

        lRowId = stActions.AddItem("Add ml_UpdateControls()")
        ' The select cell's item data is the tick state the buttons read; the picture only
        ' displays it, so both must always be changed together.
        stActions.CellPicture(lRowId, enumActionsColumns.colSelect) = mChecked
        stActions.CellItemData(lRowId, enumActionsColumns.colSelect) = 1

        ' Add MLRuntime project

        lRowId = stActions.AddItem("Add project MLRuntime")
        stActions.CellPicture(lRowId, enumActionsColumns.colSelect) = mChecked
        stActions.CellItemData(lRowId, enumActionsColumns.colSelect) = 1

        ' Check whether we already have one

        bFound = False

        ' Projects are matched by name ignoring case, so "mlruntime" also counts; the first match
        ' is cached in mMLRuntimeProject so the reference step can use it without adding a new
        ' project.
        For Each prjObj In oDte.Solution.Projects

            If String.Compare(prjObj.Name, "MLRuntime", True) = 0 Then

                mMLRuntimeProject = prjObj
                stActions.CellText(lRowId, enumActionsColumns.colDone) = "Present"
                bFound = True

                Exit For

            End If

        Next

        If Not bFound Then

            stActions.CellText(lRowId, enumActionsColumns.colDone) = "Not present"

        End If

        ' Add a reference

        lRowId = stActions.AddItem("Add reference to MLRuntime")
        stActions.CellPicture(lRowId, enumActionsColumns.colSelect) = mChecked
        stActions.CellItemData(lRowId, enumActionsColumns.colSelect) = 1

        ' Check whether we already have one

        Select Case CurrentProject.Project.Kind

            ' The reference lookup runs only for these five project kinds, whose automation object
            ' is treated as a VSLangProj.VSProject; for any other kind the outcome cell stays
            ' blank.
            Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}", "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{20D4826A-C6FA-45db-90F4-C717570B9F32}", "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"

                vssrProject = CurrentProject.Project.Object

                bFound = False

                ' References are compared by name ignoring case, in the same way as projects
                ' above.
                For Each refObj In vssrProject.References

                    strRefName = refObj.Name

                    If String.Compare(strRefName, "MLRuntime", True) = 0 Then

                        stActions.CellText(lRowId, enumActionsColumns.colDone) = "Present"
                        bFound = True

                        Exit For

                    End If

                Next

                If Not bFound Then

                    stActions.CellText(lRowId, enumActionsColumns.colDone) = "Not present"

                End If

        End Select

        ' Add AddHandler statement for LanguageChanged

        lRowId = stActions.AddItem("Register handlers for LanguageChanged event")
        ' No outcome is computed for the handler step here; the per-class registration state is
        ' shown in the component grid instead.
        stActions.CellPicture(lRowId, enumActionsColumns.colSelect) = mChecked
        stActions.CellItemData(lRowId, enumActionsColumns.colSelect) = 1

        ' Release resources

        stActions = Nothing

    End Sub

    ''' <summary>
    ''' Toggles a step when its tick box cell is clicked, flipping the item data and the picture
    ''' together. Example: a row with item data 1 becomes 0 and shows the unticked image; a second
    ''' click restores 1 and the ticked image.
    ''' </summary>
    Private Sub stActions_ItemClick(ByVal sender As Object, ByVal e As AxSftTree._DSftTreeEvents_ItemClickEvent) Handles stActions.ItemClick

        Dim iChecked As Integer
        Dim stActions As AxSftTree.AxSftTree

        Try

            stActions = Me.stActions

            ' Clicks reporting index -1 are ignored, as are those whose button value isn't 1;
            ' within a row only the checkbox area of the select column toggles.
            If e.index <> -1 AndAlso e.button = 1 Then

                Select Case e.areaType

                    Case enumAreaType.AreaCheckboxLine

                        If e.colNum = enumActionsColumns.colSelect Then

                            iChecked = stActions.CellItemData(e.index, enumActionsColumns.colSelect)

                            ' The item data is an integer, and any non-zero value counts as ticked
                            ' in this test.
                            If iChecked Then

                                stActions.CellPicture(e.index, enumActionsColumns.colSelect) = mUnchecked
                                stActions.CellItemData(e.index, enumActionsColumns.colSelect) = 0

                            Else

                                stActions.CellPicture(e.index, enumActionsColumns.colSelect) = mChecked
                                stActions.CellItemData(e.index, enumActionsColumns.colSelect) = 1

                            End If

                        End If

                End Select

            End If

            stActions = Nothing

        Catch objException As Exception
            ' Errors are shown in frmError instead of escaping the event handler.
            Dim frmError As New frmError
            frmError.ShowError(objException, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' Runs the ticked steps in row order. Both the picture and the text of every outcome cell are
    ''' reset first, so no result from an earlier run stays visible and an unticked step shows
    ''' nothing.
    ''' </summary>
    Private Sub btAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAdd.Click

        Dim iChecked As Integer

        Try

            Me.Cursor = Cursors.WaitCursor

            stActions.CellPictureH(enumActionsRows.rowMlUpdateControls, enumActionsColumns.colDone) = 0
            stActions.CellPictureH(enumActionsRows.rowProjectMLRuntime, enumActionsColumns.colDone) = 0
            stActions.CellPictureH(enumActionsRows.rowReferenceMLRuntime, enumActionsColumns.colDone) = 0
            stActions.CellPictureH(enumActionsRows.rowLanguageChangedHandler, enumActionsColumns.colDone) = 0

            stActions.CellText(enumActionsRows.rowMlUpdateControls, enumActionsColumns.colDone) = ""
            stActions.CellText(enumActionsRows.rowProjectMLRuntime, enumActionsColumns.colDone) = ""
            stActions.CellText(enumActionsRows.rowReferenceMLRuntime, enumActionsColumns.colDone) = ""
            stActions.CellText(enumActionsRows.rowLanguageChangedHandler, enumActionsColumns.colDone) = ""

            ' Handle the entries that have been ticked

            iChecked = stActions.CellItemData(enumActionsRows.rowMlUpdateControls, enumActionsColumns.colSelect)

            If iChecked Then AddMlUpdateControls()

            iChecked = stActions.CellItemData(enumActionsRows.rowProjectMLRuntime, enumActionsColumns.colSelect)

            If iChecked Then AddProjectMlRuntime()

            iChecked = stActions.CellItemData(enumActionsRows.rowReferenceMLRuntime, enumActionsColumns.colSelect)

            ' The order matters: AddProjectMlRuntime sets mMLRuntimeProject, which
            ' AddReferenceMlRuntime uses; if the project step is unticked, the reference step
            ' relies on the project cached by InitActionList or an earlier run, or reports
            ' "Project not found".
            If iChecked Then AddReferenceMlRuntime()

            iChecked = stActions.CellItemData(enumActionsRows.rowLanguageChangedHandler, enumActionsColumns.colSelect)

            If iChecked Then AddAddHandlerStatement()

        Catch objException As Exception
            ' An exception stops the remaining steps while the steps already run keep their edits;
            ' the Finally restores the cursor either way.
            Dim frmError As New frmError
            frmError.ShowError(objException, "Unhandled error")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Hands the per-item insertion to AddMlUpdateControlsProjectItemEx for every project item,
    ''' passing ShowCheckMark as a callback that receives a class name; the step gets a green tick
    ''' once the loop ends.
    ''' </summary>
    Private Sub AddMlUpdateControls()
        Dim pitCurr As EnvDTE.ProjectItem
        For Each pitCurr In New clsProjectItemArray(CurrentProject.Project)
            AddMlUpdateControlsProjectItemEx(pitCurr, AddressOf ShowCheckMark)
        Next
        stActions.CellPicture(enumActionsRows.rowMlUpdateControls, enumActionsColumns.colDone) = mGreenCheck
    End Sub

    ''' <summary>
    ''' Marks a class as Updated in the component grid. FindStringExact searches the name column
    ''' from row 0 for an exact match and returns -1 when no row has that name, in which case
    ''' nothing changes.
    ''' </summary>
    Private Sub ShowCheckMark(ByVal Name As String)
        Dim stComponents As AxSftTree.AxSftTree
        Dim lKey As Integer
        stComponents = Me.stComponents
        lKey = stComponents.FindStringExact(0, enumComponentsColumns.colName, Name)
        If lKey <> -1 Then
            stComponents.CellText(lKey, enumComponentsColumns.colMlUpdateControls) = "Updated"
            stComponents.CellPicture(lKey, enumComponentsColumns.colMlUpdateControls) = mGreenCheck
        End If
        stComponents = Nothing
    End Sub

    ''' <summary>
    ''' Mirrors btAdd_Click: it resets the outcome column, then undoes each ticked step in the same
    ''' row order, with the same error and cursor handling.
    ''' </summary>
    Private Sub btRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btRemove.Click

        Dim iChecked As Integer

        Try

            Me.Cursor = Cursors.WaitCursor

            stActions.CellPictureH(enumActionsRows.rowMlUpdateControls, enumActionsColumns.colDone) = 0
            stActions.CellPictureH(enumActionsRows.rowProjectMLRuntime, enumActionsColumns.colDone) = 0
            stActions.CellPictureH(enumActionsRows.rowReferenceMLRuntime, enumActionsColumns.colDone) = 0
            stActions.CellPictureH(enumActionsRows.rowLanguageChangedHandler, enumActionsColumns.colDone) = 0

            stActions.CellText(enumActionsRows.rowMlUpdateControls, enumActionsColumns.colDone) = ""
            stActions.CellText(enumActionsRows.rowProjectMLRuntime, enumActionsColumns.colDone) = ""
            stActions.CellText(enumActionsRows.rowReferenceMLRuntime, enumActionsColumns.colDone) = ""
            stActions.CellText(enumActionsRows.rowLanguageChangedHandler, enumActionsColumns.colDone) = ""

            ' Handle the entries that have been ticked

            iChecked = stActions.CellItemData(enumActionsRows.rowMlUpdateControls, enumActionsColumns.colSelect)

            If iChecked Then RemoveMlUpdateControls()

            iChecked = stActions.CellItemData(enumActionsRows.rowProjectMLRuntime, enumActionsColumns.colSelect)

            If iChecked Then RemoveProjectMlRuntime()

            iChecked = stActions.CellItemData(enumActionsRows.rowReferenceMLRuntime, enumActionsColumns.colSelect)

            If iChecked Then RemoveReferenceMlRuntime()

            iChecked = stActions.CellItemData(enumActionsRows.rowLanguageChangedHandler, enumActionsColumns.colSelect)

            If iChecked Then RemoveAddHandlerStatement()

        Catch objException As Exception
            Dim frmError As New frmError
            frmError.ShowError(objException, "Unhandled error")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Removes ml_UpdateControls from every project item, then ticks the step's outcome.
    ''' </summary>
    Private Sub RemoveMlUpdateControls()
        Dim pitCurr As EnvDTE.ProjectItem
        For Each pitCurr In New clsProjectItemArray(CurrentProject.Project)
            RemoveMlUpdateControlsProjectItem(pitCurr)
        Next
        stActions.CellPicture(enumActionsRows.rowMlUpdateControls, enumActionsColumns.colDone) = mGreenCheck
    End Sub

    ''' <summary>
    ''' For each form or control class with an ml_UpdateControls member, deletes that member's
    ''' complete source lines and marks the class Removed in the component grid.
    ''' </summary>
    Private Sub RemoveMlUpdateControlsProjectItem(ByVal Pit As EnvDTE.ProjectItem)
        Dim cdeClass As EnvDTE.CodeElement
        Dim cdeFunc As EnvDTE.CodeElement
        Dim iIndex As Integer
        Dim strName As String
        Dim cls As EnvDTE.CodeClass
        Dim vcc As Microsoft.VisualStudio.VCCodeModel.VCCodeClass
        Dim eptMLUpdateControlsEnd As EnvDTE.EditPoint
        Dim eptMLUpdateControlsStart As EnvDTE.EditPoint
        Dim stComponents As AxSftTree.AxSftTree
        For Each cdeClass In New clsClassArray(Pit)
            If IsCodeElementFormOrControl(cdeClass) Then
                If TypeOf cdeClass Is EnvDTE.CodeClass Then
                    cls = cdeClass
                    strName = cls.Name
                ElseIf TypeOf cdeClass Is Microsoft.VisualStudio.VCCodeModel.VCCodeClass Then
                    vcc = cdeClass
                    strName = vcc.Name
                End If
                cdeFunc = FindFunctionRecursive2(cdeClass, "ml_UpdateControls")
                If Not (cdeFunc Is Nothing) Then
                    eptMLUpdateControlsStart = cdeFunc.StartPoint.CreateEditPoint()
                    eptMLUpdateControlsStart.StartOfLine()
                    eptMLUpdateControlsEnd = cdeFunc.EndPoint.CreateEditPoint()
                    eptMLUpdateControlsEnd.StartOfLine()
                    eptMLUpdateControlsEnd.LineDown(1)
                    eptMLUpdateControlsStart.Delete(eptMLUpdateControlsEnd)
                    stComponents = Me.stComponents
                    ' The grid row is found by class name; a class without a row still loses its
                    ' method but shows no status.
                    iIndex = stComponents.FindStringExact(0, enumComponentsColumns.colName, strName)
                    If iIndex <> -1 Then
                        stComponents.CellText(iIndex, enumComponentsColumns.colMlUpdateControls) = "Removed"
                        stComponents.CellPicture(iIndex, enumComponentsColumns.colMlUpdateControls) = mRedCross
                    End If
                    stComponents = Nothing
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds the MLRuntime project to the solution unless a project of that name already exists,
    ''' caching the project in mMLRuntimeProject either way for the reference step.
    ''' </summary>
    Private Sub AddProjectMlRuntime()

        Dim prjObj As EnvDTE.Project
        Dim strTemplate As String
        Dim bFound As Boolean

        ' Check whether we already have one

        bFound = False

        For Each prjObj In oDte.Solution.Projects

            If String.Compare(prjObj.Name, "MLRuntime", True) = 0 Then

                mMLRuntimeProject = prjObj
                bFound = True

                Exit For

            End If

        Next

        If bFound Then

            stActions.CellPicture(enumActionsRows.rowProjectMLRuntime, enumActionsColumns.colDone) = mGreenCheck
            stActions.CellText(enumActionsRows.rowProjectMLRuntime, enumActionsColumns.colDone) = "Already present"

        Else

            ' The template path comes from AddInSettings, chosen by project kind and by whether
            ' oDte.Version equals "7.00"; the last two groups of kinds share the same pair of
            ' template settings.
            Select Case CurrentProject.Project.Kind

                Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}"

                    If oDte.Version = "7.00" Then

                        strTemplate = AddInSettings.VB2002MLRuntimeTemplate

                    Else

                        strTemplate = AddInSettings.VB2003MLRuntimeTemplate

                    End If

                Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{20D4826A-C6FA-45db-90F4-C717570B9F32}"

                    If oDte.Version = "7.00" Then

                        strTemplate = AddInSettings.CS2002MLRuntimeTemplate

                    Else

                        strTemplate = AddInSettings.CS2003MLRuntimeTemplate

                    End If

                Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"

                    If oDte.Version = "7.00" Then

                        strTemplate = AddInSettings.CS2002MLRuntimeTemplate

                    Else

                        strTemplate = AddInSettings.CS2003MLRuntimeTemplate

                    End If

            End Select

            ' Len gives 0 for both an empty and an unset string, so when no template was chosen
            ' nothing is added and the outcome cell stays blank.
            If Len(strTemplate) <> 0 Then

                ' With Exclusive set to False, AddFromFile adds the template project to the open
                ' solution rather than replacing it, and the returned project is cached.
                mMLRuntimeProject = oDte.Solution.AddFromFile(strTemplate, False)

                stActions.CellPicture(enumActionsRows.rowProjectMLRuntime, enumActionsColumns.colDone) = mGreenCheck
                stActions.CellText(enumActionsRows.rowProjectMLRuntime, enumActionsColumns.colDone) = "Added"

            End If

        End If

    End Sub


    ''' <summary>
    ''' Removes the first project named MLRuntime, in any case, from the solution. Both outcomes
    ''' show a green tick; the text says which one happened.
    ''' </summary>
    Private Sub RemoveProjectMlRuntime()

        Dim prjObj As EnvDTE.Project
        Dim bFound As Boolean

        bFound = False

        For Each prjObj In oDte.Solution.Projects

            If String.Compare(prjObj.Name, "MLRuntime", True) = 0 Then

                bFound = True

                ' The cache is cleared with the removal, so a later reference step reports
                ' "Project not found" until the project is added again; Exit For leaves the loop
                ' right after the collection changes.
                oDte.Solution.Remove(prjObj)
                mMLRuntimeProject = Nothing

                stActions.CellPicture(enumActionsRows.rowProjectMLRuntime, enumActionsColumns.colDone) = mGreenCheck
                stActions.CellText(enumActionsRows.rowProjectMLRuntime, enumActionsColumns.colDone) = "Removed"

                Exit For

            End If

        Next

        If Not bFound Then

            stActions.CellPicture(enumActionsRows.rowProjectMLRuntime, enumActionsColumns.colDone) = mGreenCheck
            stActions.CellText(enumActionsRows.rowProjectMLRuntime, enumActionsColumns.colDone) = "Not present"

        End If

    End Sub


    ''' <summary>
    ''' Adds a project reference to the cached MLRuntime project, with three outcomes: already
    ''' referenced, no cached project, or added. Only the five listed project kinds are handled; any
    ''' other leaves the outcome blank.
    ''' </summary>
    Private Sub AddReferenceMlRuntime()

        Dim refObj As VSLangProj.Reference
        Dim vssrProject As VSLangProj.VSProject
        Dim bFound As Boolean

        Select Case CurrentProject.Project.Kind

            Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}", "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{20D4826A-C6FA-45db-90F4-C717570B9F32}", "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"

                vssrProject = CurrentProject.Project.Object

                bFound = False

                For Each refObj In vssrProject.References

                    If String.Compare(refObj.Name, "MLRuntime", True) = 0 Then

                        bFound = True

                        Exit For

                    End If

                Next

                If bFound Then

                    stActions.CellPicture(enumActionsRows.rowReferenceMLRuntime, enumActionsColumns.colDone) = mGreenCheck
                    stActions.CellText(enumActionsRows.rowReferenceMLRuntime, enumActionsColumns.colDone) = "Already present"

                ElseIf mMLRuntimeProject Is Nothing Then

                    stActions.CellText(enumActionsRows.rowReferenceMLRuntime, enumActionsColumns.colDone) = "Project not found"

                Else

                    ' AddProject takes the project object itself, which is why mMLRuntimeProject
                    ' must be set by an earlier lookup or add.
                    vssrProject.References.AddProject(mMLRuntimeProject)

                    stActions.CellPicture(enumActionsRows.rowReferenceMLRuntime, enumActionsColumns.colDone) = mGreenCheck
                    stActions.CellText(enumActionsRows.rowReferenceMLRuntime, enumActionsColumns.colDone) = "Added"

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Removes the first reference named MLRuntime, in any case; for the five listed kinds the
    ''' outcome is set to Removed after the loop.
    ''' </summary>
    Private Sub RemoveReferenceMlRuntime()

        Dim refObj As VSLangProj.Reference
        Dim vssrProject As VSLangProj.VSProject

        Select Case CurrentProject.Project.Kind

            Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}", "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{20D4826A-C6FA-45db-90F4-C717570B9F32}", "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"

                vssrProject = CurrentProject.Project.Object

                For Each refObj In vssrProject.References

                    If String.Compare(refObj.Name, "MLRuntime", True) = 0 Then

                        refObj.Remove()

                        Exit For

                    End If

                Next

                stActions.CellPicture(enumActionsRows.rowReferenceMLRuntime, enumActionsColumns.colDone) = mGreenCheck
                stActions.CellText(enumActionsRows.rowReferenceMLRuntime, enumActionsColumns.colDone) = "Removed"

        End Select

    End Sub

    ''' <summary>
    ''' Inserts a LanguageChanged registration into the constructor of each listed form or control
    ''' class across all project items, then ticks the step's outcome.
    ''' </summary>
    Private Sub AddAddHandlerStatement()
        Dim pitCurr As EnvDTE.ProjectItem
        For Each pitCurr In New clsProjectItemArray(CurrentProject.Project)
            AddAddHandlerStatementProjectItem(pitCurr)
        Next
        stActions.CellPicture(enumActionsRows.rowLanguageChangedHandler, enumActionsColumns.colDone) = mGreenCheck
    End Sub

    ''' <summary>
    ''' For each listed class with no registration inside its bounds, finds the constructor and
    ''' inserts a one-line registration in the syntax of the project kind, reporting the result per
    ''' class.
    ''' </summary>
    Private Sub AddAddHandlerStatementProjectItem(ByVal Pit As EnvDTE.ProjectItem)
        Dim cdeClass As EnvDTE.CodeElement
        Dim cdeHandler As EnvDTE.CodeElement
        Dim ciClass As EnvDTE.CodeClass
        Dim vcClass As Microsoft.VisualStudio.VCCodeModel.VCCodeClass
        Dim pntStart As EnvDTE.TextPoint
        Dim pntEnd As EnvDTE.TextPoint
        Dim pntConstructor As EnvDTE.EditPoint
        Dim pntEndLocation As EnvDTE.EditPoint
        Dim strClassName As String
        Dim bAddHandlerFound As Boolean
        Dim pntLCHandler As EnvDTE.EditPoint
        Dim stComponents As AxSftTree.AxSftTree
        Dim iIndex As Integer
        Dim strIndentN As String
        Dim strTemp As String
        Dim mchIndent As System.Text.RegularExpressions.Match
        ' Matches a line's leading whitespace; its value becomes the indentation of the inserted
        ' statement.
        Dim regIndenter As New System.Text.RegularExpressions.Regex("^\s*")
        For Each cdeClass In New clsClassArray(Pit)
            If IsCodeElementFormOrControl(cdeClass) Then
                If TypeOf cdeClass Is EnvDTE.CodeClass Then
                    ciClass = cdeClass
                    strClassName = ciClass.Name
                    pntStart = ciClass.StartPoint
                    pntEnd = ciClass.EndPoint
                ElseIf TypeOf cdeClass Is Microsoft.VisualStudio.VCCodeModel.VCCodeClass Then
                    vcClass = cdeClass
                    strClassName = vcClass.Name
                    pntStart = vcClass.StartPoint
                    pntEnd = vcClass.EndPoint
                End If
                stComponents = Me.stComponents
                ' Classes without a row in the component grid are skipped entirely.
                iIndex = stComponents.FindStringExact(0, enumComponentsColumns.colName, strClassName)
                If iIndex <> -1 Then
                    pntConstructor = pntStart.CreateEditPoint()
                    Select Case CurrentProject.Project.Kind
                        Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}"
                            bAddHandlerFound = pntConstructor.FindPattern("AddHandler.*LanguageChanged", EnvDTE.vsFindOptions.vsFindOptionsRegularExpression, pntLCHandler)
                        Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{20D4826A-C6FA-45db-90F4-C717570B9F32}"
                            bAddHandlerFound = pntConstructor.FindPattern("LanguageChanged.*LanguageChangedDelegate", EnvDTE.vsFindOptions.vsFindOptionsRegularExpression, pntLCHandler)
                        Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"
                            bAddHandlerFound = pntConstructor.FindPattern("LanguageChanged.*LanguageChangedDelegate", EnvDTE.vsFindOptions.vsFindOptionsRegularExpression, pntLCHandler)
                    End Select
                    ' Same in-class test as InitComponentList: a match beyond the class end point
                    ' belongs to a later class and does not count.
                    If bAddHandlerFound AndAlso pntLCHandler.LessThan(pntEnd) Then
                        stComponents.CellText(iIndex, enumComponentsColumns.colAddHandler) = "Already present"
                        stComponents.CellPicture(iIndex, enumComponentsColumns.colAddHandler) = mGreenCheck
                    Else
                        Select Case CurrentProject.Project.Kind
                            Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}"
                                ' The first pair of kinds looks for a constructor named New.
                                cdeHandler = FindFunctionRecursive2(cdeClass, "New")
                                If cdeHandler Is Nothing Then
                                    stComponents.CellText(iIndex, enumComponentsColumns.colAddHandler) = "New() not found"
                                    stComponents.CellPicture(iIndex, enumComponentsColumns.colAddHandler) = mRedCross
                                Else
                                    pntEndLocation = cdeHandler.EndPoint.CreateEditPoint()
                                    pntEndLocation.StartOfLine()
                                    ' Walks up from the closing line until it reaches a line that
                                    ' isn't all whitespace, since a blank line's match equals its
                                    ' length. Example: above "    End Sub" sit a blank line and "
                                    ' InitializeComponent()"; the blank is skipped, and the
                                    ' latter's 8 leading spaces are fewer than its length of 29,
                                    ' so the loop stops.
                                    Do
                                        pntEndLocation.LineUp()
                                        strTemp = pntEndLocation.GetText(pntEndLocation.LineLength)
                                        mchIndent = regIndenter.Match(strTemp)
                                    Loop Until mchIndent.Length < pntEndLocation.LineLength
                                    strIndentN = mchIndent.Value
                                    ' Moving down one line puts the insertion point just after the
                                    ' last non-blank body line, so the new statement lands there
                                    ' with that line's indentation.
                                    pntEndLocation.LineDown()
                                    pntEndLocation.Insert(strIndentN & "AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls" & vbCrLf)
                                    stComponents.CellText(iIndex, enumComponentsColumns.colAddHandler) = "Added"
                                    stComponents.CellPicture(iIndex, enumComponentsColumns.colAddHandler) = mGreenCheck
                                End If
                            Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{20D4826A-C6FA-45db-90F4-C717570B9F32}"
                                ' The other kinds look for the constructor as the member named
                                ' like the class.
                                cdeHandler = FindFunctionRecursive2(cdeClass, cdeClass.Name)
                                If cdeHandler Is Nothing Then
                                    stComponents.CellText(iIndex, enumComponentsColumns.colAddHandler) = "Constructor not found"
                                    stComponents.CellPicture(iIndex, enumComponentsColumns.colAddHandler) = mRedCross
                                Else
                                    pntEndLocation = cdeHandler.EndPoint.CreateEditPoint()
                                    ' The text goes in at the start of the closing line, so it
                                    ' ends up just above it, two spaces deeper. Example: a closing
                                    ' line with 4 leading spaces gives a statement indented by 6.
                                    pntEndLocation.StartOfLine()
                                    strTemp = pntEndLocation.GetText(pntEndLocation.LineLength)
                                    mchIndent = regIndenter.Match(strTemp)
                                    strIndentN = mchIndent.Value & "  "
                                    pntEndLocation.Insert(strIndentN & "MLRuntime.MLRuntime.LanguageChanged += new MLRuntime.MLRuntime.LanguageChangedDelegate ( ml_UpdateControls ) ;" & vbCrLf)
                                    stComponents.CellText(iIndex, enumComponentsColumns.colAddHandler) = "Added"
                                    stComponents.CellPicture(iIndex, enumComponentsColumns.colAddHandler) = mGreenCheck
                                End If
                            Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"
                                cdeHandler = FindFunctionRecursive2(cdeClass, cdeClass.Name)
                                If cdeHandler Is Nothing Then
                                    stComponents.CellText(iIndex, enumComponentsColumns.colAddHandler) = "Constructor not found"
                                    stComponents.CellPicture(iIndex, enumComponentsColumns.colAddHandler) = mRedCross
                                Else
                                    pntEndLocation = cdeHandler.EndPoint.CreateEditPoint()
                                    pntEndLocation.StartOfLine()
                                    strTemp = pntEndLocation.GetText(pntEndLocation.LineLength)
                                    mchIndent = regIndenter.Match(strTemp)
                                    strIndentN = mchIndent.Value & "  "
                                    ' This kind qualifies the names with :: and passes this as the
                                    ' delegate's first argument.
                                    pntEndLocation.Insert(strIndentN & "MLRuntime::MLRuntime::LanguageChanged += new MLRuntime::MLRuntime::LanguageChangedDelegate ( this, ml_UpdateControls ) ;" & vbCrLf)
                                    stComponents.CellText(iIndex, enumComponentsColumns.colAddHandler) = "Added"
                                    stComponents.CellPicture(iIndex, enumComponentsColumns.colAddHandler) = mGreenCheck
                                End If
                            ' Kinds outside the three groups get no insertion, only a red-cross
                            ' note in the component grid.
                            Case Else
                                stComponents.CellText(iIndex, enumComponentsColumns.colAddHandler) = "Not supported for this project type"
                                stComponents.CellPicture(iIndex, enumComponentsColumns.colAddHandler) = mRedCross
                        End Select
                    End If
                End If
                stComponents = Nothing
            End If
        Next

    End Sub

    ''' <summary>
    ''' Removes one registration line from each listed form or control class across all project
    ''' items, then ticks the step's outcome.
    ''' </summary>
    Private Sub RemoveAddHandlerStatement()
        Dim pitCurr As EnvDTE.ProjectItem
        For Each pitCurr In New clsProjectItemArray(CurrentProject.Project)
            RemoveAddHandlerStatementProjectItem(pitCurr)
        Next
        stActions.CellPicture(enumActionsRows.rowLanguageChangedHandler, enumActionsColumns.colDone) = mGreenCheck
    End Sub

    ''' <summary>
    ''' For each listed class, searches from the class start for the registration pattern of the
    ''' project kind and, if the match lies before the class end, deletes the whole line that holds
    ''' it.
    ''' </summary>
    Private Sub RemoveAddHandlerStatementProjectItem(ByVal Pit As EnvDTE.ProjectItem)
        Dim cdeClass As EnvDTE.CodeElement
        Dim regIndenter As New System.Text.RegularExpressions.Regex("^\s*")
        Dim pntEnd As EnvDTE.TextPoint
        Dim strClassName As String
        Dim pntStart As EnvDTE.TextPoint
        Dim ciClass As EnvDTE.CodeClass
        Dim vcClass As Microsoft.VisualStudio.VCCodeModel.VCCodeClass
        Dim bAddHandlerFound As Boolean
        Dim pntLCHandler As EnvDTE.EditPoint
        Dim epStop As EnvDTE.EditPoint
        Dim epStart As EnvDTE.EditPoint
        Dim iIndex As Integer
        Dim stComponents As AxSftTree.AxSftTree
        For Each cdeClass In New clsClassArray(Pit)
            If IsCodeElementFormOrControl(cdeClass) Then
                If TypeOf cdeClass Is EnvDTE.CodeClass Then
                    ciClass = cdeClass
                    strClassName = ciClass.Name
                    pntStart = ciClass.StartPoint
                    pntEnd = ciClass.EndPoint
                ElseIf TypeOf cdeClass Is Microsoft.VisualStudio.VCCodeModel.VCCodeClass Then
                    vcClass = cdeClass
                    strClassName = vcClass.Name
                    pntStart = vcClass.StartPoint
                    pntEnd = vcClass.EndPoint
                End If
                stComponents = Me.stComponents
                iIndex = stComponents.FindStringExact(0, enumComponentsColumns.colName, strClassName)
                If iIndex <> -1 Then
                    epStart = pntStart.CreateEditPoint()
                    Select Case CurrentProject.Project.Kind
                        Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}"
                            bAddHandlerFound = epStart.FindPattern("AddHandler.*LanguageChanged", EnvDTE.vsFindOptions.vsFindOptionsRegularExpression, pntLCHandler)
                        Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{20D4826A-C6FA-45db-90F4-C717570B9F32}"
                            bAddHandlerFound = epStart.FindPattern("LanguageChanged.*LanguageChangedDelegate", EnvDTE.vsFindOptions.vsFindOptionsRegularExpression, pntLCHandler)
                        Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"
                            bAddHandlerFound = epStart.FindPattern("LanguageChanged.*LanguageChangedDelegate", EnvDTE.vsFindOptions.vsFindOptionsRegularExpression, pntLCHandler)
                    End Select
                    If bAddHandlerFound AndAlso pntLCHandler.LessThan(pntEnd) Then
                        ' Deleting from the start of the matched line to the start of the next
                        ' removes exactly that line, and only the first match in each class is
                        ' removed.
                        pntLCHandler.StartOfLine()
                        epStop = pntLCHandler.CreateEditPoint
                        epStop.LineDown()
                        pntLCHandler.Delete(epStop)
                        stComponents.CellText(iIndex, enumComponentsColumns.colAddHandler) = "Removed"
                        stComponents.CellPicture(iIndex, enumComponentsColumns.colAddHandler) = mRedCross
                    Else
                        ' A class where no match falls inside its bounds is reported as Not found.
                        stComponents.CellText(iIndex, enumComponentsColumns.colAddHandler) = "Not found"
                        stComponents.CellPicture(iIndex, enumComponentsColumns.colAddHandler) = mRedCross
                    End If
                End If
                stComponents = Nothing
            End If
        Next

    End Sub

    ''' <summary>
    ''' Opens the help file named in AddInSettings at the keyword HelpProvider1 holds for this form;
    ''' failures are shown in frmError.
    ''' </summary>
    Private Sub btHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btHelp.Click

        Try

            System.Windows.Forms.Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))

        Catch objException As Exception
            Dim frmError As New frmError

            frmError.ShowError(objException, "Unhandled error")

        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the form's captions through MLString.ml_string, passing each a numeric id and the
    ''' English text; it runs whenever the LanguageChanged event it was subscribed to in the
    ''' constructor fires.
    ''' </summary>
    Private Sub ml_UpdateControls()
        Me.Text = MLString.ml_string(437, "Runtime Language Switching")
        btAdd.Text = MLString.ml_string(439, "Add Support")
        btClose.Text = MLString.ml_string(63, "Close")
        btHelp.Text = MLString.ml_string(44, "Help")
        btRemove.Text = MLString.ml_string(440, "Remove Support")
        lblActions.Text = MLString.ml_string(54, "Actions")
        lblComponents.Text = MLString.ml_string(438, "Components")
    End Sub

End Class
