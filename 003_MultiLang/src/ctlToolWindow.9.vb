'****************************************************************************************
'	Component	: ctlToolWindow.vb
'	Description	: User control running as tool window
'****************************************************************************************

#Region " Imports statements "
Imports EnvDTE

'**** IMPORTANT NOTE
'**** If drag'n drop is enabled in the SfTree control EVERY property assignment will 
'**** cause the assigned value to be loaded into the clipboard,
'**** AND LEAVE IT THERE!!!!!!!
Imports System.Windows.Forms.Clipboard
#End Region

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

#Region " Module-level Variables "

	'****************************************************************************************
	'	Designer variables
	'****************************************************************************************
#Region " Windows Form Designer generated code "

#End Region

	'****************************************************************************************
	'	Local variables
	'****************************************************************************************
    ' Columns of the controls tree.
    Private Const stControls_COL_COMPONENT As Short = enumControlsColumns.ccName
    Private Const stControls_COL_CONTROLTYPE As Short = enumControlsColumns.ccClassName
    Private Const stControls_COL_STRINGID As Short = enumControlsColumns.ccId
    Private Const stControls_COL_ORIGINALTEXT As Short = enumControlsColumns.ccText
    ' Bit 1 of the shift mask is the Shift key.
    Private Const SHIFT_MASK As Short = 1

#End Region

    ''' <summary>
    ''' Returns the lowest StringID whose original-language text is exactly Text, with the same
    ''' source-code flag. It returns -1 when Text is empty or no match exists.
    ''' </summary>
    Private Function GetExistingStringIdForText(ByVal Text As String, _
                                                ByVal ContainsEscape As Boolean) As Integer
        '// Return the ID of another translation IF the same text is already defined
        '// Return -1 IF not found
        Dim ExistingStringID As Integer
        Dim SQLText As String
        Dim rsGeneralTexts As ADODB.Recordset

        ExistingStringID = -1
        If Text <> "" Then
            SQLText = Replace(Text, "'", "''")
            ' The literal is built without any raw "|": each pipe becomes a closing quote, a
            ' Chr(124) concatenation and a reopening quote inside the SQL text. This step must
            ' follow the quote doubling above, or its own quotes would be doubled too.
            SQLText = Replace(SQLText, "|", "' & Chr(124) & '")
            rsGeneralTexts = CurrentProject.Pdb.Execute("SELECT T.StringID, T.LanguageText " & _
                                                          " FROM GeneralTexts T, " & _
                                                          "      GeneralIds   I" & _
                                                          " WHERE T.StringID = I.StringID" & _
                                                          "   AND I.SourceCodeString = " & ContainsEscape & _
                                                          "   AND T.LanguageText = '" & SQLText & "'" & _
                                                          "   AND T.LanguageID = " & CurrentProject.OriginalLanguageID & _
                                                          " ORDER BY T.StringID")
            Do While Not rsGeneralTexts.EOF
                ' Each row found by SQL is checked again with VB's own string comparison, and only
                ' an exact match is accepted. ORDER BY makes the lowest matching StringID win.
                ' With no exact match, or an empty Text, the result stays -1.
                If rsGeneralTexts.Fields("LanguageText").Value = Text Then
                    ExistingStringID = rsGeneralTexts.Fields("StringID").Value
                    Exit Do
                End If
                rsGeneralTexts.MoveNext()
            Loop
            rsGeneralTexts.Close()
        End If
        Return ExistingStringID
    End Function

    Private Sub AddPropertyWithExistingStringId(ByVal CompName As String, _
                                                ByVal PropName As String, _
                                                ByVal ResourceName As String, _
                                                ByVal StringID As Integer)
        '// Add a property with a specified stringID to the project
        '// This is a localized copy of StoreStringIDForProperty that has been
        '// optomized for batch process.
        '// Before using this function, check that the current property is not scanned
        '// Currently used when copying existing translations

        With rsProjProps
            ' The filter stays applied after return. When a row for the component and property
            ' exists, only its StringID is overwritten, and Selected is set only on a new row.
            .Filter = "Component = '" & CompName & "' AND Name = '" & PropName & "'"
            If .EOF Then
                .AddNew()
                .Fields("Component").Value = CompName
                .Fields("Name").Value = PropName
                .Fields("ResourceName").Value = ResourceName
                .Fields("Selected").Value = True
            End If
            .Fields("StringID").Value = StringID
            .Update()
        End With

    End Sub


