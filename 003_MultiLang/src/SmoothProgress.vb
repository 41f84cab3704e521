Option Strict Off
Option Explicit On 

''' <summary>
''' A painted bar whose Minimum is never above Maximum. Value is clamped into that range when set.
''' </summary>
Public Class SmoothProgress

    ' User Control to visually act as a progress bar without the flicker.
    ' Needs to redefine the Progress Bar meanings.

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub

#Region " Variable Declarations "

    Private iMinimum As Integer = 0
    Private iMaximum As Integer = 100
    Private iValue As Integer = 0
    Private clrBarColor As Color = SystemColors.Highlight

#End Region

#Region " Properties "

    <System.ComponentModel.BrowsableAttribute(True)> _
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            ' Setting the same text again skips the redraw and the message pump.
            If Value <> Me.Text Then
                'Assign the new text 
                MyBase.Text = Value

                'Tell the controls to redraw themselves 
                Me.Invalidate()

                'Free up the message queue 
                Application.DoEvents()
            End If

        End Set

    End Property

    Public Property Minimum() As Integer
        Get
            Return iMinimum
        End Get
        Set(ByVal Value As Integer)
            ' Raising Minimum above Maximum drags Maximum up with it, so Minimum never exceeds
            ' Maximum.
            If Value > iMaximum Then
                iMaximum = Value
            End If
            iMinimum = Value
            Me.Invalidate()
        End Set
    End Property

    Public Property Maximum() As Integer
        Get
            Return iMaximum
        End Get
        Set(ByVal Value As Integer)

            ' Lowering Maximum below Minimum drags Minimum down with it.
            If Value < iMinimum Then
                iMinimum = Value
            End If
            iMaximum = Value
            Me.Invalidate()
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return iValue
        End Get
        Set(ByVal Value As Integer)

            Dim iOldValue As Integer = iValue
            ' Out-of-range values are clamped. For example, with a range of 0 to 10 a value of 15
            ' is stored as 10.
            If Value < iMinimum Then
                iValue = iMinimum
            ElseIf Value > iMaximum Then
                iValue = iMaximum
            Else
                iValue = Value
            End If

            ' With an empty range nothing is invalidated and messages are not pumped. Paint then
            ' draws the bar full.
            If iMaximum > iMinimum Then
                Dim dblPctOld As Double, dblPctNew As Double
                Dim rectInvalid As Rectangle = Me.ClientRectangle
                dblPctOld = CDbl(iOldValue - iMinimum) / (iMaximum - iMinimum)
                dblPctNew = CDbl(iValue - iMinimum) / (iMaximum - iMinimum)
                ' Only the strip between the old and new positions is repainted. For example, a
                ' width of 200, a range of 0 to 10 and a move from 3 to 5 give X 60 and width 40,
                ' which is widened to 41 below.
                If iValue > iOldValue Then
                    'we are increasing the progress, so fill in from the old to the new
                    rectInvalid.X = Me.ClientRectangle.Width * dblPctOld
                    rectInvalid.Width = Me.ClientRectangle.Width * (dblPctNew - dblPctOld)
                Else
                    'we are decreasing the progress, so empty out from the new to the old
                    rectInvalid.X = Me.ClientRectangle.Width * dblPctNew
                    rectInvalid.Width = Me.ClientRectangle.Width * (dblPctOld - dblPctNew)
                End If

                'in case of rounding errors, widen the invalidated area by one pixel
                If rectInvalid.Width < Me.ClientRectangle.Width Then rectInvalid.Width += 1

                Me.Invalidate(rectInvalid)

                'reload every time the value changes as this would be likely to
                'happen in a long running procedure
                Application.DoEvents()
            End If
        End Set
    End Property

    Public Property ProgressBarColor() As Color
        Get
            Return clrBarColor
        End Get
        Set(ByVal Value As Color)
            clrBarColor = Value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region " Local Variables "
    ''' <summary>
    ''' The bar width is a fraction of the client width, so the whole control is redrawn on resize.
    ''' </summary>
    Private Sub SmoothProgress_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Invalidate()
    End Sub

