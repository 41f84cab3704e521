''' <summary>
''' Asks for the licence owner and key at a start without a valid licence. Only a key that
''' modLicenseCalc accepts is stored; Cancel continues unlicensed (the translation limit stays).
''' </summary>
Public Class frmLicenseEditor

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ml_UpdateControls()
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Public Function ShowLicenseEditor() As DialogResult
        txtOwner.Text = AddInSettings.LicenseOwner & ""
        txtKey.Text = AddInSettings.LicenseKey & ""
        Return ShowDialog()
    End Function

    ''' <summary>
    ''' Checks owner and key; only an accepted key is saved and licenses the add-in. A key that
    ''' is not two numbers joined by "-" is refused like any other wrong key.
    ''' </summary>
    Friend Function TryLicense(ByVal Owner As String, ByVal Key As String) As Boolean
        Dim Count As Integer
        Try
            Count = CalcLicenseCount(Owner, UnformatKey(Key))
        Catch ex As InvalidCastException
            Count = 0
        Catch ex As OverflowException
            Count = 0
        End Try
        If Count <= 0 Then Return False

        AddInSettings.LicenseOwner = Owner
        AddInSettings.LicenseKey = Key
        AddInSettings.SaveToRegistry()
        mLicensedOwner = Owner
        mLicenseCount = Count
        IsLicensed = True
        InitializeAndLogOn(1261)
        Return True
    End Function

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        If TryLicense(txtOwner.Text.Trim, txtKey.Text.Trim) Then
            DialogResult = DialogResult.OK
        Else
            ' The dialog stays open for another try until the chances are used up.
            mChancesLeft -= 1
            clsMessage.ShowMessage(ml_string(703, "The licence key is not valid for this licence owner."), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If mChancesLeft <= 0 Then DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub ml_UpdateControls()
        Text = ml_string(700, "Multi-Language Add-In Licence")
        lblInfo.Text = ml_string(701, "Enter the licence owner and key. Without a licence the add-in handles a limited number of translations.")
        lblOwner.Text = ml_string(702, "Licence owner")
        lblKey.Text = ml_string(704, "Licence key")
        btOk.Text = ml_string(40, "OK")
        btCancel.Text = ml_string(705, "Continue unlicensed")
    End Sub
End Class
