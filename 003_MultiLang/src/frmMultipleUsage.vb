''' <summary>
''' Asked when an edited text's string ID is used in several places: Yes changes it everywhere,
''' No only here (the caller gives this place its own ID), Cancel nothing.
''' </summary>
Public Class frmMultipleUsage

    Private mTranslationRemoved As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ml_UpdateControls()
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' One place of use: a property (StateString = its full name) or a source line (StateString
    ''' = the line number). The place being edited is shown selected.
    ''' </summary>
    Public Sub AddItem(ByVal IsProperty As Boolean, ByVal ComponentName As String, ByVal StateString As String, ByVal IsCurrent As Boolean)
        Dim Item As ListViewItem = lvUsages.Items.Add(ComponentName)
        If IsProperty Then
            Item.SubItems.Add(StateString)
        Else
            Item.SubItems.Add(ml_string(790, "Line") & " " & StateString)
        End If
        Item.Selected = IsCurrent
    End Sub

    Public WriteOnly Property PersistEnable() As Boolean
        Set(ByVal Value As Boolean)
            chkApplyToAll.Enabled = Value
        End Set
    End Property

    Public WriteOnly Property NewText() As String
        Set(ByVal Value As String)
            txtNewText.Text = Value
        End Set
    End Property

    Public WriteOnly Property TranslationRemoved() As Boolean
        Set(ByVal Value As Boolean)
            mTranslationRemoved = Value
            ml_UpdateControls()
        End Set
    End Property

    Public ReadOnly Property ApplyToAll() As Boolean
        Get
            Return chkApplyToAll.Enabled AndAlso chkApplyToAll.Checked
        End Get
    End Property

    Private Sub ml_UpdateControls()
        Text = ml_string(791, "Text Used Several Times")
        If mTranslationRemoved Then
            lblInfo.Text = ml_string(792, "The translation is removed. This string is used at these places; remove it everywhere or only here?")
        Else
            lblInfo.Text = ml_string(793, "This string is used at these places. Change it everywhere or only here?")
        End If
        chComponent.Text = ml_string(794, "Component")
        chLocation.Text = ml_string(795, "Property or line")
        lblNewText.Text = ml_string(796, "New text:")
        chkApplyToAll.Text = ml_string(797, "Do the same for all further texts used several times")
        btYes.Text = ml_string(798, "Everywhere")
        btNo.Text = ml_string(799, "Here only")
        btCancel.Text = ml_string(43, "Cancel")
    End Sub
End Class
