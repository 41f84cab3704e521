' Brings translated texts from a project's designers and source into the grid and its string
' store, and lets the user search, jump to and copy those texts. The ResX import does not run
' directly: it queues open-designer, set-language, import and close steps in ActionList and starts
' them with DoNextAction. The per-culture import walks a component's rows in stControls and
' compares each property value read through TypeDescriptor with the cell in that language's
' column. Changed values go through ImportPropertySingleText, which creates or clones a string ID
' before storing the text. Search, goto-line and copy work on the two grids, stControls and
' stSource, through SearchInfo and each language's column index.
Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Queues the import for every component in the Properties table and does none of the designer
    ''' work itself; DoNextAction at the end starts processing the queue that is built here.
    ''' </summary>
    Private Sub ImportFromResxForControlsAsync()
        ' A fresh list, so actions left over from an earlier run are not replayed.
        ActionList = New clsActionList
        EnableUserInterface(False)

        ' The project combo box gives way to the progress bar, which takes its top-docked slot
        ' while the import runs.
        cboProjects.Visible = False
        cboProjects.Dock = DockStyle.None
        spProgress.Visible = True
        spProgress.Dock = DockStyle.Top
        ' Lets the swapped controls repaint before the database query and queue building block the
        ' UI thread.
        Application.DoEvents() 'bugfix 1.2.7 Refresh doesn't work.


        With CurrentProject.Pdb
            Dim comp As String
            Dim pi As EnvDTE.ProjectItem
            Dim mci As MyCultureInfo
            Dim rs As ADODB.Recordset = .Execute("SELECT DISTINCT Component FROM Properties")
            ' The progress covers every language, so the per-component count is scaled by the
            ' language count; for example 40 property rows and 3 selected languages give a maximum
            ' of 120.
            Dim TheMax As Integer = ProgressMaxForResXForControls(rs)

            TheMax *= SelectedLanguages.Count

            ' With nothing to count the loop is skipped, but DoNextAction still runs on the empty
            ' list.
            If TheMax > 0 Then

                With spProgress
                    .Text = ml_string(282, "Importing Properties")
                    .Value = 0
                    .Maximum = TheMax
                    .Minimum = 0
                End With
                MoveFirst(rs)
                Do While Not rs.EOF

                    comp = rs.Fields("Component").Value
                    ' Components with no matching project item are skipped and add no actions.
                    pi = GetPit(comp)
                    If Not pi Is Nothing Then
                        ' Per component the queue reads: open its designer, then for each selected
                        ' language set that language, check the component count and import
                        ' properties, then reset the language and close conditionally.
                        ActionList.AddNewPitAction(enumActionType.atOpenDesignerForPit, pi)
                        For Each mci In SelectedLanguages
                            ActionList.AddNewLanguageAction(enumActionType.atSetDesignerLanguage, mci)
                            ActionList.AddNewAction(enumActionType.atCheckComponentCount)
                            ActionList.AddNewAction(enumActionType.atImportProperties)
                        Next
                        ' Passing Nothing switches the designer back from the last imported
                        ' language before the close step.
                        ActionList.AddNewLanguageAction(enumActionType.atSetDesignerLanguage, Nothing)
                        ActionList.AddNewAction(enumActionType.atCloseConditional)
                    End If

                    rs.MoveNext()
                Loop
            End If
        End With
        DoNextAction()

    End Sub

    ''' <summary>
    ''' Imports one culture for one component whose designer is already open in oHost; LicenseFailed
    ''' is passed by reference and ends the loop once a licence check is refused.
    ''' </summary>
    Private Sub ImportFromResxForControlsSingleCulture(ByVal mci As MyCultureInfo, _
                                       ByVal CompName As String, _
                                       ByVal oHost As System.ComponentModel.Design.IDesignerHost, _
                                       ByRef LicenseFailed As Boolean)

        Dim nIndex As Integer
        Dim nChildIndex As Integer

        With stControls
            'for components this returns the very item we need

            IndexForComponentInControlsTree(CompName, nIndex)
            If nIndex <> -1 Then
                ' Walks only the direct children of the component node through FirstDependent and
                ' NextSibling; their nested rows are handled by ImportPropertyNodes.
                nChildIndex = .FirstDependent(nIndex)
                Do Until nChildIndex = -1 OrElse LicenseFailed
                    Dim nt As enumNodeType
                    nt = .ItemData(nChildIndex)
                    Dim CNI As ControlsNodeInfo
                    CNI = ControlsInfoArray.GetForIndex(nChildIndex)

                    Dim PropName As String = CNI.FullPropName

                    ' The child's full property name is used as a component name in the designer
                    ' container to fetch the live object whose properties are read.
                    Dim obj As Object = oHost.Container.Components(PropName)

                    If obj Is Nothing Then
                        AddError(ml_string(278, "Failed to get property descriptor for ") & PropName)
                    Else
                        ImportPropertyNodes(nChildIndex, mci, obj, LicenseFailed)
                    End If

                    ' One progress step for each child row, whether or not its object was found.
                    spProgress.Value += 1

                    nChildIndex = .NextSibling(nChildIndex)
                Loop
            End If
        End With

    End Sub

    ''' <summary>
    ''' Recursively compares the values that Ctrl currently holds with the grid cells of one
    ''' language column and imports only those that differ. Rows are laid out depth-first, so a
    ''' parent's descendants are the contiguous rows after ParentIndex.
    ''' </summary>
    Private Sub ImportPropertyNodes(ByVal ParentIndex As Integer, _
                                    ByVal mci As MyCultureInfo, _
                                    ByVal Ctrl As Object, _
                                    ByRef LicenseFailed As Boolean)

        Dim Col As Integer = mci.ControlsColumn
        Dim nChildCount As Integer
        Dim nChildIndex As Integer
        Dim CNI As ControlsNodeInfo
        Dim nt As enumNodeType
        Dim Value As Object
        Dim PropDesc As System.ComponentModel.PropertyDescriptor
        Dim tmp As String
        Dim ex As Exception

        Dim i As Integer
        Dim Count As Integer
        Dim CIndex As Integer
        Dim Array() As String
        With stControls
            ' The span of rows below ParentIndex; the loop index is advanced by hand inside the
            ' loop to skip rows that were already handled.
            nChildCount = .DependentCount(ParentIndex, 1)

            For nChildIndex = ParentIndex + 1 To ParentIndex + nChildCount
                nt = .ItemData(nChildIndex)
                CNI = ControlsInfoArray.GetForIndex(nChildIndex)
                Select Case nt

                    Case enumNodeType.ntSimpleProperty, enumNodeType.ntSimplePropertyDisabled
                        Dim Text As String
                        Text = .CellText(nChildIndex, Col)
                        ' The property is looked up by its simple name on Ctrl itself, because
                        ' Ctrl is already the object that owns it (a recursion passes the child
                        ' object).
                        PropDesc = System.ComponentModel.TypeDescriptor.GetProperties(Ctrl).Item(CNI.SimpleName)
                        If PropDesc Is Nothing Then
                            AddError(ml_string(278, "Failed to get property descriptor for ") & CNI.FullPropName)

                        Else
                            Try
                                'bugfix 2.1.7 Control.text returns "" if stringid is not set
                                tmp = PropDesc.GetValue(Ctrl)
                                ' A Nothing value is treated as an empty string, so it matches an
                                ' empty cell and is not imported.
                                If tmp Is Nothing Then
                                    tmp = ""
                                End If

                                ' Only a difference from the cell triggers an import, so unchanged
                                ' properties get no new or cloned string IDs.
                                If Not tmp.Equals(Text) Then
                                    ImportPropertySingleText(mci, nChildIndex, tmp, LicenseFailed)

                                End If
                            Catch ex
                                AddError(ml_string(283, "Failed to read property ") & CNI.FullPropName)
                            End Try
                        End If

                    ' The row holds the element count in ArrayIndexOrCount, and the element rows
                    ' follow it directly.
                    Case enumNodeType.ntStringArrayObject, enumNodeType.ntStringArrayElementDisabled

                        Count = CNI.ArrayIndexOrCount

                        PropDesc = System.ComponentModel.TypeDescriptor.GetProperties(Ctrl).Item(CNI.SimpleName)
                        If PropDesc Is Nothing Then
                            AddError(ml_string(278, "Failed to get property descriptor for ") & CNI.FullPropName)

                        Else

                            Try
                                ' The whole array is read once; element i is compared with the row
                                ' at nChildIndex + 1 + i.
                                Array = CType(PropDesc.GetValue(Ctrl), String())
                                For i = 0 To Count - 1
                                    ' For example, an array row at 10 with Count 3 checks rows 11,
                                    ' 12 and 13.
                                    CIndex = nChildIndex + 1 + i
                                    Dim Text As String
                                    Text = .CellText(CIndex, Col)
                                    'bugfix 2.1.7 PropDesc.GetValue can return nothing
                                    Dim val As String = Array(i)
                                    ' A Nothing element counts as empty text, as in the simple
                                    ' case.
                                    If val Is Nothing Then
                                        val = ""
                                    End If
                                    If Not val.Equals(Text) Then
                                        ImportPropertySingleText(mci, CIndex, val, LicenseFailed)
                                    End If
                                Next
                            Catch ex
                                AddError(ml_string(279, "Failed to update property ") & CNI.FullPropName)
                            End Try


                        End If

                        ' Skips the element rows: from 10 with Count 3 the index becomes 13, and
                        ' Next moves it on to 14.
                        nChildIndex += Count

                        ' The skipped element rows still count toward progress, in addition to the
                        ' single step added below for the array row.
                        spProgress.Value += Count

                    Case enumNodeType.ntChildObject
                        ' A nested object such as a sub-property is fetched and recursed into with
                        ' its own row as the new parent.
                        Value = GetChildViaPropertyDescriptor(Ctrl, CNI.SimpleName)
                        If Value Is Nothing Then
                            AddError(ml_string(280, "Failed to get child object") & CNI.FullPropName)
                            ' Its descendant rows are skipped in either branch: without the object
                            ' they can't be read, and with it the recursion has already handled
                            ' them.
                            nChildIndex += .DependentCount(nChildIndex, 1)

                        Else
                            ImportPropertyNodes(nChildIndex, mci, Value, LicenseFailed)
                            nChildIndex += .DependentCount(nChildIndex, 1)
                        End If

                End Select

                spProgress.Value += 1

            Next
        End With

    End Sub

    ''' <summary>
    ''' Stores NewText for one grid row and language. Before storing it makes sure the row has a
    ''' string ID that no other use shares, so the write does not change other texts.
    ''' </summary>
    Private Sub ImportPropertySingleText(ByVal mci As MyCultureInfo, _
                                         ByVal Index As Integer, _
                                         ByVal NewText As String, _
                                         ByRef LicenseFailed As Boolean)

        Dim CNI As ControlsNodeInfo
        Dim sKey As String
        Dim bNew As Boolean

        'Check if user cancels licensed control
        LicenseFailed = Not CheckLicenseOnEdit()

        If Not LicenseFailed Then
            Dim PropName As String
            Dim CompName As String
            Dim StrID As Integer, nUsageCount As Integer
            Dim ResourceName As String

            CNI = ControlsInfoArray.GetForIndex(Index)

            PropName = CNI.FullPropName
            CompName = CNI.ComponentName

            StrID = CNI.StringID
            ResourceName = CNI.ResourceName

            ' -1 means no string ID yet: a new one is created, saved for the component, property
            ' and resource name, and shown in column 2.
            If StrID = -1 Then
                'Text for this property does not exist yet.
                'Create it and update columns
                StrID = CurrentProject.GetNewStringID(False)
                CurrentProject.StoreStringIdForProperty(CompName, PropName, ResourceName, StrID)

                CNI.StringID = StrID
                stControls.CellText(Index, 2) = StrID

            Else

                'Check if text ID has to be cloned:
                'The following rules apply:

                Dim cnt As Integer = GetUsageCount(StrID, nUsageCount)

                If cnt + nUsageCount > 1 Then
                    'other properties (including current property) are accessing this string-ID.
                    'Clone it.
                    StrID = CurrentProject.CloneStringId(StrID)
                    CurrentProject.StoreStringIdForProperty(CompName, PropName, ResourceName, StrID)
                    CNI.StringID = StrID
                    stControls.CellText(Index, 2) = StrID

                End If

            End If

            ' The text is stored under the language's LCID, after the ID has been settled above.
            CurrentProject.StoreText(StrID, mci.CultureInfo.LCID, NewText, True)
            With stControls
                .CellText(Index, mci.ControlsColumn) = NewText
                ' Cell item data is reset to 0, as the copy methods below also do after writing a
                ' text.
                .CellItemData(Index, mci.ControlsColumn) = 0

                'set color depending on whether it matches the original-language-text

                If mci Is CurrentProject.OriginalLanguage Then
                    sKey = NewText
                    bNew = (sKey = .CellText(Index, 3))
                    .CellForeColor(Index, mci.ControlsColumn) = IIf(bNew, OLECvt.ToOleColor(Color.Black), _
                                                                          OLECvt.ToOleColor(Color.Red))

                End If


            End With
        End If


    End Sub

    ''' <summary>
    ''' Adds the language selection form to the current project, but only to projects of the listed
    ''' kinds that are not built as libraries.
    ''' </summary>
    Private Sub AddSelectLanguageDialog()

        Dim fal As frmAddLanguageSelect
        Dim nOutputType As VSLangProj.prjOutputType

        ' For this one literal project kind the output type is taken as Exe instead of being read
        ' from the OutputType property.
        If CurrentProject.Project.Kind = "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}" Then
            nOutputType = VSLangProj.prjOutputType.prjOutputTypeExe
        Else
            nOutputType = CurrentProject.Project.Properties.Item("OutputType").Value
        End If

        ' Library output ends the operation with a message; every other output type falls through.
        Select Case nOutputType
            Case VSLangProj.prjOutputType.prjOutputTypeLibrary
                Call clsMessage.ShowMessage(ml_string(284, "You can only add the Language-Selection-Dialog to Windows-Exe projects."), _
                                  MessageBoxButtons.OK, _
                                  MessageBoxIcon.Information)
                Exit Sub
        End Select

        ' The listed kinds pass through the empty Case; any other kind gets a message and stops.
        Select Case CurrentProject.Project.Kind
            Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", _
                 "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", _
                 "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}", _
                 "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}", _
                 "{20D4826A-C6FA-45db-90F4-C717570B9F32}"
            Case Else
                Call clsMessage.ShowMessage(ml_string(285, "You can only add the Language-Selection-Dialog to VB and C# projects."), _
                 MessageBoxButtons.OK, _
                 MessageBoxIcon.Information)
                Exit Sub
        End Select

        Try
            fal = New frmAddLanguageSelect
            With fal
                .AddForm()
                ' The added dialog is a form: the controls tree takes it in, as Rescan Controls does,
                ' so that runtime support finds it there.
                If .DialogResult = DialogResult.OK Then RescanControls()
            End With
        Finally
            fal.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first component in the designer that is a Form or UserControl. If none is found
    ''' the function ends without a Return and yields Nothing.
    ''' </summary>
    Private Function GetFormOrControlComponent(ByVal oHost As System.ComponentModel.Design.IDesignerHost) As System.ComponentModel.Component
        Dim co As Object

        For Each co In oHost.Container.Components
            If TypeOf co Is Form OrElse TypeOf co Is UserControl Then
                Return co
            End If
        Next

    End Function

    ''' <summary>
    ''' Tests one cell text against SearchInfo. CompareMethod.Binary compares case-sensitively and
    ''' Text ignores case.
    ''' </summary>
    Private Function CompareToSearchString(ByVal CurrentText As String) As Boolean

        Dim nCompareMethod As CompareMethod
        Dim bFound As Boolean = False

        If SearchInfo.CaseSensitive Then
            nCompareMethod = CompareMethod.Binary
        Else
            nCompareMethod = CompareMethod.Text
        End If

        If SearchInfo.IgnoreAndSigns Then
            ' Ampersands are removed only from the cell text, so with this option "&File" matches
            ' a search for "File".
            CurrentText = Replace(CurrentText, "&", "")
        End If

        ' A full-string match needs StrComp to return 0; otherwise any substring position found by
        ' InStr counts.
        If SearchInfo.MatchFullString Then
            If StrComp(SearchInfo.SearchText, CurrentText, nCompareMethod) = 0 Then
                bFound = True
            End If
        Else
            If InStr(1, CurrentText, SearchInfo.SearchText, nCompareMethod) > 0 Then
                bFound = True
            End If
        End If

        Return bFound

    End Function

    ''' <summary>
    ''' Scans stControls from just after StartIndex up to and including EndIndex in SearchInfo's
    ''' direction and selects the first matching row. -1 for either bound means the start or end of
    ''' the list.
    ''' </summary>
    Private Function SearchInControls(Optional ByVal StartIndex As Integer = -1, Optional ByVal EndIndex As Integer = -1) As Boolean
        Dim i As Integer, c As Integer
        Dim Index As Integer
        Dim bFound As Boolean = False
        Dim CurrentText As String
        Dim nCurrentColumn As Integer
        Dim mci As MyCultureInfo
        Dim nStep As Integer
        Dim LastIndex As Integer

        If SearchInfo.LanguageMode = enumSearchLanguages.slSelectedLanguage Then
            ' The column is looked up once, from the searched language's LCID, and only in
            ' selected-language mode.
            nCurrentColumn = CurrentProject.Languages.GetByLCID(SearchInfo.SearchLangId).ControlsColumn
        End If

        With stControls
            If SearchInfo.Forwards Then
                If StartIndex = -1 Then
                    Index = 0
                Else
                    ' The start row itself is skipped. Forward from row 5 in a 20-row list scans 6
                    ' to 19; backward from 5 scans 4 down to 0.
                    Index = StartIndex + 1
                End If
                If EndIndex = -1 Then
                    LastIndex = .ListCount - 1
                Else
                    LastIndex = EndIndex
                End If

                nStep = 1
            Else
                If StartIndex = -1 Then
                    Index = .ListCount - 1
                Else
                    Index = StartIndex - 1
                End If
                If EndIndex = -1 Then
                    LastIndex = 0
                Else
                    LastIndex = EndIndex

                End If
                nStep = -1
            End If

            For i = Index To LastIndex Step nStep

                If SearchInfo.LanguageMode = enumSearchLanguages.slCurrentText OrElse _
                   SearchInfo.LanguageMode = enumSearchLanguages.slAllLanguagesAndCurrentText Then
                    ' Column 3 holds the current text of the property.
                    CurrentText = .CellText(i, 3)
                    bFound = CompareToSearchString(CurrentText)
                End If

                If bFound Then
                    Exit For
                End If

                If SearchInfo.LanguageMode = enumSearchLanguages.slAllLanguages OrElse _
                   SearchInfo.LanguageMode = enumSearchLanguages.slAllLanguagesAndCurrentText Then

                    ' Every project language column is tried, and the first hit ends the inner
                    ' loop; the check after it then ends the row loop.
                    For Each mci In CurrentProject.Languages
                        c = mci.ControlsColumn
                        CurrentText = .CellText(i, c)
                        bFound = CompareToSearchString(CurrentText)
                        If bFound Then
                            Exit For
                        End If
                    Next
                End If

                If bFound Then
                    Exit For
                End If

                If SearchInfo.LanguageMode = enumSearchLanguages.slSelectedLanguage Then
                    CurrentText = .CellText(i, nCurrentColumn)
                    bFound = CompareToSearchString(CurrentText)
                End If

                If bFound Then
                    Exit For
                End If


            Next

            If bFound Then
                ' Tab 0 shows the controls grid, so it is brought forward before its row is
                ' selected.
                Tabber.SelectedIndex = 0
                .Selected(i) = True

                ' During the wrap-around pass, EndIndex is the row the search began on; a hit
                ' there means no other row matched.
                If i = EndIndex Then
                    Call clsMessage.ShowMessage(ml_string(286, "No more occurances found."), _
                                     MessageBoxButtons.OK, _
                                     MessageBoxIcon.Information)
                End If
            End If
        End With


        Return bFound



    End Function
    ''' <summary>
    ''' Works like SearchInControls but on stSource, with the current text in column 2, hidden rows
    ''' skipped and tab 1 shown for a hit.
    ''' </summary>
    Private Function SearchInSourceCode(Optional ByVal StartIndex As Integer = -1, Optional ByVal EndIndex As Integer = -1) As Boolean
        Dim i As Integer, c As Integer

        Dim Index As Integer
        Dim bFound As Boolean = False
        Dim CurrentText As String
        Dim nCurrentColumn As Integer
        Dim mci As MyCultureInfo
        Dim SIA As SourceNodeInfo
        Dim nStep As Integer
        Dim LastIndex As Integer

        If SearchInfo.LanguageMode = enumSearchLanguages.slSelectedLanguage Then
            nCurrentColumn = CurrentProject.Languages.GetByLCID(SearchInfo.SearchLangId).SourceColumn
        End If

        With stSource
            If SearchInfo.Forwards Then
                If StartIndex = -1 Then
                    Index = 0
                Else
                    Index = StartIndex + 1
                End If
                If EndIndex = -1 Then
                    LastIndex = .ListCount - 1
                Else
                    LastIndex = EndIndex
                End If

                nStep = 1
            Else
                If StartIndex = -1 Then
                    Index = .ListCount - 1
                Else
                    Index = StartIndex - 1
                End If
                If EndIndex = -1 Then
                    LastIndex = 0
                Else
                    LastIndex = EndIndex
                End If
                nStep = -1
            End If

            For i = Index To LastIndex Step nStep
                SIA = SourceInfoArray.GetForIndex(i)
                ' Rows of the enabled string type, or any row when SearchHidden is set, are always
                ' scanned; other rows are scanned only if they are not hidden.
                If .ItemData(i) = enumNodeType.ntSourceCodeStringEnabled OrElse SearchInfo.SearchHidden Then
                Else
                    If SIA.IsHidden Then
                        Continue For
                    End If
                End If
                If SearchInfo.LanguageMode = enumSearchLanguages.slCurrentText OrElse _
                   SearchInfo.LanguageMode = enumSearchLanguages.slAllLanguagesAndCurrentText Then
                    CurrentText = .CellText(i, 2)
                    bFound = CompareToSearchString(CurrentText)
                End If

                If bFound Then
                    Exit For
                End If

                If SearchInfo.LanguageMode = enumSearchLanguages.slAllLanguages OrElse _
                   SearchInfo.LanguageMode = enumSearchLanguages.slAllLanguagesAndCurrentText Then

                    For Each mci In CurrentProject.Languages
                        c = mci.SourceColumn
                        CurrentText = .CellText(i, c)
                        bFound = CompareToSearchString(CurrentText)
                        If bFound Then
                            Exit For
                        End If
                    Next
                End If

                If bFound Then
                    Exit For
                End If

                If SearchInfo.LanguageMode = enumSearchLanguages.slSelectedLanguage Then
                    CurrentText = .CellText(i, nCurrentColumn)
                    bFound = CompareToSearchString(CurrentText)
                End If

                If bFound Then
                    Exit For
                End If


            Next

            If bFound Then
                Tabber.SelectedIndex = 1
                .Selected(i) = True
                If i = EndIndex Then
                    Call clsMessage.ShowMessage(ml_string(286, "No more occurances found."), _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Information)
                End If

            End If
        End With

        Return bFound

    End Function

    ''' <summary>
    ''' Searches from the current row to the end of the active tree, then across the whole other
    ''' tree when both are searched, then wraps from the far end back to the starting row.
    ''' </summary>
    Private Sub SearchNextOrPrev()

        Dim bFound As Boolean
        Dim Index As Integer

        If SearchInfo.Valid Then

            ' Controls go first when the controls tab is showing or only controls are searched,
            ' unless the mode is source-only.
            If (Tabber.SelectedIndex = 0 OrElse _
                   SearchInfo.SearchMode = enumSearchMode.smControls) AndAlso _
               SearchInfo.SearchMode <> enumSearchMode.smSourceCode Then
                'Probe controls first

                Index = stControls.ListIndex
                bFound = SearchInControls(Index)
                If Not bFound AndAlso SearchInfo.SearchMode = enumSearchMode.smBoth Then
                    bFound = SearchInSourceCode()
                End If
                If Not bFound Then
                    ' The wrap pass passes the starting row as EndIndex, which lets
                    ' SearchInControls report when the only match is the row it began on.
                    bFound = SearchInControls(-1, Index)
                End If

            Else

                Index = stSource.ListIndex

                bFound = SearchInSourceCode(Index)
                If Not bFound AndAlso SearchInfo.SearchMode = enumSearchMode.smBoth Then
                    bFound = SearchInControls()
                End If
                If Not bFound Then
                    bFound = SearchInSourceCode(-1, Index)
                End If


            End If

            ' The message appears only after every pass has missed.
            If Not bFound Then
                Call clsMessage.ShowMessage(ml_string(287, "Text not found"), _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Direction is kept in SearchInfo, so SearchNextOrPrev and both tree searches read it there.
    ''' </summary>
    Private Sub SearchNext()

        SearchInfo.Forwards = True
        SearchNextOrPrev()

    End Sub

    Private Sub SearchPrev()

        SearchInfo.Forwards = False
        SearchNextOrPrev()

    End Sub

    ''' <summary>
    ''' Sets the background of the text and language cells back to white on every text row of both
    ''' grids, then ends the compare mode; it does nothing when the mode is off.
    ''' </summary>
    Private Sub ClearCompareToResXMode()
        If CompareToResXMode Then
            Dim i As Integer
            Dim c As Integer
            Dim nt As enumNodeType
            Dim ColumnStart As Integer
            Dim ColumnEnd As Integer
            Dim nLIstCount As Integer
            nLIstCount = CurrentProject.Languages.Count

            With stControls
                ColumnStart = 3
                ' Spans column 3 through 3 plus the language count; with 2 languages that is
                ' columns 3 to 5.
                ColumnEnd = 3 + nLIstCount

                For i = 0 To .ListCount - 1
                    nt = .ItemData(i)
                    If nt = enumNodeType.ntSimpleProperty OrElse nt = enumNodeType.ntStringArrayElement Then
                        For c = ColumnStart To ColumnEnd
                            .CellBackColor(i, c) = OLECvt.ToOleColor(Color.White)
                        Next
                    End If
                Next

            End With
            With stSource
                ' The source grid starts one column earlier, at 2, its current-text column.
                ColumnStart = 2
                ColumnEnd = 2 + nLIstCount

                For i = 0 To .ListCount - 1
                    nt = .ItemData(i)
                    If nt = enumNodeType.ntSourceCodeStringEnabled Then
                        For c = ColumnStart To ColumnEnd
                            .CellBackColor(i, c) = OLECvt.ToOleColor(Color.White)
                        Next
                    End If
                Next

            End With


            CompareToResXMode = False
        End If
    End Sub

    ''' <summary>
    ''' Selects the stSource row of the string literal at the caret of the active code window, using
    ''' the parser to find which string in the statement the caret is on.
    ''' </summary>
    Private Sub GotoLine()

        Dim oDoc As EnvDTE.Document = oDte.ActiveDocument
        Dim oWindow As EnvDTE.Window = oDoc.ActiveWindow
        Dim oPoint As EnvDTE.VirtualPoint
        Dim nLine As Integer, nLineCharOffset As Integer
        Dim StartIndex As Integer, Count As Integer
        Dim Found As Boolean
        Dim c As Integer
        Dim ni As SourceNodeInfo
        Dim td As EnvDTE.TextDocument
        Dim ts As EnvDTE.TextSelection
        Dim ep As EnvDTE.EditPoint
        Dim IndexOnLine As Integer, CountOnLine As Integer, IndexOnLineForward As Integer
        Dim IndexOfIdentifierInParser As Integer
        Dim CurrentText As String

        'Find the window that CP is in
        For Each oWindow In oDoc.Windows
            ' The loop variable reuses oWindow, so after the loop it holds the first text window,
            ' or the last window checked if none is one; the test below checks again.
            If TypeOf oWindow.Object Is EnvDTE.TextWindow Then
                Exit For
            End If
        Next

        If TypeOf oWindow.Object Is EnvDTE.TextWindow Then

            ' Only windows of the current project are handled, because the source tree covers only
            ' that project.
            If oWindow.Project Is CurrentProject.Project Then
                ' A text window. Deal with it.
                td = oDoc.Object("")
                ts = td.Selection
                oPoint = ts.ActivePoint
                nLine = oPoint.Line
                ' The column offset is made zero-based.
                nLineCharOffset = oPoint.LineCharOffset - 1

                'A special tab-page to search ...
                Tabber.SelectedIndex = 1

                'Get boundaries for searchstring:
                With stSource

                    ' Gives the first row and row count of this file's part of the source tree, or
                    ' -1 when the file has no node.
                    IndexForComponentInSourceCodeTree(oDoc.ProjectItem.Name, StartIndex, Count)

                    'Get boundaries for searchstring:
                    Found = False
                    c = 0
                    ' At most two passes: the first uses the existing tree, and if that misses,
                    ' the file is rescanned and searched once more.
                    Do While Not Found AndAlso c < 2
                        If StartIndex <> -1 Then
                            For IndexOnLine = StartIndex + 1 To StartIndex + Count
                                ni = SourceInfoArray.GetForIndex(IndexOnLine)
                                ' Finds the first row whose statement spans the caret line; Exit
                                ' For below stops after this statement whether or not a string
                                ' matched.
                                If ni.StartOfStatement <= nLine AndAlso ni.EndOfStatement >= nLine Then
                                    'bingo!
                                    'Get EditPoint to Start of Statement
                                    ep = oPoint.CreateEditPoint
                                    ep.MoveToLineAndOffset(ni.StartOfStatement, 1)

                                    ' Parses the statement from its start and returns how many
                                    ' strings it holds.
                                    CountOnLine = Parser2.Parse(ep)
                                    If CountOnLine > 0 Then
                                        IndexOfIdentifierInParser = 0
                                        ' Picks the last string that starts at or before the
                                        ' caret. With strings 0, 1 and 2 and the caret between the
                                        ' starts of 1 and 2, the index is 1.
                                        For IndexOnLineForward = 1 To CountOnLine - 1
                                            'We need to take the last one before the selected one. the current algo
                                            'only returns the one that starts exactly where the cursor is placed
                                            If Not Parser2(IndexOnLineForward).OuterEditPoint.GreaterThan(oPoint) Then
                                                IndexOfIdentifierInParser = IndexOnLineForward

                                            End If
                                        Next
                                        For IndexOnLineForward = IndexOnLine To StartIndex + Count
                                            ni = SourceInfoArray.GetForIndex(IndexOnLineForward)
                                            ' Rows of the same statement follow each other; the
                                            ' scan stops at the first row past the caret line.
                                            If nLine <= ni.EndOfStatement Then
                                                If ni.IndexOnLine = IndexOfIdentifierInParser Then
                                                    CurrentText = .CellText(IndexOnLineForward, 2)
                                                    ' The grid text must equal the parsed text before
                                                    ' the row is selected, so a tree out of step with
                                                    ' the file is not matched.
                                                    If Parser2(IndexOfIdentifierInParser).Text = CurrentText Then
                                                        .Selected(IndexOnLineForward) = True
                                                        Found = True
                                                    End If
                                                    Exit For
                                                End If
                                            Else
                                                Exit For
                                            End If

                                        Next
                                    End If

                                    Exit For
                                End If

                            Next

                        End If
                        If Not Found AndAlso c = 0 Then
                            ' The rescan returns the file's new start row, and the second pass
                            ' uses its row count.
                            StartIndex = RescanSourceSingleComponent(oDoc.ProjectItem)
                            Count = .DependentCount(StartIndex, 1)
                        End If
                        c += 1
                    Loop

                    If Not Found Then
                        Call clsMessage.ShowMessage(ml_string(288, "Selected line does not contain a string"), _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Information)
                    End If

                End With
            Else
                Call clsMessage.ShowMessage(ml_string(289, "Cursor is positioned in window belonging to a different project.") & vbCrLf & _
                                            ml_string(290, "To work with this project in the Multi-Language Add-In, select it") & vbCrLf & _
                                            ml_string(291, "in the drop down project list"), _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Information)
            End If
        Else
            Call clsMessage.ShowMessage(ml_string(292, "Cursor is not positioned in a text window."), _
            MessageBoxButtons.OK, _
            MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Copies the current text into the given language for every row in both grids.
    ''' </summary>
    Private Sub CopyCurrentToLanguage(ByVal mci As MyCultureInfo)

        CopyCurrentToLanguageForControls(mci, 0, stControls.ListCount - 1)
        CopyCurrentToLanguageForSourceCode(mci, 0, stSource.ListCount - 1)

    End Sub

    ''' <summary>
    ''' Writes the current text in column 3 into mci's column and the store for rows FirstIndex
    ''' through LastIndex.
    ''' </summary>
    Private Sub CopyCurrentToLanguageForControls(ByVal mci As MyCultureInfo, ByVal FirstIndex As Integer, ByVal LastIndex As Integer)

        With stControls

            Dim CNI As ControlsNodeInfo
            Dim i As Integer
            Dim CurrentText As String
            Dim lcid As Integer = mci.CultureInfo.LCID
            Dim nt As enumNodeType
            Dim col As Integer

            col = mci.ControlsColumn

            For i = FirstIndex To LastIndex

                nt = .ItemData(i)
                If nt = enumNodeType.ntSimpleProperty OrElse _
                   nt = enumNodeType.ntStringArrayElement Then


                    CNI = ControlsInfoArray.GetForIndex(i)
                    ' Rows without a string ID are skipped; unlike the import, no ID is created
                    ' here.
                    If CNI.StringID <> -1 Then
                        CurrentText = .CellText(i, 3)
                        ' Stored under the target LCID with the same flag as the import, then the
                        ' cell is set to match with black text.
                        CurrentProject.StoreText(CNI.StringID, lcid, CurrentText, True)

                        .CellText(i, col) = CurrentText
                        .CellItemData(i, col) = 0
                        .CellForeColor(i, col) = OLECvt.ToOleColor(Color.Black)

                    End If

                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' The source-grid counterpart: it reads column 2 and only handles enabled string rows that
    ''' have a string ID.
    ''' </summary>
    Private Sub CopyCurrentToLanguageForSourceCode(ByVal mci As MyCultureInfo, ByVal FirstIndex As Integer, ByVal LastIndex As Integer)

        With stSource

            Dim SIA As SourceNodeInfo
            Dim i As Integer
            Dim CurrentText As String
            Dim lcid As Integer = mci.CultureInfo.LCID
            Dim nt As enumNodeType
            Dim col As Integer

            col = mci.SourceColumn

            For i = FirstIndex To LastIndex

                nt = .ItemData(i)
                If nt = enumNodeType.ntSourceCodeStringEnabled Then

                    SIA = SourceInfoArray.GetForIndex(i)
                    If SIA.StringID <> -1 Then
                        CurrentText = .CellText(i, 2)
                        CurrentProject.StoreText(SIA.StringID, lcid, CurrentText, True)

                        .CellText(i, col) = CurrentText
                        .CellItemData(i, col) = 0
                        .CellForeColor(i, col) = OLECvt.ToOleColor(Color.Black)

                    End If

                End If
            Next
        End With

    End Sub

End Class
