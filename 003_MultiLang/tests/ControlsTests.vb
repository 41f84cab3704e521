' Drives the add-in's Controls tab end to end through AddInSession: each test opens a session on
' the sample solution and opens a project so its forms are scanned. It then acts on the controls
' tree as a user would and checks the tree, the project database and the designer or resx files.
' The shared helpers read the tree (Rows, Row, Kept), act on it (Type, Choose) and query the
' database (Scalar); Scalar uses CurrentProject, so it works only after OpenProject. Session and
' Rows are Friend Shared, so other test classes reuse them. Every test disposes its session, which
' shuts the add-in down and deletes the copied folder.
Imports System.IO
Imports System.Reflection

' The Controls tab: the forms' controls scanned through the designer and translated.
Partial Public Class ControlsTests

    ' A session with the setup options these tests read set as a new installation has them.
    Friend Shared Function Session() As AddInSession
        ' Settings runs after AddInSession's defaults and before they are saved to the registry,
        ' so these values override them; SD_VBMlStringTemplate gets the same path as the VB
        ' template.
        Return New AddInSession(Sub(x)
                                    x.PropertiesDglForNewProjects = False
                                    x.ShowIdsInControlsTab = True
                                    x.ShowCheckBoxesInControlsTab = True
                                    x.ShowDebugMessages = False
                                    x.LeaveDesignerWindowsOpen = False
                                    x.SD_VBMlStringTemplate = x.VBMlStringTemplate
                                End Sub)
    End Function

    ' Every row of the controls tree: level, then the cells of each column.
    Friend Shared Function Rows(ByVal s As AddInSession) As String()
        Dim t = s.Tool.stControls
        ' Each row becomes "level:cell0|cell1|...", for example "3:Text||3|Say hello|Say hello"
        ' for a Text property with string ID 3 in column 2 and its text in columns 3 and 4.
        Return Enumerable.Range(0, t.ListCount).Select(Function(i) t.get_ItemLevel(i) & ":" & String.Join("|", Enumerable.Range(0, t.Columns).Select(Function(c) t.get_CellText(i, CShort(c))))).ToArray()
    End Function

    ' The index of the property row Name under the component Component.
    Friend Shared Function Row(ByVal s As AddInSession, ByVal Component As String, ByVal Name As String) As Integer
        ' Comp is the latest row whose first cell equals Component, so Name is matched only below
        ' it; Row(s, "Button1", "Text") thus skips Form1's Text row above. -1 means no row
        ' matched.
        Dim t = s.Tool.stControls, Comp As Integer = -1
        For i = 0 To t.ListCount - 1
            If t.get_CellText(i, 0) = Component Then Comp = i
            If Comp >= 0 AndAlso i > Comp AndAlso t.get_CellText(i, 0) = Name Then Return i
        Next
        Return -1
    End Function

    ' What the tree stand-in keeps, with no getter, of a row (Part "RowAt") or a cell ("CellAt") at
    ' Place: its field Field, such as a row's LabelPicture or a cell's ForeColor.
    Friend Shared Function Kept(ByVal t As AxSftTree.SftTreeBase, ByVal Part As String, ByVal Field As String, ByVal ParamArray Place() As Object) As Object
        ' Place is passed as the arguments of the non-public RowAt or CellAt, so it must follow
        ' that method's parameters; Field is then read as a public field of the object returned.
        Dim Found = GetType(AxSftTree.SftTreeBase).GetMethod(Part, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(t, Place)
        Return Found.GetType().GetField(Field).GetValue(Found)
    End Function

    ' Runs Show, which pops up a context menu (Mono tracks it in a loop of its own), and clicks the
    ' menu's item whose text holds Part as the mouse does: the menu closes, then the item is clicked.
    ' Gives the texts of the menu's items.
    Friend Shared Function Choose(ByVal s As AddInSession, ByVal Show As Action, ByVal Part As String) As String
        ' Grab climbs to the nearest Form or top-level parent, the control whose ActiveTracker
        ' holds the open menu.
        Dim Chosen As String = Nothing, Ui As Control = s.Tool, Flags = BindingFlags.NonPublic Or BindingFlags.Instance, Grab = Ui
        Do Until Grab.Parent Is Nothing OrElse TypeOf Grab Is Form
            Grab = Grab.Parent
        Loop
        ' Show does not return while the menu is tracked, so a second thread waits 300 ms and
        ' posts the menu work to the UI thread with BeginInvoke, where it runs inside the menu's
        ' own loop.
        Dim Chooser As New Threading.Thread(Sub()
                                                Threading.Thread.Sleep(300)
                                                Ui.BeginInvoke(New MethodInvoker(Sub()
                                                    Dim Tracker = GetType(Control).GetProperty("ActiveTracker", Flags).GetValue(Grab)
                                                    Dim Menu = CType(Tracker.GetType().GetField("TopMenu").GetValue(Tracker), Menu)
                                                    Dim Item = Menu.MenuItems.Cast(Of MenuItem)().FirstOrDefault(Function(i) i.Text.Contains(Part))
                                                    ' The menu is closed before PerformClick, the order
                                                    ' a mouse click has; Chosen is set whether or not an
                                                    ' item matched Part, which is what the wait below
                                                    ' looks for.
                                                    Tracker.GetType().GetMethod("Deactivate", Flags).Invoke(Tracker, Nothing)
                                                    Chosen = String.Join(vbLf, Menu.MenuItems.Cast(Of MenuItem)().Select(Function(i) i.Text))
                                                    If Item IsNot Nothing Then Item.PerformClick()
                                                End Sub))
                                            End Sub)
        Chooser.Start()
        Show()
        ' Join only waits until the work is posted, not until it has run; WaitUntil pumps messages
        ' until Chosen is set and fails after 5 seconds.
        Chooser.Join()
        s.WaitUntil(Function() Chosen IsNot Nothing, 5)
        Return Chosen
    End Function

    ' Clicks a cell, types Text into the editor the click opens and ends the edit with Enter.
    Friend Shared Sub Type(ByVal s As AddInSession, ByVal Index As Integer, ByVal Col As Short, ByVal Text As String)
        Dim t = s.Tool.stControls
        ' The wait ends once the editor holds text and the tool window's ActionTimer has stopped,
        ' so typing does not race with work the click left on the timer.
        t.PerformItemClick(Index, Col, enumAreaType.AreaTextCell)
        s.WaitUntil(Function() t.EditText IsNot Nothing AndAlso Not s.Tool.ActionTimer.Enabled)
        t.EditText = Text
        t.EndEdit(True)
        ' The second wait lets the timer finish storing the new text before Check fails the test
        ' on any dialog no answer fitted.
        s.WaitUntil(Function() Not s.Tool.ActionTimer.Enabled)
        s.Check()
    End Sub

    ' Runs SQL with ? parameters on the project database; gives the first value it returns.
    Friend Shared Function Scalar(ByVal Sql As String, ByVal ParamArray Values() As Object) As Object
        Dim c As New ADODB.Command With {.ActiveConnection = CurrentProject.Pdb, .CommandText = Sql}
        For Each v In Values
            ' Parameters have empty names and bind to the ? marks in order; strings go as
            ' adVarWChar and any other value as adInteger, each with size 255.
            c.Parameters.Append(c.CreateParameter("", If(TypeOf v Is String, ADODB.DataTypeEnum.adVarWChar, ADODB.DataTypeEnum.adInteger), ADODB.ParameterDirectionEnum.adParamInput, 255, v))
        Next
        Dim r = c.Execute()
        ' Gives Nothing when the query returns no rows, otherwise the first field of the first
        ' row, so a COUNT(*) query gives its count.
        Return If(r.EOF, Nothing, r.Fields(0).Value)
    End Function

    Private Shared Function Resx(ByVal File As String) As Dictionary(Of String, Object)
        ' ToDictionary reads all entries before Using closes the reader, so the dictionary
        ' returned stays usable.
        Using r As New Resources.ResXResourceReader(File)
            Return r.Cast(Of DictionaryEntry)().ToDictionary(Function(e) CStr(e.Key), Function(e) e.Value)
        End Using
    End Function

    <Fact>
    Public Sub ScanListsTheLocalizableTextsAndIdenticalTextsShareOneId()
        Using s = Session()
            Dim FormResx = Path.Combine(s.Folder, "VBApp", "Form1.resx")
            ' Replacing one text with "Say hello" makes Button1 and CheckBox1 share a text, so
            ' both get string ID 3 and GeneralIds holds three IDs: 1 for Form1, 2 for Label1 and 3
            ' for both.
            File.WriteAllText(FormResx, File.ReadAllText(FormResx).Replace("Formal greeting", "Say hello"))
            s.OpenProject("VBApp")
            ' Only component rows and Text rows are compared; other property rows such as
            ' AccessibleName are listed too, but empty and with no string ID.
            Assert.Equal({"0:System.Windows.Forms.Form||||", "1:Form1.vb||||", "2:Form1|Form|||", "3:Text||1|VB Sample|VB Sample",
                          "2:Button1|Button|||", "3:Text||3|Say hello|Say hello", "2:CheckBox1|CheckBox|||", "3:Text||3|Say hello|Say hello",
                          "2:Label1|Label|||", "3:Text||2|Welcome to the sample.|Welcome to the sample."},
                         Rows(s).Where(Function(r) Not r.StartsWith("3:") OrElse r.StartsWith("3:Text")).ToArray())
            Assert.Contains("3:AccessibleName||||", Rows(s))
            Assert.Equal(3, Scalar("SELECT COUNT(*) FROM GeneralIds"))
            Assert.True(CBool(Scalar("SELECT Selected FROM Properties WHERE Component = ? AND Name = ? AND StringID = ?", "Form1.vb", "CheckBox1.Text", 3)))
            Assert.Equal("Say hello", Scalar("SELECT LanguageText FROM GeneralTexts WHERE StringID = ? AND LanguageID = ?", 3, 1033))
            Assert.Equal(9, Scalar("SELECT COUNT(*) FROM ControlsScanResults WHERE ShortName = ? OR NodeType < 3", "Text"))
        End Using
    End Sub

    <Fact>
    Public Sub TranslationTypedInALanguageColumnGoesToTheDesignerInThatLanguage()
        Using s = Session()
            s.OpenProject("VBApp")
            s.AddLanguage(7)
            ' Column 5 is the column of the language added with LCID 7, so the text is stored in
            ' GeneralTexts under string ID 3 and language 7.
            Type(s, Row(s, "Button1", "Text"), 5, "Hallo sagen")
            Assert.Equal("Hallo sagen", s.Tool.stControls.get_CellText(Row(s, "Button1", "Text"), 5))
            Assert.Equal("Hallo sagen", Scalar("SELECT LanguageText FROM GeneralTexts WHERE StringID = ? AND LanguageID = ?", 3, 7))
            Dim Designer = VSHost.Shell.DocumentWindows.Single()
            Dim Host = CType(Designer.Object, System.ComponentModel.Design.IDesignerHost)
            Dim Button = CType(Host.Container.Components("Button1"), Button)
            ' The add-in must have switched the designer's Language to de and selected Button1;
            ' saving the document then writes the text into Form1.de.resx.
            Assert.Equal("de", CType(System.ComponentModel.TypeDescriptor.GetProperties(Host.RootComponent)("Language").GetValue(Host.RootComponent), Globalization.CultureInfo).Name)
            Assert.Same(Button, CType(Host.GetService(GetType(System.ComponentModel.Design.ISelectionService)), System.ComponentModel.Design.ISelectionService).PrimarySelection)
            Assert.Equal("Hallo sagen", Button.Text)
            Designer.Document.Save()
            Assert.Equal("Hallo sagen", Resx(Path.Combine(s.Folder, "VBApp", "Form1.de.resx"))("Button1.Text"))
        End Using
    End Sub

    <Fact>
    Public Sub UnlicensedEditIsRefusedAtFiftyTranslations()
        Using s = Session()
            s.OpenProject("VBApp")
            s.AddLanguage(7)
            ' Fifty translations for language 7 are inserted directly under IDs 1001 to 1050, so
            ' the next edit meets the unlicensed limit; the message is answered with OK, the cell
            ' keeps "Say hello" and no row for ID 3 is stored.
            For Id = 1001 To 1050
                Scalar("INSERT INTO GeneralTexts (StringID, LanguageID, LanguageText) VALUES (?, ?, ?)", Id, 7, "x")
            Next
            s.AnswerMessage("limited to 50 translations", DialogResult.OK)
            Type(s, Row(s, "Button1", "Text"), 5, "Hallo sagen")
            Assert.Equal("Say hello", s.Tool.stControls.get_CellText(Row(s, "Button1", "Text"), 5))
            Assert.Equal(0, Scalar("SELECT COUNT(*) FROM GeneralTexts WHERE StringID = ? AND LanguageID = ?", 3, 7))
        End Using
    End Sub

End Class
Partial Public Class ControlsTests

    <Fact>
    Public Sub CheckBoxesChooseWhichPropertiesAreTranslated()
        Using s = Session()
            s.OpenProject("VBApp")
            Dim t = s.Tool.stControls, Label = Row(s, "Label1", "Text")
            ' Clearing a property's checkbox marks it unselected in Properties and sets its node
            ' type to ntSimplePropertyDisabled both in ControlsScanResults and in the row's
            ' ItemData.
            t.PerformItemClick(Label, 0, enumAreaType.AreaCheckboxLine)
            Assert.False(CBool(Scalar("SELECT Selected FROM Properties WHERE Name = ?", "Label1.Text")))
            Assert.Equal(enumNodeType.ntSimplePropertyDisabled, Scalar("SELECT NodeType FROM ControlsScanResults WHERE FullName = ?", "Label1.Text"))
            Assert.Equal(enumNodeType.ntSimplePropertyDisabled, t.get_ItemData(Label))
            ' The extra argument 2 makes the click open the context menu Choose works on; its
            ' items are named after the property, as in "Text: Deselect everywhere", which clears
            ' every Text property at once.
            Assert.Contains("Text: Deselect everywhere", Choose(s, Sub() t.PerformItemClick(Row(s, "Button1", "Text"), 0, enumAreaType.AreaCheckboxLine, 2), "Deselect everywhere"))
            Assert.Equal(0, Scalar("SELECT COUNT(*) FROM Properties WHERE Name LIKE ? AND Selected <> 0", "%.Text"))
            Assert.All(Enumerable.Range(0, t.ListCount).Where(Function(i) t.get_CellText(i, 0) = "Text"), Sub(i) Assert.Equal(enumNodeType.ntSimplePropertyDisabled, t.get_ItemData(i)))
            Choose(s, Sub() t.PerformItemClick(Label, 0, enumAreaType.AreaCheckboxLine, 2), "Select everywhere")
            ' Select everywhere sets all four Text properties, Label1's included, back to
            ' selected.
            Assert.Equal(4, Scalar("SELECT COUNT(*) FROM Properties WHERE Name LIKE ? AND Selected <> 0", "%.Text"))
            s.Check()
        End Using
    End Sub

    <Fact>
    Public Sub HiddenPropertiesLeaveTheTreeAndComeBackFromTheDatabase()
        Using s = Session()
            s.OpenProject("VBApp")
            Dim t = s.Tool.stControls
            ' Clicking the hide/show column sets Hidden on the property; after AddLanguage the
            ' hidden row carries the picture held in the tool window's private mPicMoon field.
            t.PerformItemClick(Row(s, "Label1", "Text"), 0, enumAreaType.AreaHideShowColumn)
            Assert.True(CBool(Scalar("SELECT Hidden FROM Properties WHERE Name = ?", "Label1.Text")))
            s.AddLanguage()
            Assert.Same(GetType(ctlToolWindow).GetField("mPicMoon", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(s.Tool), Kept(t, "RowAt", "LabelPicture", Row(s, "Label1", "Text")))
            Choose(s, Sub() t.PerformItemClick(Row(s, "Button1", "AccessibleName"), 0, enumAreaType.AreaHideShowColumn, 2), "Hide everywhere")
            ' Hide everywhere hides AccessibleName on all four components, which have no string ID
            ' and stay unselected.
            Assert.Equal(4, Scalar("SELECT COUNT(*) FROM Properties WHERE Name LIKE ? AND Hidden <> 0 AND StringID IS NULL AND Selected = ?", "%.AccessibleName", 0))
            ' tbHideHidden takes hidden rows out of the tree, so Row gives -1, and turns
            ' ShowHiddenProperties off for the project.
            s.Press(s.Tool.tbHideHidden)
            Assert.Equal(-1, Row(s, "Label1", "Text"))
            Assert.DoesNotContain("AccessibleName", Rows(s).Select(Function(r) r.Split("|"c)(0).Substring(2)))
            Assert.False(CurrentProject.ShowHiddenProperties)
            s.Tool.Tabber.SelectedIndex = 0
            ' After Show hidden properties the hidden rows come back with their stored texts, 21
            ' rows in all.
            Choose(s, Sub() s.Press(s.Tool.tbPlusMinus), "Show hidden properties")
            Assert.Equal("Welcome to the sample.", t.get_CellText(Row(s, "Label1", "Text"), 3))
            Assert.Equal(Rows(s).Length, 21)
            s.Check()
        End Using
    End Sub
    <Fact>
    Public Sub CurrentTextIsWrittenToTheDesignersDefaultLanguage()
        Using s = Session()
            s.OpenProject("VBApp")
            ' Typing in column 3 changes OriginalText in ControlsScanResults and the designer's
            ' default-language resx, while column 4 and GeneralTexts keep "Say hello".
            Type(s, Row(s, "Button1", "Text"), 3, "Say hi")
            Assert.Equal({"Say hi", "Say hello"}, {3S, 4S}.Select(Function(c) s.Tool.stControls.get_CellText(Row(s, "Button1", "Text"), c)))
            Assert.Equal("Say hi", Scalar("SELECT OriginalText FROM ControlsScanResults WHERE FullName = ?", "Button1.Text"))
            Assert.Equal("Say hello", Scalar("SELECT LanguageText FROM GeneralTexts WHERE StringID = ?", 3))
            VSHost.Shell.DocumentWindows.Single().Document.Save()
            Assert.Equal("Say hi", Resx(Path.Combine(s.Folder, "VBApp", "Form1.resx"))("Button1.Text"))
        End Using
    End Sub

    <Fact>
    Public Sub PropertyPointsAtAnotherStringIdAndItsOwnGoesWhenUnused()
        Using s = Session()
            s.OpenProject("VBApp")
            Dim t = s.Tool.stControls
            s.Answer(Of frmSelectDifferentString)(Sub(f)
                                                      ' The list items carry their string ID in Tag;
                                                      ' choosing 3 points Label1.Text at Button1's ID, and
                                                      ' ID 2, used by nothing then, is removed from
                                                      ' GeneralIds.
                                                      f.lvStrings.Items.Cast(Of ListViewItem)().First(Function(i) CInt(i.Tag) = 3).Selected = True
                                                      f.btOk.PerformClick()
                                                  End Sub)
            Choose(s, Sub() t.PerformItemClick(Row(s, "Label1", "Text"), 3, enumAreaType.AreaTextCell, 2), "Select a different string ID")
            Assert.Equal({"3", "Welcome to the sample.", "Say hello"}, {2S, 3S, 4S}.Select(Function(c) t.get_CellText(Row(s, "Label1", "Text"), c)))
            Assert.Equal(3, Scalar("SELECT StringID FROM Properties WHERE Name = ?", "Label1.Text"))
            Assert.Equal(0, Scalar("SELECT COUNT(*) FROM GeneralIds WHERE StringID = ?", 2))
            s.Check()
        End Using
    End Sub

    <Fact>
    Public Sub LanguageComboSwitchesTheDesignerAndAllNeutralReturnsIt()
        Using s = Session()
            s.OpenProject("VBApp")
            s.AddLanguage(7)
            ' The designer is opened and activated before the combo is used; choosing de reloads
            ' it, and the wait ends when loading is done and Button1 reads "Say hello".
            Dim w = CurrentProject.Project.ProjectItems.Item("Form1.vb").Open(EnvDTE.Constants.vsViewKindDesigner)
            w.Activate()
            Dim Host = CType(w.Object, System.ComponentModel.Design.IDesignerHost), Combo = s.Tool.cboLangauges
            Dim Language = System.ComponentModel.TypeDescriptor.GetProperties(Host.RootComponent)("Language")
            Assert.True(Combo.Enabled)
            Combo.SelectedItem = Combo.Items.Cast(Of MyCultureInfo)().Single(Function(c) c.CultureInfo.Name = "de")
            s.WaitUntil(Function() Not Host.Loading AndAlso CType(Host.Container.Components("Button1"), Button).Text = "Say hello")
            Assert.Equal("de", CType(Language.GetValue(Host.RootComponent), Globalization.CultureInfo).Name)
            ' Setting the designer's Language to fr brings up the question answered Yes; the
            ' add-in then adds 12 to Languages and selects fr in the combo.
            s.AnswerMessage("to the Multi-Language project?", DialogResult.Yes)
            Language.SetValue(Host.RootComponent, New Globalization.CultureInfo("fr"))
            s.WaitUntil(Function() Not Host.Loading)
            Assert.Equal(12, Scalar("SELECT LanguageID FROM Languages WHERE LanguageID = ?", 12))
            Assert.Equal("fr", CType(Combo.SelectedItem, MyCultureInfo).CultureInfo.Name)
            ' tbAllNeutral returns the designer's Language to InvariantCulture.
            s.Press(s.Tool.tbAllNeutral)
            s.WaitUntil(Function() Not s.Tool.ActionTimer.Enabled AndAlso Not Host.Loading)
            Assert.Equal(Globalization.CultureInfo.InvariantCulture, Language.GetValue(Host.RootComponent))
            s.Check()
        End Using
    End Sub

    <Fact>
    Public Sub ExportThroughTheDesignersWritesTheTranslationsToTheFormsResx()
        Using s = Session()
            s.OpenProject("VBApp")
            s.AddLanguage(7)
            Type(s, Row(s, "Button1", "Text"), 5, "Hallo sagen")
            ' The designer is closed unsaved, so Form1.de.resx does not exist yet; the export
            ' writes it and leaves no document window open.
            VSHost.Shell.DocumentWindows.Single().Close(EnvDTE.vsSaveChanges.vsSaveChangesNo)
            Assert.False(File.Exists(Path.Combine(s.Folder, "VBApp", "Form1.de.resx")))
            s.Answer(Of frmExportToResX)(Sub(f)
                                             ' chkNewFile is cleared before OK; Label1.Text, which
                                             ' has no German text, gets no entry in the German
                                             ' resx.
                                             f.chkNewFile.Checked = False
                                             f.btOk.PerformClick()
                                         End Sub)
            Choose(s, Sub() s.Press(s.Tool.tbResources), "Export resources")
            s.WaitUntil(Function() Not s.Tool.ActionTimer.Enabled AndAlso s.Tool.tbMain.Enabled)
            Dim German = Resx(Path.Combine(s.Folder, "VBApp", "Form1.de.resx"))
            Assert.Equal("Hallo sagen", German("Button1.Text"))
            Assert.False(German.ContainsKey("Label1.Text"))
            Assert.Empty(VSHost.Shell.DocumentWindows)
            s.Check()
        End Using
    End Sub

    <Fact>
    Public Sub ReopenedProjectTakesItsTreeFromTheDatabaseWithoutTheDesigner()
        Using s = Session()
            s.OpenProject("VBApp")
            Dim Scanned = Rows(s)
            ' With AlwaysRescanControls off, reopening VBApp after switching to CSApp does not
            ' rescan: the resx is changed on disk after the scan, yet the tree equals the first
            ' one.
            CurrentProject.SaveBoolAttribute("AlwaysRescanControls", False)
            Dim FormResx = Path.Combine(s.Folder, "VBApp", "Form1.resx")
            File.WriteAllText(FormResx, File.ReadAllText(FormResx).Replace("Say hello", "Changed"))
            s.OpenProject("CSApp")
            s.OpenProject("VBApp")
            Assert.Equal(Scanned, Rows(s))
        End Using
    End Sub

    <Fact>
    Public Sub SmartDeviceFormsAreScannedFromInitializeComponent()
        Using s = Session()
            ' The device project is added to the solution first; its form is scanned from
            ' InitializeComponent, so properties appear as Component.Property rows directly under
            ' Form1 and no designer window is left open.
            s.Dte.Solution.AddFromFile(Path.Combine(s.Folder, "DeviceApp", "DeviceApp.vbdproj"), False)
            s.OpenProject("DeviceApp")
            Assert.Equal({"0:System.Windows.Forms.Form||||", "1:Form1||||", "2:Button1.Text||2|Start|Start", "2:Label1.Text||1|Say ""Hi""|Say ""Hi""", "2:Text||3|Device Sample|Device Sample"}, Rows(s))
            s.AddLanguage(7)
            ' Dirty is reset so the assert below shows that typing a translation marks the project
            ' dirty.
            CurrentProject.Dirty = False
            Type(s, Row(s, "Form1", "Label1.Text"), 5, "Sag ""Hallo""")
            Assert.Equal("Sag ""Hallo""", Scalar("SELECT LanguageText FROM GeneralTexts WHERE StringID = ? AND LanguageID = ?", 1, 7))
            Assert.True(CurrentProject.Dirty)
            Assert.Empty(VSHost.Shell.DocumentWindows)
        End Using
    End Sub

End Class