#Region " stControls event handlers "


    Private Sub stControls_ToolTipCell(ByVal sender As Object, ByVal e As AxSftTree._DSftTreeEvents_ToolTipCellEvent) Handles stControls.ToolTipCell
		'****************************************************************************************
		'	Description	: Get the displayed text for a cell and show it as tooltip
		'****************************************************************************************
		Try
			Dim ni As ControlsNodeInfo
			Dim NodeType As enumNodeType

			With stControls
				NodeType = .get_ItemData(e.itemIndex)
				' Column 0 shows component and property only for rows at level 2 or deeper that
				' have a property name.
				If e.colNum = 0 Then
					If .get_ItemLevel(e.itemIndex) >= 2 Then
						'the fullComponentName is the real fullname of the component,
						'to avoid problems with remains of type in the section name
						ni = ControlsInfoArray.GetForIndex(e.itemIndex)
						If ni.FullPropName.Length > 0 Then
							e.text = ni.ComponentName & vbCrLf & ni.FullPropName
						End If
					End If
				Else
					If CompareToResXMode Then
						If e.colNum >= 3 Then
							If NodeType = enumNodeType.ntSimpleProperty OrElse NodeType = enumNodeType.ntStringArrayElement Then
								' In ResX compare mode, the cell text is the database value and
								' the cell's item data string holds the ResX value.
								e.text = "DB:" & .get_CellText(e.itemIndex, e.colNum) & vbCrLf & "ResX:" & .get_CellItemDataString(e.itemIndex, e.colNum)
							End If
						End If
					End If
				End If
			End With
		Catch oError As Exception
			Dim errForm As New frmError
			errForm.ShowError(oError, "Unhandled error")
		End Try
    End Sub

    Private Sub stControls_ToolTipColumn(ByVal sender As Object, ByVal e As AxSftTree._DSftTreeEvents_ToolTipColumnEvent) Handles stControls.ToolTipColumn
		'****************************************************************************************
		'	Description	: Get the description text for a column
		'****************************************************************************************
		Try
			Select Case e.colNum
				Case stControls_COL_COMPONENT
                    e.text = ml_string(261, "Name of the Component, Control or Property")
                Case stControls_COL_CONTROLTYPE
                    e.text = ml_string(262, "Class name of the Control")
                Case stControls_COL_STRINGID
                    e.text = ml_string(263, "ID number used for this text string")
                Case stControls_COL_ORIGINALTEXT
                    e.text = ml_string(264, "Current text stored in the property")
			End Select
		Catch oError As Exception
			Dim errForm As New frmError
			errForm.ShowError(oError, "Unhandled error")
		End Try
	End Sub

	Private Sub stControls_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles stControls.ClickEvent
		Try

		Catch oError As Exception
			Dim errForm As New frmError
			errForm.ShowError(oError, "Unhandled error")
		End Try
	End Sub


#End Region


