' Registers and runs the add-in inside the development environment. OnConnection makes sure the
' add-in's named command and its Tools menu entry exist, then checks the stored license, logs on
' to the channel shared with other instances and shows the language selection dialog. It then
' creates the tool window that hosts ctlToolWindow. Exec and QueryStatus expose that single
' command, and OnDisconnection logs off and tears the window down. The environment object, the
' tool window and the license state are kept in members declared elsewhere and shared with the
' rest of the add-in; only the add-in instance and the hosted control are held here.
Imports Microsoft.Office.Core
Imports Extensibility
Imports System.Runtime.InteropServices
Imports System.IO
Imports EnvDTE
Imports AxSftTree
Imports SftTree
Imports MLUserControlHostLib
Imports ADODB
Imports Microsoft.Win32
Imports stdole
Imports System.Xml.XPath
Imports MultiLang.MLString
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.CodeDom
Imports System.CodeDom.Compiler
Imports Microsoft.VisualStudio.VCCodeModel
Imports SLib
Imports Microsoft.VisualBasic

''' <summary>The object for implementing an Add-in.</summary>
''' <seealso class='IDTExtensibility2' />
<Guid("8C60A4DF-07E6-4e08-BF19-E2024BE41D4F"), ProgId("MultiLangVS2002.Connect")> _
Public Class Connect

    Implements Extensibility.IDTExtensibility2
    Implements EnvDTE.IDTCommandTarget

    ''' <summary>
    ''' Add-in instance passed to OnConnection; it owns the named command and the tool window
    ''' created for it.
    ''' </summary>
    Dim oAddIn As EnvDTE.AddIn
    ''' <summary>
    ''' Hosted tool window control, set only once the tool window is created; Exec and
    ''' OnDisconnection call into it.
    ''' </summary>
    Dim controlToolWindow As ctlToolWindow


    Public Sub New()
    End Sub

    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
    End Sub

    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub

    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
    End Sub

    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection

        Try

            ' We are terminating, so make sure we log off from any other instances of VB
            TerminateAndLogOff()

            ' Log-off runs first, so it happens even when no tool window was ever created, such as
            ' after a UI-setup connection.
            If Not AddInToolWindow Is Nothing Then
                'Complete the add-in
                AddInToolWindow.Close(EnvDTE.vsSaveChanges.vsSaveChangesNo) 'close the tool window
                ' The control is told to terminate while it is still alive, then disposed, and
                ' both references are cleared so nothing keeps the closed window reachable.
                controlToolWindow.TermAddInWindow()
                controlToolWindow.Dispose()
                AddInToolWindow = Nothing 'make sure that all references to the tool window are destroyed
                controlToolWindow = Nothing 'make sure that all references to the tool window are destroyed
            End If

        Catch ex As System.Exception
            Dim ErrForm As New frmError
            ErrForm.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' Any exception during startup is caught at the end and shown in the error form, so a failed
    ''' connection leaves the add-in loaded without its window.
    ''' </summary>
    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As Extensibility.ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
        Dim comm As String
        Dim CommandBarControl As CommandBarControl
        Dim ToolsCommandBar As CommandBar
        Dim Cmd As EnvDTE.Command
        Dim CmdFound As Boolean
        Dim ToolsMenuFound As Boolean
        Dim myException As System.Exception
        Dim objTempWindow As Object
        Dim strToolWinGuid As String
        Dim slconnect As SelectLanguage
        Dim vFileInfo As FileVersionInfo
        Dim dlgEditor As frmLicenseEditor

        Try

            ' Stored in the shared environment reference that the rest of the add-in uses, not in
            ' a field of this class.
            oDte = application

            Me.oAddIn = addInInst

            'put Add-In on CommandBar
            Try
                ' With the ProgId on this class, the name becomes
                ' "MultiLangVS2002.Connect.ML2002", the exact string Exec and QueryStatus test
                ' for.
                comm = oAddIn.ProgID & ".ML2002"

                'chk for existing command
                Cmd = Nothing
                CmdFound = False
                For Each Cmd In oDte.Commands
                    If Cmd.Name = comm Then
                        CmdFound = True
                        Exit For
                    End If
                Next Cmd
                ' The command is only created when missing, so reconnecting does not register it
                ' twice.
                If Not CmdFound Then
                    'Add a command to the commands collection
                    Cmd = oDte.Commands.AddNamedCommand(Me.oAddIn, "ML2002", "Multi-Language Add-In (2002)", ml_string(219, "Activates the Multi-Language Add-In"), False, 1, Nothing, 3)
                End If

                'Add a control for the command to the tools menu...
                ToolsCommandBar = CType(oDte.CommandBars, Microsoft.Office.Core.CommandBars).Item("Tools")

                'chk for existing command
                ToolsMenuFound = False
                ' A menu control can only already exist if the command did, so the caption search
                ' is skipped for a new command; a found control is made visible again.
                If CmdFound Then
                    For Each CommandBarControl In ToolsCommandBar.Controls
                        If CommandBarControl.Caption = "Multi-Language Add-In (2002)" Then
                            ToolsMenuFound = True
                            CommandBarControl.Visible = True
                            Exit For
                        End If
                    Next
                End If

                ' The whole menu setup sits in a Try with an empty Catch, so a failure here still
                ' lets the rest of the connection run.
                If Not ToolsMenuFound Then
                    Cmd.AddControl(ToolsCommandBar)
                End If
            Catch myException
            End Try

            ' In UI-setup mode only the command and menu are prepared; licensing, dialogs and the
            ' tool window are skipped.
            If connectMode <> ext_ConnectMode.ext_cm_UISetup Then

                vFileInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
                ' The version string pads the parts, so major 2, minor 5, private part 37 gives
                ' "2.05.0037".
                VersionString = String.Format("{0}.{1:00}.{2:0000}", vFileInfo.FileMajorPart, vFileInfo.FileMinorPart, vFileInfo.FilePrivatePart)

                AddInSettings = New clsAddInSettings  'open/Create settings file for addin

                mLicensedOwner = AddInSettings.LicenseOwner
                ' A missing key counts as zero licenses, which leads to the unlicensed branch and
                ' the license editor.
                If AddInSettings.LicenseKey Is Nothing Then
                    mLicenseCount = 0
                Else
                    mLicenseCount = CalcLicenseCount(mLicensedOwner, UnformatKey(AddInSettings.LicenseKey))
                End If

                If mLicenseCount > 0 Then
                    IsLicensed = True
                    'initialize the LineUID used to communicate with other instances of VB
                    'and log onto the connection channel
                    InitializeAndLogOn(1261)
                Else
                    IsLicensed = False
                    Try
                        dlgEditor = New frmLicenseEditor
                        dlgEditor.ShowLicenseEditor()
                    Finally
                        ' Disposing in Finally releases the editor form even when showing it
                        ' throws.
                        dlgEditor.Dispose()
                        dlgEditor = Nothing
                    End Try
                End If

                ' The language selection dialog runs on every full connection, licensed or not,
                ' before the tool window appears.
                Try
                    slconnect = New SelectLanguage
                    slconnect.LoadSettingsAndShow(False)
                Finally
                    slconnect.Dispose()
                    slconnect = Nothing
                End Try

                'create tool window
                objTempWindow = Nothing
                strToolWinGuid = "{4C86F373-2C66-48b4-92AD-B84CB5E55B98}"
                ' The environment returns the host object through objTempWindow, which is why that
                ' variable is passed by reference here.
                AddInToolWindow = oDte.Windows.CreateToolWindow(Me.oAddIn, "MultiLang.MLUserControlHostCtl", "Multi-Language Support", strToolWinGuid, objTempWindow)

                If Not AddInToolWindow Is Nothing Then
                    AddInToolWindow.Visible = True

                    ' The returned host object is used through its interface so the managed
                    ' control can be loaded into it.
                    Dim MLATWHost As IMLUserControlHostCtl = objTempWindow

                    Dim ctlassembly As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
                    ' The control is loaded by type name from this same assembly's file;
                    ' InitAddInWindow then hands it the environment object.
                    controlToolWindow = MLATWHost.HostUserControl(ctlassembly.Location, "MultiLang.ctlToolWindow")
                    controlToolWindow.InitAddInWindow(oDte)

                End If
            End If


        Catch ex As System.Exception

            Dim ErrForm As New frmError
            ErrForm.ShowError(ex, "Unhandled error")

        End Try

    End Sub


    ''' <summary>
    ''' Only the default execute option for the add-in's own command is handled; any other call
    ''' returns with handled left False.
    ''' </summary>
    Public Sub Exec(ByVal cmdName As String, ByVal executeOption As EnvDTE.vsCommandExecOption, ByRef varIn As Object, ByRef varOut As Object, ByRef handled As Boolean) Implements EnvDTE.IDTCommandTarget.Exec

        Try

            handled = False
            If (executeOption = EnvDTE.vsCommandExecOption.vsCommandExecOptionDoDefault) Then
                Select Case cmdName
                    Case "MultiLangVS2002.Connect.ML2002"
                        'Make the controlToolWindow visible
                        AddInToolWindow.Visible = True 'step 1
                        controlToolWindow.SelectedViaAddInMenu() 'step 2
                        handled = True
                End Select
            End If


        Catch ex As System.Exception

            Dim ErrForm As New frmError
            ErrForm.ShowError(ex, "Unhandled error")

        End Try

    End Sub

    ''' <summary>
    ''' Status is only set when no text is requested, otherwise statusOption is returned as it came
    ''' in.
    ''' </summary>
    Public Sub QueryStatus(ByVal cmdName As String, ByVal neededText As EnvDTE.vsCommandStatusTextWanted, ByRef statusOption As EnvDTE.vsCommandStatus, ByRef commandText As Object) Implements EnvDTE.IDTCommandTarget.QueryStatus

        Try
            If (neededText = EnvDTE.vsCommandStatusTextWanted.vsCommandStatusTextWantedNone) Then
                Select Case cmdName
                    Case "MultiLangVS2002.Connect.ML2002"
                        ' Adding the two distinct flag values marks the command as both supported
                        ' and enabled.
                        statusOption = EnvDTE.vsCommandStatus.vsCommandStatusEnabled + EnvDTE.vsCommandStatus.vsCommandStatusSupported
                    Case Else
                        statusOption = EnvDTE.vsCommandStatus.vsCommandStatusUnsupported
                End Select
            End If


        Catch ex As System.Exception

            Dim ErrForm As New frmError
            ErrForm.ShowError(ex, "Unhandled error")

        End Try

    End Sub

End Class
