''' <summary>
''' Lists the project's strings in the original language so that a property or source text can
''' be linked to another string ID.
''' </summary>
Public Class frmSelectDifferentString

    Private Place As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ml_UpdateControls()
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' NewStringID is the chosen ID after OK, and -1 when none is chosen.
    ''' </summary>
    Public Function SelectDifferentString(ByVal IsProperty As Boolean, ByVal ComponentName As String, ByVal PropOrLocation As String, ByVal StringID As Integer, ByVal OriginalLanguageID As Integer, ByRef NewStringID As Integer) As DialogResult
        Dim Result As DialogResult
        Dim cmd As New ADODB.Command
        Dim rs As ADODB.Recordset
        Dim Item As ListViewItem

        If IsProperty Then
            ' Example: the component Form1 with the property Text gives "Form1.Text"; a source
            ' place is shown as "Form1, " followed by PropOrLocation.
            Place = ComponentName & "." & PropOrLocation
        Else
            Place = ComponentName & ", " & PropOrLocation
        End If
        ml_UpdateControls()

        cmd.ActiveConnection = CurrentProject.Pdb
        ' Only texts in the original language are listed, sorted by string ID.
        cmd.CommandText = "SELECT StringID, LanguageText FROM GeneralTexts WHERE LanguageID = ? ORDER BY StringID"
        cmd.Parameters.Append(cmd.CreateParameter("LanguageID", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, OriginalLanguageID))
        rs = cmd.Execute()
        lvStrings.BeginUpdate()
        Do While Not rs.EOF
            Item = lvStrings.Items.Add(CStr(rs.Fields("StringID").Value))
            ' Appending "" turns a null text into an empty cell.
            Item.SubItems.Add(rs.Fields("LanguageText").Value & "")
            ' Tag keeps the ID as an Integer, which is read back after OK.
            Item.Tag = CInt(rs.Fields("StringID").Value)
            ' The string that is currently linked is preselected and, below, scrolled into view.
            If Item.Tag = StringID Then Item.Selected = True
            rs.MoveNext()
        Loop
        rs.Close()
        lvStrings.EndUpdate()
        If lvStrings.SelectedItems.Count > 0 Then lvStrings.SelectedItems(0).EnsureVisible()

        ' Preset so that Cancel leaves -1.
        NewStringID = -1
        Result = ShowDialog()
        ' btOk_Click sets OK only when a row is selected, so item 0 is there.
        If Result = DialogResult.OK Then NewStringID = lvStrings.SelectedItems(0).Tag
        Return Result
    End Function

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click, lvStrings.DoubleClick
        ' A double-click on a row works like OK.
        If lvStrings.SelectedItems.Count > 0 Then DialogResult = DialogResult.OK
    End Sub

    Private Sub ml_UpdateControls()
        Text = ml_string(830, "Select a Different String")
        lblInfo.Text = ml_string(831, "Select the string to use at:") & " " & Place
        chId.Text = ml_string(832, "ID")
        chText.Text = ml_string(833, "Text")
        btOk.Text = ml_string(40, "OK")
        btCancel.Text = ml_string(43, "Cancel")
    End Sub
End Class
