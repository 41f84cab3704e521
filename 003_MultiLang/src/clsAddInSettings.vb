''' <summary>
''' Keeps the add-in's user settings in memory: template texts, display flags, license strings, the
''' help file path and the UI culture, each exposed as a plain read/write property. The constructor
''' fills every field from a per-user registry key through LoadFromRegistry, and SaveToRegistry
''' writes them all back to the same key under the same value names. Booleans are stored as the
''' integers 1 and 0, the startup mode as its enum number and the culture as its name;
''' LoadFromRegistry turns each back into its field type. Changes made through the properties stay
''' in memory until SaveToRegistry is called.
''' </summary>
Friend Class clsAddInSettings

    ''' <summary>
    ''' The path is relative to HKEY_CURRENT_USER. Load and save both use CreateSubKey, which opens
    ''' the key or creates it when it is missing, so a first run with no key gets every default.
    ''' </summary>
    Private Const RegKeySettings As String = "Software\Solritec\MultiLang.Net"

    ''' <summary>
    ''' Starts as MLNET.chm beside the add-in assembly and is replaced by a saved HelpFileName value
    ''' when there is one.
    ''' </summary>
    Private mHelpFileName As String
    ''' <summary>
    ''' Template texts are kept verbatim. After loading, a value missing from the registry leaves an
    ''' empty string, not Nothing.
    ''' </summary>
    Private mPdbTemplate As String
    Private mVBMlStringTemplate As String
    Private mVBLangSelectTemplate As String
    Private mCSMlStringTemplate As String
    Private mCSLangSelectTemplate As String
    Private mSD_VBMlStringTemplate As String
    Private mSD_VBLangSelectTemplate As String
    Private mSD_CSMlStringTemplate As String
    Private mSD_CSLangSelectTemplate As String
    Private mCPPMlStringTemplate_cpp As String
    Private mCPPMlStringTemplate_h As String
    Private mCPPLangSelectTemplate_cpp As String
    Private mCPPLangSelectTemplate_h As String
    Private mCPPLangSelectTemplate_resx As String
    Private mVB2002MLRuntimeTemplate As String
    Private mCS2002MLRuntimeTemplate As String
    Private mVB2003MLRuntimeTemplate As String
    Private mCS2003MLRuntimeTemplate As String

    ''' <summary>
    ''' License strings are only stored and returned here; nothing in this class checks them.
    ''' </summary>
    Private mLicenseKey As String
    Private mLicenseOwner As String

    ''' <summary>
    ''' Display and behaviour flags; their first-run defaults are the fallbacks passed to GetValue
    ''' in LoadFromRegistry.
    ''' </summary>
    Private mShowSelectDialog As Boolean
    Private mShowRescanDialog As Boolean
    Private mShowIdsInControlsTab As Boolean
    Private mShowCheckBoxesInControlsTab As Boolean
    Private mShowDetailedProgress As Boolean
    Private mShowDebugMessages As Boolean

    Private mFlatPropertiesList As Boolean
    Private mLeaveDesignerWindowsOpen As Boolean
    Private mPropertiesDglForNewProjects As Boolean

    ''' <summary>
    ''' SaveToRegistry reads this field's Name, so it must not be Nothing when saving;
    ''' LoadFromRegistry always sets it.
    ''' </summary>
    Private mUiCulture As System.Globalization.CultureInfo
    ''' <summary>
    ''' Saved as its integer value, so the enum's numbering is part of the stored format.
    ''' </summary>
    Private mUiLanguageMode As enumStartupMode

    Public Sub New()
        ' Loading in the constructor means a new instance already reflects the saved settings or
        ' the defaults, with no separate setup call.
        LoadFromRegistry()
    End Sub

    ''' <summary>
    ''' Like every property below, the setter changes only the in-memory field; nothing reaches the
    ''' registry until SaveToRegistry.
    ''' </summary>
    Public Property LicenseOwner() As String
        Get
            Return mLicenseOwner
        End Get
        Set(ByVal Value As String)
            mLicenseOwner = Value
        End Set
    End Property

    Public Property LicenseKey() As String
        Get
            Return mLicenseKey
        End Get
        Set(ByVal Value As String)
            mLicenseKey = Value
        End Set
    End Property

    Public Property HelpFileName() As String
        Get
            Return mHelpFileName
        End Get
        Set(ByVal Value As String)
            mHelpFileName = Value
        End Set
    End Property

    Public Property PdbTemplate() As String
        Get
            Return mPdbTemplate
        End Get
        Set(ByVal Value As String)
            mPdbTemplate = Value
        End Set
    End Property

    Public Property VBMlStringTemplate() As String
        Get
            Return mVBMlStringTemplate
        End Get
        Set(ByVal Value As String)
            mVBMlStringTemplate = Value
        End Set
    End Property

    Public Property VBLangSelectTemplate() As String
        Get
            Return mVBLangSelectTemplate
        End Get
        Set(ByVal Value As String)
            mVBLangSelectTemplate = Value
        End Set
    End Property

    Public Property CSMlStringTemplate() As String
        Get
            Return mCSMlStringTemplate
        End Get
        Set(ByVal Value As String)
            mCSMlStringTemplate = Value
        End Set
    End Property

    Public Property CSLangSelectTemplate() As String
        Get
            Return mCSLangSelectTemplate
        End Get
        Set(ByVal Value As String)
            mCSLangSelectTemplate = Value
        End Set
    End Property

    Public Property CPPMlStringTemplate_cpp() As String
        Get
            Return mCPPMlStringTemplate_cpp
        End Get
        Set(ByVal Value As String)
            mCPPMlStringTemplate_cpp = Value
        End Set
    End Property

    Public Property CPPMlStringTemplate_h() As String
        Get
            Return mCPPMlStringTemplate_h
        End Get
        Set(ByVal Value As String)
            mCPPMlStringTemplate_h = Value
        End Set
    End Property
    Public Property CPPLangSelectTemplate_cpp() As String
        Get
            Return mCPPLangSelectTemplate_cpp
        End Get
        Set(ByVal Value As String)
            mCPPLangSelectTemplate_cpp = Value
        End Set
    End Property

    Public Property CPPLangSelectTemplate_h() As String
        Get
            Return mCPPLangSelectTemplate_h
        End Get
        Set(ByVal Value As String)
            mCPPLangSelectTemplate_h = Value
        End Set
    End Property

    Public Property CPPLangSelectTemplate_resx() As String
        Get
            Return mCPPLangSelectTemplate_resx
        End Get
        Set(ByVal Value As String)
            mCPPLangSelectTemplate_resx = Value
        End Set
    End Property

    Public Property SD_VBMlStringTemplate() As String
        Get
            Return mSD_VBMlStringTemplate
        End Get
        Set(ByVal Value As String)
            mSD_VBMlStringTemplate = Value
        End Set
    End Property

    Public Property SD_VBLangSelectTemplate() As String
        Get
            Return mSD_VBLangSelectTemplate
        End Get
        Set(ByVal Value As String)
            mSD_VBLangSelectTemplate = Value
        End Set
    End Property

    Public Property SD_CSMlStringTemplate() As String
        Get
            Return mSD_CSMlStringTemplate
        End Get
        Set(ByVal Value As String)
            mSD_CSMlStringTemplate = Value
        End Set
    End Property

    Public Property SD_CSLangSelectTemplate() As String
        Get
            Return mSD_CSLangSelectTemplate
        End Get
        Set(ByVal Value As String)
            mSD_CSLangSelectTemplate = Value
        End Set
    End Property

    Public Property ShowSelectDialog() As Boolean
        Get
            Return mShowSelectDialog
        End Get
        Set(ByVal Value As Boolean)
            mShowSelectDialog = Value
        End Set
    End Property

    Public Property ShowRescanDialog() As Boolean
        Get
            Return mShowRescanDialog
        End Get
        Set(ByVal Value As Boolean)
            mShowRescanDialog = Value
        End Set
    End Property

    Public Property ShowIdsInControlsTab() As Boolean
        Get
            Return mShowIdsInControlsTab
        End Get
        Set(ByVal Value As Boolean)
            mShowIdsInControlsTab = Value
        End Set
    End Property

    Public Property ShowCheckBoxesInControlsTab() As Boolean
        Get
            Return mShowCheckBoxesInControlsTab
        End Get
        Set(ByVal Value As Boolean)
            mShowCheckBoxesInControlsTab = Value
        End Set
    End Property

    Public Property ShowDetailedProgress() As Boolean
        Get
            Return mShowDetailedProgress
        End Get
        Set(ByVal Value As Boolean)
            mShowDetailedProgress = Value
        End Set
    End Property

    Public Property ShowDebugMessages() As Boolean
        Get
            Return mShowDebugMessages
        End Get
        Set(ByVal Value As Boolean)
            mShowDebugMessages = Value
        End Set
    End Property

    Public Property FlatPropertiesList() As Boolean
        Get
            Return mFlatPropertiesList
        End Get
        Set(ByVal Value As Boolean)
            mFlatPropertiesList = Value
        End Set
    End Property

    Public Property LeaveDesignerWindowsOpen() As Boolean
        Get
            Return mLeaveDesignerWindowsOpen
        End Get
        Set(ByVal Value As Boolean)
            mLeaveDesignerWindowsOpen = Value
        End Set
    End Property

    Public Property PropertiesDglForNewProjects() As Boolean
        Get
            Return mPropertiesDglForNewProjects
        End Get
        Set(ByVal Value As Boolean)
            mPropertiesDglForNewProjects = Value
        End Set
    End Property

    ''' <summary>
    ''' Any culture can be assigned, but only its Name is saved and the culture is rebuilt from that
    ''' name on the next load.
    ''' </summary>
    Public Property UiCulture() As System.Globalization.CultureInfo
        Get
            Return mUiCulture
        End Get
        Set(ByVal Value As System.Globalization.CultureInfo)
            mUiCulture = Value
        End Set
    End Property

    ''' <summary>
    ''' The members number 0, 1 and 2 in declaration order, and these numbers are what goes into the
    ''' registry; reordering or inserting members changes what values saved earlier mean.
    ''' </summary>
    Public Enum enumStartupMode
        UseDefaultCulture
        UseSavedCulture
        ShowDialog
    End Enum

    Public Property UiLanguageMode() As enumStartupMode
        Get
            Return mUiLanguageMode
        End Get
        Set(ByVal Value As enumStartupMode)
            mUiLanguageMode = Value
        End Set
    End Property

    Public Property VB2002MLRuntimeTemplate() As String
        Get
            Return mVB2002MLRuntimeTemplate
        End Get
        Set(ByVal Value As String)
            mVB2002MLRuntimeTemplate = Value
        End Set
    End Property

    Public Property CS2002MLRuntimeTemplate() As String
        Get
            Return mCS2002MLRuntimeTemplate
        End Get
        Set(ByVal Value As String)
            mCS2002MLRuntimeTemplate = Value
        End Set
    End Property

    Public Property VB2003MLRuntimeTemplate() As String
        Get
            Return mVB2003MLRuntimeTemplate
        End Get
        Set(ByVal Value As String)
            mVB2003MLRuntimeTemplate = Value
        End Set
    End Property

    Public Property CS2003MLRuntimeTemplate() As String
        Get
            Return mCS2003MLRuntimeTemplate
        End Get
        Set(ByVal Value As String)
            mCS2003MLRuntimeTemplate = Value
        End Set
    End Property

    ''' <summary>
    ''' Writes every field to the settings key. If a SetValue call throws, the values written before
    ''' it stay in the registry and the key is still closed.
    ''' </summary>
    Public Sub SaveToRegistry()
        Dim regkey As Microsoft.Win32.RegistryKey

        regkey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegKeySettings)
        ' RegistryKey.SetValue rejects Nothing, so every string property must hold a string,
        ' possibly empty, when saving; after LoadFromRegistry they all do.
        Try

        'Save my stuff
        regkey.SetValue("LicenseKey", mLicenseKey)
        regkey.SetValue("LicenseOwner", mLicenseOwner)

        regkey.SetValue("HelpFileName", mHelpFileName)
        regkey.SetValue("PdbTemplate", mPdbTemplate)
        regkey.SetValue("VB_MlStringTemplate", mVBMlStringTemplate)
        regkey.SetValue("VB_LangSelectTemplate", mVBLangSelectTemplate)
        regkey.SetValue("CS_MlStringTemplate", mCSMlStringTemplate)
        regkey.SetValue("CS_LangSelectTemplate", mCSLangSelectTemplate)

        ' The value names do not always follow the field names (mSD_VBMlStringTemplate is stored
        ' as "VB_SD_MlStringTemplate"). LoadFromRegistry must use the same names, or a setting
        ' saved here is not found and falls back to its default.
        regkey.SetValue("VB_SD_MlStringTemplate", mSD_VBMlStringTemplate)
        regkey.SetValue("VB_SD_LangSelectTemplate", mSD_VBLangSelectTemplate)
        regkey.SetValue("CS_SD_MlStringTemplate", mSD_CSMlStringTemplate)
        regkey.SetValue("CS_SD_LangSelectTemplate", mSD_CSLangSelectTemplate)

        regkey.SetValue("CPP_MlStringTemplate_cpp", mCPPMlStringTemplate_cpp)
        regkey.SetValue("CPP_MlStringTemplate_h", mCPPMlStringTemplate_h)
        regkey.SetValue("CPP_LangSelectTemplate_cpp", mCPPLangSelectTemplate_cpp)
        regkey.SetValue("CPP_LangSelectTemplate_h", mCPPLangSelectTemplate_h)
        regkey.SetValue("CPP_LangSelectTemplate_resx", mCPPLangSelectTemplate_resx)

        regkey.SetValue("VB_2002_MLRuntimeTemplate", mVB2002MLRuntimeTemplate)
        regkey.SetValue("CS_2002_MLRuntimeTemplate", mCS2002MLRuntimeTemplate)
        regkey.SetValue("VB_2003_MLRuntimeTemplate", mVB2003MLRuntimeTemplate)
        regkey.SetValue("CS_2003_MLRuntimeTemplate", mCS2003MLRuntimeTemplate)


        ' IIf turns each flag into the integer 1 or 0, stored as a number. On load, CBool maps 0
        ' to False and any other number to True, so True becomes 1 and comes back as True.
        regkey.SetValue("ShowSelectDialog", IIf(mShowSelectDialog, 1, 0))
        regkey.SetValue("ShowRescanDialog", IIf(mShowRescanDialog, 1, 0))
        regkey.SetValue("ShowIdsInControlsTab", IIf(mShowIdsInControlsTab, 1, 0))
        regkey.SetValue("ShowCheckBoxesInControlsTab", IIf(mShowCheckBoxesInControlsTab, 1, 0))
        regkey.SetValue("ShowDetailedProgress", IIf(mShowDetailedProgress, 1, 0))
        regkey.SetValue("ShowDebugMessages", IIf(mShowDebugMessages, 1, 0))

        regkey.SetValue("FlatPropertiesList", IIf(mFlatPropertiesList, 1, 0))
        regkey.SetValue("LeaveDesignerWindowsOpen", IIf(mLeaveDesignerWindowsOpen, 1, 0))
        regkey.SetValue("PropertiesDglForNewProjects", IIf(mPropertiesDglForNewProjects, 1, 0))

        ' The invariant culture's Name is an empty string, and LoadFromRegistry reads an empty
        ' name as "nothing saved". Saving the invariant culture therefore comes back as the
        ' thread's current UI culture.
        regkey.SetValue("UiLanguage", mUiCulture.Name)
        ' CInt stores the mode as a number; ShowDialog, for example, is saved as 2.
        regkey.SetValue("UiLanguageMode", CInt(mUiLanguageMode))
        Finally
            ' Runs whether or not a SetValue threw, so the key handle is always released.
            regkey.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the help path default first, then reads each value with a fallback that is used when
    ''' the value is missing. Defaults only apply to values that are absent; a stored value of the
    ''' wrong form goes through the CStr, CBool or CType conversion as it is.
    ''' </summary>
    Public Sub LoadFromRegistry()
        Dim regkey As Microsoft.Win32.RegistryKey

        Dim sMyFilePath As String
        Dim sMyDirPath As String

        ' Location is the path of the assembly running this code, so the default help file is
        ' looked up in the add-in's own folder.
        sMyFilePath = System.Reflection.Assembly.GetExecutingAssembly.Location
        sMyDirPath = System.IO.Path.GetDirectoryName(sMyFilePath)
        ' This provisional path is passed as the fallback to GetValue below, so a saved
        ' HelpFileName replaces it and a missing one keeps it.
        mHelpFileName = sMyDirPath & "\MLNET.chm"

        Dim sLanguageCode As String

        ' CreateSubKey rather than OpenSubKey means a missing key is created instead of returning
        ' Nothing, so the GetValue calls below always have a key to read from.
        regkey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegKeySettings)
        Try

        mLicenseKey = CStr(regkey.GetValue("LicenseKey", ""))
        mLicenseOwner = CStr(regkey.GetValue("LicenseOwner", ""))

        mHelpFileName = CStr(regkey.GetValue("HelpFileName", mHelpFileName))
        mPdbTemplate = CStr(regkey.GetValue("PdbTemplate", ""))
        mVBMlStringTemplate = CStr(regkey.GetValue("VB_MlStringTemplate", ""))
        mVBLangSelectTemplate = CStr(regkey.GetValue("VB_LangSelectTemplate", ""))
        mCSMlStringTemplate = CStr(regkey.GetValue("CS_MlStringTemplate", ""))
        mCSLangSelectTemplate = CStr(regkey.GetValue("CS_LangSelectTemplate", ""))

        mSD_VBMlStringTemplate = CStr(regkey.GetValue("VB_SD_MlStringTemplate", ""))
        mSD_VBLangSelectTemplate = CStr(regkey.GetValue("VB_SD_LangSelectTemplate", ""))
        mSD_CSMlStringTemplate = CStr(regkey.GetValue("CS_SD_MlStringTemplate", ""))
        mSD_CSLangSelectTemplate = CStr(regkey.GetValue("CS_SD_LangSelectTemplate", ""))

        mCPPMlStringTemplate_cpp = CStr(regkey.GetValue("CPP_MlStringTemplate_cpp", ""))
        mCPPMlStringTemplate_h = CStr(regkey.GetValue("CPP_MlStringTemplate_h", ""))
        mCPPLangSelectTemplate_cpp = CStr(regkey.GetValue("CPP_LangSelectTemplate_cpp", ""))
        mCPPLangSelectTemplate_h = CStr(regkey.GetValue("CPP_LangSelectTemplate_h", ""))
        mCPPLangSelectTemplate_resx = CStr(regkey.GetValue("CPP_LangSelectTemplate_resx", ""))

        mVB2002MLRuntimeTemplate = CStr(regkey.GetValue("VB_2002_MLRuntimeTemplate", ""))
        mCS2002MLRuntimeTemplate = CStr(regkey.GetValue("CS_2002_MLRuntimeTemplate", ""))
        mVB2003MLRuntimeTemplate = CStr(regkey.GetValue("VB_2003_MLRuntimeTemplate", ""))
        mCS2003MLRuntimeTemplate = CStr(regkey.GetValue("CS_2003_MLRuntimeTemplate", ""))

        ' First-run defaults: the select and rescan dialogs, control IDs and check boxes are
        ' shown; detailed progress, debug messages, the flat list, leaving designer windows open
        ' and the properties dialog for new projects are off.
        mShowSelectDialog = CBool(regkey.GetValue("ShowSelectDialog", True))
        mShowRescanDialog = CBool(regkey.GetValue("ShowRescanDialog", True))
        mShowIdsInControlsTab = CBool(regkey.GetValue("ShowIdsInControlsTab", True))
        mShowCheckBoxesInControlsTab = CBool(regkey.GetValue("ShowCheckBoxesInControlsTab", True))
        mShowDetailedProgress = CBool(regkey.GetValue("ShowDetailedProgress", False))
        mShowDebugMessages = CBool(regkey.GetValue("ShowDebugMessages", False))

        mFlatPropertiesList = CBool(regkey.GetValue("FlatPropertiesList", False))
        mLeaveDesignerWindowsOpen = CBool(regkey.GetValue("LeaveDesignerWindowsOpen", False))
        mPropertiesDglForNewProjects = CBool(regkey.GetValue("PropertiesDglForNewProjects", False))

        sLanguageCode = CStr(regkey.GetValue("UiLanguage", ""))
        ' A missing value defaults to ShowDialog; a stored number is cast back to enumStartupMode.
        mUiLanguageMode = CType(regkey.GetValue("UiLanguageMode", enumStartupMode.ShowDialog), enumStartupMode)

        ' An empty name means no language was saved, or the invariant culture was saved, and the
        ' thread's current UI culture is used. Otherwise CreateSpecificCulture rebuilds it; a
        ' neutral name such as "de" becomes a specific culture such as "de-DE". An unknown name
        ' throws, and the Finally below still closes the key.
        If sLanguageCode.Length = 0 Then
            mUiCulture = System.Threading.Thread.CurrentThread.CurrentUICulture
        Else
            mUiCulture = System.Globalization.CultureInfo.CreateSpecificCulture(sLanguageCode)
        End If
        Finally
            ' Closes the key on both normal exit and exception.
            regkey.Close()
        End Try
    End Sub
End Class
