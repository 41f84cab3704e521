' Declares the instance state of a Windows Forms UserControl partial class, with no methods in
' this part. The state covers designer-created toolbar buttons, combo boxes, tab pages, tree
' controls, image lists, a timer and a tooltip, plus EnvDTE solution, window and build event
' sources. It also holds ADODB recordsets, a source parser, regular expressions, delimiter
' characters and COM picture objects. Fields declared WithEvents can be the target of Handles
' clauses anywhere in the partial class, so assigning such a field attaches those handlers to the
' new object and detaches them from the old one.
#Region "Imports"

Imports ADODB
Imports System.Windows.Forms
Imports EnvDTE
Imports Microsoft.Win32
Imports System.Threading
Imports Microsoft.VisualBasic
Imports VSLangProj
Imports System.Text.RegularExpressions
Imports System.Drawing
Imports System.ComponentModel.Design
Imports System.ComponentModel

#End Region

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

#Region "Declarations/Properties"

#Region "Designer Members"

    ''' <summary>
    ''' Friend WithEvents fields are visible to the whole assembly, so any code there can replace a
    ''' control and thereby rebind its Handles-based event handlers.
    ''' </summary>
    Friend WithEvents tbSearchPrev As System.Windows.Forms.ToolBarButton
    Friend WithEvents Sep5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSearch As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddDialog As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbGotoLine As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbExcel As System.Windows.Forms.ToolBarButton
    Friend WithEvents Sep6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbHideHidden As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbCopy As System.Windows.Forms.ToolBarButton
    Friend WithEvents Sep4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents cboLangauges As System.Windows.Forms.ComboBox
    Friend WithEvents PlaceHolderStart As System.Windows.Forms.ToolBarButton
    Friend WithEvents ilHidden As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents PlaceHolderEnd As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ilCheckBoxes As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAllNeutral As System.Windows.Forms.ToolBarButton
    Friend WithEvents ActionTimer As System.Windows.Forms.Timer
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents tbPlusMinus As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbProjectProperties As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSetup As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbToolsMenu As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbHelpMenu As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Each EnvDTE event object is held in a field because handlers declared with Handles stay
    ''' attached only while the field references that object; setting the field to Nothing detaches
    ''' them.
    ''' </summary>
    Private WithEvents SolutionEv As EnvDTE.SolutionEvents
    Friend WithEvents sep3 As System.Windows.Forms.ToolBarButton
    Private WithEvents WindowEv As EnvDTE.WindowEvents
    Private WithEvents BuildEv As EnvDTE.BuildEvents
    ''' <summary>
    ''' The action list is also WithEvents, so its events reach this class only through whatever
    ''' object is currently assigned here.
    ''' </summary>
    Private WithEvents ActionList As clsActionList
    Friend WithEvents tbResources As System.Windows.Forms.ToolBarButton
    Friend WithEvents Sep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddLanguage As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbRefresh As System.Windows.Forms.ToolBarButton
    Friend WithEvents tpSource As System.Windows.Forms.TabPage
    Friend WithEvents tpControls As System.Windows.Forms.TabPage
    Friend WithEvents Tabber As System.Windows.Forms.TabControl
    Friend WithEvents stControls As AxSftTree.AxSftTree
    Friend WithEvents stSource As AxSftTree.AxSftTree
    Friend WithEvents ilComponentTypes As System.Windows.Forms.ImageList
    Friend WithEvents spProgress As SmoothProgress
    Friend WithEvents tbMain As System.Windows.Forms.ToolBar
    Friend WithEvents cboProjects As System.Windows.Forms.ComboBox
    Friend WithEvents ilToolbar As System.Windows.Forms.ImageList
    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents tbSearchNext As System.Windows.Forms.ToolBarButton
    Private components As System.ComponentModel.IContainer

#End Region

    Private oOutputPane As EnvDTE.OutputWindowPane
    ''' <summary>
    ''' Each recordset is Nothing until assigned, so any member reading it before then gets a
    ''' NullReferenceException.
    ''' </summary>
    Private rsProjProps As Recordset
    Private rsTexts As Recordset
    Private rsIDs As Recordset
    ''' <summary>
    ''' A CheckedListBox.CheckedItemCollection is a live view over its list box rather than a
    ''' snapshot, so its contents follow later check and uncheck changes.
    ''' </summary>
    Private SelectedLanguages As CheckedListBox.CheckedItemCollection

    'Tooltip in Cell
    Private MouseClickColumn As Integer
    ''' <summary>
    ''' Before any assignment, the integers read as 0, the Boolean as False and the Point as (0, 0),
    ''' so an unset click state is indistinguishable from a click at column 0, index 0.
    ''' </summary>
    Private MouseClickIndex As Integer
    Private MouseClickLang As MyCultureInfo
    Private MouseClickPoint As Point
    Private MouseClickMenuShown As Boolean

    'Icon for checkboxes on toolbar
    Private Bmp1716 As Bitmap
    Private Grap As Graphics

    'Parser
    Private Parser2 As clsSourceParser2
    ''' <summary>
    ''' Both arrays are declared without bounds and stay Nothing until ReDim or an assignment, so
    ''' reading Length or looping over them before then throws.
    ''' </summary>
    Private ControlsReinitArray() As ControlsNodeReinitInfo
    Private SourceReinitArray() As SourceNodeReinitInfo

    'Regex
    Private RegExStartWinRegion As Regex
    ''' <summary>
    ''' All four Regex fields are Nothing until constructed, so every match call needs them
    ''' initialised first.
    ''' </summary>
    Private RegExEndWinRegion As Regex
    Private RegExStartInitComp As Regex
    Private RegExEndInitComp As Regex

    'Compare begin
    Private CompareToResXMode As Boolean
    'Compare end

    Private iCCS As IComponentChangeService
    Private bInternalUpdate As Boolean

    ''' <summary>
    ''' IDesignerHost is the standard System.ComponentModel.Design service that exposes a designer's
    ''' root component and its contained components.
    ''' </summary>
    Private iActiveDesigner As IDesignerHost

    ''' <summary>
    ''' The Char arrays and the Brackets string start as Nothing and hold no delimiters until they
    ''' are filled.
    ''' </summary>
    Private DelimiterDot() As Char
    Private Brackets As String
    Private DelimiterBrackets() As Char

    'Buttons on toolbar
    Private mUIEnabled As Boolean
    ''' <summary>
    ''' These are COM OLE picture objects from the stdole interop assembly rather than
    ''' System.Drawing images, so they cannot be used where a Bitmap is expected without conversion.
    ''' </summary>
    Private mPicSun As stdole.StdPicture
    Private mPicMoon As stdole.StdPicture
    Private mPicChecked As stdole.StdPicture
    Private mPicUnchecked As stdole.StdPicture
    Private mPicForm As stdole.StdPicture
    Private mPicControl As stdole.StdPicture
    Private mPicVerbatim As stdole.StdPicture
    Private mPicEscape As stdole.StdPicture

    'Filter
    Private mFilterService As clsFilterService

#End Region

End Class
