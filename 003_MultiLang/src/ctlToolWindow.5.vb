' Scans a project's source files and designer components, fills the two tree controls stSource and
' stControls, and mirrors each result into scan tables in the project database. For source,
' RescanSourceSingleComponent prepares the progress bar and recordsets and drops the component's
' old rows. It then calls ScanSourceCodeSingleComponent to walk the file through Parser2, and
' HideHiddenLines regroups hidden strings afterwards. For controls, ActionPreScanControls,
' ActionScanControlsSingleComponent for each component, and ActionPostScanControls must run in
' that order, because the recordsets opened first are closed last. Tree rows are paired by row
' index with info objects in SourceInfoArray and ControlsInfoArray, and control expand states
' survive rescans through the ControlsScanResults table.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports EnvDTE
Imports System.Runtime.InteropServices
Imports System.Globalization

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Index is ByRef: on entry it is the row after which the component row is inserted, and on
    ''' exit it is the last row inserted. rsIDs must already be open, because it is filtered for
    ''' every string found, and spProgress must already have its range set.
    ''' </summary>
    Private Sub ScanSourceCodeSingleComponent(ByRef Index As Integer, ByVal Pit As EnvDTE.ProjectItem)
        Dim Elem As EnvDTE.CodeElement
        Dim CompName As String
        Dim EP As EnvDTE.EditPoint
        Dim EPEnd As EnvDTE.EditPoint
        Dim CompIndex As Integer
        Dim StartLine As Integer
        Dim InitStart As Integer
        Dim HasInit As Boolean
        Dim InitEnd As Integer
        Dim LastLine As Integer
        Dim CompNameSql As String
        Dim ProgressBase As Integer
        Dim Info As SourceNodeInfo
        Dim UpdStart As Integer
        Dim HasUpdate As Boolean
        Dim UpdEnd As Integer
        Dim CurLine As Integer
        Dim LineText As String
        Dim ScanID As Integer
        Dim StrCount As Integer
        Dim StrIdx As Integer
        Dim ContainsEscape As Boolean
        Dim InnerEP As EnvDTE.EditPoint
        Dim IsVerbatim As Boolean
        Dim Lang As MyCultureInfo
        Dim NodeType As enumNodeType
        Dim TextSql As String
        Dim rsIdentity As ADODB.Recordset
        Dim SQL As String
        Dim StringID As Integer
        Dim StrType As enumStringType
        Dim OrigText As String
        Dim ProjKind As String

        With stSource
            ' The edit point starts at the first code element of the file and is advanced until
            ' the end of the document.
            Elem = Pit.FileCodeModel.CodeElements.Item(1)
            CompName = Pit.Name
            EP = Elem.StartPoint.CreateEditPoint()
            oOutputPane.OutputString(MLString.ml_string(239, "Scan source in ") & CompName & vbCrLf)

            ' The InitializeComponent and ml_UpdateControls bodies are skipped by the scan below,
            ' so their line ranges are looked up once here.
            HasInit = modCodeModel.FindFunction(Pit, "InitializeComponent", InitStart, InitEnd)
            If HasInit Then
                oOutputPane.OutputString(String.Format("InitializeComponent detected in lines {0} to {1}" & vbCrLf, InitStart, InitEnd))
            End If
            HasUpdate = modCodeModel.FindFunction(Pit, "ml_UpdateControls", UpdStart, UpdEnd)
            If HasUpdate Then
                oOutputPane.OutputString(String.Format("ml_UpdateControls detected in lines {0} to {1}" & vbCrLf, UpdStart, UpdEnd))
            End If

            EPEnd = Elem.StartPoint.CreateEditPoint()
            EPEnd.EndOfDocument()
            LastLine = EPEnd.Line
            EPEnd = Nothing

            StartLine = EP.Line
            ' Progress is reported as this base plus the current line, so it accumulates on top of
            ' whatever the bar already showed.
            ProgressBase = spProgress.Value

            ' Quotes are doubled so the module name can sit inside a SQL string literal.
            CompNameSql = Replace(CompName, "'", "''")
            ' The module's earlier results are deleted first so a rescan does not leave duplicate
            ' rows.
            modGlobal.CurrentProject.Pdb.Execute("DELETE FROM SourceScanResults WHERE ModuleName = '" & CompNameSql & "'")

            ' The component row keeps ItemData 0, which is the marker
            ' IndexForComponentInSourceCodeTree searches for.
            Index = .InsertItem(Index + 1, CompName)
            .set_ItemData(Index, 0)
            CompIndex = Index
            Info = modGlobal.SourceInfoArray.AddNewForIndex(Index)
            With Info
                .ComponentName = CompName
            End With

            Do While Not EP.AtEndOfDocument
                CurLine = EP.Line
                If modGlobal.AddInSettings.ShowDetailedProgress Then
                    spProgress.Text = CompName & " Line " & CurLine
                End If
                If HasInit AndAlso CurLine >= InitStart AndAlso CurLine <= InitEnd Then
                    EP.LineDown(InitEnd - CurLine + 1)
                ElseIf HasUpdate AndAlso CurLine >= UpdStart AndAlso CurLine <= UpdEnd Then
                    EP.LineDown(UpdEnd - CurLine + 1)
                Else
                    LineText = EP.GetLines(CurLine, CurLine + 1)
                    ' StrCount strings are then read from Parser2 by position. Its IsHidden,
                    ' StartLine and EndLine are not indexed, so they describe the whole parsed
                    ' statement.
                    StrCount = Parser2.Parse(EP)
                    If StrCount > 0 Then
                        For StrIdx = 0 To StrCount - 1
                            StringID = Parser2(StrIdx).StringId
                            StrType = Parser2(StrIdx).StringType
                            ' Every string starts disabled and is enabled below only when the
                            ' project has an original language and the parser gave it an ID other
                            ' than -1.
                            NodeType = enumNodeType.ntSourceCodeStringDisabled
                            OrigText = Parser2(StrIdx).Text
                            InnerEP = Parser2(StrIdx).InnerEditPoint
                            IsVerbatim = Parser2(StrIdx).IsVerbatim
                            TextSql = Replace(OrigText, "'", "''")

                            ' A known ID reuses the escape flag stored in GeneralIds instead of
                            ' recomputing it.
                            rsIDs.Filter = "StringID = " & StringID
                            If Not rsIDs.EOF Then
                                ContainsEscape = CBool(rsIDs.Fields("SourceCodeString").Value)
                            Else
                                ProjKind = modGlobal.CurrentProject.Project.Kind
                                ' For an unknown ID, escape detection depends on the project kind.
                                ' One kind checks every string, the other exempts verbatim
                                ' strings, and any other kind reports no escape.
                                Select Case ProjKind
                                    Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"
                                        ContainsEscape = modEscape.ContainsEscapeCharacter(OrigText)
                                    Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}"
                                        If IsVerbatim Then
                                            ContainsEscape = False
                                        Else
                                            ContainsEscape = modEscape.ContainsEscapeCharacter(OrigText)
                                        End If
                                    Case Else
                                        ContainsEscape = False
                                End Select
                            End If

                            If Not modGlobal.CurrentProject.OriginalLanguage Is Nothing AndAlso StringID <> -1 Then
                                NodeType = enumNodeType.ntSourceCodeStringEnabled
                                ' New IDs are registered in GeneralIds and their text is stored
                                ' under the original language, so the next scan finds them through
                                ' rsIDs.
                                If rsIDs.EOF Then
                                    modGlobal.CurrentProject.Pdb.Execute("INSERT INTO GeneralIds (StringID, DontTranslate,SourceCodeString)     VALUES (" & StringID & ", 0, " & ContainsEscape & " )")
                                    modGlobal.CurrentProject.StoreText(StringID, modGlobal.CurrentProject.OriginalLanguageID, TextSql, True)
                                End If
                            End If

                            ' A parser ID of -1 is written as NULL. IndexOnLine is the string's
                            ' position among those returned by this parse, and the statement range
                            ' comes from Parser2.
                            SQL = "INSERT INTO SourceScanResults       ( ModuleName,                  LineNumber,                  ColumnNumber,                StringID,                    OriginalText,                IsHidden,                    IsVerbatim,                  ContainsEscape,              IndexOnLine,                 StartOfStatement,            EndOfStatement )    VALUES ( '" & CompNameSql & "'," & InnerEP.Line & "," & InnerEP.LineCharOffset & "," & IIf(StringID = -1, "NULL", StringID) & ",'" & TextSql & "'," & IIf(Parser2.IsHidden, 1, 0) & "," & IIf(IsVerbatim, 1, 0) & "," & IIf(ContainsEscape, 1, 0) & "," & StrIdx & "," & Parser2.StartLine & "," & Parser2.EndLine & ")"
                            modGlobal.CurrentProject.Pdb.Execute(SQL)
                            ' @@IDENTITY gives the key generated by the insert just run on this
                            ' connection. It is kept as SourceScanID so the tree row can be tied
                            ' back to its table row.
                            rsIdentity = modGlobal.CurrentProject.Pdb.Execute("SELECT @@IDENTITY")
                            ScanID = CInt(rsIdentity.Fields(0).Value)
                            rsIdentity.Close()
                            rsIdentity = Nothing

                            ' Each string becomes a level-1 child of the component row. Its text
                            ' goes in column 2, and column 1 shows an icon where the verbatim icon
                            ' wins over the escape icon.
                            Index = .InsertItem(Index + 1, MLString.ml_string(240, "Line ") & InnerEP.Line & MLString.ml_string(241, ", Column ") & InnerEP.LineCharOffset)
                            .set_ItemLevel(Index, 1)
                            InitFontsInSourceTree(Index)
                            .set_CellText(Index, 2, OrigText)
                            If IsVerbatim Then
                                .set_CellPicture(Index, 1, mPicVerbatim)
                            ElseIf ContainsEscape Then
                                .set_CellPicture(Index, 1, mPicEscape)
                            End If

                            ' A new info object is created for the same index as the tree row, so
                            ' later lookups by row index find this string's details.
                            Info = modGlobal.SourceInfoArray.AddNewForIndex(Index)
                            With Info
                                .ComponentName = CompName
                                .LineNumber = InnerEP.Line
                                .IndexOnLine = StrIdx
                                .IsHidden = Parser2.IsHidden
                                .StartOfStatement = Parser2.StartLine
                                .EndOfStatement = Parser2.EndLine
                                .SourceScanID = ScanID
                                .StringID = StringID
                                .IsVerbatim = IsVerbatim
                                .ContainsEscape = ContainsEscape
                            End With

                            If StringID <> -1 Then
                                .set_CellText(Index, 1, CStr(StringID))
                                UpdateLanguageColumnsForSource(StringID, Index)
                            End If
                            ' ItemData holds the node type, which HideHiddenLines and
                            ' SetItemLevelForHiddenMode read later.
                            .set_ItemData(Index, NodeType)
                            ' Disabled rows get an unchecked box and grey language columns, and
                            ' enabled rows get a checked box and white ones.
                            If NodeType = enumNodeType.ntSourceCodeStringDisabled Then
                                .set_CellPicture(Index, 0, mPicUnchecked)
                                For Each Lang In modGlobal.CurrentProject.Languages
                                    .set_CellBackColor(Index, CShort(Lang.SourceColumn), modGlobal.OLECvt.ToOleColor(System.Drawing.Color.LightGray))
                                Next
                            Else
                                .set_CellPicture(Index, 0, mPicChecked)
                                For Each Lang In modGlobal.CurrentProject.Languages
                                    .set_CellBackColor(Index, CShort(Lang.SourceColumn), modGlobal.OLECvt.ToOleColor(System.Drawing.Color.White))
                                Next
                            End If
                        Next
                    End If
                End If
                spProgress.Value = ProgressBase + EP.Line
            Loop
        End With
    End Sub

    ''' <summary>
    ''' Returns the tree row where the component's node now begins, or -1 when the file reports zero
    ''' lines. The line count of the file also becomes the progress bar maximum.
    ''' </summary>
    Private Function RescanSourceSingleComponent(ByVal Pit As EnvDTE.ProjectItem) As Integer
        Dim EP As EnvDTE.EditPoint = Pit.FileCodeModel.CodeElements.Item(1).StartPoint.CreateEditPoint()
        EP.EndOfDocument()
        Dim LineCount As Integer = EP.Line
        Dim Result As Integer
        Dim DepCount As Integer
        Dim CompIndex As Integer

        If LineCount = 0 Then
            Result = -1
        Else
            Tabber.SelectedIndex = 1
            With spProgress
                .Text = MLString.ml_string(242, "Rescanning source of ") & Pit.Name
                .Value = 0
                .Maximum = LineCount
                .Minimum = 0
            End With
            ' Try/Finally puts the project combo back in place of the progress bar and re-enables
            ' the interface even if the scan throws.
            Try
                EnableUserInterface(False)
                cboProjects.Visible = False
                cboProjects.Dock = DockStyle.None
                spProgress.Visible = True
                spProgress.Dock = DockStyle.Top

                ' These recordsets stay open for the whole scan, because
                ' ScanSourceCodeSingleComponent filters rsIDs once per string.
                Me.rsTexts = modGlobal.CurrentProject.Pdb.Execute("SELECT * FROM GeneralTexts")
                Me.rsIDs = modGlobal.CurrentProject.Pdb.Execute("SELECT * FROM GeneralIds")

                ' BulkUpdate holds off redrawing while many rows change, and it is switched back
                ' off in Finally.
                stSource.BulkUpdate = True
                IndexForComponentInSourceCodeTree(Pit.Name, CompIndex, DepCount)
                ' An existing component node is removed together with its dependents, and the
                ' fresh rows are inserted at the same position. An unseen component is appended
                ' after the last row.
                If CompIndex <> -1 Then
                    stSource.DeleteDependents(CompIndex)
                    stSource.RemoveItem(CompIndex)
                Else
                    CompIndex = stSource.ListCount
                End If
                Result = CompIndex
                ' One is subtracted because the scan inserts at Index + 1. For example, with the
                ' component at row 5, Result is 5, Index becomes 4, and the new component row
                ' lands at 5 again.
                CompIndex = CompIndex - 1
                ScanSourceCodeSingleComponent(CompIndex, Pit)
                ' Hidden grouping runs afterwards, because the scan inserts every string at level
                ' 1.
                HideHiddenLines()
            Finally
                rsTexts = Nothing
                rsIDs = Nothing
                stSource.RecalcHorizontalExtent()
                stSource.BulkUpdate = False
                spProgress.Visible = False
                spProgress.Dock = DockStyle.None
                cboProjects.Visible = True
                cboProjects.Dock = DockStyle.Top
                ResizeOrLayout()
                EnableUserInterface(True)
            End Try
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Searches component rows (ItemData 0) from row 0. It calls FindItemData from the current
    ''' position and compares the name stored in SourceInfoArray, resuming one row further on a
    ''' mismatch. CompIndex is -1 when the list is empty or exhausted. DepCount is the level-1
    ''' dependent count of the match, or -1 when there is none.
    ''' </summary>
    Private Sub IndexForComponentInSourceCodeTree(ByVal CompName As String, ByRef CompIndex As Integer, ByRef DepCount As Integer)
        Dim Info As SourceNodeInfo

        With stSource
            If .ListCount = 0 Then
                CompIndex = -1
            Else
                CompIndex = 0
            End If
            Do While CompIndex <> -1
                CompIndex = .FindItemData(CompIndex, 0)
                If CompIndex <> -1 Then
                    Info = modGlobal.SourceInfoArray.GetForIndex(CompIndex)
                    If Info.ComponentName = CompName Then
                        Exit Do
                    End If
                    CompIndex = CompIndex + 1
                    If CompIndex >= .ListCount Then
                        CompIndex = -1
                    End If
                End If
            Loop
            If CompIndex <> -1 Then
                DepCount = .get_DependentCount(CompIndex, 1)
            Else
                DepCount = -1
            End If
        End With
    End Sub

    ''' <summary>
    ''' Only disabled strings marked hidden are pushed to level 2 with a moon icon and grey columns
    ''' 0 to 2. Enabled hidden strings stay visible at level 1 with a sun icon and white cells.
    ''' Passing ChangeLevel False refreshes the look without moving the row.
    ''' </summary>
    Private Sub SetItemLevelForHiddenMode(ByVal Index As Integer, ByVal ChangeLevel As Boolean)
        Dim Info As SourceNodeInfo

        With stSource
            Info = modGlobal.SourceInfoArray.GetForIndex(Index)
            If .get_ItemData(Index) = enumNodeType.ntSourceCodeStringDisabled AndAlso Info.IsHidden Then
                If ChangeLevel Then
                    .set_ItemLevel(Index, 2)
                End If
                .set_LabelPicture(Index, mPicMoon)
                .set_CellBackColor(Index, 0, modGlobal.OLECvt.ToOleColor(System.Drawing.Color.LightGray))
                .set_CellBackColor(Index, 1, modGlobal.OLECvt.ToOleColor(System.Drawing.Color.LightGray))
                .set_CellBackColor(Index, 2, modGlobal.OLECvt.ToOleColor(System.Drawing.Color.LightGray))
            Else
                If ChangeLevel Then
                    .set_ItemLevel(Index, 1)
                End If
                .set_LabelPicture(Index, mPicSun)
                .set_CellBackColor(Index, 0, modGlobal.OLECvt.ToOleColor(System.Drawing.Color.White))
                .set_CellBackColor(Index, 1, modGlobal.OLECvt.ToOleColor(System.Drawing.Color.White))
                .set_CellBackColor(Index, 2, modGlobal.OLECvt.ToOleColor(System.Drawing.Color.White))
            End If
        End With
    End Sub

    ''' <summary>
    ''' The first pass sets the level of every string row. The second pass walks bottom-up so that
    ''' inserting or removing a row only shifts rows already visited. It stops at row 1 so I - 1 is
    ''' always valid.
    ''' </summary>
    Private Sub HideHiddenLines()
        Dim SelIndex As Integer
        Dim I As Integer
        Dim NewIndex As Integer

        With stSource
            SelIndex = .ListIndex
            For I = 0 To .ListCount - 1
                Select Case .get_ItemData(I)
                    Case enumNodeType.ntSourceCodeStringEnabled, enumNodeType.ntSourceCodeStringDisabled
                        SetItemLevelForHiddenMode(I, True)
                End Select
            Next

            For I = .ListCount - 1 To 1 Step -1
                ' A "Hidden" dummy row is removed when the row above is already hidden or the row
                ' below is not hidden, since it would then not head a run of hidden rows.
                ' Otherwise it is kept and collapsed.
                If .get_ItemData(I) = enumNodeType.ntDummyParentOfHiddenItem Then
                    If .get_ItemLevel(I - 1) = 2 Or Not (.get_ItemLevel(I + 1) = 2) Then
                        .RemoveItem(I)
                        If I < SelIndex Then
                            SelIndex = SelIndex - 1
                        End If
                    Else
                        .Collapse(I, False)
                    End If
                ' A new dummy parent is inserted above the first row of each run of hidden rows,
                ' unless a dummy is already there.
                ElseIf .get_ItemLevel(I) = 2 And .get_ItemLevel(I - 1) < 2 And Not (.get_ItemData(I - 1) = enumNodeType.ntDummyParentOfHiddenItem) Then
                    NewIndex = .InsertItem(I, MLString.ml_string(243, "Hidden"))
                    .set_ItemData(NewIndex, enumNodeType.ntDummyParentOfHiddenItem)
                    .set_ItemLevel(NewIndex, 1)
                    .Collapse(NewIndex, False)
                    ' SelIndex is shifted with each insert or removal so it keeps pointing at the
                    ' same item.
                    If I <= SelIndex Then
                        SelIndex = SelIndex + 1
                    End If
                End If
            Next

            If SelIndex >= 0 And SelIndex < .ListCount Then
                ' A selected row that is now hidden under a collapsed parent is swapped for its
                ' parent, so the selection stays visible.
                If .get_ItemLevel(SelIndex) = 2 Then
                    SelIndex = .Ctlget_Parent(SelIndex)
                End If
                .set_Selected(SelIndex, True)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sums the last line number of every project item that has a code model with at least one
    ''' element. Items without a code model add nothing.
    ''' </summary>
    Private Function GetSourceLinesCount() As Integer
        Dim Total As Integer = 0
        Dim Pit As EnvDTE.ProjectItem
        Dim EP As EnvDTE.EditPoint

        For Each Pit In New clsProjectItemArray(modGlobal.CurrentProject.Project)
            If Not Pit.FileCodeModel Is Nothing AndAlso Pit.FileCodeModel.CodeElements.Count > 0 Then
                EP = Pit.FileCodeModel.CodeElements.Item(1).StartPoint.CreateEditPoint()
                EP.EndOfDocument()
                Total = Total + EP.Line
            End If
        Next
        GetSourceLinesCount = Total
    End Function

    ''' <summary>
    ''' The maximum starts as the sum of the saved control counts of all items.
    ''' ActionScanControlsSingleComponent later adds a correction for each component as it is
    ''' scanned.
    ''' </summary>
    Private Sub ActionPreScanControlsProgressBar()
        modControlsCount.OpenControlsCountTable(modGlobal.CurrentProject.Pdb)
        Dim Count As Integer = 0
        spProgress.Text = MLString.ml_string(244, "Estimating number of controls")
        Dim Pit As EnvDTE.ProjectItem
        For Each Pit In New clsProjectItemArray(modGlobal.CurrentProject.Project)
            Count = Count + modControlsCount.SavedControlsCount(Pit.Name)
        Next
        With spProgress
            .Text = MLString.ml_string(245, "Scanning Controls")
            .Value = 0
            .Maximum = Count
            .Minimum = 0
        End With
    End Sub

    Private Sub ActionPreScanControls()
        Tabber.SelectedIndex = 0
        ' A read-only database gets recordsets from plain Execute. A writable one opens static,
        ' optimistically locked recordsets on the same queries.
        If modGlobal.CurrentProject.PdbReadOnly Then
            Me.rsProjProps = modGlobal.CurrentProject.Pdb.Execute("SELECT * FROM Properties")
            Me.rsTexts = modGlobal.CurrentProject.Pdb.Execute("SELECT * FROM GeneralTexts")
        Else
            rsProjProps = New ADODB.Recordset
            rsTexts = New ADODB.Recordset
            rsProjProps.Open("SELECT * FROM Properties", modGlobal.CurrentProject.Pdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            rsTexts.Open("SELECT * FROM GeneralTexts", modGlobal.CurrentProject.Pdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        End If
        ' Current expand states are written back to ControlsScanResults before the tree is
        ' cleared, so RestoreControlsExpandStatus can reapply them after the rescan.
        If stControls.ListCount > 0 Then
            StoreControlsExpandStatus()
        End If
        ' The info array is rebuilt alongside the cleared tree so row indexes and info entries
        ' start in step.
        modGlobal.ControlsInfoArray = New ControlsNodeInfos(stControls, 2)
        With stControls
            .Clear()
            ' DoEvents lets the cleared tree repaint before BulkUpdate stops redrawing.
            Application.DoEvents()
            .BulkUpdate = True
        End With
    End Sub

    ''' <summary>
    ''' The progress maximum is corrected for every item. Components without a designer count as
    ''' zero, but only roots that are a Form or a UserControl are actually scanned.
    ''' </summary>
    Private Sub ActionScanControlsSingleComponent()
        With ActionList
            If .HasDesigner Then
                If TypeOf .oHost.RootComponent Is System.Windows.Forms.Form OrElse TypeOf .oHost.RootComponent Is System.Windows.Forms.UserControl Then
                    spProgress.Maximum += modControlsCount.CorrectControlsCount(.oPit.Name, .oHost.Container.Components.Count)
                    ScanControlsSingleComponent(.oPit, .oHost, .oDoc)
                Else
                    spProgress.Maximum += modControlsCount.CorrectControlsCount(.oPit.Name, .oHost.Container.Components.Count)
                End If
            Else
                spProgress.Maximum += modControlsCount.CorrectControlsCount(.oPit.Name, 0)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Dependents are sorted for every row that has more than one, from the bottom up, and then the
    ''' top-level rows are sorted. The recordsets opened by ActionPreScanControls are closed here.
    ''' </summary>
    Private Sub ActionPostScanControls()
        Dim I As Integer

        With stControls
            For I = .ListCount - 1 To 0 Step -1
                If .get_DependentCount(I, 0) > 1 Then
                    .SortDependents(I, 0, SftTree.SftTreeSortTypeConstants.sftDependentOnly)
                End If
            Next
            .SortDependents(-1, 0, SftTree.SftTreeSortTypeConstants.sftTopOnly)
            .RecalcHorizontalExtent()
            .BulkUpdate = False
            .Refresh()
        End With
        rsProjProps.Close()
        rsTexts.Close()
        rsProjProps = Nothing
        rsTexts = Nothing
        ' Expand states must be restored before CacheControlsScanResults runs, because it deletes
        ' and rewrites the table they are read from.
        RestoreControlsExpandStatus()
        CacheControlsScanResults()
        If Not modGlobal.CurrentProject.ShowHiddenProperties Then
            HideHiddenProperties()
        End If
    End Sub

    Private Sub CacheControlsScanResults()
        Dim Cat As ADOX.Catalog
        Dim I As Integer
        Dim NodeType As enumNodeType
        Dim Info As ControlsNodeInfo
        Dim Expanded As Boolean
        Dim Level As Integer
        Dim OrigText As String
        Dim rsIdentity As ADODB.Recordset
        Dim SQL As String

        ' The table is emptied and its identity seed is reset to 1 through ADOX, so IDs restart
        ' for each cached scan.
        modGlobal.CurrentProject.Pdb.Execute("DELETE FROM ControlsScanResults")

        Cat = New ADOX.Catalog
        Cat.ActiveConnection = modGlobal.CurrentProject.Pdb
        Cat.Tables("ControlsScanResults").Columns("ControlsScanID").Properties("Seed").Value = 1
        Cat = Nothing

        With stControls
            ' Each non-root row is inserted with its node type, expand state and level. The
            ' generated ID is stored in the row's info, where StoreControlsExpandStatus looks it
            ' up on the next rescan.
            For I = 0 To .ListCount - 1
                NodeType = .get_ItemData(I)
                If NodeType <> enumNodeType.ntRootComponent Then
                    Info = modGlobal.ControlsInfoArray.GetForIndex(I)
                    Expanded = .get_ItemExpand(I)
                    Level = .get_ItemLevel(I)
                    OrigText = Replace(.get_CellText(I, 3), "'", "''")
                    SQL = "INSERT INTO ControlsScanResults       ( Component,                   FullName,                    ShortName,                   ClassName,                   ProgID,                      OriginalText,                SortKey,                     NodeType,                    Expanded,                    ItemLevel,                   ArrayIndexOrCount ) VALUES ( '" & Replace(Info.ComponentName, "'", "''") & "','" & Replace(Info.FullPropName, "'", "''") & "','" & Replace(Info.SimpleName, "'", "''") & "','" & Replace(Info.ClassName, "'", "''") & "','" & Replace(Info.ProgID, "'", "''") & "','" & OrigText & "','" & Replace(.get_ItemDataString(I), "'", "''") & "'," & CInt(NodeType) & "," & Expanded & "," & Level & "," & Info.ArrayIndexOrCount & ")"
                    modGlobal.CurrentProject.Pdb.Execute(SQL)
                    rsIdentity = modGlobal.CurrentProject.Pdb.Execute("SELECT @@IDENTITY")
                    Info.ControlsScanID = CInt(rsIdentity.Fields(0).Value)
                    rsIdentity.Close()
                    rsIdentity = Nothing
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Each non-root row is located in the cached table by its ControlsScanID, and Expanded is
    ''' updated only when it differs. Rows whose ID is not found are left as they are.
    ''' </summary>
    Private Sub StoreControlsExpandStatus()
        Dim I As Integer
        Dim rs As ADODB.Recordset
        Dim NodeType As enumNodeType
        Dim Info As ControlsNodeInfo
        Dim Expanded As Boolean
        Dim SQL As String

        rs = modGlobal.CurrentProject.Pdb.Execute("SELECT * FROM ControlsScanResults")
        With stControls
            For I = 0 To .ListCount - 1
                NodeType = .get_ItemData(I)
                If NodeType <> enumNodeType.ntRootComponent Then
                    Info = modGlobal.ControlsInfoArray.GetForIndex(I)
                    Expanded = .get_ItemExpand(I)
                    modDbUtil.MoveFirstAndFind(rs, "ControlsScanID = " & Info.ControlsScanID)
                    If Not rs.EOF AndAlso CBool(rs.Fields("Expanded").Value) <> Expanded Then
                        SQL = "UPDATE ControlsScanResults       SET Expanded = " & .get_ItemExpand(I) & " WHERE ControlsScanID = " & Info.ControlsScanID
                        modGlobal.CurrentProject.Pdb.Execute(SQL)
                    End If
                End If
            Next
        End With
        rs.Close()
        rs = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilt rows are matched to cached rows by component and full property name. When no cached
    ''' row matches, the tree's own expand state is kept.
    ''' </summary>
    Private Sub RestoreControlsExpandStatus()
        Dim I As Integer
        Dim rs As ADODB.Recordset
        Dim NodeType As enumNodeType
        Dim Info As ControlsNodeInfo

        rs = modGlobal.CurrentProject.Pdb.Execute("SELECT * FROM ControlsScanResults")
        With stControls
            For I = 0 To .ListCount - 1
                NodeType = .get_ItemData(I)
                If NodeType <> enumNodeType.ntRootComponent Then
                    Info = modGlobal.ControlsInfoArray.GetForIndex(I)
                    rs.Filter = "Component = '" & Replace(Info.ComponentName, "'", "''") & "' AND FullName = '" & Replace(Info.FullPropName, "'", "''") & "'"
                    If rs.RecordCount > 0 Then
                        .set_ItemExpand(I, CBool(rs.Fields("Expanded").Value))
                    End If
                End If
            Next
        End With
        rs.Close()
        rs = Nothing
    End Sub

End Class
