''' <summary>
''' The last-resort error dialog: shows an exception with its type, stack trace and inner
''' exceptions modally. It never throws, so it may be called from any handler or thread.
''' </summary>
Public Class frmError
    Inherits System.Windows.Forms.Form

    Public Sub ShowError(ByVal ex As Exception, ByVal title As String)
        Try
            Text = title
            Size = New Size(640, 400)
            StartPosition = FormStartPosition.CenterScreen
            Dim txt As New TextBox
            txt.Multiline = True
            txt.ReadOnly = True
            txt.ScrollBars = ScrollBars.Both
            txt.Dock = DockStyle.Fill
            txt.Text = ex.ToString()
            Dim btOk As New Button
            btOk.Text = "OK"
            btOk.DialogResult = DialogResult.OK
            btOk.Dock = DockStyle.Bottom
            Controls.Add(txt)
            Controls.Add(btOk)
            AcceptButton = btOk
            ShowDialog()
        Catch
        Finally
            Try
                Dispose()
            Catch
            End Try
        End Try
    End Sub
End Class
