' Runs a queue of tool-window actions one step at a time. DoNextAction takes each step from
' ActionList and acts on its type, keeping the open designer objects (host, document, window) and
' the current language on the list so that later steps for the same project item reuse them. A
' step that has to wait for the designer rewinds or stops the loop and re-arms ActionTimer. The
' timer's Tick handler, or the list's LoadComplete event, then calls DoNextAction again. When the
' list finishes or a step fails, the progress bar is swapped back for the project combo and the UI
' is re-enabled; the file also builds the Tools and Help drop-down menus, finds a project item's
' Solution Explorer node, and opens and closes the recordsets and bulk-update state around a
' controls scan.
Option Explicit On 
Imports MultiLang.MLString
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Reflection
Imports ADODB
Imports SftTree.RowHeight
Imports SftTree.FullRowEdit
Imports SftTree.SftTreeArrangeConstants
Imports SftTree.SftTreeSortTypeConstants
Imports msVsVariables

Partial Public Class ctlToolWindow
	Inherits System.Windows.Forms.UserControl

	''' <summary>
	''' Runs queued steps in order until one has to wait. A waiting step sets its own timer interval
	''' and exits. If it called PrevStep first, the next call repeats that step; if not, the next
	''' call moves on to the following step.
	''' </summary>
	Public Function DoNextAction()
		Try
			Dim FatalError As Boolean = False
			' The timer is switched off first, so a tick armed earlier cannot start a second run
			' while this one is still working through the list.
			Me.ActionTimer.Enabled = False
			If Not ActionList Is Nothing Then
				With ActionList
					' The loop goes on while NextStep reports a step and no import step has set
					' FatalError.
					Do While .NextStep AndAlso Not FatalError
						Select Case .Current.ActionType
							Case enumActionType.atOpenDesignerForPit
								.oPit = .Current.Pit
								If AddInSettings.ShowDebugMessages Then oOutputPane.OutputString("Open the designer window for " & .oPit.Name & vbCrLf)
								' The component count taken here is the baseline that
								' atCheckComponentCount waits for after a language switch reloads
								' the designer.
								Call GetDesignerWindow(.oPit, .oHost, .oDoc, .oWnd, .HasDesigner, .WasOpen)
								If .HasDesigner Then
									.CompCount = .oHost.Container.Components.Count
								Else
									.CompCount = 0
								End If

							Case enumActionType.atHookFilterService
								If .HasDesigner Then
									Dim rs As Recordset
									Dim SelectedPropNames() As String
									Dim i As Long
									' Single quotes in the component name are doubled so the name
									' stays inside the SQL literal, so O'Brien becomes 'O''Brien'.
									rs = CurrentProject.Pdb.Execute("SELECT Name" & _
									  "  FROM Properties" & _
									  " WHERE Component = '" & Replace(.oPit.Name, "'", "''") & "'" & _
									  "   AND Selected <> 0")
									ReDim SelectedPropNames(rs.RecordCount - 1)
									i = 0
									Do Until rs.EOF
										SelectedPropNames(i) = CType(rs.Fields.Item("Name").Value, String)
										i = i + 1
										rs.MoveNext()
									Loop
									rs.Close()
									rs = Nothing
									' The filter service is built from the designer host and the
									' selected property names. It is held in mFilterService until
									' an atUnhookFilterService step disposes it.
									Me.mFilterService = New clsFilterService(.oHost, SelectedPropNames)
								End If

							Case enumActionType.atUnhookFilterService
								If .HasDesigner Then
									If Not Me.mFilterService Is Nothing Then
										' The field is cleared after Dispose so a repeated unhook
										' step does nothing.
										Me.mFilterService.Dispose()
										Me.mFilterService = Nothing
									End If
								End If

							Case enumActionType.atSetDesignerLanguage
								' The language is stored on the list even when there is no
								' designer, because later export, import and compare steps read
								' .Language.
								.Language = .Current.Language
								If .HasDesigner Then
									' Only a form or user-control root is handled. Any other root
									' component leaves the designer language unchanged and the
									' loop continues.
									If TypeOf .oHost.RootComponent Is System.Windows.Forms.Form OrElse TypeOf .oHost.RootComponent Is System.Windows.Forms.UserControl Then
										Dim FormOrControl As System.ComponentModel.Component = GetFormOrControlComponent(.oHost)
										Dim LanguageProperty As PropertyDescriptor = TypeDescriptor.GetProperties(FormOrControl).Item("Language")
										Dim LanguageCurrent As System.Globalization.CultureInfo = CType(LanguageProperty.GetValue(FormOrControl), System.Globalization.CultureInfo)

										Dim CultureOfLanguage As System.Globalization.CultureInfo
										Dim AlreadyInCulture As Boolean
										If .Current.Language Is Nothing Then
											CultureOfLanguage = Nothing
											' A Nothing language stands for the invariant (default)
											' culture.
											AlreadyInCulture = LanguageCurrent.Equals(System.Globalization.CultureInfo.InvariantCulture)
										Else
											CultureOfLanguage = .Language.CultureInfo
											AlreadyInCulture = LanguageCurrent.Equals(CultureOfLanguage)
										End If

										' Changing the language reloads the designer. The step is
										' rewound with PrevStep and the timer armed for 20
										' seconds, so the step runs again after LoadComplete or
										' the timeout. On that second run AlreadyInCulture is true
										' and the loop moves on.
										If Not AlreadyInCulture Then
											If CultureOfLanguage Is Nothing Then
												If AddInSettings.ShowDebugMessages Then oOutputPane.OutputString("Set language of " & .oPit.Name & " to Default " & vbCrLf)
												' Setting the property to Nothing returns the
												' designer to its default culture.
												LanguageProperty.SetValue(FormOrControl, Nothing)
											Else
												LanguageProperty.SetValue(FormOrControl, CultureOfLanguage)
												If AddInSettings.ShowDebugMessages Then oOutputPane.OutputString("Set language of " & .oPit.Name & " to " & .Language.CultureInfo.DisplayName & vbCrLf)
											End If
											.WaitForLoad = True
											Me.ActionTimer.Interval = 20000
											Me.ActionTimer.Enabled = True
											Me.ActionList.PrevStep()
											Exit Function
										End If
									End If
								End If

							Case enumActionType.atSetLocalizableTrue
								If .HasDesigner Then
									' Like the language step, this only acts when the root
									' component is a form or user control.
									If TypeOf .oHost.RootComponent Is System.Windows.Forms.Form OrElse TypeOf .oHost.RootComponent Is System.Windows.Forms.UserControl Then
										Dim RootComponent As System.ComponentModel.Component = GetFormOrControlComponent(.oHost)
										Dim LocalizableProp As PropertyDescriptor = TypeDescriptor.GetProperties(RootComponent).Item("Localizable")
										oOutputPane.OutputString("Localizable=True" & vbCrLf)
										LocalizableProp.SetValue(RootComponent, True)
									End If
								End If

							Case enumActionType.atCheckComponentCount
								' This check polls every 100 ms, rewinding each time, until the
								' designer holds at least the baseline number of components and
								' has stopped loading. For example, with a baseline of 12 and 5
								' components still present during the reload, the check repeats.
								If .oHost.Container.Components.Count < .CompCount Then
									oOutputPane.OutputString("Components.Count " & CStr(.oHost.Container.Components.Count) & vbCrLf)
									oOutputPane.OutputString("CompCount        " & CStr(.CompCount) & vbCrLf)
									ActionList.PrevStep()
									Me.ActionTimer.Interval = 100
									Me.ActionTimer.Enabled = True
									Exit Function
								End If
								If .oHost.Loading Then
									ActionList.PrevStep()
									Me.ActionTimer.Interval = 100
									Me.ActionTimer.Enabled = True
									Exit Function
								End If

							Case enumActionType.atExportProperties
								If .HasDesigner Then
									' After the export the step is not rewound. The loop is left
									' and the next step runs on the timer tick 100 ms later.
									ExportToResxForControlsSingleCulture(.Language.ControlsColumn, .oPit.Name, .oHost, .Language.CultureInfo)
									Me.ActionTimer.Interval = 100
									Me.ActionTimer.Enabled = True
									Exit Function
								End If

							Case enumActionType.atQuickExportProperties
								If .HasDesigner Then
									' Quick export takes the language from its own step. Full
									' export uses the language stored by an earlier
									' atSetDesignerLanguage step.
									.Language = .Current.Language
									QuickExportToResxSingleCulture(.Language.ControlsColumn, .oPit.Name, .oHost, .Language.CultureInfo)
									Me.ActionTimer.Interval = 100
									Me.ActionTimer.Enabled = True
									Exit Function
								End If

							Case enumActionType.atCompareProperties
								If .HasDesigner Then
									Dim ControlsColumn As Integer
									' When no language has been set on the list, column 3 is used.
									If .Language Is Nothing Then
										ControlsColumn = 3
									Else
										ControlsColumn = .Language.ControlsColumn
									End If
									CompareResourcesForControlsSingleCulture(ControlsColumn, .oPit.Name, .oHost)
								End If

							Case enumActionType.atImportProperties
								If .HasDesigner Then
									' The import can set FatalError. That ends the loop and drops
									' the whole action list below.
									ImportFromResxForControlsSingleCulture(.Language, .oPit.Name, .oHost, FatalError)
								End If

							Case enumActionType.atCloseConditional
								' The designer is closed only if this run opened it and the
								' settings do not ask to keep it open. The document closes without
								' saving and the window closes with saving. The references are
								' cleared either way, so the next item starts fresh.
								If Not AddInSettings.LeaveDesignerWindowsOpen AndAlso .HasDesigner AndAlso Not .WasOpen Then
									.oDoc.Close(EnvDTE.vsSaveChanges.vsSaveChangesNo)
									.oWnd.Close(EnvDTE.vsSaveChanges.vsSaveChangesYes)
								End If
								.oPit = Nothing
								.oHost = Nothing
								.oDoc = Nothing
								.oWnd = Nothing

							Case enumActionType.atSelectControl
								If .HasDesigner Then
									Dim Idx As Integer
									Dim ControlsInfo As ControlsNodeInfo
									Dim DesignerSelectionService As ISelectionService
									Dim oControl As Object
									Dim FullPropName As String
									Dim FullPropNameParts() As String
									Dim ao() As Object
									.oWnd.Visible = True
									' The control to select comes from the row last clicked in the
									' controls tree. Its FullPropName is split at the first
									' delimiter only, so "Panel1.Font.Name" yields "Panel1" as the
									' component name.
									Idx = Me.MouseClickIndex
									ControlsInfo = ControlsInfoArray.GetForIndex(Idx)
									DesignerSelectionService = CType(.oHost.GetService(GetType(ISelectionService)), ISelectionService)
									FullPropName = ControlsInfo.FullPropName
									FullPropNameParts = FullPropName.Split(Me.DelimiterDot, 2)
									oControl = .oHost.Container.Components.Item(FullPropNameParts(0))
									ReDim ao(0) : ao(0) = oControl
									If AddInSettings.ShowDebugMessages Then oOutputPane.OutputString("Select control: " & FullPropNameParts(0) & vbCrLf)
									DesignerSelectionService.SetSelectedComponents(Nothing)
									DesignerSelectionService.SetSelectedComponents(ao)
									' The 50 ms pause lets the designer show the selection before
									' the next step runs.
									Me.ActionTimer.Interval = 50
									Me.ActionTimer.Enabled = True
									Exit Function
								End If

							Case enumActionType.atDelay50ms
								Me.ActionTimer.Interval = 50
								Me.ActionTimer.Enabled = True
								Exit Function

							Case enumActionType.atStartEdit
								If AddInSettings.ShowDebugMessages Then oOutputPane.OutputString("Start edit: Controls Tab, Row=" & CStr(Me.MouseClickIndex) & ", Column=" & CStr(Me.MouseClickColumn) & vbCrLf)
								MultiLang.AddInToolWindow.Visible = True
								MultiLang.AddInToolWindow.Activate()
								Me.stControls.Focus()
								' The edit box uses the clicked cell's font, so text being edited
								' looks the same as the cell.
								Me.stControls.ItemEditFont = Me.stControls.CellFont(Me.MouseClickIndex, CType(Me.MouseClickColumn, Short))
								Me.stControls.StartEdit(Me.MouseClickIndex, Me.MouseClickColumn)

							Case enumActionType.atIncrementProgress
								Me.spProgress.Value += 1

							Case enumActionType.atPreScanControls
								ActionPreScanControls()

							Case enumActionType.atScanControlsSingleComponent
								ActionScanControlsSingleComponent()

							Case enumActionType.atPostScanControls
								ActionPostScanControls()

							Case enumActionType.atLoadControlsCountTable
								ActionPreScanControlsProgressBar()

							Case enumActionType.atSaveControlsCountTable
								Call SaveControlsCountTable()

							Case enumActionType.atScanSourceCode
								ScanSourceCode()

							Case enumActionType.atFromDbSourceCode
								FromDbSourceCode()

						End Select
					Loop
				End With
				' The list is released when it finishes or fails. The layout is restored only if a
				' progress bar is showing.
				If ActionList.Finished Or FatalError Then
					ActionList = Nothing
					If Me.spProgress.Visible Then
						Me.spProgress.Visible = False
						Me.spProgress.Dock = DockStyle.None
						Me.cboProjects.Visible = True
						Me.cboProjects.Dock = DockStyle.Top
						Me.ResizeOrLayout()
						Me.EnableUserInterface(True)
					End If
				End If
			End If
		Catch excp As Exception
			' Any exception drops the remaining steps and restores the same layout as a normal
			' finish.
			Dim frmErrorDialog As New frmError
			Call frmErrorDialog.ShowError(excp, "Unhandled error")
			ActionList = Nothing
			If Me.spProgress.Visible Then
				Me.spProgress.Visible = False
				Me.spProgress.Dock = DockStyle.None
				Me.cboProjects.Visible = True
				Me.cboProjects.Dock = DockStyle.Top
				Me.ResizeOrLayout()
				Me.EnableUserInterface(True)
			End If
		End Try
	End Function

	''' <summary>
	''' The timer is disabled before the call, so each arming fires only once. DoNextAction re-arms
	''' it when a step has to wait.
	''' </summary>
	Private Sub ActionTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActionTimer.Tick
		Try
			Me.ActionTimer.Enabled = False
			Call DoNextAction()
		Catch excp As Exception
			Dim frmErrorDialog As New frmError
			Call frmErrorDialog.ShowError(excp, "Unhandled error")
		End Try
	End Sub

	''' <summary>
	''' LoadComplete resumes the list as soon as the designer finishes loading, without waiting for
	''' the 20-second timer set by the language step.
	''' </summary>
	Private Sub ActionList_LoadComplete() Handles ActionList.LoadComplete
		oOutputPane.OutputString("Event: LoadComplete" & vbCrLf)
		Call DoNextAction()
	End Sub

	''' <summary>
	''' Activates the Solution Explorer window and searches its whole hierarchy for a node with the
	''' same name as the project item.
	''' </summary>
	Private Function SolutionExplorerNode(ByVal Pit As EnvDTE.ProjectItem) As EnvDTE.UIHierarchyItem
		Dim U As EnvDTE.UIHierarchy = CType(oDte.Windows.Item(EnvDTE.Constants.vsWindowKindSolutionExplorer).Object, EnvDTE.UIHierarchy)
		U.Parent.Activate()
		SolutionExplorerNode = SolutionExplorerNodeRecursive(Pit, U.UIHierarchyItems)
	End Function

	''' <summary>
	''' All items on one level are checked before any child list is searched, so a shallower node
	''' with the matching name wins over a deeper one. If no node matches, the function returns
	''' Nothing.
	''' </summary>
	Private Function SolutionExplorerNodeRecursive(ByVal Pit As EnvDTE.ProjectItem, ByVal Items As EnvDTE.UIHierarchyItems) As EnvDTE.UIHierarchyItem
		Dim item As EnvDTE.UIHierarchyItem
		For Each item In Items
			If item.Name = Pit.Name Then
				Return item
			End If
		Next
		For Each item In Items
			If Not item.UIHierarchyItems Is Nothing AndAlso item.UIHierarchyItems.Count > 0 Then
				Dim FoundItem As EnvDTE.UIHierarchyItem
				FoundItem = SolutionExplorerNodeRecursive(Pit, item.UIHierarchyItems)
				If Not FoundItem Is Nothing Then
					Return FoundItem
				End If
			End If
		Next
	End Function

	''' <summary>
	''' mUIEnabled records the state set here, and the toolbar, both combos and both trees follow it
	''' together.
	''' </summary>
	Private Sub EnableUserInterface(ByVal UiEnabled As Boolean)
		Me.mUIEnabled = UiEnabled
		Me.tbMain.Enabled = UiEnabled
		Me.cboProjects.Enabled = UiEnabled
		Me.cboLangauges.Enabled = UiEnabled
		Me.stControls.Enabled = UiEnabled
		Me.stSource.Enabled = UiEnabled
	End Sub

	''' <summary>
	''' A new menu is built on every click and opened at the bottom-left corner of the toolbar's
	''' tools button.
	''' </summary>
	Private Sub ToolsMenuClick()
		Dim MenuCont As New ContextMenu
		Dim MenuItem As ImageMenuItem
		Dim MenuButtonLocation As System.Drawing.Rectangle
		Dim p As Point
		Me.ContextMenu = MenuCont

		MenuItem = New ImageMenuItem(ml_string(425, "Remove all calls to ml_string()"), ilToolbar.Images(41), AddressOf ToolsMenuRemoveMlString, 0)
		MenuItem.Key = "Remove_ml_string"
		MenuCont.MenuItems.Add(MenuItem)

		MenuButtonLocation = tbToolsMenu.Rectangle
		p.X = MenuButtonLocation.Left
		p.Y = MenuButtonLocation.Bottom
		MenuCont.Show(Me, p)
	End Sub

	''' <summary>
	''' After the user confirms, every row of the source tree is visited and each string that is
	''' enabled for translation is toggled. The progress bar counts rows from 0 to ListCount.
	''' </summary>
	Private Sub ToolsMenuRemoveMlString(ByVal sender As System.Object, ByVal e As EventArgs)
		Try
			Dim r As DialogResult
			r = clsMessage.ShowMessage(ml_string(426, "Remove ALL calls to ml_string() from the project?"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
			If r = DialogResult.Yes Then
				With Me.stSource
					With Me.spProgress
						.Text = ml_string(427, "Removing calls to ml_string()")
						.Value = 0
						.Maximum = Me.stSource.ListCount
						.Minimum = 0
					End With
					Me.cboProjects.Visible = False
					Me.cboProjects.Dock = DockStyle.None
					Me.spProgress.Visible = True
					Me.spProgress.Dock = DockStyle.Top
					' DoEvents lets the progress bar appear before the long loop starts.
					Application.DoEvents()
					Dim I As Integer
					Dim oTyp As enumNodeType
					For I = 0 To .ListCount - 1
						Me.spProgress.Value = I
						oTyp = CType(.ItemData(I), enumNodeType)
						Select Case oTyp
							Case enumNodeType.ntSourceCodeStringEnabled
								ToggleTranslate(I)
						End Select
					Next
					' After the loop the progress bar is hidden and the project combo is docked
					' back at the top.
					Me.spProgress.Value = Me.stSource.ListCount
					Me.spProgress.Visible = False
					Me.spProgress.Dock = DockStyle.None
					Me.cboProjects.Visible = True
					Me.cboProjects.Dock = DockStyle.Top
				End With
			End If
		Catch excp As Exception
			Dim frmErrorDialog As New frmError
			Call frmErrorDialog.ShowError(excp, "Unhandled error")
		End Try
	End Sub

	''' <summary>
	''' Each item's Key is the value HelpMenuCommonHandler dispatches on, so the two methods must
	''' use the same key strings.
	''' </summary>
	Private Sub HelpMenuClick()
		Dim MenuCont As New ContextMenu
		Dim MenuItem As ImageMenuItem
		Dim MenuButtonLocation As System.Drawing.Rectangle
		Dim p As Point
		Me.ContextMenu = MenuCont

		MenuItem = New ImageMenuItem(ml_string(44, "Help"), ilToolbar.Images(27), AddressOf HelpMenuCommonHandler, 0)
		MenuItem.Key = "Help"
		MenuCont.MenuItems.Add(MenuItem)

		MenuItem = New ImageMenuItem(ml_string(31, "About the Multi-Language Add-In"), ilToolbar.Images(18), AddressOf HelpMenuCommonHandler, 0)
		MenuItem.Key = "About"
		MenuCont.MenuItems.Add(MenuItem)

		MenuItem = New ImageMenuItem(ml_string(73, "Change Language"), ilToolbar.Images(26), AddressOf HelpMenuCommonHandler, 0)
		MenuItem.Key = "Switch"
		MenuCont.MenuItems.Add(MenuItem)

		MenuItem = New ImageMenuItem(ml_string(428, "Visit Solritec.Com"), ilToolbar.Images(24), AddressOf HelpMenuCommonHandler, 0)
		MenuItem.Key = "Home"
		MenuCont.MenuItems.Add(MenuItem)

		MenuItem = New ImageMenuItem(ml_string(429, "Send feedback"), ilToolbar.Images(43), AddressOf HelpMenuCommonHandler, 0)
		MenuItem.Key = "Feedback"
		MenuCont.MenuItems.Add(MenuItem)

		MenuButtonLocation = tbHelpMenu.Rectangle
		p.X = MenuButtonLocation.Left
		p.Y = MenuButtonLocation.Bottom
		MenuCont.Show(Me, p)
	End Sub

	''' <summary>
	''' The sender is the ImageMenuItem that was clicked, and its Key picks the action. A key with
	''' no matching case does nothing.
	''' </summary>
	Private Sub HelpMenuCommonHandler(ByVal sender As System.Object, ByVal e As EventArgs)
		Try
			Dim t As ImageMenuItem = CType(sender, ImageMenuItem)
			Select Case t.Key
				Case "Help"
					Call Help.ShowHelp(Me, AddInSettings.HelpFileName, "Introducing_the_Multi-Language_Add-In_for_VisualStudio.NET.htm")

				Case "About"
					Dim AboutBox As frmAbout
					Try
						AboutBox = New frmAbout
						Call AboutBox.ShowAboutBox()
					Finally
						AboutBox.Dispose()
						AboutBox = Nothing
					End Try

				Case "Switch"
					Dim LanguageSelector As SelectLanguage
					Try
						LanguageSelector = New SelectLanguage
						LanguageSelector.LoadSettingsAndShow(True)
					Finally
						LanguageSelector.Dispose()
						LanguageSelector = Nothing
					End Try

				Case "Home"
					' Process.Start hands the address to the system's default browser or mail
					' client.
					Call System.Diagnostics.Process.Start("http://www.solritec.com")

				Case "Feedback"
					Call System.Diagnostics.Process.Start("MailTo:feedback@solritec.com?Subject=Feedback about the Multi-Language Add-In for Visual Studio .NET")

			End Select
		Catch excp As Exception
			Dim frmErrorDialog As New frmError
			Call frmErrorDialog.ShowError(excp, "Unhandled error")
		End Try
	End Sub

	''' <summary>
	''' Initializes a scan
	''' </summary>
	Private Sub PreScanInitializeComponents()
		' The saved control counts of all project items are added up to set the progress bar's
		' maximum before the real scan.
		Dim mControlsCount As Integer
		Dim Pit As EnvDTE.ProjectItem

		mControlsCount = 0
		spProgress.Text = ml_string(244, "Estimating number of controls")
		For Each Pit In New clsProjectItemArray(CurrentProject.Project)
			mControlsCount += modControlsCount.SavedControlsCount(Pit.Name)
		Next
		' Switches the tool window to its first tab before scanning.
		Tabber.SelectedIndex = 0
		With spProgress
			.Text = ml_string(245, "Scanning Controls")
			.Value = 0
			.Maximum = mControlsCount
			.Minimum = 0
		End With

		' A read-only database gets recordsets from Execute. A writable one gets static,
		' optimistically locked recordsets that can be updated. Both stay open in rsProjProps and
		' rsTexts until PostScanInitializeComponents closes them, so the two methods must be
		' called as a pair.
		If CurrentProject.PdbReadOnly Then
			rsProjProps = CurrentProject.Pdb.Execute("SELECT * FROM Properties")
			rsTexts = CurrentProject.Pdb.Execute("SELECT * FROM GeneralTexts")
		Else
			rsProjProps = New Recordset
			rsTexts = New Recordset
			rsProjProps.Open("SELECT * FROM Properties", CurrentProject.Pdb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
			rsTexts.Open("SELECT * FROM GeneralTexts", CurrentProject.Pdb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
		End If

		' The expand state is saved before the tree is cleared and restored by
		' PostScanInitializeComponents.
		If stControls.ListCount > 0 Then StoreControlsExpandStatus()
		ControlsInfoArray = New ControlsNodeInfos(Me.stControls, 2)
		With Me.stControls
			.Clear()
			Application.DoEvents()
			' BulkUpdate stays on for the whole scan. PostScanInitializeComponents turns it off.
			.BulkUpdate = True
		End With
	End Sub

	''' <summary>Used by the scanner to turn on sorting and recalculating positions as well as clean up</summary>
	Private Sub PostScanInitializeComponents()
		Dim j As Integer
		With Me.stControls
			' Rows are sorted from the bottom up. Sorting a row's children only moves rows below
			' it, so the indexes of rows not yet visited stay valid. Rows with one child or none
			' are skipped.
			For j = .ListCount - 1 To 0 Step -1
				If .DependentCount(j, 0) > 1 Then .SortDependents(j, 0, SftTreeSortTypeConstants.sftDependentOnly)
			Next
			' The top-level rows are sorted last, after every child list.
			.SortDependents(-1, 0, SftTreeSortTypeConstants.sftTopOnly)
			.RecalcHorizontalExtent()
			.BulkUpdate = False
			.Refresh()
		End With

		rsProjProps.Close()
		rsTexts.Close()
		rsProjProps = Nothing
		rsTexts = Nothing

		' The expand state is restored after sorting and refresh, so it applies to the final row
		' order. Hidden properties are then removed unless the project is set to show them.
		RestoreControlsExpandStatus()
		CacheControlsScanResults()
		If CurrentProject.ShowHiddenProperties = False Then HideHiddenProperties()
	End Sub

End Class
