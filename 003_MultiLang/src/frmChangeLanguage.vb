' Renames a project language to another culture in the project database. ChangeLanguage preselects
' the language's current LCID and shows the dialog. On OK or a double-click, btOk_Click rejects a
' culture the project already has, treats the unchanged culture as Cancel, and otherwise calls
' ChangeLanguageInPdb. That shared method runs its UPDATE statements through Execute, which binds
' each value to the next ? placeholder in order. Only then does it swap the culture in the
' MyCultureInfo object, so callers holding that object see the new culture.
Imports System.Globalization

''' <summary>
''' Gives a project language another culture, keeping its translations: the Languages and
''' GeneralTexts rows move to the new LCID, and so does the OriginalLanguage attribute when it is
''' the original language.
''' </summary>
Friend Class frmChangeLanguage

    Private Language As MyCultureInfo

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ml_UpdateControls()
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' On OK, lang holds the new culture and the database is changed.
    ''' </summary>
    Public Function ChangeLanguage(ByVal lang As MyCultureInfo) As DialogResult
        Language = lang
        ml_UpdateControls()
        LangList.SelectedLcId = lang.CultureInfo.LCID
        Return ShowDialog()
    End Function

    Friend Shared Sub ChangeLanguageInPdb(ByVal Pdb As ADODB.Connection, ByVal lang As MyCultureInfo, ByVal NewCulture As CultureInfo, ByVal IsOriginal As Boolean)
        ' Kept before anything changes, because lang.CultureInfo is replaced at the end and all
        ' three WHERE clauses need the old LCID.
        Dim OldLcId As Integer = lang.CultureInfo.LCID
        Execute(Pdb, "UPDATE Languages SET LanguageID = ?, LanguageName = ? WHERE LanguageID = ?", NewCulture.LCID, NewCulture.DisplayName, OldLcId)
        Execute(Pdb, "UPDATE GeneralTexts SET LanguageID = ? WHERE LanguageID = ?", NewCulture.LCID, OldLcId)
        If IsOriginal Then
            Execute(Pdb, "UPDATE GeneralAttributes SET TextValue = ?, NumValue = ? WHERE Name = 'OriginalLanguage'", NewCulture.DisplayName, NewCulture.LCID)
        End If
        ' Done last, so if an UPDATE throws, the object still shows the old culture.
        lang.CultureInfo = NewCulture
    End Sub

    Private Shared Sub Execute(ByVal Pdb As ADODB.Connection, ByVal Sql As String, ByVal ParamArray Values() As Object)
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = Pdb
        cmd.CommandText = Sql
        For Each Value As Object In Values
            If TypeOf Value Is String Then
                ' Parameters are unnamed and matched by position, so Values must follow the order
                ' of the ? marks. Strings go in as wide text; everything else goes in as a 4-byte
                ' integer.
                cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Value))
            Else
                cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, Value))
            End If
        Next
        cmd.Execute()
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click, LangList.DoubleClick
        Dim NewCulture As CultureInfo = LangList.SelectedCulture
        If NewCulture Is Nothing Then Exit Sub
        ' Picking the language it already is changes nothing and closes as Cancel.
        If NewCulture.LCID = Language.CultureInfo.LCID Then
            DialogResult = DialogResult.Cancel
        ElseIf CurrentProject.Languages.ExistsByLCID(NewCulture.LCID) Then
            ' A language can be in the project only once; the dialog stays open.
            clsMessage.ShowMessage(ml_string(304, "The selected language") & ControlChars.NewLine & NewCulture.DisplayName & ControlChars.NewLine & _
                                   ml_string(305, "has already been added to the project."), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' This is a reference comparison: only when this very object is the project's original
            ' language is the OriginalLanguage attribute rewritten too.
            ChangeLanguageInPdb(CurrentProject.Pdb, Language, NewCulture, Language Is CurrentProject.OriginalLanguage)
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub ml_UpdateControls()
        Text = ml_string(780, "Change Language")
        ' The constructor calls this before ChangeLanguage has set Language, so the info label is
        ' filled only on later calls.
        If Not Language Is Nothing Then
            lblInfo.Text = ml_string(781, "Change the language and keep its translations:") & " " & Language.CultureInfo.DisplayName
        End If
        btOk.Text = ml_string(40, "OK")
        btCancel.Text = ml_string(43, "Cancel")
    End Sub
End Class
