''' <summary>
''' The About box: version and licence of the add-in.
''' </summary>
Public Class frmAbout

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ml_UpdateControls()
        ' Subscribed so the texts below are rebuilt whenever a language change is broadcast, even
        ' while the box is open.
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Public Sub ShowAboutBox()
        ShowDialog()
    End Sub

    Private Sub ml_UpdateControls()
        Text = ml_string(31, "About the Multi-Language Add-In")
        lblTitle.Text = ml_string(720, "Multi-Language Add-In")
        lblVersion.Text = ml_string(721, "Version ") & VersionString
        ' The owner's name is shown after the translated prefix only when licensed.
        If IsLicensed Then
            lblLicense.Text = ml_string(297, "Licensed to ") & mLicensedOwner
        Else
            lblLicense.Text = ml_string(722, "Unlicensed")
        End If
        btClose.Text = ml_string(63, "Close")
    End Sub
End Class
