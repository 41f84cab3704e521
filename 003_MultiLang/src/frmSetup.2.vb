Option Strict Off
Option Explicit On 

Partial Public Class frmSetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters: InitializeComponent creates HelpProvider1 and the other controls, so the help
    ''' file and the language handler are set only after it has run.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Define namespace of copmiled help file.
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        ' Register LanguageChanged Event
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
        ' The smart-device tabs and the flat-list option get their captions only here.
        ml_UpdateControls()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; a call with disposing False
        ' leaves them alone.
        If disposing Then
            ' components may still be Nothing here, so it is checked before use.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs in both cases so the base form always frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
