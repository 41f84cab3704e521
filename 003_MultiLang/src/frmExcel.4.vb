' Drives part of a five-step Excel import/export wizard: per-row language checkboxes in a tree
' control, naming the worksheet after the current project, enabling the Next button, and localized
' captions. A row's checked state lives in its ItemDataTag and is mirrored by a checked or
' unchecked picture in column 0, so the two are always changed together. After any change that
' could affect the current step, btNext.Enabled is recomputed from OkToGotoNextStep. The event
' handlers here catch every exception and show it in an error form.
Partial Public Class frmExcel
    Inherits System.Windows.Forms.Form

    Private Sub ToggleLanguage(ByVal Index As Integer)
        With Me.stLanguages
            ' ItemDataTag is the row's checked flag; the column-0 picture is only its visible
            ' copy.
            If (.ItemDataTag(Index) = True) Then
                .ItemDataTag(Index) = False
                .CellPicture(Index, 0) = OLECvt.ToOLEPic(Me.ilForStWorksheet.Images(enumImages.imUnchecked))
            Else
                .ItemDataTag(Index) = True
                .CellPicture(Index, 0) = OLECvt.ToOLEPic(Me.ilForStWorksheet.Images(enumImages.imChecked))
            End If
        End With
        ' Recomputing here keeps Next in step with the selection for every caller that toggles a
        ' row.
        Me.btNext.Enabled = Me.OkToGotoNextStep()
    End Sub

    Private Sub stLanguages_KeyDownEvent(ByVal sender As Object, ByVal e As AxSftTree._DSftTreeEvents_KeyDownEvent) Handles stLanguages.KeyDownEvent
        Try
            With Me.stLanguages
                Dim Index As Integer = .ListIndex
                ' A ListIndex of -1 means no row is selected, so
                ' Space only toggles when a row has focus.
                If (Index <> -1 AndAlso e.keyCode = Keys.Space) Then
                    Me.ToggleLanguage(Index)
                End If
            End With
        Catch ex As Exception
            ' Shows the error in a dialog so the exception does not escape the tree control's key
            ' handler.
            Dim frm As New frmError()
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub btUseProjectName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btUseProjectName.Click
        Try
            ' Only fills the combo's text, so the user can still edit the worksheet name
            ' afterwards.
            Me.cboWorksheet.Text = CurrentProject.Project.Name
        Catch ex As Exception
            Dim frm As New frmError()
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub txtFilename_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFilename.TextChanged
        Try
            ' Editing the filename can make the file step valid or invalid, so Next is rechecked
            ' on every keystroke.
            Me.btNext.Enabled = Me.OkToGotoNextStep()
        Catch ex As Exception
            Dim frm As New frmError()
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub ml_UpdateControls()
        ' Each call passes a numeric id and a default English text; id 110 is shared by all five
        ' title labels.
        Me.Text = MLString.ml_string(65, "Multi-Language")
        Me.btBack.Text = MLString.ml_string(107, "<< Back")
        Me.btBrowse.Text = MLString.ml_string(113, "Browse")
        Me.btCancel.Text = MLString.ml_string(43, "Cancel")
        Me.btFinish.Text = MLString.ml_string(112, "Finish")
        Me.btHelp.Text = MLString.ml_string(44, "Help")
        Me.btNext.Text = MLString.ml_string(106, "Next >>")
        Me.btStart.Text = MLString.ml_string(119, "Start ??port")
        Me.btUseProjectName.Text = MLString.ml_string(116, "Use Project Name")
        Me.lblSubTitle1.Text = MLString.ml_string(111, "Select Import or Export")
        Me.lblSubTitle2.Text = MLString.ml_string(114, "Enter Filename")
        Me.lblSubTitle3.Text = MLString.ml_string(117, "Select Worksheet")
        Me.lblSubTitle4.Text = MLString.ml_string(115, "Select Languages")
        Me.lblTitle1.Text = MLString.ml_string(110, "Excel Import/Export")
        Me.lblTitle2.Text = MLString.ml_string(110, "Excel Import/Export")
        Me.lblTitle3.Text = MLString.ml_string(110, "Excel Import/Export")
        Me.lblTitle4.Text = MLString.ml_string(110, "Excel Import/Export")
        Me.lblTitle5.Text = MLString.ml_string(110, "Excel Import/Export")
        Me.optExport.Text = MLString.ml_string(108, "Export")
        Me.optImport.Text = MLString.ml_string(109, "Import")
    End Sub

    ''' <summary>
    ''' These values index ilForStWorksheet.Images, so their order must match the order of that
    ''' image list.
    ''' </summary>
    Private Enum enumImages As Integer
        imUnchecked = 0
        imChecked = 1
    End Enum

    Private Enum enumSteps As Integer
        stepDirection = 0
        stepFile = 1
        stepWorksheet = 2
        stepLanguages = 3
        stepProgress = 4
        ''' <summary>
        ''' stepFirst and stepLast alias the first and last steps; stepCount = stepLast - stepFirst
        ''' + 1 = 4 - 0 + 1 = 5.
        ''' </summary>
        stepFirst = 0
        stepLast = 4
        stepCount = 5
    End Enum

End Class