#Region " Update strings " ' And properties in Controls tree
	Private Sub UpdateOriginalStringControls(ByVal Index As Integer, ByVal NewText As String)
		'****************************************************************************************
		'	Description	: Update the text for original language in a property
		'****************************************************************************************
		Dim StringID As Integer
		Dim ControlsNodeInfo As ControlsNodeInfo
		Dim MatchesOriginal As Boolean
		Dim Column As Integer

		With stControls
			ControlsNodeInfo = ControlsInfoArray.GetForIndex(Index)

			' A Nothing culture writes the text as the designer's original-language value.
			StoreSingleStringToDesigner(Index, Nothing, NewText)

			Column = CurrentProject.OriginalLanguage.ControlsColumn
			' Black when the new text equals what the original-language column already shows, and
			' red when they differ.
			MatchesOriginal = (NewText = .get_CellText(Index, Column))
			.set_CellForeColor(Index, Column, IIf(MatchesOriginal, OLECvt.ToOleColor(System.Drawing.Color.Black), OLECvt.ToOleColor(System.Drawing.Color.Red)))
			.set_CellText(Index, stControls_COL_ORIGINALTEXT, NewText)
			' Language columns start at 4. Cells whose item data is negative show the original
			' text, and they get the new text as well.
			For i As Integer = 4 To .Columns - 1
				StringID = .get_CellItemData(Index, i)
				If StringID < 0 Then
					.set_CellText(Index, i, NewText)
				End If
			Next

			'*** Update the ControlsScanID property if this is a new property
			NewText = Replace(NewText, "'", "''")

			CurrentProject.Pdb.Execute("UPDATE ControlsScanResults" & _
										 " SET OriginalText = '" & NewText & "'" & _
										 " WHERE ControlsScanID = " & ControlsNodeInfo.ControlsScanID)
		End With
	End Sub


	Private Function UpdateLanguageStringControls(ByVal Index As Integer, ByVal Column As Integer, ByVal NewText As String, Optional ByVal AllowPersistent As Boolean = False) As System.Windows.Forms.DialogResult
		'****************************************************************************************
		'	Description	: Update the text for a translated language in a property
		'	Parameters	: Index = the index of the string in the Language control
		'****************************************************************************************
		Dim LanguageObj As MyCultureInfo

		Dim ReturnCode As System.Windows.Forms.DialogResult
		Dim ControlsNodeInfo As ControlsNodeInfo
		Dim ComponentName As String
		Dim PropertyName As String
		Dim ResourceName As String
		Dim StringID As Integer
		Dim Cell As Integer
		Dim LoopLCID As Integer

		With stControls
			ControlsNodeInfo = ControlsInfoArray.GetForIndex(Index)
			LanguageObj = CurrentProject.Languages.GetByControlsColumn(Column)

			'*** Check license and abort if not licensed
			If Not CheckLicenseOnEdit() Then
				ReturnCode = MsgBoxResult.Cancel
			Else
				PropertyName = ControlsNodeInfo.FullPropName
				ComponentName = ControlsNodeInfo.ComponentName
				' The node's StringID is read here, and it is overwritten below whenever a new or
				' cloned ID is assigned.
				StringID = ControlsNodeInfo.StringID 'already changed
				ResourceName = ControlsNodeInfo.ResourceName
				' With no StringID and an empty new text, nothing is stored, and the result is the
				' default DialogResult, which is neither Cancel nor any dialog choice.
				If (StringID <> -1) OrElse (NewText.Length > 0) Then '*** String has StringID OR new Text is added
					If StringID = -1 Then '*** no stringid before, so need to get one, and store the property info
						' A new ID is linked to the property before StoreText runs below, so the
						' stored text always has an owner.
						StringID = CurrentProject.GetNewStringID(False)
						CurrentProject.StoreStringIdForProperty(ComponentName, PropertyName, ResourceName, StringID)
						If AddInSettings.ShowDebugMessages Then
							oOutputPane.OutputString("New StringID:" & StringID & vbCrLf)
						End If
						ControlsNodeInfo.StringID = StringID
						.set_CellText(Index, stControls_COL_STRINGID, StringID)

						ReturnCode = MsgBoxResult.Ignore
					Else
						'// Check if the ID is used multiple times
						ReturnCode = CheckForMultipleUse(StringID, True, Index, NewText, AllowPersistent, False)
						If AddInSettings.ShowDebugMessages Then
							oOutputPane.OutputString("CheckForMultipleUse() returns " & ReturnCode.ToString() & vbCrLf)
						End If
						' No means "change here only". The property gets a cloned StringID and is
						' relinked to it before StoreText, so the other users of the old ID keep
						' their text.
						If ReturnCode = MsgBoxResult.No Then
							StringID = CurrentProject.CloneStringId(StringID)
							' Store property for new stringId
							CurrentProject.StoreStringIdForProperty(ComponentName, PropertyName, ResourceName, StringID)
							ControlsNodeInfo.StringID = StringID
							.set_CellText(Index, stControls_COL_STRINGID, StringID)
						End If
					End If

					If ReturnCode <> MsgBoxResult.Cancel Then

						If AddInSettings.ShowDebugMessages Then
							oOutputPane.OutputString("Store string in project database" & vbCrLf)
							oOutputPane.OutputString("StringID: " & StringID & vbCrLf)
							oOutputPane.OutputString("LocaleID: " & LanguageObj.CultureInfo.LCID & vbCrLf)
							oOutputPane.OutputString("Text: " & NewText & vbCrLf)
						End If

						' Smart Device projects update resource files through StoreText's flag,
						' and the designer is not written.
						If CurrentProject.SmartDeviceProject Then
							' Update resource files for language updates for Smart Device projects
							CurrentProject.StoreText(StringID, LanguageObj.CultureInfo.LCID, NewText, True)
						Else
							CurrentProject.StoreText(StringID, LanguageObj.CultureInfo.LCID, NewText, False)
							StoreSingleStringToDesigner(Index, LanguageObj.CultureInfo, NewText)

						End If
						' Retry comes from CheckForMultipleUse when the ID has one use but
						' disabled rows share it. It is propagated like Yes.
						If (ReturnCode = MsgBoxResult.Yes OrElse ReturnCode = MsgBoxResult.Retry) Then
							UpdateMultipleOccurrences(StringID, True, Index, LanguageObj, NewText, False, 0)
						End If

						.set_CellText(Index, CType(Column, Short), NewText)
						' Item data 0 marks the cell as holding its own stored text. A nonzero
						' value is how AfterEdit treats a cell as never modified, so it must be
						' reset here.
						.set_CellItemData(Index, CType(Column, Short), 0)
						.set_CellForeColor(Index, CType(Column, Short), OLECvt.ToOleColor(System.Drawing.Color.Black))
						' In the original-language column, red marks text that differs from the
						' original text column.
						If LanguageObj Is CurrentProject.OriginalLanguage Then
							If NewText <> .get_CellText(Index, stControls_COL_ORIGINALTEXT) Then
								.set_CellForeColor(Index, CType(Column, Short), OLECvt.ToOleColor(System.Drawing.Color.Red))
							End If
						End If

						' Columns from 4 onward whose item data is this neutral culture's LCID, or
						' its negative, show this text as their fallback. They take the new text,
						' and their item data is set to the positive LCID, which still marks them
						' as not holding their own text.
						If LanguageObj.CultureInfo.IsNeutralCulture Then
							LoopLCID = LanguageObj.CultureInfo.LCID
							For Cell = 4 To .Columns - 1
								Dim OwnTextLCID As Integer = .get_CellItemData(Index, CType(Cell, Short))
								If OwnTextLCID = LoopLCID OrElse OwnTextLCID = -LoopLCID Then
									.set_CellText(Index, CType(Cell, Short), NewText)
									.set_CellItemData(Index, CType(Cell, Short), LoopLCID)
								End If
							Next
						End If
					End If
				End If
			End If

		End With

		Return ReturnCode

	End Function

    Private Function UpdateAllLanguageStringsControls(ByVal Index As Integer, ByVal NewText As String, Optional ByVal AllowPersistent As Boolean = False) As System.Windows.Forms.DialogResult
        '****************************************************************************************
        '	Description	: Update the text for a property in all languages (sourcecode changed)
        '	Parameters	: Index = the index of the string in the Source control
        '****************************************************************************************
        Dim LanguageObj As MyCultureInfo
        Dim ReturnCode As System.Windows.Forms.DialogResult
        Dim ControlsNodeInfo As ControlsNodeInfo
        Dim ComponentName As String
        Dim PropertyName As String
        Dim ResourceName As String
        Dim StringID As Integer
        Dim MatchesOriginal As Boolean

        With stControls
            ControlsNodeInfo = ControlsInfoArray.GetForIndex(Index)

            '*** Check license and abort if not licensed
            If Not CheckLicenseOnEdit() Then
                ReturnCode = MsgBoxResult.Cancel
            Else
                PropertyName = ControlsNodeInfo.FullPropName
                ComponentName = ControlsNodeInfo.ComponentName
                StringID = ControlsNodeInfo.StringID 'already changed
                ResourceName = ControlsNodeInfo.ResourceName
                If StringID <> -1 OrElse (NewText.Length > 0) Then '*** only if string  exists OR new Text is added
                    If StringID = -1 Then '*** no stringid before, so need to get one, and store the property info
                        StringID = CurrentProject.GetNewStringID(False)
                        CurrentProject.StoreStringIdForProperty(ComponentName, PropertyName, ResourceName, StringID)
                        ControlsNodeInfo.StringID = StringID
                        .set_CellText(Index, stControls_COL_STRINGID, StringID)

                        ReturnCode = MsgBoxResult.Ignore

                    Else
                        ReturnCode = CheckForMultipleUse(StringID, True, Index, NewText, AllowPersistent, False)

                        If ReturnCode = MsgBoxResult.No Then
                            StringID = CurrentProject.CloneStringId(StringID)
                            ' Store property for new stringId
                            CurrentProject.StoreStringIdForProperty(ComponentName, PropertyName, ResourceName, StringID)
                            ControlsNodeInfo.StringID = StringID
                            .set_CellText(Index, stControls_COL_STRINGID, StringID)
                        End If
                    End If

                    If ReturnCode <> MsgBoxResult.Cancel Then
                        '*** NOW the define the NewString in all languages,and update the designer if necessary
                        For Each LanguageObj In CurrentProject.Languages
                            CurrentProject.StoreText(StringID, LanguageObj.CultureInfo.LCID, NewText, True)
                            .set_CellForeColor(Index, CType(LanguageObj.ControlsColumn, Short), OLECvt.ToOleColor(System.Drawing.Color.Black))

                            If LanguageObj Is CurrentProject.OriginalLanguage Then
                                ' Black when the new text equals the original text column, and red
                                ' otherwise.
                                MatchesOriginal = (NewText = .get_CellText(Index, stControls_COL_ORIGINALTEXT))
                                .set_CellForeColor(Index, CType(LanguageObj.ControlsColumn, Short), IIf(MatchesOriginal, OLECvt.ToOleColor(System.Drawing.Color.Black), OLECvt.ToOleColor(System.Drawing.Color.Red)))
                            End If

                            If ReturnCode = MsgBoxResult.Yes OrElse ReturnCode = MsgBoxResult.Retry Then
                                UpdateMultipleOccurrences(StringID, True, Index, LanguageObj, NewText, False, 0)
                            End If

                            .set_CellText(Index, CType(LanguageObj.ControlsColumn, Short), NewText)
                            .set_CellItemData(Index, CType(LanguageObj.ControlsColumn, Short), 0)
                        Next
                    End If
                End If
            End If

        End With

        Return ReturnCode

    End Function

