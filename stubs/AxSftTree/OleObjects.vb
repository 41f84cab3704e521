' Stands in for OLE's picture and font objects (stdole.StdPicture and IPictureDisp, stdole.StdFont): they hold a System.Drawing Image or Font.
Imports System.Drawing

Namespace AxSftTree

    Public Class OlePicture
        Implements stdole.StdPicture, stdole.IPictureDisp

        Public ReadOnly Image As Image

        Public Sub New(ByVal img As Image)
            Image = img
        End Sub

        ''' <summary>
        ''' Every member of the OLE picture interface throws NotSupportedException in this stub,
        ''' where a real OLE picture reports its handle, size and type and draws itself; only the
        ''' wrapped Image is usable.
        ''' </summary>
        Private ReadOnly Property Handle As Integer Implements stdole.Picture.Handle, stdole.IPictureDisp.Handle
            Get
                Throw New NotSupportedException()
            End Get
        End Property
        Private ReadOnly Property Height As Integer Implements stdole.Picture.Height, stdole.IPictureDisp.Height
            Get
                Throw New NotSupportedException()
            End Get
        End Property
        Private ReadOnly Property Width As Integer Implements stdole.Picture.Width, stdole.IPictureDisp.Width
            Get
                Throw New NotSupportedException()
            End Get
        End Property
        Private ReadOnly Property Type As Short Implements stdole.Picture.Type, stdole.IPictureDisp.Type
            Get
                Throw New NotSupportedException()
            End Get
        End Property
        Private Property hPal As Integer Implements stdole.Picture.hPal, stdole.IPictureDisp.hPal
            Get
                Throw New NotSupportedException()
            End Get
            Set(ByVal value As Integer)
                Throw New NotSupportedException()
            End Set
        End Property
        Private Sub Render(ByVal hdc As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal cxSrc As Integer, ByVal cySrc As Integer, ByVal prcWBounds As IntPtr) Implements stdole.Picture.Render, stdole.IPictureDisp.Render
            Throw New NotSupportedException()
        End Sub
    End Class

    Public Class OleFont
        Implements stdole.StdFont

        Public ReadOnly Font As Font

        Public Sub New(ByVal f As Font)
            Font = f
        End Sub

        ''' <summary>
        ''' All font properties throw NotSupportedException here, where a real OLE font reports and
        ''' changes its name, size and styles; only the wrapped Font is usable.
        ''' </summary>
        Private Property Name As String Implements stdole.Font.Name
            Get
                Throw New NotSupportedException()
            End Get
            Set(ByVal value As String)
                Throw New NotSupportedException()
            End Set
        End Property
        Private Property Size As Decimal Implements stdole.Font.Size
            Get
                Throw New NotSupportedException()
            End Get
            Set(ByVal value As Decimal)
                Throw New NotSupportedException()
            End Set
        End Property
        Private Property Bold As Boolean Implements stdole.Font.Bold
            Get
                Throw New NotSupportedException()
            End Get
            Set(ByVal value As Boolean)
                Throw New NotSupportedException()
            End Set
        End Property
        Private Property Italic As Boolean Implements stdole.Font.Italic
            Get
                Throw New NotSupportedException()
            End Get
            Set(ByVal value As Boolean)
                Throw New NotSupportedException()
            End Set
        End Property
        Private Property Underline As Boolean Implements stdole.Font.Underline
            Get
                Throw New NotSupportedException()
            End Get
            Set(ByVal value As Boolean)
                Throw New NotSupportedException()
            End Set
        End Property
        Private Property Strikethrough As Boolean Implements stdole.Font.Strikethrough
            Get
                Throw New NotSupportedException()
            End Get
            Set(ByVal value As Boolean)
                Throw New NotSupportedException()
            End Set
        End Property
        Private Property Weight As Short Implements stdole.Font.Weight
            Get
                Throw New NotSupportedException()
            End Get
            Set(ByVal value As Short)
                Throw New NotSupportedException()
            End Set
        End Property
        Private Property Charset As Short Implements stdole.Font.Charset
            Get
                Throw New NotSupportedException()
            End Get
            Set(ByVal value As Short)
                Throw New NotSupportedException()
            End Set
        End Property
        ''' <summary>
        ''' Adding or removing a handler throws and raising the event does nothing, whereas a real
        ''' OLE font raises FontChanged when a property changes.
        ''' </summary>
        Private Custom Event FontChanged As stdole.FontEvents_FontChangedEventHandler Implements stdole.FontEvents_Event.FontChanged
            AddHandler(ByVal value As stdole.FontEvents_FontChangedEventHandler)
                Throw New NotSupportedException()
            End AddHandler
            RemoveHandler(ByVal value As stdole.FontEvents_FontChangedEventHandler)
                Throw New NotSupportedException()
            End RemoveHandler
            RaiseEvent(ByVal PropertyName As String)
            End RaiseEvent
        End Event
    End Class

End Namespace
