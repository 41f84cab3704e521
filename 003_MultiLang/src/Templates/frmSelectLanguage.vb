' frmSelectLanguage: lists the program's languages (the neutral one and each satellite folder beside
' the program); OK makes the selected one the UI culture and tells the forms through MLRuntime.
Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' frmSelectLanguage lists the program's languages and, on OK, makes the chosen one the UI culture.
''' </summary>
Public Class frmSelectLanguage
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' A subfolder of the program's folder counts as a language when it holds this assembly's
        ' satellite file, and its folder name becomes the culture name.
        Dim sat As String = Reflection.Assembly.GetExecutingAssembly().GetName().Name & ".resources.dll"
        ' The invariant culture is listed first and stands for the neutral resources built into
        ' the program itself.
        lstLanguages.Items.Add(CultureInfo.InvariantCulture)
        For Each d As String In Directory.GetDirectories(Application.StartupPath)
            If File.Exists(Path.Combine(d, sat)) Then lstLanguages.Items.Add(New CultureInfo(Path.GetFileName(d)))
        Next
        ' Preselects the running UI culture; if it isn't one of the listed cultures, no row is
        ' selected.
        lstLanguages.SelectedItem = Thread.CurrentThread.CurrentUICulture
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lstLanguages As System.Windows.Forms.ListBox
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lstLanguages = New System.Windows.Forms.ListBox
        Me.btOk = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lstLanguages
        '
        Me.lstLanguages.DisplayMember = "NativeName"
        Me.lstLanguages.Location = New System.Drawing.Point(10, 10)
        Me.lstLanguages.Name = "lstLanguages"
        Me.lstLanguages.Size = New System.Drawing.Size(240, 186)
        Me.lstLanguages.TabIndex = 0
        '
        'btOk
        '
        Me.btOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOk.Location = New System.Drawing.Point(94, 205)
        Me.btOk.Name = "btOk"
        Me.btOk.Size = New System.Drawing.Size(75, 23)
        Me.btOk.TabIndex = 1
        Me.btOk.Text = "OK"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(175, 205)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 2
        Me.btCancel.Text = "Cancel"
        '
        'frmSelectLanguage
        '
        Me.AcceptButton = Me.btOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(260, 240)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOk)
        Me.Controls.Add(Me.lstLanguages)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmSelectLanguage"
        Me.Text = "Select Language"
        Me.ResumeLayout(False)

    End Sub

#End Region

    ''' <summary>
    ''' btOk's DialogResult closes the dialog after this handler either way, so with no row selected
    ''' it closes without changing the culture.
    ''' </summary>
    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        If Not lstLanguages.SelectedItem Is Nothing Then
            Thread.CurrentThread.CurrentUICulture = CType(lstLanguages.SelectedItem, CultureInfo)
            ' The culture is set before broadcasting so the LanguageChanged handlers see the new
            ' one.
            MLRuntime.MLRuntime.BroadcastLanguageChanged()
        End If
    End Sub

End Class