#End Region

	Private Sub stControls_AfterEdit(ByVal sender As Object, ByVal e As AxSftTree._DSftTreeEvents_AfterEditEvent) Handles stControls.AfterEdit
		'****************************************************************************************
		'	Description	: Text entry finished - update the string
		'****************************************************************************************
		Try
			Dim Index As Integer = e.index
			Dim OldText As String
			Dim StringID As Integer
			Dim MultipleUsesChoice As System.Windows.Forms.DialogResult
			Dim OldTranslationContainedEscapes As Boolean
			Dim NewTranslationContainsEscapes As Boolean

			With stControls
				' Column 3 is the original text. It can't be edited in Smart Device projects.
				If e.colNum = 3 AndAlso CurrentProject.SmartDeviceProject Then
					clsMessage.ShowMessage("Can't update original text in Smart Device projects", MessageBoxButtons.OK, MessageBoxIcon.None)
					e.cancel = True
				Else

					' The old text and item data are read before the edit is applied, because they
					' decide whether anything is stored.
					OldText = .get_CellText(Index, e.colNum)
					StringID = .get_CellItemData(Index, e.colNum)
					If AddInSettings.ShowDebugMessages Then
						oOutputPane.OutputString("After edit: Controls Tab, Row=" & e.index & ", Column=" & e.colNum & vbCrLf)
						oOutputPane.OutputString("Old text: " & OldText & vbCrLf)
						oOutputPane.OutputString("New text: " & e.newString & vbCrLf)
					End If

					' Skipped only when the cell already holds its own text (item data 0) and the
					' text is unchanged.
					If StringID <> 0 OrElse OldText <> e.newString Then
						'*** String has never been modified or text has changed
						Select Case CurrentProject.Project.Kind
							Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}", "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}"
								OldTranslationContainedEscapes = ContainsEscapeCharacter(OldText)
								NewTranslationContainsEscapes = ContainsEscapeCharacter(e.newString)

								'*** An escape character was added
								If NewTranslationContainsEscapes And Not OldTranslationContainedEscapes Then
									Dim NodeInfo As ControlsNodeInfo = ControlsInfoArray.GetForIndex(Index)
									CheckForMixedUsage(NodeInfo.StringID, True)

                                End If

                        End Select

                        If e.colNum = 3 Then
                            'Update original text in all places

                            UpdateOriginalStringControls(Index, e.newString)

						Else
							MultipleUsesChoice = UpdateLanguageStringControls(Index, e.colNum, e.newString, False)
							If MultipleUsesChoice = MsgBoxResult.Cancel Then
								' Restoring newString puts the old text back into the cell when
								' the user cancels, or when the license check refuses the edit.
								e.newString = OldText
							End If
						End If

                    End If
                End If
            End With
        Catch oError As Exception
            Dim errForm As New frmError
            errForm.ShowError(oError, "Unhandled error")
        End Try
    End Sub


	Private Sub stControls_KeyDownEvent(ByVal sender As Object, ByVal e As AxSftTree._DSftTreeEvents_KeyDownEvent) Handles stControls.KeyDownEvent
		'****************************************************************************************
		'	Description	: Treat key events the control itself cannot handle
		'****************************************************************************************
		Try
			Dim index As Integer = stControls.ListIndex

			Select Case e.keyCode
				Case Keys.Space
					' Shift+Space toggles hidden. Space alone toggles whether the property is
					' translated.
					If Not ((e.shift And SHIFT_MASK) = 0) Then
						ToggleHiddenProperty(index)
					Else
						'*** Translate or not translate
						ToggleTranslateProperty(index)
					End If
					' Setting keyCode to 0 consumes the key, so the tree does not handle it again.
					e.keyCode = 0
				Case Keys.Left
					stControls.Collapse(index, True)
					e.keyCode = 0
				Case Keys.Right
					stControls.Expand(index, True, False)
					e.keyCode = 0
			End Select
		Catch oError As Exception
            Dim errForm As New frmError
            errForm.ShowError(oError, "Unhandled error")
        End Try
    End Sub

    Private Sub stControls_CEKeyDown(ByVal sender As Object, ByVal e As AxSftTree._DSftTreeEvents_CEKeyDownEvent) Handles stControls.CEKeyDown
        '****************************************************************************************
        '	Description	: END edit when a key is pressed that changes the item iondex
        '	Notes		: AxSFTree does not know if the control is read only, so this must be 
        '				  checked here - only the string in the text field matters 
        '****************************************************************************************
        Dim RET_CODE_TRUE As Boolean = True

        Dim NewIndex As Integer
        Dim Col As Integer
        Dim TreeView As AxSftTree.AxSftTree
        Dim EndEditOK As Boolean
        Dim WriteNewValue As Boolean
        Dim PitObj As ProjectItem
        Dim ControlsNodeInfo As ControlsNodeInfo
        Dim NodeType As enumNodeType

        Try
            TreeView = stControls
            NewIndex = e.index
            Col = e.colNum
            WriteNewValue = False
            If e.key = Keys.Up Or e.key = Keys.Down Then
                'get the new index
                Do While NewIndex <> -1 And Not WriteNewValue
                    If e.key = Keys.Up Then
                        NewIndex = TreeView.GetPrevShown(NewIndex)
                    Else
                        NewIndex = TreeView.GetNextShown(NewIndex)
                    End If
                    If NewIndex <> -1 Then
                        NodeType = TreeView.get_ItemData(NewIndex)
                        If NodeType = enumNodeType.ntStringArrayElement Or NodeType = enumNodeType.ntSimpleProperty Then
                            WriteNewValue = True
                        End If
                    End If
                Loop
                'Prevent treeview from moving current cell
                e.key = 0
            ElseIf e.key = Keys.Tab Then
                'get the new index
                If (e.shift And SHIFT_MASK) <> 0 Then
                    Col = e.colNum - 1
                    ' Shift+Tab may move onto the original text column only outside Smart Device
                    ' projects, and never further left.
                    If Col > stControls_COL_ORIGINALTEXT Then 'modified from >3 because cannot hide source column
                        WriteNewValue = True
                    ElseIf Not CurrentProject.SmartDeviceProject And Col = stControls_COL_ORIGINALTEXT Then
                        WriteNewValue = True
                    End If
                Else
                    Col = e.colNum + 1
                    ' Tab moves right only while a column exists. On the last column, the edit
                    ' stays open.
                    If Col < TreeView.Columns Then
                        WriteNewValue = True
                    End If
                End If
                'Prevent treeview from moving current cell
                e.key = 0
            ElseIf e.key = Keys.Enter Then
                'get the new index
                WriteNewValue = True
                'Prevent treeview from moving current cell
                e.key = 0
            End If
            If WriteNewValue Then
                If AddInSettings.ShowDebugMessages Then
                    oOutputPane.OutputString("Call EndEdit() in stControls_CEKeyDown()" & vbCrLf)
                End If
                'Stop edit mode
                EndEditOK = TreeView.EndEdit(True)
                ' The next edit is queued only after EndEdit reports success, so a refused end of
                ' edit leaves the current cell in edit mode.
                If EndEditOK = RET_CODE_TRUE Then
                    ControlsNodeInfo = ControlsInfoArray.GetForIndex(NewIndex)
                    PitObj = GetPit(ControlsNodeInfo.ComponentName)

                    MouseClickColumn = Col
                    MouseClickIndex = NewIndex
                    MouseClickLang = Nothing
                    ' Columns above 3 are language columns. For 3 and below, the language stays
                    ' Nothing.
                    If MouseClickColumn > 3 Then MouseClickLang = CurrentProject.Languages.GetByControlsColumn(MouseClickColumn)

                    ' A new list replaces any list still pending. The actions run in the order
                    ' added, starting with DoNextAction.
                    ActionList = New clsActionList
                    ActionList.AddNewPitAction(enumActionType.atOpenDesignerForPit, PitObj)
                    '*** Add call to set language
                    ActionList.AddNewLanguageAction(enumActionType.atSetDesignerLanguage, MouseClickLang)
                    ' The delay must come before the control is selected, because the designer
                    ' window has to become active first.
                    ActionList.AddNewAction(enumActionType.atDelay50ms) 'need to wait for active window to change
                    ActionList.AddNewAction(enumActionType.atSelectControl)
                    ActionList.AddNewAction(enumActionType.atStartEdit)

                    DoNextAction()
                End If
            End If
        Catch oError As Exception
            Dim errForm As New frmError
            errForm.ShowError(oError, "Unhandled error")
        End Try
    End Sub


