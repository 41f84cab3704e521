' Shows frmError for an exception that wraps another. A Windows Forms timer started beforehand
' finds the dialog among the open forms, records its title and its first control's text, and
' closes it. ShowError can then return, and the recorded text and the dialog's disposed state are
' checked.
Imports System.Windows.Forms

' The add-in's last-resort error dialog.
Public Class SharedPiecesTests

    <Fact>
    Public Sub ErrorDialogShowsTheExceptionUnderTheTitle()
        Dim Shown As String = Nothing
        ' A Windows Forms timer ticks on the UI thread, driven by the message loop that the shown
        ' dialog keeps running.
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    ' ToArray copies the open forms first, because closing a form
                                    ' changes Application.OpenForms during the loop.
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        If TypeOf f Is frmError Then
                                            Shown = f.Text & "|" & f.Controls(0).Text
                                            f.Close()
                                        End If
                                    Next
                                End Sub
        Closer.Start()
        Dim Dlg As New frmError
        Dlg.ShowError(New ApplicationException("outer", New InvalidOperationException("inner")), "Unhandled error")
        ' Disposing the timer after ShowError returns stops further ticks.
        Closer.Dispose()
        Assert.StartsWith("Unhandled error|System.ApplicationException: outer", Shown)
        ' The outer exception comes first and the inner one appears within the same text, as
        ' Exception.ToString writes nested exceptions.
        Assert.Contains("System.InvalidOperationException: inner", Shown)
        Assert.True(Dlg.IsDisposed)
    End Sub

End Class