#End Region

#Region " Procedures "

    Private Sub SmoothProgress_Paint(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.PaintEventArgs) _
                Handles MyBase.Paint

        Try

            'Get the graphics object 
            Dim objGraphics As Graphics = e.Graphics

            'Create the brush and rectangle for the progress bar 
            Dim objBrush As New SolidBrush(clrBarColor)
            Dim dblPct As Double = 1
            Dim intBorderWidth As Integer

            Dim rectBar As Rectangle = Me.ClientRectangle

            ' Bar width is the fraction of the range reached. For example, a width of 200 with a
            ' value of 3 in 0 to 10 gives 60 pixels.
            If iMaximum > iMinimum Then
                dblPct = CDbl(iValue - iMinimum) / (iMaximum - iMinimum)
            End If
            'adjust the dimensions to suit the percentage 
            rectBar.Width = rectBar.Width * dblPct


            'Draw the rectangle. Draw it. Draw it close. 
            objGraphics.FillRectangle(objBrush, rectBar)

            'draw a border line around the control
            intBorderWidth = Pens.White.Width

            ' Dark top and left edges with white bottom and right edges give a sunken border. The
            ' one-pixel pen width keeps the far edges inside the client area.
            objGraphics.DrawLine(Pens.DarkGray, New Point(Me.ClientRectangle.Left, Me.ClientRectangle.Top), New Point(Me.ClientRectangle.Width - intBorderWidth, Me.ClientRectangle.Top))
            objGraphics.DrawLine(Pens.DarkGray, New Point(Me.ClientRectangle.Left, Me.ClientRectangle.Top), New Point(Me.ClientRectangle.Left, Me.ClientRectangle.Height - intBorderWidth))
            objGraphics.DrawLine(Pens.White, New Point(Me.ClientRectangle.Left, Me.ClientRectangle.Height - intBorderWidth), New Point(Me.ClientRectangle.Width - intBorderWidth, Me.ClientRectangle.Height - intBorderWidth))
            objGraphics.DrawLine(Pens.White, New Point(Me.ClientRectangle.Width - intBorderWidth, Me.ClientRectangle.Top), New Point(Me.ClientRectangle.Width - intBorderWidth, Me.ClientRectangle.Height - intBorderWidth))

            Dim objFont As New Font("Arial", 8)
            Dim objTextBrush As New SolidBrush(Color.Black)

            'Get the position coordinates for the text 

            Dim objStringFormat As New StringFormat
            objStringFormat.Alignment = StringAlignment.Center
            objStringFormat.LineAlignment = StringAlignment.Center

            'Draw the text from the bar to the left side 

            objGraphics.DrawString(MyBase.Text, objFont, objTextBrush, Me.ClientRectangle.Width / 2, Me.ClientRectangle.Height / 2, objStringFormat)
            ' Clipping to the bar makes the white pass show only over the filled part, so the text
            ' stays readable on both sides of the bar's edge.
            objGraphics.SetClip(rectBar)
            objTextBrush.Color = Color.White
            'Draw the text again from the bar to the right side 
            objGraphics.DrawString(MyBase.Text, objFont, objTextBrush, Me.ClientRectangle.Width / 2, Me.ClientRectangle.Height / 2, objStringFormat)

            objStringFormat.Dispose()
            objTextBrush.Dispose()
            objFont.Dispose()
            objBrush.Dispose()
        Catch ex As Exception
            ' Paint errors go to the error form instead of propagating out of the paint handler.
            Dim frmE As New frmError
            frmE.ShowError(ex, "Unhandled error in SmoothProgress_Paint")
        End Try
    End Sub

    Private Sub ml_UpdateControls()

    End Sub

    Private Sub SmoothProgress_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        RemoveHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub


#End Region


End Class