#Region " MultipleUse mesage box "

	''' <summary>
	''' Returns True when the user may edit. An unlicensed user over the limit also gets a message.
	''' </summary>
	Private Function CheckLicenseOnEdit() As Boolean
		'****************************************************************************************
		'	Notes		: Can ONLY be called to check for project source change
		'				  Unlicensed use is limited to 50 translations
		'****************************************************************************************

		'******************* NOTE
		'*** Use CheckLicensOnEdit() for all code that checks for the edit action - NOT for all actions!!!!
		'*** Use CheckLicensOnEdit() for most code that checks for the Update source action - NOT the UpdateStringsInControls() !!

		Dim ReturnValue As Boolean

        ReturnValue = IsLicensed '*** Licensed version - anything goes

        If Not IsLicensed Then
            If AddInSettings.ShowDebugMessages Then
                oOutputPane.OutputString("Not licensed" & vbCrLf)
            End If
            Dim rs As ADODB.Recordset
            Dim RowCount As Integer
            ' Every GeneralTexts row not in the original language counts as one translation,
            ' whatever its StringID.
            rs = CurrentProject.Pdb.Execute("select count(*) from GeneralTexts" & _
                                              " where LanguageID <> " & CurrentProject.OriginalLanguageID)
            RowCount = rs.Fields(0).Value
            ' Allowed while fewer than 50 non-original texts exist, so a count of 49 still lets
            ' the 50th translation be added.
            If RowCount < 50 Then
                ReturnValue = True
            Else
                If AddInSettings.ShowDebugMessages Then
                    oOutputPane.OutputString("50 translation limit exceeded." & vbCrLf)
                End If
                clsMessage.ShowMessage(ml_string(265, "Unlicensed version is limited to 50 translations"), vbOKOnly, vbExclamation)
            End If
            rs = Nothing
        End If

        Return ReturnValue

    End Function

	Private Function CheckLicenseForRuntimeSupport() As Boolean
		'****************************************************************************************
		'	Description	: Special check to allow for 50 translation even in unlicensed version
		'				  This is due to complains by small project developers during the
		'				  transition to version 2.6
		'****************************************************************************************
		Dim ReturnValue As Boolean

		ReturnValue = IsLicensed

		If Not IsLicensed Then
			Dim rs As ADODB.Recordset
			Dim RowCount As Integer

			rs = CurrentProject.Pdb.Execute("select count(*) from GeneralTexts" & _
											  " where LanguageID <> " & CurrentProject.OriginalLanguageID)
			RowCount = rs.Fields(0).Value

            ' This check uses <= where the edit check uses <. With exactly 50 translations, this
            ' operation is still allowed, while a new edit is refused.
            If RowCount <= 50 Then
                ReturnValue = True
            Else
                clsMessage.ShowMessage(ml_string(266, "Unlicensed version is limited to 50 translations.") & vbCrLf & _
                    ml_string(267, "The current number of translations is ") & vbCrLf & RowCount & vbCrLf & _
                    ml_string(268, "The selected operation will not be performed."), vbOKOnly, vbExclamation)
            End If
            rs = Nothing
        End If

        Return ReturnValue

    End Function

    ''' <summary>
    ''' Possible results are Ignore (single use), Retry (single use, with disabled rows sharing the
    ''' ID), Yes (everywhere), No (here only) and Cancel.
    ''' </summary>
    Private Function CheckForMultipleUse(ByVal EditedStringID As Integer, _
                                         ByVal IsProperty As Boolean, _
                                         ByVal EditedIndex As Integer, _
                                         ByVal NewText As String, _
                                         Optional ByVal AllowPersistent As Boolean = False, _
                                         Optional ByVal TranslationRemoved As Boolean = False) As System.Windows.Forms.DialogResult
        '****************************************************************************************
		'	Description	: Check if a stringID is used multiple times
		'	Parameters	: StringID - StringID to be checked
		'				  IsProperty - true if the check is issued from a property
		'				  EditedIndex - Treeview index of the changed string
		'	Returns		: Returns the MessageCode selected in the dialog: 
		'				  MsgBoxResult.Yes if the change should be made in all strings
		'				  MsgBoxResult.No if the change should be made only to the current string
		'****************************************************************************************

		Dim ReturnCode As DialogResult = MsgBoxResult.Ignore
		Dim ControlsNodeInfo As ControlsNodeInfo
		Dim ComponentName As String
		Dim StateString As String

		'*** Initialize modul for this processing
		MultiUseInfo.Action = enumMultipleUsage.muSingleUse

		'*** Read the Usage count from the database
		Dim DisabledUsageCount As Integer
		MultiUseInfo.UsageCount = GetUsageCount(EditedStringID, DisabledUsageCount)

		If MultiUseInfo.UsageCount > 1 Then
			'*** MANY usages - Prompt user for solution

			If AllowPersistent AndAlso MultiUseInfo.ApplyToAll Then

				'-------------------------------------------------------------
				MultiUseInfo.Action = MultiUseInfo.StoredAction

				Select Case MultiUseInfo.Action
					Case enumMultipleUsage.muEverywhere
						ReturnCode = MsgBoxResult.Yes
					Case enumMultipleUsage.muHereOnly
						ReturnCode = MsgBoxResult.No
				End Select
				'-------------------------------------------------------------

			Else
				'-------------------------------------------------------------
				'*** Open dialog to show user the choice for multiple use text
				'*** Setup the form showing the locations of the string items
				'-------------------------------------------------------------

				Dim frmMultipleUsage As frmMultipleUsage

				Try
					frmMultipleUsage = New frmMultipleUsage

					'-------------------------------------------------------------
					'*** Loop property tree for existing occurances of the stringID
					'-------------------------------------------------------------
					Dim EditedIsCurrentItem As Boolean
					Dim SourceInfoObj As SourceNodeInfo

					' Only enabled source-code string rows are listed as occurrences of the ID.
					For i As Integer = 0 To stSource.ListCount - 1
						Dim SourceNodeType As enumNodeType = stSource.get_ItemData(i)
						If SourceNodeType = enumNodeType.ntSourceCodeStringEnabled Then
							SourceInfoObj = SourceInfoArray.GetForIndex(i)
							If SourceInfoObj.StringID = EditedStringID Then
								ComponentName = SourceInfoObj.ComponentName
								StateString = SourceInfoObj.LineNumber
								' The edited row is marked only in the tree it came from.
								' IsProperty decides whether it is searched for among the source
								' rows or the property rows.
								EditedIsCurrentItem = (Not IsProperty) And (i = EditedIndex)
								frmMultipleUsage.AddItem(False, ComponentName, StateString, EditedIsCurrentItem)
							End If
						End If
					Next

					With stControls
						For i As Integer = 0 To .ListCount - 1
							Dim NodeType As enumNodeType = .get_ItemData(i)
							If NodeType = enumNodeType.ntSimpleProperty OrElse NodeType = enumNodeType.ntStringArrayElement Then

								ControlsNodeInfo = ControlsInfoArray.GetForIndex(i)
								If ControlsNodeInfo.StringID = EditedStringID Then
									ComponentName = ControlsNodeInfo.ComponentName
									StateString = ControlsNodeInfo.FullPropName
									EditedIsCurrentItem = IsProperty And (i = EditedIndex)
									frmMultipleUsage.AddItem(True, ComponentName, StateString, EditedIsCurrentItem)
								End If

							End If
						Next
					End With

					'-------------------------------------------------------------
					'*** Execute the dialog and handle the result
					'-------------------------------------------------------------
					With frmMultipleUsage
						.PersistEnable = AllowPersistent
						.NewText = NewText
						.TranslationRemoved = TranslationRemoved
						ReturnCode = .ShowDialog(Me)

						MultiUseInfo.ApplyToAll = .ApplyToAll
						Select Case ReturnCode
							Case MsgBoxResult.Yes
								MultiUseInfo.Action = enumMultipleUsage.muEverywhere
							Case MsgBoxResult.No
								MultiUseInfo.Action = enumMultipleUsage.muHereOnly
							Case MsgBoxResult.Cancel
								MultiUseInfo.Action = enumMultipleUsage.muCancel
						End Select
						' A cancel is never remembered. ApplyToAll is cleared, so the next
						' multiple use shows the dialog again.
						If ReturnCode = vbCancel Then
							MultiUseInfo.ApplyToAll = False
						Else
							MultiUseInfo.StoredAction = MultiUseInfo.Action
						End If
					End With
				Finally
					frmMultipleUsage.Dispose()
				End Try
            End If
        ElseIf DisabledUsageCount > 0 Then
            ReturnCode = MsgBoxResult.Retry
        End If

		Return ReturnCode
	End Function

#End Region


End Class
