' Exercises language handling in the tool window on the VBApp sample: adding, changing and
' removing languages, column fonts, .resx export, compare and import, copying texts, and the
' prompt before a build. Open starts each session with English as the original language, and
' AddLanguage adds German (LCID 7) as grid column 5. Row 10 of the controls grid is string ID 3,
' whose current text sits in column 3. Menu raises context menus and clicks items by key,
' Translate types into a grid cell, and Idle waits for the add-in's queued actions before results
' are read. Rows returns database results as "|"-joined strings for comparison.
Imports System.Drawing
Imports System.Reflection

' Languages, resources export/compare/import, copy and the build prompt.
Public Class LanguageTests

    ''' <summary>Runs Trigger, which pops up a context menu, and clicks the menu's item with the given key.</summary>
    Friend Shared Sub Menu(ByVal s As AddInSession, ByVal Key As String, ByVal Trigger As Action)
        ' Item stays Nothing if no menu pops up during Trigger or if none of its items has the
        ' key; the assertion below reports that case.
        Dim Item As ImageMenuItem = Nothing
        ' The menu is taken empty as it pops up, so Show returns at once, and its item is clicked then.
        Dim Popup As EventHandler = Sub(o, e)
                                        Item = s.Tool.ContextMenu.MenuItems.Cast(Of ImageMenuItem)().FirstOrDefault(Function(i) i.Key = Key)
                                        s.Tool.ContextMenu.MenuItems.Clear()
                                    End Sub
        ' The context menu can be replaced while the trigger runs, so the Popup handler is
        ' attached to whichever menu is assigned then and not to the one present now; the Changed
        ' handler is removed once Trigger returns.
        Dim Changed As EventHandler = Sub(o, e) AddHandler s.Tool.ContextMenu.Popup, Popup
        AddHandler s.Tool.ContextMenuChanged, Changed
        Trigger()
        RemoveHandler s.Tool.ContextMenuChanged, Changed
        Assert.True(Item IsNot Nothing, Key & " is not in the menu")
        ' The item is clicked only after Trigger has returned, outside the popup handler.
        Item.PerformClick()
    End Sub

    ''' <summary>Right-clicks a grid cell and clicks the context-menu item with the given key.</summary>
    Private Shared Sub Menu(ByVal s As AddInSession, ByVal Tree As AxSftTree.AxSftTree, ByVal Index As Integer, ByVal Col As Short, ByVal Key As String)
        ' The press comes before the click, as with the mouse.
        Dim Press As [Delegate] = GetType(AxSftTree.SftTreeBase).GetField("MouseDownEventEvent", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Tree)
        ' The grid's MouseDown backing delegate is read by reflection and invoked with empty event
        ' arguments, so the tool window's handlers run as they would for a real press before the
        ' click that opens the menu.
        Press.DynamicInvoke(Tree, New AxSftTree._DSftTreeEvents_MouseDownEvent)
        Menu(s, Key, Sub() Tree.PerformItemClick(Index, Col, enumAreaType.AreaTextCell, 2))
    End Sub

    ''' <summary>Types Text into a language cell of the controls grid as the user does.</summary>
    Private Shared Sub Translate(ByVal s As AddInSession, ByVal Index As Integer, ByVal Col As Short, ByVal Text As String)
        ' The click on the cell starts editing. The edit box can appear later, so the text is set
        ' only once EditText is no longer Nothing. EndEdit(True) commits the text, and Idle then
        ' waits for the add-in to store it.
        s.Tool.stControls.PerformItemClick(Index, Col, enumAreaType.AreaTextCell, 1)
        s.WaitUntil(Function() s.Tool.stControls.EditText IsNot Nothing)
        s.Tool.stControls.EditText = Text
        s.Tool.stControls.EndEdit(True)
        Idle(s)
    End Sub

    ''' <summary>Waits until the add-in's action queue is done.</summary>
    Private Shared Sub Idle(ByVal s As AddInSession)
        ' The queue counts as done only when the main toolbar is enabled and the ActionTimer is
        ' stopped.
        s.WaitUntil(Function() s.Tool.tbMain.Enabled AndAlso Not s.Tool.ActionTimer.Enabled, 60)
    End Sub

    ''' <summary>Opens VBApp with English as its original language.</summary>
    Private Shared Function Open() As AddInSession
        ' The original-language answer is queued before the project opens, so opening VBApp goes
        ' on with English (1033) as the original language.
        Dim s As New AddInSession
        s.Answer(Of frmOriginalLanguage)(Sub(f)
                                             f.LangList.SelectedLcId = 1033
                                             f.btOk.PerformClick()
                                         End Sub)
        s.OpenProject("VBApp")
        Return s
    End Function

    ''' <summary>
    ''' Returns one string per record, with the first n fields joined by "|", such as "3|Hallo" for
    ''' a StringID and its text.
    ''' </summary>
    Private Shared Function Rows(ByVal Sql As String, Optional ByVal n As Integer = 1) As List(Of String)
        Dim r As New List(Of String)
        Dim rs As ADODB.Recordset = CurrentProject.Pdb.Execute(Sql)
        Do Until rs.EOF
            r.Add(String.Join("|", Enumerable.Range(0, n).Select(Function(i) CStr(rs.Fields(i).Value & ""))))
            rs.MoveNext()
        Loop
        Return r
    End Function

    ''' <summary>Stores German texts under unused IDs until the project holds Count translations.</summary>
    Private Shared Sub FillTranslations(ByVal Count As Integer)
        ' Counting starts from the translations already present in every language except English.
        ' With the single German "Hallo" and Count 50, the loop inserts IDs 1002 to 1050, which is
        ' 49 rows; a later call with 51 adds only ID 1051.
        For i As Integer = CInt(Rows("SELECT COUNT(*) FROM GeneralTexts WHERE LanguageID <> 1033")(0)) + 1 To Count
            Dim cmd As New ADODB.Command With {.ActiveConnection = CurrentProject.Pdb, .CommandText = "INSERT INTO GeneralTexts (StringID, LanguageID, LanguageText) VALUES (?, 7, 'x')"}
            ' The ID goes in through the single positional ? parameter as a 4-byte integer.
            cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, 1000 + i))
            cmd.Execute()
        Next
    End Sub

    <Fact>
    Public Sub AddLanguageWithItsParentFromCurrentTexts()
        Using s As AddInSession = Open()
            s.Answer(Of frmAddLanguage)(Sub(f)
                                            f.LangList.SelectedLcId = 2055
                                            f.rbInitCurrent.Checked = True
                                            f.btOk.PerformClick()
                                        End Sub)
            ' Accepting the parent-culture dialog adds the neutral German language 7 as well, as
            ' the Languages assertion shows.
            s.Answer(Of frmAddParentCulture)(Sub(f) f.DialogResult = DialogResult.OK)
            s.Press(s.Tool.tbAddLanguage)
            s.Check()
            Assert.Equal({"7", "1033", "2055"}, Rows("SELECT LanguageID FROM Languages ORDER BY LanguageID").ToArray())
            ' Starting from the current texts gives 2055 the same IDs and texts as English.
            Assert.Equal(Rows("SELECT StringID, LanguageText FROM GeneralTexts WHERE LanguageID = 1033 ORDER BY StringID", 2), Rows("SELECT StringID, LanguageText FROM GeneralTexts WHERE LanguageID = 2055 ORDER BY StringID", 2))
            ' The new language sits at column 6, after German at 5, and row 10 shows the copied
            ' text.
            Assert.Equal("Say hello", s.Tool.stControls.get_CellText(10, 6))
        End Using
    End Sub

    <Fact>
    Public Sub AddLanguageCopiedFromAnotherOnceOnly()
        Using s As AddInSession = Open()
            s.AddLanguage()
            Translate(s, 10, 5, "Hallo")
            s.Answer(Of frmAddLanguage)(Sub(f)
                                            f.LangList.SelectedLcId = 3079
                                            f.rbInitLang.Checked = True
                                            f.cboCopyFrom.SelectedItem = CurrentProject.Languages.GetByLCID(7)
                                            f.btOk.PerformClick()
                                        End Sub)
            s.Press(s.Tool.tbAddLanguage)
            s.Check()
            ' Only ID 3 has a German text, so copying from German gives 3079 that single row.
            Assert.Equal({"3|Hallo"}, Rows("SELECT StringID, LanguageText FROM GeneralTexts WHERE LanguageID = 3079", 2).ToArray())
            s.Answer(Of frmAddLanguage)(Sub(f)
                                            f.LangList.SelectedLcId = 7
                                            ' Choosing German again shows the "already added"
                                            ' message and leaves the dialog open, so Cancel is
                                            ' clicked to close it; the language list stays as it
                                            ' was.
                                            f.btOk.PerformClick()
                                            f.btCancel.PerformClick()
                                        End Sub)
            s.AnswerMessage("has already been added to the project.", DialogResult.OK)
            s.Press(s.Tool.tbAddLanguage)
            s.Check()
            Assert.Equal({"7", "1033", "3079"}, Rows("SELECT LanguageID FROM Languages ORDER BY LanguageID").ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesResourcesThroughTheDesignerAndRemovingTheLanguageDeletesThem()
        Using s As AddInSession = Open()
            s.AddLanguage()
            Translate(s, 10, 5, "Hallo")
            ' Dirty is set so the export has pending changes to save; the assertion after the
            ' export shows that a successful export clears the flag.
            CurrentProject.Dirty = True
            s.Answer(Of frmExportToResX)(Sub(f) f.btOk.PerformClick())
            ' The Resources toolbar button pops up a menu, and the export is chosen from it by
            ' key.
            Menu(s, "ExportResources", Sub() s.Press(s.Tool.tbResources))
            ' The export runs from the add-in's action queue, so its files are checked only after
            ' Idle.
            Idle(s)
            s.Check()
            Assert.False(CurrentProject.Dirty)
            Dim Dir As String = IO.Path.Combine(s.Folder, "VBApp")
            Using r As New Resources.ResXResourceSet(IO.Path.Combine(Dir, "Form1.de.resx"))
                Assert.Equal("Hallo", r.GetString("Button1.Text"))
            End Using
            Dim Project As String = IO.File.ReadAllText(IO.Path.Combine(Dir, "VBApp.vbproj"))
            ' The export lists both the neutral and the German MultiLang resource files in the
            ' project file as embedded resources.
            Assert.Contains("<File RelPath=""MultiLang.ResX"" BuildAction=""EmbeddedResource"" />", Project)
            Assert.Contains("<File RelPath=""MultiLang.de.ResX"" BuildAction=""EmbeddedResource"" />", Project)
            ' Yes confirms the removal, which deletes the German texts, the German grid column,
            ' its project entries and Form1.de.resx.
            s.Answer(Of frmRemoveLanguage)(Sub(f) f.DialogResult = DialogResult.Yes)
            Menu(s, s.Tool.stControls, 10, 5, "RemoveLanguage")
            s.Check()
            Assert.Equal({"1033"}, Rows("SELECT LanguageID FROM Languages").ToArray())
            Assert.Empty(Rows("SELECT * FROM GeneralTexts WHERE LanguageID = 7"))
            ' Five columns remain once the German column at index 5 is gone.
            Assert.Equal(5, s.Tool.stControls.Columns)
            Assert.DoesNotContain(".de.", IO.File.ReadAllText(IO.Path.Combine(Dir, "VBApp.vbproj")))
            Assert.False(IO.File.Exists(IO.Path.Combine(Dir, "Form1.de.resx")))
        End Using
    End Sub

    <Fact>
    Public Sub ChangeLanguageIdentificationAndColumnFont()
        Using s As AddInSession = Open()
            s.AddLanguage()
            Translate(s, 10, 5, "Hallo")
            s.Answer(Of frmChangeLanguage)(Sub(f)
                                               f.LangList.SelectedLcId = 1036
                                               f.btOk.PerformClick()
                                           End Sub)
            Menu(s, s.Tool.stControls, 10, 5, "ChangeLanguage")
            s.Check()
            ' Changing German's identification to French moves its texts to the new LCID and keeps
            ' the language in column 5.
            Assert.Equal({"1033", "1036"}, Rows("SELECT LanguageID FROM Languages ORDER BY LanguageID").ToArray())
            Assert.Equal({"3|Hallo"}, Rows("SELECT StringID, LanguageText FROM GeneralTexts WHERE LanguageID = 1036", 2).ToArray())
            Assert.Equal(1036, CurrentProject.Languages.GetByControlsColumn(5).CultureInfo.LCID)
            Dim Face As String = Nothing
            s.Answer(Of frmSelectFont)(Sub(f)
                                           ' The font dialog shows the cell's text as its sample;
                                           ' the test picks the last face in the list and size 12.
                                           Assert.Equal("Hallo", f.lblSample.Text)
                                           f.cboFace.SelectedIndex = f.cboFace.Items.Count - 1
                                           Face = f.cboFace.SelectedItem
                                           f.nudSize.Value = 12
                                           f.btOk.PerformClick()
                                       End Sub)
            Menu(s, s.Tool.stControls, 10, 5, "SetFont_Controls")
            s.Check()
            ' The choice is stored per LCID in the current user's registry, the face under "1036"
            ' and the size under "1036size"; both values are deleted after the check so later runs
            ' start without them.
            Dim Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Solritec\LanguageFonts", True)
            Assert.Equal({Face, "12"}, {CStr(Key.GetValue("1036")), CStr(Key.GetValue("1036size"))})
            Key.DeleteValue("1036") : Key.DeleteValue("1036size")
            Dim French As MyCultureInfo = CurrentProject.Languages.GetByLCID(1036)
            ' The same font is applied to the French cells of both grids: row 10 of the controls
            ' grid and row 0 of the source grid.
            For Each Font As Font In {CType(s.Tool.stControls.get_CellFont(10, French.ControlsColumn), AxSftTree.OleFont).Font, CType(s.Tool.stSource.get_CellFont(0, French.SourceColumn), AxSftTree.OleFont).Font}
                Assert.Equal({Face, "12"}, {Font.Name, CStr(Font.Size)})
            Next
        End Using
    End Sub

    <Fact>
    Public Sub NewFileExportUpToTheUnlicensedLimit()
        Using s As AddInSession = Open()
            s.AddLanguage()
            Translate(s, 10, 5, "Hallo")
            ' Fifty translations are exactly at the unlicensed limit, so this export still runs.
            FillTranslations(50)
            s.Answer(Of frmExportToResX)(Sub(f)
                                             ' With chkNewFile ticked, the export also writes the
                                             ' MultiLang files, keyed by string ID, next to
                                             ' Form1.de.resx, which is keyed by property.
                                             f.chkNewFile.Checked = True
                                             f.btOk.PerformClick()
                                         End Sub)
            Menu(s, "ExportResources", Sub() s.Press(s.Tool.tbResources))
            Idle(s)
            s.Check()
            Dim Dir As String = IO.Path.Combine(s.Folder, "VBApp")
            ' Each entry lists a file, a key and the value expected under that key.
            For Each f As String() In {({"Form1.de.resx", "Button1.Text", "Hallo"}), ({"MultiLang.de.ResX", "3", "Hallo"}), ({"MultiLang.ResX", "3", "Say hello"})}
                Using r As New Resources.ResXResourceSet(IO.Path.Combine(Dir, f(0)))
                    Assert.Equal(f(2), r.GetString(f(1)))
                End Using
            Next
            ' The file is removed so that its absence after the refused export shows that nothing
            ' was written.
            IO.File.Delete(IO.Path.Combine(Dir, "MultiLang.ResX"))
            ' One more translation makes 51, and the export is refused with the licence message.
            FillTranslations(51)
            s.AnswerMessage("Unlicensed version is limited to 50 translations.", DialogResult.OK)
            Menu(s, "ExportResources", Sub() s.Press(s.Tool.tbResources))
            s.Check()
            Assert.False(IO.File.Exists(IO.Path.Combine(Dir, "MultiLang.ResX")))
        End Using
    End Sub
    ''' <summary>German "Hallo" for Button1.Text in the database and, edited outside, "Okay-DE" in the exported Form1.de.resx.</summary>
    Private Shared Function OpenWithEditedResx() As AddInSession
        Dim s As AddInSession = Open()
        s.AddLanguage()
        Translate(s, 10, 5, "Hallo")
        s.Answer(Of frmExportToResX)(Sub(f) f.btOk.PerformClick())
        Menu(s, "ExportResources", Sub() s.Press(s.Tool.tbResources))
        Idle(s)
        Dim File As String = IO.Path.Combine(s.Folder, "VBApp", "Form1.de.resx")
        ' The German value is replaced directly in the file's XML, as an edit made outside the
        ' add-in, so the database and the file now differ.
        IO.File.WriteAllText(File, IO.File.ReadAllText(File).Replace(">Hallo<", ">Okay-DE<"))
        Return s
    End Function

    ''' <summary>The tooltip the grid shows over a cell.</summary>
    Private Shared Function Tip(ByVal Tree As AxSftTree.AxSftTree, ByVal Index As Integer, ByVal Col As Short) As String
        ' Raises the grid's ToolTipCell event through its private backing delegate; the add-in's
        ' handler writes the tip into the event arguments, which are then returned.
        Dim e As New AxSftTree._DSftTreeEvents_ToolTipCellEvent With {.itemIndex = Index, .colNum = Col, .text = ""}
        CType(GetType(AxSftTree.SftTreeBase).GetField("ToolTipCellEvent", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Tree), [Delegate]).DynamicInvoke(Tree, e)
        Return e.text
    End Function

    <Fact>
    Public Sub CompareShowsTheResourceValuesAndCopiesOneFromThem()
        Using s As AddInSession = OpenWithEditedResx()
            Menu(s, "CompareResources", Sub() s.Press(s.Tool.tbResources))
            Idle(s)
            s.Check()
            ' The comparison shows both values in the tooltip, the database value first.
            Assert.Equal("DB:Hallo" & vbCrLf & "ResX:Okay-DE", Tip(s.Tool.stControls, 10, 5))
            ' Comparing changes neither the resource file nor the database.
            Assert.Contains(">Okay-DE<", IO.File.ReadAllText(IO.Path.Combine(s.Folder, "VBApp", "Form1.de.resx")))
            Assert.Equal({"3|Hallo"}, Rows("SELECT StringID, LanguageText FROM GeneralTexts WHERE LanguageID = 7", 2).ToArray())
            ' Copying from the resource puts the file's value into the database for this cell.
            Menu(s, s.Tool.stControls, 10, 5, "CopyFromResource_Controls")
            Idle(s)
            s.Check()
            Assert.Equal({"3|Okay-DE"}, Rows("SELECT StringID, LanguageText FROM GeneralTexts WHERE LanguageID = 7", 2).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ImportStoresTheDifferingResourceValues()
        Using s As AddInSession = OpenWithEditedResx()
            s.Answer(Of frmImportFromResX)(Sub(f) f.btOk.PerformClick())
            Menu(s, "ImportResources", Sub() s.Press(s.Tool.tbResources))
            Idle(s)
            s.Check()
            ' The import writes the value that differs from the database into both the database
            ' and the grid cell.
            Assert.Equal({"3|Okay-DE"}, Rows("SELECT StringID, LanguageText FROM GeneralTexts WHERE LanguageID = 7", 2).ToArray())
            Assert.Equal("Okay-DE", s.Tool.stControls.get_CellText(10, 5))
        End Using
    End Sub
    <Fact>
    Public Sub BuildWithUnsavedTranslationsOffersTheExport()
        Using s As AddInSession = Open()
            s.AddLanguage()
            ' Unsaved translations make the build ask whether to export them first.
            CurrentProject.Dirty = True
            s.AnswerMessage("Do you want to save these to resources before building?", DialogResult.No)
            ' With No, the build goes ahead and succeeds.
            Assert.True(s.Dte.Build())
            s.Check()
            s.AnswerMessage("Do you want to save these to resources before building?", DialogResult.Yes)
            s.Answer(Of frmExportToResX)(Sub(f) f.btOk.PerformClick())
            ' With Yes, the export dialog runs and this build returns False; once the queued
            ' export is done, Dirty is cleared and MultiLang.ResX exists.
            Assert.False(s.Dte.Build())
            Idle(s)
            s.Check()
            Assert.False(CurrentProject.Dirty)
            Assert.True(IO.File.Exists(IO.Path.Combine(s.Folder, "VBApp", "MultiLang.ResX")))
            ' Nothing is unsaved now and no answer is queued, and this build succeeds.
            Assert.True(s.Dte.Build())
            s.Check()
        End Using
    End Sub
    <Fact>
    Public Sub QuickCopyFromAndToTheCurrentText()
        Using s As AddInSession = Open()
            s.AddLanguage()
            Menu(s, s.Tool.stControls, 10, 5, "CopyFromCurrent_Controls")
            Idle(s)
            s.Check()
            ' Copying from the current text fills the German cell with the English "Say hello" of
            ' ID 3.
            Assert.Equal({"3|Say hello"}, Rows("SELECT StringID, LanguageText FROM GeneralTexts WHERE LanguageID = 7", 2).ToArray())
            Translate(s, 10, 5, "Hallo")
            Menu(s, s.Tool.stControls, 10, 5, "CopyToCurrent_Controls")
            Idle(s)
            s.Check()
            ' Copying to the current text puts the German value into column 3, the current-text
            ' column.
            Assert.Equal("Hallo", s.Tool.stControls.get_CellText(10, 3))
        End Using
    End Sub

    <Fact>
    Public Sub AdvancedCopyOverTheCompleteProject()
        Using s As AddInSession = Open()
            s.AddLanguage()
            s.Answer(Of frmCopy)(Sub(f)
                                     ' The dialog opens set to copy from the current text to the
                                     ' selected language; the test widens it to the whole project
                                     ' and all languages.
                                     Assert.True(f.rbFromCurrent.Checked AndAlso f.rbToSelected.Checked)
                                     f.rbScopeProject.Checked = True
                                     f.rbBoth.Checked = True
                                     f.rbToAll.Checked = True
                                     f.btCopy.PerformClick()
                                 End Sub)
            Menu(s, s.Tool.stControls, 10, 5, "CopyTexts_Controls")
            Idle(s)
            s.Check()
            Assert.Equal(Rows("SELECT StringID, LanguageText FROM GeneralTexts WHERE LanguageID = 1033 ORDER BY StringID", 2), Rows("SELECT StringID, LanguageText FROM GeneralTexts WHERE LanguageID = 7 ORDER BY StringID", 2))
            ' The copied cell keeps black text, read through ControlsTests.Kept.
            Assert.Equal(Color.Black.ToArgb(), CType(ControlsTests.Kept(s.Tool.stControls, "CellAt", "ForeColor", 10, 5), Color).ToArgb())
            Dim Shown As String = Nothing
            s.Answer(Of frmCopy)(Sub(f)
                                     f.rbFromResources.Checked = True
                                     f.btCopy.PerformClick()
                                 End Sub)
            s.Answer(Of frmError)(Sub(f)
                                      ' The error form's first control holds the message; the
                                      ' message is read and the form is cancelled so the press can
                                      ' return.
                                      Shown = f.Controls(0).Text
                                      f.DialogResult = DialogResult.Cancel
                                  End Sub)
            s.Press(s.Tool.tbCopy)
            s.Check()
            Assert.Contains("Oops! Copy from resources not yet implemented", Shown)
        End Using
    End Sub

End Class
