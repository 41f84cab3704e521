''' <summary>
''' A menu item that draws its image left of its text. Key tells the shared click handlers which
''' item was chosen.
''' </summary>
Public Class ImageMenuItem
    Inherits System.Windows.Forms.MenuItem

    Public Key As String
    Private mImage As Image

    Public Sub New(ByVal Text As String, ByVal Image As Image, ByVal OnClick As EventHandler, ByVal Shortcut As Shortcut)
        MyBase.New(Text, OnClick, Shortcut)
        mImage = Image
        OwnerDraw = True
    End Sub

    Protected Overrides Sub OnMeasureItem(ByVal e As MeasureItemEventArgs)
        Dim TextSize As SizeF = e.Graphics.MeasureString(Text, SystemInformation.MenuFont)
        e.ItemWidth = CInt(TextSize.Width) + 26
        e.ItemHeight = Math.Max(CInt(TextSize.Height), 16) + 4
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        e.DrawBackground()
        If Not mImage Is Nothing Then
            e.Graphics.DrawImage(mImage, e.Bounds.Left + 2, e.Bounds.Top + (e.Bounds.Height - 16) \ 2, 16, 16)
        End If
        Using TextBrush As New SolidBrush(e.ForeColor)
            e.Graphics.DrawString(Text, SystemInformation.MenuFont, TextBrush, e.Bounds.Left + 22, e.Bounds.Top + 2)
        End Using
    End Sub
End Class
