' Offers every culture the framework knows except the invariant one, in a list sorted by display
' name. The selection can be set by LCID and read back as a CultureInfo or a MyCultureInfo
' wrapper. Selection changes surface as CultureChanged, and double-clicks as the control's own
' DoubleClick, which SelectLanguage treats like OK.
Imports System.Globalization

''' <summary>
''' A list of all cultures, sorted by display name, to pick one from. A double-click in the list
''' is raised as the control's DoubleClick.
''' </summary>
Public Class ctlLanguageList2
    Inherits System.Windows.Forms.UserControl

    Public Event CultureChanged(ByVal sender As ctlLanguageList2, ByVal e As EventArgs)
    Private WithEvents lstCultures As New ListBox

    Public Sub New()
        Dim Cultures() As CultureInfo = CultureInfo.GetCultures(CultureTypes.AllCultures)
        ' String.Compare uses the current culture's rules, so the order depends on the culture in
        ' force when the control is built.
        Array.Sort(Cultures, Function(a As CultureInfo, b As CultureInfo) String.Compare(a.DisplayName, b.DisplayName))
        lstCultures.Dock = DockStyle.Fill
        lstCultures.DisplayMember = "DisplayName"
        For Each ci As CultureInfo In Cultures
            If Not ci.Equals(CultureInfo.InvariantCulture) Then lstCultures.Items.Add(ci)
        Next
        Controls.Add(lstCultures)
    End Sub

    Public WriteOnly Property SelectedLcId() As Integer
        Set(ByVal Value As Integer)
            ' Setting this changes the selection and so raises CultureChanged; a culture not among
            ' the items leaves nothing selected.
            lstCultures.SelectedItem = LcidToCulture(Value)
        End Set
    End Property

    ''' <summary>
    ''' Nothing while no culture is selected.
    ''' </summary>
    Public ReadOnly Property SelectedCulture() As CultureInfo
        Get
            Return CType(lstCultures.SelectedItem, CultureInfo)
        End Get
    End Property

    Public ReadOnly Property SelectedMyCulture() As MyCultureInfo
        Get
            If SelectedCulture Is Nothing Then Return Nothing
            Return New MyCultureInfo(SelectedCulture)
        End Get
    End Property

    Private Sub lstCultures_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstCultures.SelectedIndexChanged
        RaiseEvent CultureChanged(Me, e)
    End Sub

    Private Sub lstCultures_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstCultures.DoubleClick
        ' Forwards the list's double-click as the control's own DoubleClick event.
        OnDoubleClick(e)
    End Sub
End Class
