' Declares the controls of a Windows Forms setup dialog as fields: tab pages, labels, checkboxes,
' OK, Cancel and Help buttons, a file-open dialog, a help provider and several ctlFileName
' pickers, most paired with a label. Every control field is Friend WithEvents, so any code in the
' assembly can reach it and methods in this partial class can bind to its events with Handles
' clauses. No behaviour lives here; the fields are only storage that the class's other members
' create, place and read.
#Region "Imports statements"

Imports VSLangProj
Imports System.ComponentModel

#End Region

Partial Public Class frmSetup
    Inherits System.Windows.Forms.Form

#Region " Designer erstellter Code "

    ''' <summary>
    ''' Because these are WithEvents fields, assigning a new control to one detaches Handles-bound
    ''' handlers from the old instance and attaches them to the new one, so replace a control by
    ''' assignment, not by adding it to a container alone.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Templates As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Options As System.Windows.Forms.TabPage
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents dlgMdbFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblProjectDbTemplate As System.Windows.Forms.Label
    ''' <summary>
    ''' The ctlFileName fields come in pairs with their lbl fields; keep the pairing when adding a
    ''' template so the label and picker stay matched by name.
    ''' </summary>
    Friend WithEvents fnProjectDbTamplate As MultiLang.ctlFileName
    Friend WithEvents lblOnMenuSelection As System.Windows.Forms.Label
    Friend WithEvents cbShowRescanDialog As System.Windows.Forms.CheckBox
    Friend WithEvents cbShowSelectDialog As System.Windows.Forms.CheckBox
    Friend WithEvents cbShowIDsInControlsTab As System.Windows.Forms.CheckBox
    Friend WithEvents VBTemplates As System.Windows.Forms.TabPage
    Friend WithEvents CSTemplates As System.Windows.Forms.TabPage
    Friend WithEvents VBSDTemplates As System.Windows.Forms.TabPage
    Friend WithEvents CSSDTemplates As System.Windows.Forms.TabPage
    Friend WithEvents fnVBMlStringTemplate As MultiLang.ctlFileName
    Friend WithEvents cbFlatPropertiesList As System.Windows.Forms.CheckBox
    Friend WithEvents lblVBMlStringTemplate As System.Windows.Forms.Label
    Friend WithEvents fnVBLangSelectTemplate As MultiLang.ctlFileName
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents lblVBLangSelectTemplate As System.Windows.Forms.Label
    Friend WithEvents lblCSSDMlStringTemplate As System.Windows.Forms.Label
    Friend WithEvents fnCSLangSelectTemplate As MultiLang.ctlFileName
    Friend WithEvents lblCSLangSelectTemplate As System.Windows.Forms.Label
    Friend WithEvents lblVBCSLangSelectTemplate As System.Windows.Forms.Label
    Friend WithEvents fnCSMlStringTemplate As MultiLang.ctlFileName
    Friend WithEvents fnCSSDMlStringTemplate As MultiLang.ctlFileName
    Friend WithEvents lblCSMlStringTemplate As System.Windows.Forms.Label
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents fnVBSDLangSelectTemplate As MultiLang.ctlFileName
    Friend WithEvents fnVBSDMlStringTemplate As MultiLang.ctlFileName
    Friend WithEvents CppTemplates As System.Windows.Forms.TabPage
    Friend WithEvents fnCSSDLangSelectTemplate As MultiLang.ctlFileName
    Friend WithEvents lblCppMlStringTemplate As System.Windows.Forms.Label
    Friend WithEvents fnCppMlStringTemplate_cpp As MultiLang.ctlFileName
    ''' <summary>
    ''' This field holds a TabControl, not a Label, and is the only tab control declared in the
    ''' class.
    ''' </summary>
    Friend WithEvents lblCSSDLangSelectTemplate As System.Windows.Forms.TabControl
    Friend WithEvents fnCppMlStringTemplate_h As MultiLang.ctlFileName
    Friend WithEvents lbCpp As System.Windows.Forms.Label
    Friend WithEvents fnCppLangSelectTemplate_cpp As MultiLang.ctlFileName
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents fnCppLangSelectTemplate_h As MultiLang.ctlFileName
    Friend WithEvents cbDetailedProgress As System.Windows.Forms.CheckBox
    Friend WithEvents fnCppLangSelectTemplate_resx As MultiLang.ctlFileName
    Friend WithEvents lblVBSDMlStringTemplate As System.Windows.Forms.Label
    ''' <summary>
    ''' These fields use unqualified type names, which resolve to the same Label and ctlFileName
    ''' types as the fully qualified declarations above.
    ''' </summary>
    Friend WithEvents lblCS2002MlRuntimeProjTemplate As Label
    Friend WithEvents fnCS2002MlRuntimeProjTemplate As ctlFileName
    Friend WithEvents lblCS2003MlRuntimeProjTemplate As Label
    Friend WithEvents fnCS2003MlRuntimeProjTemplate As ctlFileName
    Friend WithEvents lblVB2002MlRuntimeProjTemplate As Label
    Friend WithEvents lblVB2003MlRuntimeProjTemplate As Label
    Friend WithEvents fnVB2003MlRuntimeProjTemplate As ctlFileName
    Friend WithEvents fnVB2002MlRuntimeProjTemplate As ctlFileName
    ''' <summary>
    ''' The option CheckBox fields carry no state of their own here; their Checked values are
    ''' whatever the class's other members set and read.
    ''' </summary>
    Friend WithEvents cbShowCheckBoxInControlTab As CheckBox
    Friend WithEvents cbNewProjectProperties As CheckBox
    Friend WithEvents cbLeaveWindowsOpen As CheckBox
    Friend WithEvents cbDebugMessages As CheckBox
    ''' <summary>
    ''' The only field that is Private and not WithEvents, so no Handles clause can bind to it and
    ''' code outside the class cannot reach it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#End Region

End Class
