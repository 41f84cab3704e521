' Shows a modal dialog listing the hosts that use the same license key. The constructor sets the
' help file and subscribes ml_UpdateControls to language changes. ShowUsers fills the labels from
' mLicensedOwner and mLicenseCount, and the grid from LoggedOnUsers, before showing the form.
Imports VB = Microsoft.VisualBasic

Public Class frmConcurrentUsers

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        ' Captions are translated only when LanguageChanged fires, because neither the constructor
        ' nor the empty Load handler calls ml_UpdateControls.
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub

    Public Sub ShowUsers()

        lblLicensedUser.Text = MLString.ml_string(297, "Licensed to ") & mLicensedOwner

        ' Adds the plural suffix only when the count exceeds one, so 1 gives "1 license" and 3
        ' gives "3 licenses".
        lblLicenseCount.Text = CStr(mLicenseCount) & MLString.ml_string(298, " license") & IIf(mLicenseCount > 1, MLString.ml_string(299, "s"), "")

        'Show the IP addresses of logged on users
        Dim User As clsLoggedOnUser
        Dim CX As Integer

        With stUsers

            .BulkUpdate = True

            .Clear()

            For Each User In LoggedOnUsers
                ' AddItem returns the new row's index, which is used to fill columns 1 to 3 of
                ' that row.
                CX = .AddItem(User.HostName)
                .CellText(CX, 1) = User.IpAddress
                .CellText(CX, 2) = User.LogOnDate
                .CellText(CX, 3) = User.LogOnTime
            Next

            .RecalcHorizontalExtent()
            .BulkUpdate = False

        End With

        Me.ShowDialog()
    End Sub


    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub frmConcurrentUsers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ml_UpdateControls()

        Me.Text = MLString.ml_string(75, "Concurrent Users")

        btClose.Text = MLString.ml_string(63, "Close")   'Close

        lblUsers.Text = MLString.ml_string(76, "The Multi-Language Add-In has been detected using the same license key at the following IP addresses.")

    End Sub

End Class
