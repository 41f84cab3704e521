' A multi-step wizard form whose fields keep the current step, licence and language state, an
' output pane, late-bound Excel application and workbook objects, and the worksheet choices used
' for import or export. The constructor builds the designer controls, then sizes the form, points
' its help provider at the add-in's help file and subscribes to language-change notifications.
' Disposal releases the designer's component container before the base form cleans up.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class frmExcel
#Region "Dim Area"
    Inherits System.Windows.Forms.Form


    Private CurrentStep As enumSteps ' needed for the different steps
    Private Response As DialogResult

    Private mIsLicensed As Boolean
    Private mLangAdded As Boolean

    Dim mOutputPane As EnvDTE.OutputWindowPane

    ' for excel import
    Private ExcelApp, ExcelWorkbook As Object
    Private NewFile As Boolean
    Private ComboString As String
    ''' <summary>
    ''' Starts as True, so the fallback applies unless other code turns it off.
    ''' </summary>
    Private ExportFallback As Boolean = True
    Private WorksheetsReadFromFile As String
    Private InitLanguageDone As Boolean

    Friend WithEvents btUseProjectName As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btStart As System.Windows.Forms.Button
    Friend WithEvents cboWorksheet As System.Windows.Forms.ComboBox
    Friend WithEvents lblSubTitle3 As System.Windows.Forms.Label
    Friend WithEvents lblSubTitle4 As System.Windows.Forms.Label
    Friend WithEvents btBrowse As System.Windows.Forms.Button
    Friend WithEvents txtFilename As System.Windows.Forms.TextBox
    Friend WithEvents lblTitle4 As System.Windows.Forms.Label
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents lblTitle3 As System.Windows.Forms.Label
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents spProgress As SmoothProgress
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents stLanguages As AxSftTree.AxSftTree
    Friend WithEvents ilForStWorksheet As System.Windows.Forms.ImageList
    Friend WithEvents lblTitle5 As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents dlgExcelFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btNext As System.Windows.Forms.Button
    Friend WithEvents lblSubTitle2 As System.Windows.Forms.Label
    Friend WithEvents btBack As System.Windows.Forms.Button
    Friend WithEvents lblTitle1 As System.Windows.Forms.Label
    Friend WithEvents btFinish As System.Windows.Forms.Button
    Friend WithEvents lblTitle2 As System.Windows.Forms.Label
    Friend WithEvents lblSubTitle1 As System.Windows.Forms.Label
    Friend WithEvents optImport As System.Windows.Forms.RadioButton
    Friend WithEvents optExport As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
#End Region

#Region " xfrmInterface Implementation"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent, because sizing needs the designer-created panels and
        ' buttons to already exist.
        AdjustFormSize()
        ' HelpProvider1 is created inside InitializeComponent, so this assignment would fail with
        ' a null reference if moved above that call.
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        ' After this, ml_UpdateControls is called each time the runtime raises LanguageChanged, so
        ' the form's captions can follow a language switch while it is open.
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' True only when called through Dispose, not from a finalizer, so managed components are
        ' released only in that case.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base form always frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

End Class
