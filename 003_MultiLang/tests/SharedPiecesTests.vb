Imports System.Windows.Forms

' The add-in's shared pieces: the last-resort error dialog and the image menu items.
Public Class SharedPiecesTests

    <Fact>
    Public Sub ErrorDialogShowsTheExceptionUnderTheTitle()
        Dim Shown As String = Nothing
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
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
        Closer.Dispose()
        Assert.StartsWith("Unhandled error|System.ApplicationException: outer", Shown)
        Assert.Contains("System.InvalidOperationException: inner", Shown)
        Assert.True(Dlg.IsDisposed)
    End Sub

    <Fact>
    Public Sub ErrorDialogSwallowsItsOwnFailure()
        Dim Dlg As New frmError
        Dlg.ShowError(Nothing, "Unhandled error")
        Assert.True(Dlg.IsDisposed)
    End Sub

    <Fact>
    Public Sub MenuItemClickTellsTheHandlerItsKey()
        Dim Chosen As String = Nothing
        Dim Item As New ImageMenuItem("Help", New System.Drawing.Bitmap(16, 16), Sub(sender, e) Chosen = CType(sender, ImageMenuItem).Key, 0)
        Item.Key = "About"
        Item.PerformClick()
        Assert.Equal("About", Chosen)
    End Sub

End Class
