' Wraps each culture with the grid columns it occupies, a per-language font and an OLE copy of
' that font. The font is stored under HKEY_CURRENT_USER by LCID. MyCultureInfoCollection is a
' typed list of these wrappers with lookups by LCID, culture name or grid column. It also has
' helpers that keep the Languages and GeneralTexts tables of an ADODB database in step with the
' list. InitFromDatabase builds the list from the Languages table, and AddToPdb and RemoveFromPdb
' change a table and the list together.
Imports SftTree
Imports ADODB
Imports Microsoft.Win32
Imports System.Globalization
Imports MultiLang.MLString
Imports stdole

Public Class MyCultureInfo
    Private Const RegLangFonts As String = "Software\Solritec\LanguageFonts"

    ''' <summary>
    ''' Shared by every instance, so changing it changes how ToString names all cultures at once.
    ''' </summary>
    Public Shared mNameMode As enumCultureName = enumCultureName.cnSystem
    Private DefaultFont As New Drawing.Font("MS Sans Serif", 8)
    Private mCultureInfo As CultureInfo
    Private mControlsColumn As Integer
    Private mSourceColumn As Integer
    Private mFont As Drawing.Font
    Private mOleFont As StdFont

    ''' <summary>
    ''' Columns start at -1, meaning not shown in either grid; the OLE font is built after the
    ''' stored font is loaded, so both describe the same font.
    ''' </summary>
    Public Sub New(ByVal ci As CultureInfo)
        mCultureInfo = ci
        mControlsColumn = -1
        mSourceColumn = -1
        mFont = DefaultFont
        GetStoredLanguageFont()
        mOleFont = OLECvt.ToOLEFont(mFont)

    End Sub

    Public Property CultureInfo() As CultureInfo
        Get
            Return mCultureInfo
        End Get
        Set(ByVal Value As CultureInfo)
            mCultureInfo = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' The invariant culture always shows the "(Default)" text, whatever the name mode.
        If mCultureInfo.Equals(CultureInfo.InvariantCulture) Then
            Return ml_string(356, "(Default)")
        Else
            ' For fr-FR, cnEnglish gives "French (France)", cnRfc1766 gives "fr-FR" and cnNative
            ' the name written in French.
            Select Case mNameMode
                Case enumCultureName.cnEnglish
                    Return mCultureInfo.EnglishName
                Case enumCultureName.cnSystem
                    Return mCultureInfo.DisplayName
                Case enumCultureName.cnRfc1766
                    Return mCultureInfo.Name
                Case enumCultureName.cnNative
                    Return mCultureInfo.NativeName
                Case Else
                    Return Nothing
            End Select
        End If
    End Function

    Public Enum enumCultureName
        cnSystem = 0
        cnEnglish = 1
        cnNative = 2
        cnRfc1766 = 3
    End Enum

    Public Property ControlsColumn() As Integer
        Get
            Return mControlsColumn
        End Get
        Set(ByVal Value As Integer)
            mControlsColumn = Value
        End Set
    End Property

    Public Property SourceColumn() As Integer
        Get
            Return mSourceColumn
        End Get
        Set(ByVal Value As Integer)
            mSourceColumn = Value
        End Set
    End Property

    Public Property Font() As Drawing.Font
        Get
            Return mFont
        End Get
        Set(ByVal FontValue As Drawing.Font)
            ' Setting a font refreshes the OLE copy and writes the font to the registry right
            ' away.
            mFont = FontValue
            mOleFont = OLECvt.ToOLEFont(mFont)
            StoreLanguageFont()
        End Set
    End Property


    Public ReadOnly Property OleFont() As StdFont
        Get
            Return mOleFont
        End Get
    End Property

    ''' <summary>
    ''' For LCID 1036, the font name is written to value "1036" and the size to "1036size"; the size
    ''' is converted to a whole number, so 8.25 is stored as 8.
    ''' </summary>
    Private Sub StoreLanguageFont()
        Dim LangKey As String = mCultureInfo.LCID
        Dim RegKey As RegistryKey = Registry.CurrentUser.CreateSubKey(RegLangFonts)
        RegKey.SetValue(LangKey, mFont.Name)
        Dim FontSize As Integer = mFont.Size
        RegKey.SetValue(LangKey & "size", FontSize)
        RegKey.Close()
    End Sub

    ''' <summary>
    ''' CreateSubKey opens the key, creating it when missing; if no font name is stored for this
    ''' LCID, the font already set is kept.
    ''' </summary>
    Private Function GetStoredLanguageFont()


        Dim LangKey As String = mCultureInfo.LCID
        Dim RegKey As RegistryKey = Registry.CurrentUser.CreateSubKey(RegLangFonts)
        Dim FontName As String = RegKey.GetValue(LangKey)

        If FontName IsNot Nothing Then

            Dim FontSize As Integer = 8
            Try
                ' A size that is missing or cannot be turned into an integer leaves the size at 8.
                FontSize = RegKey.GetValue(LangKey & "size", 8)
            Catch
            End Try

            mFont = New Drawing.Font(FontName, FontSize)

        End If
        RegKey.Close()

    End Function

End Class

Public Class MyCultureInfoCollection
    Inherits System.Collections.CollectionBase

    Public Sub New()
    End Sub
    Public Sub New(ByVal value As MyCultureInfoCollection)
        MyBase.New()
        Me.AddRange(value)
    End Sub
    Public Sub New(ByVal value As MyCultureInfo())
        MyBase.New()
        Me.AddRange(value)
    End Sub
    Default Public Property Item(ByVal index As Integer) As MyCultureInfo
        Get
            Return CType(Me.List(index), MyCultureInfo)
        End Get
        Set(ByVal Value As MyCultureInfo)
            Me.List(index) = Value
        End Set
    End Property

    Public Function Add(ByVal value As MyCultureInfo) As Integer
        Return (Me.List.Add(value))
    End Function
    Public Sub AddToPdb(ByVal value As MyCultureInfo, ByVal pdb As ADODB.Connection)
        Dim LCID As Integer = value.CultureInfo.LCID
        Dim DisplayName As String = value.CultureInfo.DisplayName
        ' Apostrophes are doubled so a name containing one stays inside the SQL string literal.
        Dim Xdn As String = Replace(DisplayName, "'", "''")
        Dim li As MyCultureInfo = GetByLCID(LCID)
        ' An LCID already in the list is skipped silently: no row is inserted and the list is
        ' unchanged, so the table and the list stay in step.
        If li Is Nothing Then
            pdb.Execute("INSERT INTO Languages ( LanguageID, LanguageName )" & _
                        "      VALUES ( " & LCID & ", '" & Xdn & "')")
            Me.Add(value)
        End If
    End Sub

    ''' <summary>
    ''' Returns the existing entry for the LCID, or creates and adds one, so repeated calls never
    ''' add duplicates.
    ''' </summary>
    Public Function AddLCID(ByVal LCID As Integer) As MyCultureInfo
        Dim retval As MyCultureInfo = GetByLCID(LCID)

        If retval Is Nothing Then
            Dim ci As CultureInfo = LcidToCulture(LCID)
            retval = New MyCultureInfo(ci)
            Me.Add(retval)
        End If

        Return retval

    End Function
    Public Function AddRfc1766Name(ByVal Rfc1766Name As String) As MyCultureInfo
        Dim retval As MyCultureInfo = GetByRfc1766Name(Rfc1766Name)

        If retval Is Nothing Then
            ' A culture name that CultureInfo does not recognise makes this constructor throw
            ' before anything is added.
            retval = New MyCultureInfo(New CultureInfo(Rfc1766Name))
            Me.Add(retval)
        End If

        Return retval
    End Function
    ''' <summary>
    ''' Linear search that returns the first entry with that LCID, or Nothing.
    ''' </summary>
    Public Function GetByLCID(ByVal LCID As Integer) As MyCultureInfo

        For Each lcie As MyCultureInfo In Me
            If lcie.CultureInfo.LCID = LCID Then Return lcie
        Next
        Return Nothing

    End Function
    Public Function GetByRfc1766Name(ByVal Rfc1766Name As String) As MyCultureInfo
        For Each lcie As MyCultureInfo In Me
            If lcie.CultureInfo.Name = Rfc1766Name Then Return lcie
        Next
    End Function

    Public Function ExistsByLCID(ByVal LCID As Integer) As Boolean
        For Each lcie As MyCultureInfo In Me
            If lcie.CultureInfo.LCID = LCID Then Return True
        Next
        Return False
    End Function
    Public Function ExistsByRfc1766Name(ByVal Rfc1766Name As String) As Boolean
        For Each lcie As MyCultureInfo In Me
            If lcie.CultureInfo.Name = Rfc1766Name Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Columns default to -1, so looking up -1 returns the first culture not assigned a column.
    ''' </summary>
    Public Function GetByControlsColumn(ByVal Column As Integer) As MyCultureInfo
        For Each lcie As MyCultureInfo In Me
            If lcie.ControlsColumn = Column Then Return lcie
        Next

        Return Nothing
    End Function

    Public Function GetBySourceColumn(ByVal Column As Integer) As MyCultureInfo
        For Each lcie As MyCultureInfo In Me
            If lcie.SourceColumn = Column Then Return lcie
        Next
        Return Nothing
    End Function

    Public Overloads Sub AddRange(ByVal value As MyCultureInfo())
        Dim i As Integer
        For i = 0 To value.Length - 1
            Me.Add(value(i))
        Next i
    End Sub

    ' Interassembly AddRange. Use the other one instead
    Public Overloads Sub AddRange(ByVal value As MyCultureInfoCollection)
        Dim i As Integer
        For i = 0 To value.Count - 1
            Me.Add(value(i))
        Next i
    End Sub

    Public Function Contains(ByVal value As MyCultureInfo) As Boolean
        Return (Me.List.Contains(value))
    End Function
    Public Sub CopyTo(ByVal array As MyCultureInfo(), ByVal index As Integer)
        Me.List.CopyTo(array, index)
    End Sub
    Public Function IndexOf(ByVal value As MyCultureInfo) As Integer
        Return (Me.List.IndexOf(value))
    End Function
    Public Sub Insert(ByVal index As Integer, ByVal value As MyCultureInfo)
        Me.List.Insert(index, value)
    End Sub

    Public Function GetEnumerator() As MyCultureInfoEnumerator
        Return New MyCultureInfoEnumerator(Me)
    End Function

    Public Sub Remove(ByVal value As MyCultureInfo)
        Me.List.Remove(value)
    End Sub
    ''' <summary>
    ''' The language's text rows are deleted before its Languages row, so no text rows are left for
    ''' a language that is gone; the list entry is removed last.
    ''' </summary>
    Public Sub RemoveFromPdb(ByVal value As MyCultureInfo, ByVal pdb As ADODB.Connection)
        Dim LCID As Integer = value.CultureInfo.LCID
        pdb.Execute("DELETE FROM GeneralTexts WHERE LanguageID = " & LCID)
        pdb.Execute("DELETE FROM Languages WHERE LanguageID = " & LCID)
        Me.List.Remove(value)
    End Sub
    ''' <summary>
    ''' Wraps the list's own enumerator, adding a Current that returns MyCultureInfo.
    ''' </summary>
    Public Class MyCultureInfoEnumerator
        Implements System.Collections.IEnumerator

        Private baseEnumerator As System.Collections.IEnumerator
        Private temp As System.Collections.IEnumerable

        Public Sub New(ByVal mappings As MyCultureInfoCollection)
            Me.temp = mappings
            Me.baseEnumerator = temp.GetEnumerator
        End Sub

        Public ReadOnly Property Current() As MyCultureInfo
            Get
                Return CType(Me.baseEnumerator.Current, MyCultureInfo)
            End Get
        End Property

        Private ReadOnly Property IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                Return baseEnumerator.Current
            End Get
        End Property

        Public Function MoveNext() As Boolean
            Return baseEnumerator.MoveNext
        End Function

        Public Function IEnumerator_MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            Return baseEnumerator.MoveNext
        End Function

        Public Sub Reset()
            baseEnumerator.Reset()
        End Sub

        Public Sub IEnumerator_Reset() Implements System.Collections.IEnumerator.Reset
            baseEnumerator.Reset()
        End Sub
    End Class
    ''' <summary>
    ''' Each LanguageID goes through AddLCID, so repeated IDs in the table become one entry; the
    ''' recordset is closed even if adding one fails.
    ''' </summary>
    Public Sub InitFromDatabase(ByVal pdb As ADODB.Connection)
        ' read from database
        Dim Rs As ADODB.Recordset
        Rs = pdb.Execute("SELECT * FROM Languages")
        Try
            While Not Rs.EOF
                AddLCID(Rs.Fields("LanguageID").Value)
                Rs.MoveNext()
            End While
        Finally
            Rs.Close()
        End Try

    End Sub
End Class
