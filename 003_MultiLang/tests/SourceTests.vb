' Works the Source Code tab (stSource) of an AddInSession. It scans modules for string literals,
' marks them with ml_string calls, hides, translates, searches and navigates, then checks the
' saved code and the project database. Small helpers find a row by its text, click or edit cells
' as a user would, and read back saved code, stored translations and the add-in's output pane.
' Most tests locate rows by text; a few use fixed row indexes of the sample files. The last test
' drives clsSourceParser2 directly on documents opened in the host.
Imports System.IO
Imports System.Reflection

' The Source Code tab.
Public Class SourceTests

    Private Shared Function Pane(ByVal s As AddInSession) As String
        Dim Output As EnvDTE.OutputWindow = s.Dte.Windows.Item(EnvDTE.Constants.vsWindowKindOutput).Object
        Dim p As Object = Output.OutputWindowPanes.Item("Multi-Language")
        ' Reads a non-public instance field named Text from the host's pane object. If that field
        ' is missing, GetField gives Nothing and the call fails with NullReferenceException.
        Return p.GetType().GetField("Text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(p).ToString()
    End Function

    Private Shared Function Code(ByVal s As AddInSession, ByVal Name As String) As String
        ' Saves all buffers first, so edits made through the host are in the file that is read.
        s.Dte.ExecuteCommand("File.SaveAll")
        Return File.ReadAllText(Path.Combine(s.Folder, Name))
    End Function

    ''' <summary>
    ''' Finds the row whose column 0 equals the module name. It collects column 2 of the rows below
    ''' it until the next component row. Only the dummy parent rows of hidden items are skipped, so
    ''' their children are still listed.
    ''' </summary>
    Private Shared Function Texts(ByVal s As AddInSession, ByVal Module_ As String) As String()
        Dim t = s.Tool.stSource, r As New List(Of String), i As Integer = 0
        Do Until t.get_CellText(i, 0) = Module_
            i += 1
        Loop
        ' The loop reuses i and starts one row below the module row.
        For i = i + 1 To t.ListCount - 1
            If t.get_ItemData(i) = enumNodeType.ntComponent Then Exit For
            If t.get_ItemData(i) <> enumNodeType.ntDummyParentOfHiddenItem Then r.Add(t.get_CellText(i, 2))
        Next
        Return r.ToArray()
    End Function

    Private Shared Function Row(ByVal s As AddInSession, ByVal Text As String) As Integer
        Dim t = s.Tool.stSource
        ' Only rows whose ItemData is at least ntSourceCodeStringEnabled count, so a module or
        ' group row with the same text is never matched. First throws InvalidOperationException
        ' when no row matches.
        Return Enumerable.Range(0, t.ListCount).First(Function(i) t.get_CellText(i, 2) = Text AndAlso t.get_ItemData(i) >= enumNodeType.ntSourceCodeStringEnabled)
    End Function

    Private Shared Sub Edit(ByVal s As AddInSession, ByVal Text As String, ByVal Col As Short, ByVal NewText As String)
        ' A click on the text area of column Col opens the cell editor. EditText sets its content
        ' and EndEdit(True) commits it. In these tests column 2 is the literal in the code and
        ' column 4 its translation.
        s.Tool.stSource.PerformItemClick(Row(s, Text), Col, enumAreaType.atTextArea)
        s.Tool.stSource.EditText = NewText
        s.Tool.stSource.EndEdit(True)
    End Sub

    Private Shared Sub Mark(ByVal s As AddInSession, ByVal ParamArray Text() As String)
        For Each x In Text
            ' A click on the collapsed-section area in column 0 toggles the mark, so calling Mark
            ' again on a marked string unmarks it.
            s.Tool.stSource.PerformItemClick(Row(s, x), 0, enumAreaType.atCollapsedSection)
        Next
    End Sub

    Private Shared Function Text(ByVal Id As Integer, ByVal Lcid As Integer) As Object
        ' Tests treat a missing row as Nothing, as in the removed-translation checks.
        Return ControlsTests.Scalar("SELECT LanguageText FROM GeneralTexts WHERE StringID = ? AND LanguageID = ?", Id, Lcid)
    End Function

    <Fact>
    Public Sub ScanSkipsWhatTheCodeSkipsAndRescansOneModule()
        Using s As New AddInSession
            Dim f As String = Path.Combine(s.Folder, "VBApp", "Greeting.vb")
            ' Inserts, after "Module Greeting", a Const, a comment and a Rem line that each hold a
            ' quoted string, and adds a Debug.WriteLine call before the Return of "See you soon.".
            ' None of these may appear among the scanned texts.
            File.WriteAllText(f, File.ReadAllText(f).Replace("Module Greeting", "Module Greeting" & vbCrLf & "    Const Title As String = ""const""" & vbCrLf & "    ' a ""comment""" & vbCrLf & "    Rem ""remark""").Replace("        Return ""See", "        Debug.WriteLine(""debug"")" & vbCrLf & "        Return ""See"))
            s.OpenProject("VBApp")
            Assert.Equal({"Good morning, dear customer.", "Hello!", "See you soon."}, Texts(s, "Greeting.vb"))
            Assert.Equal({"VBApp"}, Texts(s, "Form1.vb"))
            ' Column 0 of a string row gives the literal's line and column in the edited file.
            Assert.Equal("Line 8, Column 21", s.Tool.stSource.get_CellText(Row(s, "Good morning, dear customer."), 0))
            s.Dte.ItemOperations.OpenFile(f)
            Dim d As EnvDTE.TextDocument = s.Dte.ActiveDocument.Object("TextDocument"), ep = d.StartPoint.CreateEditPoint(), e As EnvDTE.EditPoint = Nothing
            Assert.True(ep.FindPattern("See you soon.", 0, e))
            ' Turns the literal into "Bye now." & "!", two literals on one line, in the editor
            ' buffer only.
            ep.ReplaceText(e, "Bye now."" & ""!", 0)
            ' The rescan is chosen from the menu opened by a right-click on the "Hello!" row, so
            ' only Greeting.vb is scanned again.
            LanguageTests.Menu(s, "RescanSourceSingleModule", Sub() s.Tool.stSource.PerformItemClick(Row(s, "Hello!"), 2, enumAreaType.atTextArea, 2))
            ' The rescan reads the edited buffer, so the split literal gives two rows.
            Assert.Equal({"Good morning, dear customer.", "Hello!", "Bye now.", "!"}, Texts(s, "Greeting.vb"))
            ' Splitting the pane text on the message gives one more part than there are
            ' occurrences. One scan of Form1.vb gives two parts, hence 1.
            Assert.Equal(1, Pane(s).Split({"Scan source in Form1.vb"}, StringSplitOptions.None).Length - 1)
            s.Tool.stSource.PerformItemClick(Row(s, "Bye now."), 0, enumAreaType.atIndexIndicator)
            ' "!" shares a line with "Bye now.", and its stored row is expected to be hidden after
            ' the "Bye now." row's indicator is clicked.
            Assert.True(CBool(ControlsTests.Scalar("SELECT IsHidden FROM SourceScanResults WHERE OriginalText = ?", "!")))
            s.Check()
        End Using
    End Sub

    <Fact>
    Public Sub ResultsReloadWithoutRescanWhenAlwaysRescanIsOff()
        Using s As New AddInSession
            s.OpenProject("VBApp")
            ' Turns off always scanning source code. Switching to CSApp and back then makes
            ' VBApp's results load from the database: the pane shows the restore line, and
            ' Greeting.vb is scanned only once, during the first selection.
            s.Answer(Of frmProjectProperties)(Sub(f)
                                                  f.chkAlwaysScanSourceCode.Checked = False
                                                  f.btOk.PerformClick()
                                              End Sub)
            s.Press(s.Tool.tbProjectProperties)
            s.OpenProject("CSApp")
            s.OpenProject("VBApp")
            Assert.Equal({"Good morning, dear customer.", "Hello!", "See you soon."}, Texts(s, "Greeting.vb"))
            Assert.Contains("Restore scan results from database for Greeting.vb", Pane(s))
            Assert.Equal(1, Pane(s).Split({"Scan source in Greeting.vb"}, StringSplitOptions.None).Length - 1)
        End Using
    End Sub

    <Fact>
    Public Sub MarkTranslateHideAndUnmarkAVbString()
        Using s As New AddInSession
            s.OpenProject("VBApp")
            s.AddLanguage()
            Mark(s, "Hello!")
            ' Marking wraps the literal in ml_string with id 5. The saved line ends with a bare
            ' LF.
            Assert.Contains("        Return ml_string(5, ""Hello!"")" & vbLf, Code(s, "VBApp/Greeting.vb"))
            Assert.Equal(5, ControlsTests.Scalar("SELECT StringID FROM SourceScanResults WHERE OriginalText = ?", "Hello!"))
            Edit(s, "Hello!", 4, "Hallo!")
            ' AddLanguage without arguments is expected to give LanguageID 7, the language the
            ' translation is stored under.
            Assert.Equal("Hallo!", Text(5, 7))
            Assert.True(CurrentProject.Dirty)
            s.Tool.stSource.PerformItemClick(Row(s, "Hello!"), 0, enumAreaType.atIndexIndicator)
            ' PadRight(70) pads the code to 70 characters, so the hide marker starts at column 71.
            Assert.Contains("        Return ml_string(5, ""Hello!"")".PadRight(70) & "'MLHIDE" & vbLf, Code(s, "VBApp/Greeting.vb"))
            ' A second click on the index indicator removes the hide marker again.
            s.Tool.stSource.PerformItemClick(Row(s, "Hello!"), 0, enumAreaType.atIndexIndicator)
            Mark(s, "Hello!")
            s.AddLanguage(12)
            ' Unmarking restores the plain literal, and any padding spaces left at the line end
            ' are allowed. The id becomes DBNull, and the id and translation cells become empty.
            Assert.Matches("\n        Return ""Hello!"" *\n", Code(s, "VBApp/Greeting.vb"))
            Assert.DoesNotContain("MLHIDE", Code(s, "VBApp/Greeting.vb"))
            Assert.Equal(DBNull.Value, ControlsTests.Scalar("SELECT StringID FROM SourceScanResults WHERE OriginalText = ?", "Hello!"))
            Assert.Equal({"", ""}, {s.Tool.stSource.get_CellText(Row(s, "Hello!"), 1), s.Tool.stSource.get_CellText(Row(s, "Hello!"), 4)})
            s.Check()
        End Using
    End Sub

    <Theory>
    <InlineData("CSApp", "CSApp/Messages.cs", 3, "			return ml.ml_string(5, ""Nice to meet you, "") + name + ml.ml_string(6, ""!"");")>
    <InlineData("CppApp", "CppApp/CppApp.cpp", 2, "	return _T(ML_STRING(4, ""Hello from C++.""));")>
    Public Sub SelectAllNonHiddenThenRemoveAllCalls(ByVal Project As String, ByVal Name As String, ByVal Hidden As Integer, ByVal Marked As String)
        Using s As New AddInSession
            s.OpenProject(Project)
            Dim Before As String = Code(s, Name)
            ' Hidden is a fixed row index of the sample file (3 for CSApp, 2 for CppApp). That
            ' string is hidden before all others are marked.
            s.Tool.stSource.PerformItemClick(Hidden, 0, enumAreaType.atIndexIndicator)
            LanguageTests.Menu(s, "SelectNonHiddenStrings", Sub() s.Tool.stSource.PerformItemClick(1, 2, enumAreaType.atTextArea, 2))
            Dim After As String = Code(s, Name)
            Assert.Contains(Marked & vbLf, After)
            Assert.Contains("//MLHIDE" & vbLf, After)
            ' Only the C# file must start with "using MultiLang;" after marking.
            Assert.Equal(Project = "CSApp", After.StartsWith("using MultiLang;"))
            s.Press(s.Tool.tbHideHidden)
            ' With hidden strings grouped, exactly one dummy parent row must exist, or Single
            ' throws. That row must be at level 1, with a disabled string row at level 2 below it.
            Dim t = s.Tool.stSource, Group As Integer = Enumerable.Range(0, t.ListCount).Single(Function(i) t.get_ItemData(i) = enumNodeType.ntDummyParentOfHiddenItem)
            Assert.Equal({1, 2, enumNodeType.ntSourceCodeStringDisabled}, {t.get_ItemLevel(Group), t.get_ItemLevel(Group + 1), t.get_ItemData(Group + 1)})
            s.AnswerMessage("Remove ALL calls to ml_string()", DialogResult.Yes)
            LanguageTests.Menu(s, "Remove_ml_string", Sub() s.Press(s.Tool.tbToolsMenu))
            ' The comparison ignores case, so C++'s ML_STRING must be gone too.
            Assert.DoesNotContain("ml_string", Code(s, Name), StringComparison.OrdinalIgnoreCase)
            s.Check()
        End Using
    End Sub

    <Fact>
    Public Sub SharedIdChangesEverywhereClonesOrCancels()
        Using s As New AddInSession
            Dim f As String = Path.Combine(s.Folder, "VBApp", "Greeting.vb")
            ' Replacing "See you soon." with "Hello!" leaves two equal literals, rows 4 and 5.
            ' Marking both gives both id 5.
            File.WriteAllText(f, File.ReadAllText(f).Replace("See you soon.", "Hello!"))
            s.OpenProject("VBApp")
            s.AddLanguage()
            Dim t = s.Tool.stSource
            t.PerformItemClick(4, 0, enumAreaType.atCollapsedSection)
            t.PerformItemClick(5, 0, enumAreaType.atCollapsedSection)
            Assert.Equal({"5", "5"}, {t.get_CellText(4, 1), t.get_CellText(5, 1)})
            ' Cancel in the multiple-usage dialog stores no translation and leaves the cell at
            ' "Hello!". Yes stores "Hallo" for id 5, so the other row shows it as well.
            For Each Reply In {DialogResult.Cancel, DialogResult.Yes}
                s.Answer(Of frmMultipleUsage)(Sub(d)
                                                  Assert.Equal(2, d.lvUsages.Items.Count)
                                                  d.DialogResult = Reply
                                              End Sub)
                t.PerformItemClick(4, 4, enumAreaType.atTextArea)
                t.EditText = "Hallo"
                t.EndEdit(True)
                Assert.Equal(If(Reply = DialogResult.Yes, "Hallo", Nothing), Text(5, 7))
                Assert.Equal(If(Reply = DialogResult.Yes, "Hallo", "Hello!"), t.get_CellText(5, 4))
            Next
            ' No gives row 5 an id of its own, 6, that holds "Servus". Row 4 keeps id 5 with
            ' "Hallo", and the second literal in the code now calls ml_string with id 6.
            s.Answer(Of frmMultipleUsage)(Sub(d) d.DialogResult = DialogResult.No)
            t.PerformItemClick(5, 4, enumAreaType.atTextArea)
            t.EditText = "Servus"
            t.EndEdit(True)
            Assert.Equal({"Hallo", "Servus", "Hallo", "Hello!"}, {Text(5, 7), Text(6, 7), t.get_CellText(4, 4), t.get_CellText(5, 3)})
            Assert.Contains("        Return ml_string(6, ""Hello!"")" & vbLf, Code(s, "VBApp/Greeting.vb"))
            s.Check()
        End Using
    End Sub

    <Fact>
    Public Sub DifferentIdAndRemovedTranslation()
        Using s As New AddInSession
            s.OpenProject("VBApp")
            s.AddLanguage()
            Mark(s, "Good morning, dear customer.", "Hello!", "See you soon.")
            ' The three marks get ids 5, 6 and 7 in order, as the later check on id 7 shows.
            ' "Hello!" is then pointed at id 5, the first string's id.
            s.Answer(Of frmSelectDifferentString)(Sub(d)
                                                      d.lvStrings.Items.Cast(Of ListViewItem)().First(Function(i) i.Tag = 5).Selected = True
                                                      d.btOk.PerformClick()
                                                  End Sub)
            LanguageTests.Menu(s, "Select_Different_String", Sub() s.Tool.stSource.PerformItemClick(Row(s, "Hello!"), 2, enumAreaType.atTextArea, 2))
            Assert.Contains("        Return ml_string(5, ""Hello!"")" & vbLf, Code(s, "VBApp/Greeting.vb"))
            Assert.Equal(5, ControlsTests.Scalar("SELECT StringID FROM SourceScanResults WHERE OriginalText = ?", "Hello!"))
            Edit(s, "See you soon.", 4, "Bis bald")
            Assert.Equal("Bis bald", Text(7, 7))
            LanguageTests.Menu(s, "Remove_Translation", Sub() s.Tool.stSource.PerformItemClick(Row(s, "See you soon."), 4, enumAreaType.atTextArea, 2))
            ' Removing the translation deletes its row, and the cell falls back to the code text.
            Assert.Null(Text(7, 7))
            Assert.Equal("See you soon.", s.Tool.stSource.get_CellText(Row(s, "See you soon."), 4))
            s.Check()
        End Using
    End Sub

    <Fact>
    Public Sub ChangedCurrentTextIsAConflictAndGermanIsMissing()
        Using s As New AddInSession
            s.OpenProject("VBApp")
            s.AddLanguage()
            Mark(s, "Hello!")
            ' Editing column 2 changes the literal in the code, while the stored 1033 text stays
            ' "Hello!". That makes the row a conflict, and it has no German text yet.
            Edit(s, "Hello!", 2, "Hello there!")
            Assert.Contains("        Return ml_string(5, ""Hello there!"")" & vbLf, Code(s, "VBApp/Greeting.vb"))
            Assert.Equal("Hello!", Text(5, 1033))
            Dim t = s.Tool.stSource
            For Each k In {"NextConflictSourceCode", "NextMissingSourceCode"}
                ' Each search starts from row 0 and must land on the edited row.
                t.ListIndex = 0
                LanguageTests.Menu(s, k, Sub() t.PerformItemClick(0, 2, enumAreaType.atTextArea, 2))
                Assert.Equal("Hello there!", t.get_CellText(t.ListIndex, 2))
            Next
            s.AnswerMessage("No (more) missing translations found.", DialogResult.OK)
            ' A second missing-translation search from that row finds nothing more and shows the
            ' message answered above.
            LanguageTests.Menu(s, "NextMissingSourceCode", Sub() t.PerformItemClick(t.ListIndex, 2, enumAreaType.atTextArea, 2))
            s.Check()
        End Using
    End Sub

    <Fact>
    Public Sub UnlicensedTranslationStopsAtFifty()
        Using s As New AddInSession
            s.OpenProject("VBApp")
            s.AddLanguage()
            Mark(s, "Hello!")
            ' Adds 49 German texts for ids 100 to 148, so the first German text for "Hello!"
            ' reaches 50. "Hallo" is still accepted, but the change to "Hallo!" and the removal
            ' are refused with the limit message.
            For i As Integer = 100 To 148
                ControlsTests.Scalar("INSERT INTO GeneralTexts (StringID, LanguageID, LanguageText) VALUES (?, ?, ?)", i, 7, "x")
            Next
            Edit(s, "Hello!", 4, "Hallo")
            s.AnswerMessage("Unlicensed version is limited to 50 translations", DialogResult.OK)
            Edit(s, "Hello!", 4, "Hallo!")
            s.AnswerMessage("Unlicensed version is limited to 50 translations", DialogResult.OK)
            LanguageTests.Menu(s, "Remove_Translation", Sub() s.Tool.stSource.PerformItemClick(Row(s, "Hello!"), 4, enumAreaType.atTextArea, 2))
            Assert.Equal("Hallo", Text(5, 7))
            Assert.Equal("Hallo", s.Tool.stSource.get_CellText(Row(s, "Hello!"), 4))
            s.Check()
        End Using
    End Sub

    <Fact>
    Public Sub RowClickSelectsTheLineAndGotoLineSelectsTheRow()
        Using s As New AddInSession
            s.OpenProject("VBApp")
            Dim t = s.Tool.stSource
            t.PerformItemClick(Row(s, "Hello!"), 2, enumAreaType.atTextArea)
            Dim Sel As EnvDTE.TextSelection = s.Dte.ActiveDocument.Selection
            ' Clicking the row's text opens Greeting.vb and selects the whole line holding the
            ' literal.
            Assert.Equal({"Greeting.vb", "        Return ""Hello!"""}, {Path.GetFileName(s.Dte.ActiveDocument.FullName), Sel.Text})
            Sel.MoveToLineAndOffset(5, 25)
            s.Press(s.Tool.tbGotoLine)
            Assert.Equal(Row(s, "Good morning, dear customer."), t.ListIndex)
            Sel.MoveToLineAndOffset(1, 3)
            s.AnswerMessage("Selected line does not contain a string", DialogResult.OK)
            s.Press(s.Tool.tbGotoLine)
            s.Dte.ItemOperations.OpenFile(Path.Combine(s.Folder, "CSApp", "Messages.cs"))
            s.AnswerMessage("different project", DialogResult.OK)
            s.Press(s.Tool.tbGotoLine)
            s.Check()
        End Using
    End Sub

    <Fact>
    Public Sub SearchFindsNextAndPreviousInTheSourceTab()
        Using s As New AddInSession
            s.OpenProject("VBApp")
            Dim t = s.Tool.stSource
            s.Answer(Of frmSearch)(Sub(f)
                                       f.cboText.Text = "O"
                                       f.rbSourceCode.Checked = True
                                       f.btOk.PerformClick()
                                   End Sub)
            s.Press(s.Tool.tbSearch)
            ' Searching "O" in source code switches to tab 1 and selects row 3. Two Next presses
            ' reach "See you soon." and Previous returns to "Hello!".
            Assert.Equal({1, 3}, {s.Tool.Tabber.SelectedIndex, t.ListIndex})
            s.Press(s.Tool.tbSearchNext)
            s.Press(s.Tool.tbSearchNext)
            Assert.Equal("See you soon.", t.get_CellText(t.ListIndex, 2))
            s.Press(s.Tool.tbSearchPrev)
            Assert.Equal("Hello!", t.get_CellText(t.ListIndex, 2))
            s.Answer(Of frmSearch)(Sub(f)
                                       f.cboText.Text = "zzz"
                                       f.btOk.PerformClick()
                                   End Sub)
            s.AnswerMessage("Text not found", DialogResult.OK)
            s.Press(s.Tool.tbSearch)
            s.Check()
        End Using
    End Sub

    <Fact>
    Public Sub CollapseAndExpandAllSourceRows()
        Using s As New AddInSession
            s.OpenProject("VBApp")
            Dim t = s.Tool.stSource
            s.Tool.Tabber.SelectedIndex = 1
            LanguageTests.Menu(s, "CollapseAll", Sub() s.Press(s.Tool.tbPlusMinus))
            ' The row two above "Hello!" is expected to be the parent it sits under, and its
            ' expansion state follows CollapseAll and ExpandAll.
            Assert.False(t.get_ItemExpand(Row(s, "Hello!") - 2))
            LanguageTests.Menu(s, "ExpandAll", Sub() s.Press(s.Tool.tbPlusMinus))
            Assert.True(t.get_ItemExpand(Row(s, "Hello!") - 2))
            s.Check()
        End Using
    End Sub

    ' The add-in's parser on the host's text: literals found with their places,
    ' wrapped in the ml_string call of the language, unwrapped and rewritten, and a hide marker seen
    ' right after the closing quote.
    <Theory>
    <InlineData("VBApp/Greeting.vb", enumProgrammingLanguage.clVisualBasic, 7, "Hello!", 16, "Return ml_string(3, ""Hello!"")")>
    <InlineData("CSApp/Messages.cs", enumProgrammingLanguage.clCSharp, 14, "Nice to meet you, ", 11, "return ml.ml_string(3, ""Nice to meet you, "") + name")>
    <InlineData("CppApp/CppApp.cpp", enumProgrammingLanguage.clCpp, 9, "Hello from C++.", 12, "return _T(ML_STRING(3, ""Hello from C++.""));")>
    Public Sub ParserFindsWrapsUnwrapsAndUpdatesLiterals(ByVal Name As String, ByVal Language As enumProgrammingLanguage, ByVal Line As Integer, ByVal Literal As String, ByVal Column As Integer, ByVal Wrapped As String)
        Using s As New AddInSession
            Dim Doc As EnvDTE.TextDocument = s.Dte.ItemOperations.OpenFile(Path.Combine(s.Folder, Name)).Document.Object("TextDocument")
            Dim Parser As New clsSourceParser2 With {.ParserLanguage = Language}
            Dim ep As EnvDTE.EditPoint = Doc.StartPoint.CreateEditPoint(), Found As New List(Of String)
            Do Until ep.AtEndOfDocument
                ' Parse returns how many literals it found from ep's line. The loop relies on
                ' Parse moving ep forward to reach the end of the document.
                For i As Integer = 0 To Parser.Parse(ep) - 1
                    Found.Add(Parser(i).InnerEditPoint.Line & ":" & Parser(i).InnerEditPoint.LineCharOffset & ":" & Parser(i).Text)
                Next
            Loop
            ' Column is the 0-based position of the text after the opening quote, and
            ' LineCharOffset is 1-based. In VB, eight spaces and "Return " put the quote at offset
            ' 16 and the text at 17.
            Assert.Contains(Line & ":" & (Column + 1) & ":" & Literal, Found)
            ep.MoveToLineAndOffset(Line, 1)
            Parser.Parse(ep)
            ' Wraps the first literal on the line in the language's ml_string call with id 3.
            Parser(0).QuickInsertMlString(3)
            ' Only the start of the trimmed line is compared, because the C# line goes on past the
            ' expected text.
            Assert.Equal(Wrapped, Doc.StartPoint.CreateEditPoint().GetLines(Line, Line + 1).Trim().Substring(0, Wrapped.Length))
            ep.MoveToLineAndOffset(Line, 1)
            Parser.Parse(ep)
            Assert.Equal(3, Parser(0).StringId)
            ' -1 takes the wrapper and its id away again, leaving the quoted literal.
            Parser(0).QuickInsertMlString(-1)
            Assert.Contains("""" & Literal & """", Doc.StartPoint.CreateEditPoint().GetLines(Line, Line + 1))
            Assert.DoesNotContain("3, ", Doc.StartPoint.CreateEditPoint().GetLines(Line, Line + 1))
            ep.MoveToLineAndOffset(Line, 1)
            Parser.Parse(ep)
            Parser(0).QuickUpdateString("Hi you")
            s.Dte.ExecuteCommand("File.SaveAll")
            ' ReadAllLines is 0-based, so the 1-based line number is reduced by one.
            Assert.Contains("""Hi you""", File.ReadAllLines(Path.Combine(s.Folder, Name))(Line - 1))
            Dim Edit As EnvDTE.EditPoint = Doc.StartPoint.CreateEditPoint()
            ' IndexOf gives the 0-based opening quote p, and the 8 characters of "Hi you" with
            ' quotes end at 1-based p+8. Adding 9 puts the insertion point right after the closing
            ' quote.
            Edit.MoveToLineAndOffset(Line, Edit.GetLines(Line, Line + 1).IndexOf("""Hi you""") + 9)
            Edit.Insert(If(Language = enumProgrammingLanguage.clVisualBasic, "'", "//") & "MLHIDE")
            ep.MoveToLineAndOffset(Line, 1)
            Parser.Parse(ep)
            Assert.True(Parser.IsHidden)
        End Using
    End Sub

End Class
