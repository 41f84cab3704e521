' Keeps the add-in's shared state in one module: the DTE automation object, settings, current
' project, tool window, and the search, copy and multiple-usage parameter records that other code
' fills and reads. GetOutputWindoWPane returns a named Output window pane, creating it when
' absent. OLECvt turns .NET images, fonts and colors into their OLE forms. The enums below give
' fixed integer codes for actions, tree cell areas, grid columns, copy and search choices and node
' kinds.
Imports EnvDTE

Module modGlobal
    ' -----------------
    ' Globale Variablen
    ' -----------------

    Public VersionString As String ' As MultiLang version

    ' --------------
    ' Globale Objekte
    ' --------------

    Public oDte As EnvDTE.DTE
    ''' <summary>
    ''' Like the other globals here, this starts as Nothing and must be assigned before any code
    ''' that reads it runs.
    ''' </summary>
    Public AddInSettings As clsAddInSettings
    Public CurrentProject As clsProject

    ' Holds a reference to our AddInToolWindow.
    Public AddInToolWindow As Window

    ' Suchparameter
    Public SearchInfo As typeSearchInfo
    ' Copy-Parameter
    Public CopyInfo As typeCopyInfo

    ' MultipleUsage-Parameter:
    Public MultiUseInfo As typeMultipleUsageInfo

    ' Array zum Sammeln der Controls innerhalb eines Forms oder Usercontrols
    ' 2-Column array:
    ' 1. Column is node-path
    ' 2. Column is ControlType
    Public ControlsInfoArray As ControlsNodeInfos

    ' Array zum Sammeln aller String-Ausdr√ºcke im SourceCode einer Datei
    ' √ºber Parsen des Dokumentes mit findPattern.
    ' 2-Column array:
    ' 1. Column is String-Ausdruck (inkl. Anf√ºhrungszeichen)
    ' 2. Column is Linenumber, in der der String-Ausdruck workommt
    Public SourceInfoArray As SourceNodeInfos


    ''' <summary>
    ''' Needs oDte to be set already. The Output window is found by its kind constant, and the pane
    ''' is looked up by name. When no pane has that name, the lookup throws and the Catch adds one,
    ''' so repeated calls with the same name reuse a single pane.
    ''' </summary>
    Public Function GetOutputWindoWPane(ByVal Name As String, Optional ByVal show As Boolean = True) As EnvDTE.OutputWindowPane
        Dim win As Window
        Dim ow As EnvDTE.OutputWindow
        Dim owp As OutputWindowPane

        win = oDte.Windows.Item(EnvDTE.Constants.vsWindowKindOutput)
        ' Passing False leaves the window's visibility as it is, but the pane is still activated
        ' below.
        If show Then win.Visible = True
        ow = win.Object
        Try
            owp = ow.OutputWindowPanes.Item(Name)
        Catch ex As Exception
            ' Nicht vorhanden
            owp = ow.OutputWindowPanes.Add(Name)
        End Try
        ' Activating the pane makes it the one shown in the Output window, so text written to it
        ' can be seen.
        owp.Activate()
        GetOutputWindoWPane = owp
    End Function

    ' ---------------------------
    ' For OLE-Conversion purposes we define our own OLECvt class
    ' --------------------------

    Public Class OLECvt
        Inherits System.Windows.Forms.AxHost

        ''' <summary>
        ''' AxHost has no parameterless constructor, so a constructor must pass one on; the Shared
        ''' helpers below are used without creating an instance.
        ''' </summary>
        Public Sub New()
            MyBase.New("")
        End Sub

        ''' <summary>
        ''' Hands the conversion to the OlePicture type in AxSftTree, which produces the stdole
        ''' picture expected by COM controls.
        ''' </summary>
        Shared Function ToOLEPic(ByVal i As System.Drawing.Image) As stdole.StdPicture
            Return New AxSftTree.OlePicture(i)
        End Function

        Shared Function ToOLEFont(ByVal f As System.Drawing.Font) As stdole.StdFont
            Return New AxSftTree.OleFont(f)
        End Function

        Shared Function ToOleColor(ByVal c As System.Drawing.Color) As UInt32
            ' ColorTranslator.ToOle returns a signed Integer; the And with a Long mask widens it
            ' and keeps the low 32 bits, so a negative value such as -1 becomes 4294967295, which
            ' fits UInt32 and lets CUInt succeed.
            Return CUInt(System.Drawing.ColorTranslator.ToOle(c) And &HFFFFFFFFL)
        End Function

    End Class


End Module

Public Enum enumActionType As Integer
    atOpenDesignerForPit = 0
    atSetDesignerLanguage = 1
    atExportProperties = 2
    atCompareProperties = 3
    atImportProperties = 4
    atCloseConditional = 5
    atSelectControl = 6
    atStartEdit = 7
    atIncrementProgress = 8
    atCheckComponentCount = 9
    atDelay50ms = 10
    atReOpenDesigner = 11
    atPreScanControls = 12
    atScanControlsSingleComponent = 13
    atPostScanControls = 14
    atLoadControlsCountTable = 15
    atSaveControlsCountTable = 16
    atScanSourceCode = 17
    atFromDbSourceCode = 18
    atHookFilterService = 19
    atUnhookFilterService = 20
    atQuickExportProperties = 21
    atSetLocalizableTrue = 22
End Enum

' The part of a tree cell that ItemClick reports: 10 is the cell picture (the check box).
Public Enum enumAreaType As Integer
    ''' <summary>
    ''' Several names share a value (0, 5 and 10), so they are aliases; comparing against any one of
    ''' them also matches the others.
    ''' </summary>
    AreaHideShowColumn = 0
    atIndexIndicator = 0
    atIndexArea = 4
    AreaTextCell = 5
    AreaSimpleTextColumn = 5
    AreaTextEditCell = 5
    atTextArea = 5
    atSectionText = 5
    AreaCheckboxLine = 10
    atCollapsedSection = 10
End Enum

''' <summary>
''' Zero-based column positions, read with scId and scText in the same order as enumSourceColumns.
''' </summary>
Public Enum enumControlsColumns As Integer
    ccName = 0
    ccClassName = 1
    ccId = 2
    ccText = 3
