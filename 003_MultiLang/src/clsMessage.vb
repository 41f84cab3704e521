''' <summary>
''' Message boxes under the add-in's caption.
''' </summary>
Public Class clsMessage
    Public Shared Function ShowMessage(ByVal Text As String, Optional ByVal Buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal Icon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult
        Return MessageBox.Show(Text, ml_string(65, "Multi-Language"), Buttons, Icon)
    End Function
End Class
