' Drives a modal dialog that adds or removes multi-language runtime support across the form or
' control classes of the current project. AddSupport turns the image lists into OLE pictures,
' fills an action list and a component status list, then shows the dialog. The Add and Remove
' buttons run the checked actions in a fixed order: generating or deleting an ml_UpdateControls
' method, inserting or deleting a call to it in each class constructor, and, on Add only,
' exporting strings to ResX. Each per-class step reports its outcome by rewriting the component
' row found by class name, so the component list must be filled before any action runs.
Option Strict Off
Option Explicit On

Imports EnvDTE
Imports System.Text.RegularExpressions
Public Class frmAlternativeRuntimeSupport
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The form's own captions follow the active language, because ml_UpdateControls at the end
        ' of this class runs whenever MLRuntime raises LanguageChanged.
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub
#End Region 

    ''' <summary>
    ''' Holds the tree passed to AddSupport only while the dialog is open; it is set back to Nothing
    ''' once ShowDialog returns.
    ''' </summary>
    Private mstControls As AxSftTree.AxSftTree
    ''' <summary>
    ''' These four pictures are stdole conversions of image-list entries, made in AddSupport because
    ''' the tree cells take stdole pictures. They stay Nothing until AddSupport runs, so both list
    ''' builders must run after that conversion.
    ''' </summary>
    Private mGreenCheck As stdole.StdPicture
    Private mRedCross As stdole.StdPicture
    Private mChecked As stdole.StdPicture
    Private mUnchecked As stdole.StdPicture

    ''' <summary>
    ''' Used as indexes into ilCheckMarks, so the values must follow the image order of that list.
    ''' </summary>
    Private Enum enumCheckmarkImages
        ciTick = 0
        ciCross = 1
        ciQuestion = 2
    End Enum

    ''' <summary>
    ''' Used as indexes into ilCheckBoxes, so the values must follow the image order of that list.
    ''' </summary>
    Private Enum enumCheckBoxImages
        cbiChecked = 0
        cbiUnchecked = 1
    End Enum

    ''' <summary>
    ''' Row numbers in stActions. They are correct only because InitActionList adds its three items
    ''' in this same order as the first rows.
    ''' </summary>
    Private Enum enumActionsRows
        rowMlUpdateControls
        rowAddCall
        rowExportResources
    End Enum

    ''' <summary>
    ''' Column order of stComponents: the class name, the state of the ml_UpdateControls method, and
    ''' the state of the call to it in the constructor.
    ''' </summary>
    Private Enum enumComponentsColumns
        colName
        colMlUpdateControls
        colAddHandler
    End Enum

    ''' <summary>
    ''' colSelect shows the check box picture and keeps the selection as item data, 1 or 0. colDone
    ''' shows a green check after an action has run.
    ''' </summary>
    Private Enum enumActionsColumns
        colAction
        colSelect
        colDone
    End Enum


    ''' <summary>
    ''' Returns whatever ShowDialog returns; the lists are rebuilt from the live code model on every
    ''' call, so the status shown reflects the code as it is when the dialog opens.
    ''' </summary>
    Public Function AddSupport(ByVal stControls As AxSftTree.AxSftTree) As System.Windows.Forms.DialogResult
        mstControls = stControls
        mGreenCheck = OLECvt.ToOLEPic(ilCheckMarks.Images(enumCheckmarkImages.ciTick))
        mRedCross = OLECvt.ToOLEPic(ilCheckMarks.Images(enumCheckmarkImages.ciCross))
        mChecked = OLECvt.ToOLEPic(ilCheckBoxes.Images(enumCheckBoxImages.cbiChecked))
        mUnchecked = OLECvt.ToOLEPic(ilCheckBoxes.Images(enumCheckBoxImages.cbiUnchecked))

        ' Must come after the picture conversions above, because both builders put those pictures
        ' into cells.
        InitActionList()
        InitComponentList()
        Dim dlgResult As System.Windows.Forms.DialogResult = MyBase.ShowDialog()
        mstControls = Nothing
        AddSupport = dlgResult
    End Function

    ''' <summary>
    ''' Lists each class for which IsFormOrControl is true and marks two checks per row: whether a
    ''' method named ml_UpdateControls exists, and whether the constructor has a line that starts
    ''' with ml_UpdateControls.
    ''' </summary>
    Private Sub InitComponentList()
        With stComponents
            .BulkUpdate = True
            .Clear()
            Dim ClassElement As EnvDTE.CodeElement
            Dim MlUpdateControls As EnvDTE.CodeElement
            Dim n As Integer
            Dim pit As EnvDTE.ProjectItem
            For Each pit In New clsProjectItemArray(CurrentProject.Project)
                For Each ClassElement In New clsClassArray(pit)
                    Dim CodeClass As EnvDTE.CodeClass = ClassElement
                    If IsFormOrControl(CodeClass) Then
                        n = .AddItem(CodeClass.Name)
                        MlUpdateControls = FindFunctionRecursive2(ClassElement, "ml_UpdateControls")
                        If MlUpdateControls Is Nothing Then
                            .CellText(n, enumComponentsColumns.colMlUpdateControls) = "Missing"
                            .CellPicture(n, enumComponentsColumns.colMlUpdateControls) = mRedCross
                        Else
                            .CellText(n, enumComponentsColumns.colMlUpdateControls) = "Present"
                            .CellPicture(n, enumComponentsColumns.colMlUpdateControls) = mGreenCheck
                        End If

                        Dim Constructor As EnvDTE.CodeElement

                        ' The constructor is looked up by name according to the project kind: the
                        ' first pair of kinds searches for a method named New, the second pair for
                        ' a method named like the class itself.
                        Select Case CurrentProject.Project.Kind
                            Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}"
                                Constructor = FindFunctionRecursive2(ClassElement, "New")
                            Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{20D4826A-C6FA-45db-90F4-C717570B9F32}"
                                Constructor = FindFunctionRecursive2(ClassElement, ClassElement.Name)
                        End Select

                        If Constructor Is Nothing Then
                            .CellText(n, enumComponentsColumns.colAddHandler) = "Constructor not found"
                            .CellPicture(n, enumComponentsColumns.colAddHandler) = mRedCross
                        ElseIf FindPattern(Constructor, "^[ \t]*ml_UpdateControls", vsFindOptions.vsFindOptionsRegularExpression) Then
                            .CellText(n, enumComponentsColumns.colAddHandler) = "Present"
                            .CellPicture(n, enumComponentsColumns.colAddHandler) = mGreenCheck
                        Else
                            .CellText(n, enumComponentsColumns.colAddHandler) = "Missing"
                            .CellPicture(n, enumComponentsColumns.colAddHandler) = mRedCross
                        End If
                    End If
                Next ClassElement
            Next pit
            ' Column sizing and the extent recalculation run once after all rows exist, before
            ' BulkUpdate is turned off.
            .MakeColumnOptimal(-1)
            .RecalcHorizontalExtent()
            .BulkUpdate = False
        End With
    End Sub

    Private Sub InitActionList()
        With stActions
            Dim n As Long
            ' Each action starts selected. The selection is kept in CellItemData as 1, next to the
            ' checked picture, and stActions_ItemClick and the buttons read it from there.
            n = .AddItem("Add ml_UpdateControls()")
            .CellPicture(n, enumActionsColumns.colSelect) = mChecked
            .CellItemData(n, enumActionsColumns.colSelect) = 1

            n = .AddItem("Add call to ml_UpdateControls()")
            .CellPicture(n, enumActionsColumns.colSelect) = mChecked
            .CellItemData(n, enumActionsColumns.colSelect) = 1

            n = .AddItem("Export strings to ResX file")
            .CellPicture(n, enumActionsColumns.colSelect) = mChecked
            .CellItemData(n, enumActionsColumns.colSelect) = 1
        End With
    End Sub

    Private Sub stActions_ItemClick(ByVal eventSender As Object, ByVal eventArgs As AxSftTree._DSftTreeEvents_ItemClickEvent) Handles stActions.ItemClick
        Try
            With stActions
                ' Ignores clicks that hit no row (index -1) and any click with a button other than
                ' button 1.
                If eventArgs.index <> -1 _
                    AndAlso eventArgs.button = 1 _
                        Then
                    ' Only the check box area in the select column toggles; other clicks on the row do
                    ' nothing.
                    Select Case eventArgs.areaType
                        Case enumAreaType.AreaCheckboxLine
                            If eventArgs.colNum = enumActionsColumns.colSelect Then
                                ' Toggles on the stored item data rather than on the picture: 0
                                ' becomes 1 with the checked picture, and any other value becomes
                                ' 0 with the unchecked one.
                                Select Case .CellItemData(eventArgs.index, enumActionsColumns.colSelect)
                                    Case 0
                                        .CellPicture(eventArgs.index, enumActionsColumns.colSelect) = mChecked
                                        .CellItemData(eventArgs.index, enumActionsColumns.colSelect) = 1
                                    Case Else
                                        .CellPicture(eventArgs.index, enumActionsColumns.colSelect) = mUnchecked
                                        .CellItemData(eventArgs.index, enumActionsColumns.colSelect) = 0
                                End Select

                            End If
                    End Select
                End If
            End With
        Catch ex As Exception
            Dim frmError As New frmError
            frmError.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub btAdd_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles btAdd.Click
        Try
            Cursor = Cursors.WaitCursor
            ' Clears the results of an earlier run in all three Done cells, so a green check
            ' afterwards only reflects the current click.
            stActions.CellPictureH(enumActionsRows.rowMlUpdateControls, enumActionsColumns.colDone) = 0
            stActions.CellPictureH(enumActionsRows.rowAddCall, enumActionsColumns.colDone) = 0
            stActions.CellPictureH(enumActionsRows.rowExportResources, enumActionsColumns.colDone) = 0
            stActions.CellText(enumActionsRows.rowMlUpdateControls, enumActionsColumns.colDone) = ""
            stActions.CellText(enumActionsRows.rowAddCall, enumActionsColumns.colDone) = ""
            stActions.CellText(enumActionsRows.rowExportResources, enumActionsColumns.colDone) = ""

            ' CellItemData returns 1 or 0. With Option Strict Off it converts implicitly to a
            ' Boolean, so 1 runs the action and 0 skips it.
            If stActions.CellItemData(enumActionsRows.rowMlUpdateControls, enumActionsColumns.colSelect) Then
                AddMlUpdateControls()
            End If

            If stActions.CellItemData(enumActionsRows.rowAddCall, enumActionsColumns.colSelect) Then
                AddCallToUpdateControls()
            End If

            If stActions.CellItemData(enumActionsRows.rowExportResources, enumActionsColumns.colSelect) Then
                ' The export row gets its check only after the export returns. If the export
                ' throws, control goes to the Catch and the row stays blank.
                modResXUtil.ExportToResx_AllStr_AllLang()
                stActions.CellPicture(enumActionsRows.rowExportResources, enumActionsColumns.colDone) = mGreenCheck
            End If

            ' Runs only when every selected action has finished without an exception, because any
            ' throw jumps to the Catch and skips this line.
            CurrentProject.Dirty = False
        Catch ex As Exception
            Dim frmError As New frmError
            frmError.ShowError(ex, "Unhandled error")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Hands each project item to AddMlUpdateControlsProjectItemEx with ShowCheckMark as the
    ''' callback, so each updated class reports back by name to the component list.
    ''' </summary>
    Private Sub AddMlUpdateControls()
        Dim Pit As EnvDTE.ProjectItem
        For Each Pit In New clsProjectItemArray(CurrentProject.Project)
            modCodeModel.AddMlUpdateControlsProjectItemEx(Pit, AddressOf ShowCheckMark)
        Next Pit

        stActions.CellPicture(enumActionsRows.rowMlUpdateControls, enumActionsColumns.colDone) = mGreenCheck
    End Sub

    Private Sub ShowCheckMark(ByVal Name As String)
        With stComponents
            Dim n As Integer
            ' Finds the row whose name column equals the class name exactly. A class with no row,
            ' found as -1, is silently ignored.
            n = .FindStringExact(0, enumComponentsColumns.colName, Name)
            If n <> -1 Then
                .CellText(n, enumComponentsColumns.colMlUpdateControls) = "Updated"
                .CellPicture(n, enumComponentsColumns.colMlUpdateControls) = mGreenCheck
            End If
        End With
    End Sub

    Private Sub btRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btRemove.Click
        Try
            Cursor = Cursors.WaitCursor
            ' Only the first two Done cells are reset, because Remove does not touch the ResX
            ' export row.
            stActions.CellPictureH(enumActionsRows.rowMlUpdateControls, enumActionsColumns.colDone) = 0
            stActions.CellPictureH(enumActionsRows.rowAddCall, enumActionsColumns.colDone) = 0
            stActions.CellText(enumActionsRows.rowMlUpdateControls, enumActionsColumns.colDone) = ""
            stActions.CellText(enumActionsRows.rowAddCall, enumActionsColumns.colDone) = ""

            If stActions.CellItemData(enumActionsRows.rowMlUpdateControls, enumActionsColumns.colSelect) Then
                RemoveMlUpdateControls()
            End If

            If stActions.CellItemData(enumActionsRows.rowAddCall, enumActionsColumns.colSelect) Then
                RemoveCallToUpdateControls()
            End If
        Catch ex As Exception
            Dim frmError As New frmError
            frmError.ShowError(ex, "Unhandled error")
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub RemoveMlUpdateControls()
        Dim Pit As EnvDTE.ProjectItem
        For Each Pit In New clsProjectItemArray(CurrentProject.Project)
            RemoveMlUpdateControlsProjectItem(Pit)
        Next Pit

        stActions.CellPicture(enumActionsRows.rowMlUpdateControls, enumActionsColumns.colDone) = mGreenCheck
    End Sub

    ''' <summary>
    ''' Deletes the whole ml_UpdateControls method from every form or control class in the item and
    ''' marks its row Removed. Classes without the method keep their previous status text.
    ''' </summary>
    Private Sub RemoveMlUpdateControlsProjectItem(ByVal Pit As ProjectItem)
        Dim ClassElement As CodeElement

        For Each ClassElement In New clsClassArray(Pit)
            Dim MlUpdateControls As CodeElement
            Dim CodeClass As EnvDTE.CodeClass = ClassElement
            If IsFormOrControl(CodeClass) Then
                MlUpdateControls = FindFunctionRecursive2(ClassElement, "ml_UpdateControls")
                If Not MlUpdateControls Is Nothing Then
                    'Delete ml_UpdateControls
                    Dim FirstPoint As EnvDTE.EditPoint
                    Dim LastPoint As EnvDTE.EditPoint
                    FirstPoint = MlUpdateControls.StartPoint.CreateEditPoint
                    FirstPoint.StartOfLine()
                    LastPoint = MlUpdateControls.EndPoint.CreateEditPoint
                    LastPoint.StartOfLine()
                    LastPoint.LineDown()
                    FirstPoint.Delete(LastPoint)
                    'Display in stComponents
                    With stComponents
                        Dim n As Integer
                        n = .FindStringExact(0, enumComponentsColumns.colName, CodeClass.Name)
                        If n <> -1 Then
                            .CellText(n, enumComponentsColumns.colMlUpdateControls) = "Removed"
                            .CellPicture(n, enumComponentsColumns.colMlUpdateControls) = mRedCross
                        End If
                    End With
                End If
            End If
        Next ClassElement
    End Sub

    Private Sub AddCallToUpdateControls()
        Dim Pit As EnvDTE.ProjectItem
        For Each Pit In New clsProjectItemArray(CurrentProject.Project)
            AddCallToUpdateControlsProjectItem(Pit)
        Next Pit
        stActions.CellPicture(enumActionsRows.rowAddCall, enumActionsColumns.colDone) = mGreenCheck
    End Sub

    ''' <summary>
    ''' Inserts a call to ml_UpdateControls as the last statement of each listed class's
    ''' constructor. The insert is skipped when a matching line already exists, so running Add twice
    ''' does not duplicate the call.
    ''' </summary>
    Private Sub AddCallToUpdateControlsProjectItem(ByVal Pit As ProjectItem)
        Dim ClassElement As CodeElement
        Dim InsertPoint As EditPoint
        Dim Constructor As CodeElement
        Dim s_Indent As String
        Dim n As Integer
        Dim Line As String
        Dim mc As Match

        Dim rx_indent As New Regex("^\s*")
        For Each ClassElement In New clsClassArray(Pit)
            Dim CodeClass As EnvDTE.CodeClass = ClassElement
            If IsFormOrControl(CodeClass) Then
                With stComponents
                    n = .FindStringExact(0, enumComponentsColumns.colName, CodeClass.Name)
                    If n <> -1 Then
                        Dim bCancel As Boolean
                        Select Case CurrentProject.Project.Kind
                            Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}"
                                Constructor = FindFunctionRecursive2(ClassElement, "New")
                                bCancel = False
                            Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{20D4826A-C6FA-45db-90F4-C717570B9F32}"
                                Constructor = FindFunctionRecursive2(ClassElement, ClassElement.Name)
                                bCancel = False
                            ' For any other project kind no constructor is looked up, and the row
                            ' reports that the project type is not supported.
                            Case Else
                                bCancel = True
                        End Select
                        If bCancel Then
                            .CellText(n, enumComponentsColumns.colAddHandler) = "Not supported for this project type"
                            .CellPicture(n, enumComponentsColumns.colAddHandler) = mRedCross
                        Else
                            If Constructor Is Nothing Then
                                .CellText(n, enumComponentsColumns.colAddHandler) = "Constructor not found"
                                .CellPicture(n, enumComponentsColumns.colAddHandler) = mRedCross
                            ElseIf FindPattern(Constructor, "^[ \t]*ml_UpdateControls", vsFindOptions.vsFindOptionsRegularExpression) Then
                                .CellText(n, enumComponentsColumns.colAddHandler) = "Already present"
                                .CellPicture(n, enumComponentsColumns.colAddHandler) = mGreenCheck
                            Else
                                ' The call is inserted at the start of the constructor's closing
                                ' line, so it lands just above that line. The indent is the
                                ' closing line's leading whitespace plus two spaces: "    End Sub"
                                ' gives six spaces. ^\s* always matches, so at worst the indent is
                                ' two spaces.
                                InsertPoint = Constructor.EndPoint.CreateEditPoint
                                InsertPoint.StartOfLine()
                                Line = InsertPoint.GetText(InsertPoint.LineLength)
                                mc = rx_indent.Match(Line)
                                s_Indent = mc.Value & StrDup(2, " ")
                                Select Case CurrentProject.Project.Kind
                                    Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}"
                                        ' The first pair of project kinds gets the call without a
                                        ' terminator; the second pair gets " ;" appended. Both end
                                        ' with a line break, so the closing line is pushed down
                                        ' intact.
                                        InsertPoint.Insert(s_Indent & "ml_UpdateControls()" & vbNewLine)
                                    Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{20D4826A-C6FA-45db-90F4-C717570B9F32}"
                                        InsertPoint.Insert(s_Indent & "ml_UpdateControls() ;" & vbNewLine)
                                End Select
                                .CellText(n, enumComponentsColumns.colAddHandler) = "Added"
                                .CellPicture(n, enumComponentsColumns.colAddHandler) = mGreenCheck
                            End If
                        End If
                    End If
                End With
            End If
        Next ClassElement
    End Sub

    Private Sub RemoveCallToUpdateControls()
        Dim Pit As EnvDTE.ProjectItem
        For Each Pit In New clsProjectItemArray(CurrentProject.Project)
            RemoveCallToUpdateControlsProjectItem(Pit)
        Next Pit
        stActions.CellPicture(enumActionsRows.rowAddCall, enumActionsColumns.colDone) = mGreenCheck
    End Sub

    ''' <summary>
    ''' Removes the first line starting with ml_UpdateControls that follows the constructor's start,
    ''' but only if that line lies inside the constructor.
    ''' </summary>
    Private Sub RemoveCallToUpdateControlsProjectItem(ByVal Pit As ProjectItem)
        Dim ClassElement As CodeElement
        Dim Constructor As CodeElement
        Dim n As Integer
        Dim StartPoint As EditPoint
        Dim LastPoint As EditPoint
        Dim bFound As Boolean
        For Each ClassElement In New clsClassArray(Pit)
            Dim CodeClass As EnvDTE.CodeClass = ClassElement
            If IsFormOrControl(CodeClass) Then
                With stComponents
                    n = .FindStringExact(0, enumComponentsColumns.colName, CodeClass.Name)
                    If n <> -1 Then
                        Constructor = Nothing
                        Select Case CurrentProject.Project.Kind
                            Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}"
                                Constructor = FindFunctionRecursive2(ClassElement, "New")
                            Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{20D4826A-C6FA-45db-90F4-C717570B9F32}"
                                Constructor = FindFunctionRecursive2(ClassElement, ClassElement.Name)
                        End Select
                        If Constructor Is Nothing Then
                            bFound = False
                        Else
                            StartPoint = Constructor.StartPoint.CreateEditPoint
                            ' FindPattern searches forward from the constructor start and, on
                            ' success, sets LastPoint to the end of the match, so the match can
                            ' lie past the constructor.
                            bFound = StartPoint.FindPattern("^[ \t]*ml_UpdateControls", vsFindOptions.vsFindOptionsRegularExpression, LastPoint)
                        End If
                        ' AndAlso keeps LastPoint from being used when nothing was found. The
                        ' LessThan test stops a match found after the constructor from being
                        ' deleted.
                        If bFound AndAlso LastPoint.LessThan(Constructor.EndPoint) Then 'do not remove outside constructor
                            LastPoint.StartOfLine()
                            ' A copy of LastPoint is moved one line down, and the text from the
                            ' start of the matched line up to that copy is deleted, which removes
                            ' exactly that one line and its line break.
                            With LastPoint.CreateEditPoint
                                .LineDown()
                                LastPoint.Delete(.CreateEditPoint)
                            End With
                            .CellText(n, enumComponentsColumns.colAddHandler) = "Removed"
                            .CellPicture(n, enumComponentsColumns.colAddHandler) = mRedCross
                        Else 'Not found inside constructor
                            .CellText(n, enumComponentsColumns.colAddHandler) = "Not found"
                            .CellPicture(n, enumComponentsColumns.colAddHandler) = mRedCross
                        End If
                    End If
                End With
            End If
        Next ClassElement
    End Sub


    Private Sub btHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btHelp.Click
        Try
        Catch ex As Exception
            Dim frmError As New frmError
            frmError.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the captions of this dialog in the current language. Each text comes from ml_string,
    ''' given a number and the English wording. The lines between the ML Code markers follow the
    ''' layout the Add action generates.
    ''' </summary>
    Private Sub ml_UpdateControls()
        'Start of ML Code
        Me.Text = ml_string(449, "Alternative Runtime Support")
        Me.btAdd.Text = ml_string(439, "Add Support")
        Me.btClose.Text = ml_string(63, "Close")
        Me.btHelp.Text = ml_string(44, "Help")
        Me.btRemove.Text = ml_string(440, "Remove Support")
        Me.lblActions.Text = ml_string(54, "Actions")
        Me.lblComponents.Text = ml_string(438, "Components")
        'End of ML Code
    End Sub

End Class