End Enum

Public Enum enumCopyScope As Integer
    csSingleText = 0
    csComponent = 1
    csProject = 2
End Enum

Public Enum enumCopySelect As Integer
    ctCurrentText = 0
    ctSelectedLang = 1
    ctResources = 2
    ctAllLanguages = 3
End Enum

Public Enum enumFormOrControl As Integer
    Form = 0
    Control = 1
    Neither = 2
End Enum

Public Enum enumMultipleUsage As Integer
    muSingleUse = 0
    muEverywhere = 1
    muHereOnly = 2
    muCancel = 3
End Enum

''' <summary>
''' Disabled kinds have their own values rather than a flag, so code that tests a node kind must
''' list the enabled and disabled values separately.
''' </summary>
Public Enum enumNodeType As Integer
    ntComponent = 0
    ntControl = 1
    ntChildObject = 2
    ntSimpleProperty = 3
    ntStringArrayObject = 4
    ntStringArrayElement = 5
    ntSourceCodeStringEnabled = 6
    ntSourceCodeStringDisabled = 7
    ntSimplePropertyDisabled = 8
    ntStringArrayElementDisabled = 9
    ntRootComponent = 10
    ntDummyParentOfHiddenItem = 11
End Enum

Public Enum enumProgrammingLanguage As Integer
    clVisualBasic = 0
    clCSharp = 1
    clCpp = 2
End Enum

Public Enum enumSearchLanguages As Integer
    slCurrentText = 0
    slSelectedLanguage = 1
    slAllLanguages = 2
    slAllLanguagesAndCurrentText = 3
End Enum

Public Enum enumSearchMode As Integer
    smControls = 0
    smSourceCode = 1
    smBoth = 2
End Enum

Public Enum enumSourceColumns As Integer
    scLocation = 0
    scId = 1
    scText = 2
End Enum

Public Enum enumStringType As Integer
    stOriginalString = 0
    stMlString = 1
End Enum

Public Enum enumTabNumbers As Integer
    tnControls = 0
    tnCode = 1
End Enum

''' <summary>
''' Valid marks whether the other fields hold a usable search. Because SearchHistory is a reference
''' type, copies of this structure share one history list.
''' </summary>
Public Structure typeSearchInfo
    Public Valid As Boolean
    Public SearchMode As enumSearchMode
    Public CaseSensitive As Boolean
    Public Forwards As Boolean
    Public MatchFullString As Boolean
    Public IgnoreAndSigns As Boolean
    Public SearchHidden As Boolean
    Public SearchText As String
    Public LanguageMode As enumSearchLanguages
    Public SearchLangId As Integer
    Public SearchHistory As ArrayList
End Structure

''' <summary>
''' Scope2 reuses enumSearchMode, so it chooses controls, source code or both, while Scope1 sets the
''' breadth from a single text to the whole project.
''' </summary>
Public Structure typeCopyInfo
    Public SourceSelect As enumCopySelect
    Public SourceLang As MyCultureInfo
    Public DestSelect As enumCopySelect
    Public DestLang As MyCultureInfo
    Public StringID As Integer
    Public CurrentTab As enumTabNumbers
    Public CurrentIndex As Integer
    Public ComponentName As String
    Public Scope1 As enumCopyScope
    Public Scope2 As enumSearchMode
End Structure

''' <summary>
''' StoredAction and ApplyToAll let one answer apply to later strings with several usages;
''' UsageCount holds how many usages were found.
''' </summary>
Public Structure typeMultipleUsageInfo
    Public Action As enumMultipleUsage
    Public StoredAction As enumMultipleUsage
    Public ApplyToAll As Boolean
    Public UsageCount As Integer
End Structure
