Imports System.Globalization
Imports System.Threading

''' <summary>
''' The add-in's own user interface language: taken from the settings at the start, or asked.
''' </summary>
Public Class SelectLanguage

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ml_UpdateControls()
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' Shows the chooser when forced or when the settings say to ask; otherwise applies the
    ''' saved culture or the system's. Cancel leaves language and settings as they were.
    ''' </summary>
    Public Sub LoadSettingsAndShow(ByVal forceShow As Boolean)
        With AddInSettings
            If forceShow OrElse .UiLanguageMode = clsAddInSettings.enumStartupMode.ShowDialog Then
                LangList.SelectedLcId = .UiCulture.LCID
                rbDefault.Checked = (.UiLanguageMode = clsAddInSettings.enumStartupMode.UseDefaultCulture)
                rbSaved.Checked = (.UiLanguageMode = clsAddInSettings.enumStartupMode.UseSavedCulture)
                rbAsk.Checked = (.UiLanguageMode = clsAddInSettings.enumStartupMode.ShowDialog)
                If ShowDialog() <> DialogResult.OK OrElse LangList.SelectedCulture Is Nothing Then Exit Sub

                .UiCulture = LangList.SelectedCulture
                If rbDefault.Checked Then
                    .UiLanguageMode = clsAddInSettings.enumStartupMode.UseDefaultCulture
                ElseIf rbSaved.Checked Then
                    .UiLanguageMode = clsAddInSettings.enumStartupMode.UseSavedCulture
                Else
                    .UiLanguageMode = clsAddInSettings.enumStartupMode.ShowDialog
                End If
                .SaveToRegistry()
            ElseIf .UiLanguageMode = clsAddInSettings.enumStartupMode.UseDefaultCulture Then
                ' Kept in memory only: the tool window applies UiCulture before each command.
                .UiCulture = CultureInfo.InstalledUICulture
            End If
            Thread.CurrentThread.CurrentUICulture = .UiCulture
        End With
        MLRuntime.MlRuntime.BroadcastLanguageChanged()
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        If Not LangList.SelectedCulture Is Nothing Then DialogResult = DialogResult.OK
    End Sub

    Private Sub LangList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles LangList.DoubleClick
        btOk_Click(sender, e)
    End Sub

    Private Sub ml_UpdateControls()
        Text = ml_string(710, "Language of the Multi-Language Add-In")
        lblInfo.Text = ml_string(711, "Select the language of the add-in's user interface:")
        gbStart.Text = ml_string(712, "At start")
        rbDefault.Text = ml_string(713, "Use the language of the system")
        rbSaved.Text = ml_string(714, "Use the selected language")
        rbAsk.Text = ml_string(715, "Ask for the language")
        btOk.Text = ml_string(40, "OK")
        btCancel.Text = ml_string(43, "Cancel")
    End Sub
End Class
