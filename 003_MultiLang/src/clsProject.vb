' Wraps one Visual Studio project together with its Access project database (a file ending in
' "_ml.mdb" that is part of the project), which holds string IDs, per-language texts, property
' mappings and named settings. The constructor records the project and picks its bracket
' characters from the project kind. The database then has to be opened with OpenExistingDatabase
' before any method that uses mPdbConnection or Pdb can work. The schema upgrades, the
' original-language setup and the bitmap cache all build on that open connection. The text and ID
' methods keep the GeneralIDs, GeneralTexts and Properties tables consistent and raise the Dirty
' flag whenever translatable content changes.
Option Strict Off
Option Explicit On

Imports ADOX

Friend Class clsProject

    ''' <summary>
    ''' The Visual Studio project this object stands for; ToString and Equals use its Name and
    ''' UniqueName.
    ''' </summary>
    Private mProj As EnvDTE.Project

    ''' <summary>
    ''' Full path of the project database; FindProjectDb fills it as a ByRef argument during
    ''' OpenExistingDatabase.
    ''' </summary>
    Private mProjectDatabaseName As String
    ''' <summary>
    ''' True when the database file has the read-only file attribute; it selects the read-only
    ''' connect string.
    ''' </summary>
    Private mPdbReadOnly As Boolean

    ''' <summary>
    ''' The single shared ADO connection. Every attribute, text and schema method runs its SQL
    ''' through it, directly or through Pdb.
    ''' </summary>
    Private mPdbConnection As ADODB.Connection

    ''' <summary>
    ''' Backing value for Dirty. It is persisted in GeneralAttributes only when the property setter
    ''' changes it.
    ''' </summary>
    Private mDirty As Boolean
    Private mShowHiddenProperties As Boolean

    ''' <summary>
    ''' Set once in the constructor from the project kind and never changed afterwards.
    ''' </summary>
    Private mSmartDeviceProject As Boolean


    ''' <summary>
    ''' Opening and closing bracket characters chosen by project kind in the constructor;
    ''' mDelimiterBrackets holds the same two characters as an array.
    ''' </summary>
    Private mLeftBracket As Char
    Private mRightBracket As Char
    Private mDelimiterBrackets As Char()

    ''' <summary>
    ''' Languages loaded from the database by InitAttributes; new original languages are added
    ''' through it as well.
    ''' </summary>
    Private mLanguages As MyCultureInfoCollection

    ''' <summary>
    ''' Stays Nothing until CreateToolboxBitmapCache is called.
    ''' </summary>
    Private mBitmapCache As clsToolboxBitmapCache

    ''' <summary>
    ''' Original language of the project, resolved in InitAttributes; Nothing until then, or when no
    ''' language could be found or chosen.
    ''' </summary>
    Dim OriginalCulture As MyCultureInfo
    ''' <summary>
    ''' These three flags are loaded by InitAttributes from GeneralAttributes and stay False when
    ''' the attribute rows are missing.
    ''' </summary>
    Dim UseFontNameProperties As Boolean
    Dim UseFontSizeProperties As Boolean
    Dim UseNumericProperties As Boolean

    ''' <summary>
    ''' Default marker text; OpenExistingDatabase resets it to the same value before it tries to
    ''' load a stored override.
    ''' </summary>
    Private mMlHideString As String = "MLHIDE"

    ''' <summary>
    ''' Sets only the in-memory state. No database access happens here, so the connection is still
    ''' Nothing after construction.
    ''' </summary>
    Public Sub New(ByVal prj As EnvDTE.Project)
        mProj = prj
        mLanguages = New MyCultureInfoCollection
        ' The two kind GUIDs listed here also appear in the bracket selection below, one with
        ' round brackets and one with square brackets.
        Select Case prj.Kind
            Case "{20D4826A-C6FA-45db-90F4-C717570B9F32}", _
                 "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}"
                ' Smart Device projects VB + C#
                mSmartDeviceProject = True

            Case Else
                mSmartDeviceProject = False
        End Select

        ' Delimiter brackets
        Select Case prj.Kind
            ' The bracket choice is made on its own, separate from the smart-device flag. For
            ' example, a project of kind "{CB4CE8C6-...}" gets both mSmartDeviceProject = True and
            ' round brackets.
            Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", _
                "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}"
                ' VB
                mLeftBracket = "("c
                mRightBracket = ")"c
                mDelimiterBrackets = "()".ToCharArray

            Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{20D4826A-C6FA-45db-90F4-C717570B9F32}" ' C#
                mLeftBracket = "["c
                mRightBracket = "]"c
                mDelimiterBrackets = "[]".ToCharArray

            Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"
                ' C++
                mLeftBracket = "["c
                mRightBracket = "]"c
                mDelimiterBrackets = "[]".ToCharArray

            ' Any kind that is not listed falls back to round brackets.
            Case Else
                mLeftBracket = "("c
                mRightBracket = ")"c
                mDelimiterBrackets = "()".ToCharArray

        End Select

    End Sub

    Public ReadOnly Property Project() As EnvDTE.Project
        Get
            Project = mProj
        End Get
    End Property


    ReadOnly Property SmartDeviceProject() As Boolean
        Get
            SmartDeviceProject = mSmartDeviceProject
        End Get
    End Property


    ReadOnly Property PdbReadOnly() As Boolean
        Get
            PdbReadOnly = mPdbReadOnly
        End Get
    End Property

    Public ReadOnly Property Pdb() As ADODB.Connection
        Get
            Pdb = mPdbConnection
        End Get
    End Property

    Public ReadOnly Property Languages() As MyCultureInfoCollection
        Get
            Languages = mLanguages
        End Get
    End Property

    Public ReadOnly Property OriginalLanguage() As MyCultureInfo
        Get
            OriginalLanguage = OriginalCulture
        End Get
    End Property

    ''' <summary>
    ''' Returns -1 instead of failing when no original language is known, for example when the user
    ''' cancelled the language dialog in InitAttributes.
    ''' </summary>
    Public ReadOnly Property OriginalLanguageID() As Integer
        Get
            OriginalLanguageID = If(OriginalCulture Is Nothing, _
                -1, OriginalCulture.CultureInfo.LCID)
        End Get
    End Property

    ''' <summary>
    ''' The setter writes through to the database only on a real change, so setting True twice costs
    ''' one database write. This requires an open connection.
    ''' </summary>
    Public Property Dirty() As Boolean
        Get
            Dirty = mDirty
        End Get
        Set(ByVal Value As Boolean)
            If mDirty <> Value Then
                mDirty = Value
                SaveBoolAttribute("Dirty", mDirty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Persisted like Dirty. OpenExistingDatabase sets the default True and then overrides it from
    ''' the stored attribute.
    ''' </summary>
    Property ShowHiddenProperties() As Boolean
        Get
            ShowHiddenProperties = mShowHiddenProperties
        End Get
        Set(ByVal Value As Boolean)
            If mShowHiddenProperties <> Value Then
                mShowHiddenProperties = Value
                SaveBoolAttribute("ShowHiddenProperties", mShowHiddenProperties)
            End If
        End Set
    End Property

    ReadOnly Property ToolboxBitmaps() As clsToolboxBitmapCache
        Get
            ToolboxBitmaps = mBitmapCache
        End Get
    End Property


    ''' <summary>
    ''' Stored as a text attribute with NumValue 0. An unchanged value causes no write.
    ''' </summary>
    Property MlHideCommentString() As String
        Get
            MlHideCommentString = mMlHideString
        End Get
        Set(ByVal Value As String)
            If Value <> mMlHideString Then
                mMlHideString = Value
                SaveAttribute("MlHideCommentString", Value, 0)
            End If
        End Set
    End Property

    ReadOnly Property LeftBracket() As Char
        Get
            LeftBracket = mLeftBracket
        End Get
    End Property

    ReadOnly Property RightBracket() As Char
        Get
            RightBracket = mRightBracket
        End Get
    End Property

    ReadOnly Property DelimiterBrackets() As Char()
        Get
            DelimiterBrackets = mDelimiterBrackets
        End Get
    End Property


    ''' <summary>
    ''' Returns False without touching any connection when no "_ml.mdb" file is found in the
    ''' project. It also returns False, after showing a message, when the open fails. The defaults
    ''' below are assigned to the fields directly, not through the properties, so they are not
    ''' written back to the database.
    ''' </summary>
    Public Function OpenExistingDatabase() As Boolean

        Dim strCn As String
        Dim bResult As Boolean

        ' set defaults
        'Attribute is not necessarily present!
        mPdbReadOnly = False
        mDirty = False
        mShowHiddenProperties = True

        ' FindProjectDb overwrites mProjectDatabaseName with every physical file it checks. On a
        ' miss the field holds the last file it looked at.
        If FindProjectDb(mProjectDatabaseName) Then
            ' Only the file's ReadOnly attribute is checked here. A read-only file gets the
            ' read-only connect string, so no attempt is made to write to it.
            mPdbReadOnly = (IO.File.GetAttributes(mProjectDatabaseName) And IO.FileAttributes.ReadOnly) <> 0

            If mPdbReadOnly Then
                strCn = MakeReadOnlyConnectString(mProjectDatabaseName)
            Else
                strCn = MakeConnectString(mProjectDatabaseName)
            End If

            mPdbConnection = New ADODB.Connection

            Try
                mPdbConnection.Open(strCn)
                ' A client-side cursor is set right after opening. The later RecordCount = 0 and
                ' RecordCount > 1 checks on recordsets from this connection depend on accurate
                ' record counts.
                mPdbConnection.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                bResult = True
            Catch ex As Exception
                clsMessage.ShowMessage(MLString.ml_string(218, "Failed to open project Database") & vbNewLine & Err.Description, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try

            If bResult Then
                ' The duplicate-text cleanup and unique key are handled before any attribute is
                ' read. This runs on every successful open, but it only changes anything when the
                ' key is missing.
                CheckFor_UniqueLanguageString_Constraint()

                ' attributes
                GetBoolAttribute("Dirty", mDirty)

                ' we do not want the hidden properties usually
                GetBoolAttribute("ShowHiddenProperties", mShowHiddenProperties)

                ' The marker is reset before the lookup because GetTextAttribute leaves its ByRef
                ' argument untouched when there is no row. The default therefore survives a
                ' missing attribute.
                mMlHideString = "MLHIDE"
                GetTextAttribute("MlHideCommentString", mMlHideString)

            End If

        End If

        OpenExistingDatabase = bResult

    End Function

    ''' <summary>
    ''' Safe to call repeatedly. A State of 0 is the ADO closed state, so only an open connection
    ''' gets Close, and the field is cleared in both cases.
    ''' </summary>
    Public Sub CloseDatabase()
        If mPdbConnection IsNot Nothing Then
            If mPdbConnection.State <> 0 Then
                mPdbConnection.Close()
            End If
            mPdbConnection = Nothing
        End If
    End Sub

    Overrides Function ToString() As String
        ToString = mProj.Name
    End Function

    ''' <summary>
    ''' Accepts either another clsProject or a raw EnvDTE.Project and compares UniqueName in both
    ''' cases. The obj.UniqueName call binds late, which Option Strict Off allows.
    ''' </summary>
    Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim prj As clsProject

        If obj Is Nothing Then
            Equals = False
        ElseIf TypeOf obj Is clsProject Then
            prj = obj
            Equals = (mProj.UniqueName = prj.Project.UniqueName)
        ElseIf TypeOf obj Is EnvDTE.Project Then
            Equals = (mProj.UniqueName = obj.UniqueName)
        Else
            Equals = False
        End If
    End Function

    ''' <summary>
    ''' Upserts one row of GeneralAttributes keyed by Name. When no row matches, a new one is added;
    ''' otherwise the existing row's TextValue and NumValue are both overwritten. Single quotes in
    ''' Name are doubled so the name stays inside the SQL literal.
    ''' </summary>
    Public Sub SaveAttribute(ByVal Name As String, ByVal TextVal As String, ByVal NumVal As Integer)

        Dim rs As ADODB.Recordset

        rs = New ADODB.Recordset
        rs.Open("SELECT *  FROM GeneralAttributes WHERE Name = '" & Replace(Name, "'", "''") & "'", mPdbConnection, _
            ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If rs.RecordCount = 0 Then
            rs.AddNew()
            rs.Fields("Name").Value = Name
        End If

        rs.Fields("TextValue").Value = TextVal
        rs.Fields("NumValue").Value = NumVal
        rs.Update()

        rs.Close()
        rs = Nothing

    End Sub

    ''' <summary>
    ''' Returns False and leaves NumVal unchanged when the attribute row is missing. Callers depend
    ''' on this by putting their default into the ByRef variable first, as CheckDatabaseVersion does
    ''' with 0.
    ''' </summary>
    Public Function GetNumAttribute(ByVal Name As String, ByRef NumVal As Integer) As Boolean

        Dim rs As ADODB.Recordset

        rs = mPdbConnection.Execute("SELECT *  FROM GeneralAttributes WHERE Name = '" & Replace(Name, "'", "''") & "'")

        If rs.EOF Then
            GetNumAttribute = False
        Else
            GetNumAttribute = True
            NumVal = rs.Fields("NumValue").Value
        End If

        rs = Nothing

    End Function

    ''' <summary>
    ''' Same lookup as GetNumAttribute, but it reads the TextValue column; TextVal is untouched when
    ''' no row exists.
    ''' </summary>
    Public Function GetTextAttribute(ByVal Name As String, ByRef TextVal As String) As Boolean

        Dim rs As ADODB.Recordset

        rs = mPdbConnection.Execute("SELECT *  FROM GeneralAttributes WHERE Name = '" & Replace(Name, "'", "''") & "'")

        If rs.EOF Then
            GetTextAttribute = False
        Else
            GetTextAttribute = True
            TextVal = rs.Fields("TextValue").Value
        End If

        rs = Nothing

    End Function

    ''' <summary>
    ''' Stores the flag in both columns. For example, True is saved as TextValue "True" with
    ''' NumValue 1, and False as "False" with 0. GetBoolAttribute reads only the numeric column.
    ''' </summary>
    Public Sub SaveBoolAttribute(ByVal Name As String, ByVal BoolVal As Boolean)

        Dim rs As ADODB.Recordset

        rs = New ADODB.Recordset
        rs.Open("SELECT *  FROM GeneralAttributes WHERE Name = '" & Replace(Name, "'", "''") & "'", mPdbConnection, _
            ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If rs.RecordCount = 0 Then
            rs.AddNew()
            rs.Fields("Name").Value = Name
        End If

        rs.Fields("TextValue").Value = IIf(BoolVal, "True", "False")
        rs.Fields("NumValue").Value = IIf(BoolVal, 1, 0)

        rs.Update()

        rs.Close()
        rs = Nothing

    End Sub

    ''' <summary>
    ''' Any non-zero NumValue reads as True. For example, a stored 1 gives True and a stored 0 gives
    ''' False. A missing row returns False and keeps the caller's current value.
    ''' </summary>
    Public Function GetBoolAttribute(ByVal Name As String, ByRef BoolVal As Boolean) As Boolean

        Dim rs As ADODB.Recordset

        rs = mPdbConnection.Execute("SELECT *  FROM GeneralAttributes WHERE Name = '" & Replace(Name, "'", "''") & "'")

        If rs.EOF Then
            GetBoolAttribute = False
        Else
            GetBoolAttribute = True
            BoolVal = (rs.Fields("NumValue").Value <> 0)
        End If

        rs = Nothing

    End Function

    ''' <summary>
    ''' Needs the open connection and loads the language list first, because the stored
    ''' original-language LCID is resolved against that list. An LCID that is stored but no longer
    ''' in the list is treated like a missing one, and the user is asked again.
    ''' </summary>
    Public Sub InitAttributes()

        Dim bOk As Boolean
        Dim langid As Integer
        Dim dlg As frmOriginalLanguage
        Dim eResult As System.Windows.Forms.DialogResult
        Dim ciOriginal As MyCultureInfo
        Dim info As System.Globalization.CultureInfo


        mLanguages.InitFromDatabase(mPdbConnection)

        ' The OriginalLanguage attribute keeps the LCID in NumValue; its TextValue holds only the
        ' display name, for readability.
        bOk = GetNumAttribute("OriginalLanguage", langid)

        If bOk Then
            OriginalCulture = mLanguages.GetByLCID(langid)
            If OriginalCulture Is Nothing Then bOk = False
        End If

        ' When the dialog is not confirmed with OK, nothing is saved and OriginalCulture stays
        ' Nothing, so OriginalLanguageID reports -1.
        If Not bOk Then
            dlg = New frmOriginalLanguage
            eResult = dlg.ShowLangDialog(ciOriginal)
            If eResult = Windows.Forms.DialogResult.OK Then
                ' The chosen culture is added to the database's language list before it is
                ' recorded as the original language. A later InitAttributes can then find it again
                ' through GetByLCID.
                mLanguages.AddToPdb(ciOriginal, mPdbConnection)
                OriginalCulture = ciOriginal
                info = OriginalCulture.CultureInfo()
                SaveAttribute("OriginalLanguage", info.DisplayName, info.LCID)
                info = Nothing
            End If
        End If

        ' Each flag keeps its current value (False on first use) when its attribute row is absent.
        GetBoolAttribute("UseFontNameProperties", UseFontNameProperties)
        GetBoolAttribute("UseFontSizeProperties", UseFontSizeProperties)
        GetBoolAttribute("UseNumericProperties", UseNumericProperties)

    End Sub

    ''' <summary>
    ''' Inserts a new GeneralIDs row and returns the highest StringID afterwards, assuming the new
    ''' row received the largest ID. The escape flag is stored as 1 or 0 in SourceCodeString, and
    ''' DontTranslate starts at 0. Marks the project Dirty.
    ''' </summary>
    Public Function GetNewStringID(ByVal ContainsEscape As Boolean) As Integer

        Dim rs As ADODB.Recordset

        rs = New ADODB.Recordset
        Pdb.Execute("INSERT INTO GeneralIds (DontTranslate,SourceCodeString)" _
                    & "     VALUES (0," & Convert.ToInt32(ContainsEscape) & ")")

        rs = Pdb.Execute("Select Max(StringID) from generalids")

        GetNewStringID = rs.Fields(0).Value


        rs = Nothing
        Dirty = True

    End Function

    ''' <summary>
    ''' Upserts the Properties row for one component property. ResourceName and Selected = True are
    ''' set only when the row is created; an existing row keeps its values and only gets the new
    ''' StringID.
    ''' </summary>
    Public Sub StoreStringIdForProperty(ByVal CompName As String _
                , ByVal PropName As String, ByVal ResourceName As String, ByVal StringID As Integer)

        Dim rs As ADODB.Recordset

        rs = New ADODB.Recordset
        rs.Open("SELECT *  FROM Properties WHERE Component = '" & Replace(CompName, "'", "''") _
            & "'   AND Name = '" & Replace(PropName, "'", "''") & "'", Pdb, _
            ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If rs.RecordCount = 0 Then
            rs.AddNew()
            rs.Fields("Component").Value = CompName
            rs.Fields("Name").Value = PropName
            rs.Fields("ResourceName").Value = ResourceName
            rs.Fields("Selected").Value = True
        End If

        rs.Fields("StringID").Value = StringID

        rs.Update()

        rs.Close()
        rs = Nothing

    End Sub

    ''' <summary>
    ''' Creates a new string ID that carries the same escape flag and copies every language text of
    ''' the source ID to it. The source texts are read before the new ID exists, so the copy never
    ''' includes the new ID's own rows. The new ID is returned, and the project becomes Dirty
    ''' through GetNewStringID.
    ''' </summary>
    Public Function CloneStringId(ByVal StringID As Integer) As Integer

        Dim newStringId As Integer
        Dim bContainsEscape As Boolean

        Dim rsOrig, rsNew As ADODB.Recordset

        bContainsEscape = IdContainsEscape(StringID)

        rsOrig = Pdb.Execute("SELECT * FROM GeneralTexts WHERE StringId = " _
                             & CInt(StringID))

        newStringId = GetNewStringID(bContainsEscape)

        rsNew = New ADODB.Recordset

        ' The condition 1=2 opens an empty, updatable recordset on GeneralTexts that is used only
        ' for appending rows.
        rsNew.Open("SELECT * FROM GeneralTexts WHERE 1=2", Pdb, _
            ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Do Until rsOrig.EOF
            rsNew.AddNew()
            rsNew.Fields("StringID").Value = newStringId
            rsNew.Fields("LanguageID").Value = rsOrig.Fields("LanguageID").Value
            rsNew.Fields("LanguageText").Value = rsOrig.Fields("LanguageText").Value
            rsNew.Update()
            rsOrig.MoveNext()
        Loop

        rsNew = Nothing
        rsOrig = Nothing

        CloneStringId = newStringId

    End Function
    ''' <summary>
    ''' Upserts the text for one StringID and language. A new row is always written. An existing row
    ''' is rewritten only when the text differs. For example, storing "Hello" over a stored "Hello"
    ''' writes nothing and leaves Dirty alone, while "Hello" over "Hello " writes and sets Dirty
    ''' unless SetDirty is False.
    ''' </summary>
    Public Sub StoreText(ByVal StringID As Integer, ByVal LangId As Integer, ByVal Text As String _
                        , Optional ByVal SetDirty As Boolean = True)

        Dim rs As ADODB.Recordset
        Dim ExistingText As String
        Dim bExactMatch As Boolean

        rs = New ADODB.Recordset
        bExactMatch = False
        rs.Open("SELECT *  FROM GeneralTexts WHERE StringID = " & CInt(StringID) _
                & "   AND LanguageId = " & CInt(LangId), Pdb, _
            ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If rs.RecordCount = 0 Then
            rs.AddNew()
            rs.Fields("StringID").Value = StringID
            rs.Fields("LanguageID").Value = LangId
        Else
            ' try to find out whether the user clicked the un-do button
            ' of VB which would restore the original string
            ExistingText = rs.Fields("LanguageText").Value
            If ExistingText = Text Then
                ' the text was not changed all - not even the line feed convention
                bExactMatch = True
            End If
        End If


        If Not bExactMatch Then
            ' store the text
            rs.Fields("LanguageText").Value = Text
            rs.Update()
            If SetDirty Then
                Dirty = True
            End If
        End If

        rs.Close()
        rs = Nothing

    End Sub

    ''' <summary>
    ''' Deletes the text for one language of one ID, if there is one. Dirty is still set when no row
    ''' matched, unless SetDirty is False.
    ''' </summary>
    Public Sub DropText(ByVal StringID As Integer, ByVal LangId As Integer _
                        , Optional ByVal SetDirty As Boolean = True)

        Pdb.Execute("DELETE   FROM GeneralTexts WHERE StringID = " & CInt(StringID) _
                   & "   AND LanguageId = " & CInt(LangId))
        If SetDirty Then
            Dirty = True
        End If
    End Sub

    ''' <summary>
    ''' Looks for a project file named Stdafx.h (case-insensitive) and, if one is found, opens it in
    ''' the editor. An include line for the given header is appended at the end of that file unless
    ''' the header name already appears somewhere in it. When the file is missing, the user is only
    ''' told to add the include by hand.
    ''' </summary>
    Public Function IncludeMlHeaderFile(ByVal MLHeaderName As String)

        Dim MlHeaderItem As EnvDTE.ProjectItem
        Dim StartPoint, EndPoint As EnvDTE.EditPoint
        Dim AlreadyIncluded As Boolean
        Dim dummy1 As EnvDTE.TextRanges
        Dim dummy2 As EnvDTE.EditPoint


        MlHeaderItem = FindStdAfxH()
        If MlHeaderItem Is Nothing Then
            clsMessage.ShowMessage("The Multi-Language header file" _
                        & vbNewLine & MLHeaderName & vbNewLine _
                        & "has not been added to the project, because the Add-In" _
                        & vbNewLine & "could not find the file stdafx.h" & vbNewLine _
                        & vbNewLine & "You will have to add an include statement for this file.", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            oDte.ExecuteCommand("File.OpenFile """ & MlHeaderItem.FileNames(0) & """")
            ' The edit point is taken from the first code element of the file. EndPoint then moves
            ' to the start of the document, so the pattern search covers the whole file.
            StartPoint = MlHeaderItem.FileCodeModel.CodeElements.Item(1).StartPoint.CreateEditPoint
            EndPoint = StartPoint.CreateEditPoint
            EndPoint.StartOfDocument()
            ' The search looks for the bare header name, so any occurrence of the name counts as
            ' already included, not only an #include line.
            AlreadyIncluded = EndPoint.FindPattern(MLHeaderName, 0, dummy2, dummy1)
            If Not AlreadyIncluded Then
                ' Insert include line
                EndPoint.EndOfDocument()
                EndPoint.Insert(vbNewLine & "#include """ & MLHeaderName & """" & vbNewLine)
            End If
        End If

    End Function

    ''' <summary>
    ''' Reads the escape flag written by GetNewStringID. The StringID is expected to exist in
    ''' GeneralIDs; with no matching row, reading the field on an empty recordset raises an ADO
    ''' error.
    ''' </summary>
    Public Function IdContainsEscape(ByVal StringID As Integer) As Boolean

        Dim rs As ADODB.Recordset
        rs = Pdb.Execute("SELECT SourceCodeString FROM GeneralIDs WHERE StringID = " _
                         & StringID)

        IdContainsEscape = rs.Fields("SourceCodeString").Value
    End Function
    ''' <summary>
    ''' Replaces any earlier cache with a new one bound to the current connection, so it should be
    ''' called after the database has been opened.
    ''' </summary>
    Public Sub CreateToolboxBitmapCache()
        mBitmapCache = New clsToolboxBitmapCache(mPdbConnection)
    End Sub

    ''' <summary>
    ''' Runs every upgrade step above the stored version, in ascending order, and each step saves
    ''' its own new version number. For example, a stored version of 6 runs 6_to_7, 7_to_8 and
    ''' 8_to_9 and ends at 9. A missing attribute leaves DbVersion at 0, so all steps from 2_to_3
    ''' onward run.
    ''' </summary>
    Public Sub CheckDatabaseVersion()

        Dim DbVersion As Integer = 0
        GetNumAttribute("DatabaseVersion", DbVersion)
        If DbVersion < 3 Then
            ConvertDbFormat_2_to_3()
        End If
        If DbVersion < 4 Then
            ConvertDbFormat_3_to_4()
        End If
        If DbVersion < 5 Then
            ConvertDbFormat_4_to_5()
        End If
        If DbVersion < 6 Then
            ConvertDbFormat_5_to_6()
        End If
        If DbVersion < 7 Then
            ConvertDbFormat_6_to_7()
        End If
        If DbVersion < 8 Then
            ConvertDbFormat_7_to_8()
        End If
        If DbVersion < 9 Then
            ConvertDbFormat_8_to_9()
        End If

    End Sub

    ''' <summary>
    ''' Returns the first single-file physical project item whose path ends in "_ml.mdb", compared
    ''' in lower case. The items come from CurrentProject's project, not from mProj.
    ''' </summary>
    Private Function FindProjectDb(ByRef PdbName As String) As Boolean

        For Each ProjItem As EnvDTE.ProjectItem In New clsProjectItemArray(CurrentProject.Project)
            If ProjItem.Kind = EnvDTE.Constants.vsProjectItemKindPhysicalFile _
                    AndAlso ProjItem.FileCount = 1 Then
                PdbName = ProjItem.FileNames(0)
                If PdbName.ToLower.EndsWith("_ml.mdb") Then
                    Return True
                End If
            End If
        Next

        ' not found
        Return False

    End Function

    ''' <summary>
    ''' Finds Stdafx.h by file name alone, ignoring case. It returns Nothing when no single-file
    ''' physical item has that name.
    ''' </summary>
    Private Function FindStdAfxH() As EnvDTE.ProjectItem

        For Each ProjItem As EnvDTE.ProjectItem In New clsProjectItemArray(CurrentProject.Project)
            If ProjItem.Kind = EnvDTE.Constants.vsProjectItemKindPhysicalFile _
                    AndAlso ProjItem.FileCount = 1 Then
                If String.Compare(ProjItem.Name, "Stdafx.h", True) = 0 Then
                    Return ProjItem
                End If
            End If
        Next

        ' not found
        Return Nothing

    End Function

    ''' <summary>
    ''' Makes sure GeneralTexts has a unique key over two columns before adding the StringID plus
    ''' LanguageID key. Any existing two-column unique key counts, whatever its columns. Duplicate
    ''' rows are merged first, because the key could not be created while duplicates exist. If any
    ''' pair still has several distinct texts, the user is warned and the key is left out, so the
    ''' check repeats on the next open.
    ''' </summary>
    Private Sub CheckFor_UniqueLanguageString_Constraint()

        Dim bUniqueConstraintFound As Boolean
        Dim bDistinctTextsRemain As Boolean
        Dim cat As Catalog
        Dim k As Key
        Dim t As Table
        Dim rs, rs2 As ADODB.Recordset
        Dim ExistingText As String
        Dim LangID As Integer
        Dim StrID As Integer

        bUniqueConstraintFound = False
        bDistinctTextsRemain = False

        cat = New Catalog
        cat.ActiveConnection = mPdbConnection

        t = cat.Tables("GeneralTexts")

        For Each k In t.Keys
            If k.Columns.Count = 2 AndAlso k.Type = KeyTypeEnum.adKeyUnique Then
                bUniqueConstraintFound = True
            End If
        Next

        If Not bUniqueConstraintFound Then

            ' make sure that we do not have more than one text for the same language
            ' with the same stringid:
            rs = mPdbConnection.Execute( _
                "   SELECT StringID," & _
                "                       LanguageID," & _
                "                     Count(*) as CNT" & _
                "            FROM GeneralTexts" & _
                "           GROUP BY LanguageID, Stringid" & _
                "     HAVING COUNT(*) > 1" & _
                "           ORDER BY COUNT(*) DESC         ")

            ' Each result row is one StringID and LanguageID pair that occurs more than once, with
            ' the most frequent pairs first.
            Do Until rs.EOF
                ' pick one of the duplicates
                StrID = rs.Fields("StringID").Value
                LangID = rs.Fields("LanguageID").Value

                rs2 = mPdbConnection.Execute("SELECT DISTINCT LanguageText" & _
                        "   FROM GeneralTexts" & _
                        "  WHERE StringID = " & StrID _
                        & "   AND LanguageID = " & LangID)
                ' For example, take ID 7 in language 1 with texts "A", "A" and "B", where language
                ' 2 of ID 7 holds "B". The "B" row in language 1 is deleted because it duplicates
                ' the other language. Only "A" remains distinct, so the branch below collapses the
                ' pair to one "A" row. Texts are compared on their first 1024 characters.
                If rs2.RecordCount > 1 Then
                    ' many distinct texts for the same language with the same stringid
                    ' drop those which are identical to a text in another language
                    mPdbConnection.Execute("DELETE FROM GeneralTexts" & _
                            "  WHERE StringID = " & StrID _
                            & "   AND LanguageID = " & LangID _
                            & "   AND Left(LanguageText,1024) in" & _
                            "        ( SELECT Left(LanguageText,1024)" & _
                            "            FROM GeneralTexts" & _
                            "           WHERE StringID = " & StrID & _
                            "            AND LanguageID <> " & LangID & " )")
                    rs2 = mPdbConnection.Execute("SELECT DISTINCT LanguageText" & _
                            "   FROM GeneralTexts" & _
                            "  WHERE StringID = " & StrID _
                            & "   AND LanguageID = " & LangID)
                End If

                If rs2.RecordCount > 1 Then
                    clsMessage.ShowMessage(String.Format(MLString.ml_string(381, "Multiple distinct texts for StringID={0} and LanguageID={1}"), StrID, LangID), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    bDistinctTextsRemain = True
                ElseIf Not rs2.EOF Then
                    ExistingText = rs2.Fields("LanguageText").Value

                    ' get rid of them all
                    mPdbConnection.Execute("DELETE FROM GeneralTexts" & _
                        "  WHERE StringID = " & StrID _
                        & "   AND LanguageID = " & LangID)

                    ' and store a single copy
                    mPdbConnection.Execute("INSERT INTO GeneralTexts (StringID, LanguageID, LanguageText) " _
                        & "    VALUES (" & StrID & ", " _
                        & LangID & ", '" & Replace(ExistingText, "'", "''") & "' )")
                End If

                rs.MoveNext()
            Loop

            ' The key is added only when every duplicate pair was reduced to one text. The ADOX
            ' append adds the unique index on StringID and LanguageID to the live table.
            If Not bDistinctTextsRemain Then
                k = New Key
                With k
                    .Name = "UniqueLanguageString"
                    .Type = KeyTypeEnum.adKeyUnique

                    ' there may not be more than one text for a given language for
                    ' a given string Id
                    .Columns.Append("StringID")
                    .Columns.Append("LanguageID")
                End With
                t.Keys.Append(k)
            End If
        End If ' If Not bUniqueConstraintFound Then

    End Sub

    ''' <summary>
    ''' Creates the SourceScanResults table and then records version 3. Unlike the later steps, it
    ''' does not check whether the table already exists.
    ''' </summary>
    Private Sub ConvertDbFormat_2_to_3()
        Dim cat As ADOX.Catalog
        Dim t As ADOX.Table
        Dim c As ADOX.Column

        Debug.Print("Convert Database " & mProjectDatabaseName & " from Version 2 to Version 3")

        cat = New Catalog
        cat.ActiveConnection = mPdbConnection


        ' SourceScanResults
        t = New ADOX.Table
        t.Name = "SourceScanResults"

        c = New ADOX.Column
        With c
            .Name = "SourceScanID"
            .Type = DataTypeEnum.adInteger
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("AutoIncrement").Value = True
            .Properties("Description").Value = "Primary key for this table (for convenience - not really necessary)"
        End With
        t.Columns.Append(c)
        ' The primary key is declared on the auto-increment column right after that column is
        ' appended. The foreign key below ties StringID to GeneralIDs.StringID, while the column
        ' itself may be null for strings that have no ID.
        t.Keys.Append("PK_SourceScanID", KeyTypeEnum.adKeyPrimary, "SourceScanID")

        c = New ADOX.Column
        With c
            .Name = "ModuleName"
            .Type = DataTypeEnum.adVarWChar
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Properties("Description").Value = "Name of source code module"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "LineNumber"
            .Type = DataTypeEnum.adInteger
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Description").Value = "Line number in file"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "ColumnNumber"
            .Type = DataTypeEnum.adInteger
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Description").Value = "Column number"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "StringID"
            .Type = DataTypeEnum.adInteger
            .ParentCatalog = cat
            .Properties("Nullable").Value = True
            .Properties("Description").Value = "StringID associated with the text, if any"
        End With
        t.Columns.Append(c)
        t.Keys.Append("FK_EditHistory_GeneralIDs", KeyTypeEnum.adKeyForeign, "StringID", "GeneralIDs", "StringID")

        c = New ADOX.Column
        With c
            .Name = "OriginalText"
            .Type = DataTypeEnum.adLongVarWChar
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Jet OLEDB:Allow Zero Length").Value = True
            .Properties("Description").Value = "Original text string"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "IsHidden"
            .Type = DataTypeEnum.adBoolean
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Description").Value = "String is on a line marked as hidden (with MLHIDE)"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "IndexOnLine"
            .Type = DataTypeEnum.adInteger
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Description").Value = "Index of text string on line (assuming there may be multiple text strings on the same line)"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "StartOfStatement"
            .Type = DataTypeEnum.adInteger
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Description").Value = "Line number of first line of multiline statement (Visual Basic)"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "EndOfStatement"
            .Type = DataTypeEnum.adInteger
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Description").Value = "Line number of last line of multiline statement (Visual Basic)"
        End With
        t.Columns.Append(c)

        ' The table is created in the database only here. All the columns and keys above were
        ' built in memory until this append.
        cat.Tables.Append(t)

        t = Nothing
        cat = Nothing

        ' update version info
        SaveAttribute("DatabaseVersion", "3", 3)

    End Sub


    ''' <summary>
    ''' Adds the Selected column to Properties if it is missing. The Columns indexer throws for an
    ''' unknown name, and that exception is taken to mean "absent". Existing rows are set to True
    ''' explicitly, and version 4 is recorded either way.
    ''' </summary>
    Private Sub ConvertDbFormat_3_to_4()
        Dim cat As ADOX.Catalog
        Dim t As ADOX.Table
        Dim c As ADOX.Column

        cat = New Catalog
        cat.ActiveConnection = mPdbConnection

        t = cat.Tables("Properties")
        Try
            c = t.Columns("Selected")
        Catch
            c = Nothing
        End Try
        If c Is Nothing Then
            c = New ADOX.Column
            With c
                .Name = "Selected"
                .Type = DataTypeEnum.adBoolean
                .ParentCatalog = cat
                .Properties("Default").Value = "Yes"
                .Properties("Nullable").Value = False
                .Properties("Description").Value = "True if the property is to be translated."
            End With
            t.Columns.Append(c)
            mPdbConnection.Execute("UPDATE Properties SET Selected = True")
        End If

        c = Nothing
        t = Nothing
        cat = Nothing

        ' update version info
        SaveAttribute("DatabaseVersion", "4", 4)

    End Sub

    ''' <summary>
    ''' Adds IsVerbatim and ContainsEscape to SourceScanResults, each only if it is missing.
    ''' Existing rows are filled with False by an explicit update after each append, so no row is
    ''' left without a value.
    ''' </summary>
    Private Sub ConvertDbFormat_4_to_5()
        Dim cat As ADOX.Catalog
        Dim t As ADOX.Table
        Dim c As ADOX.Column

        Debug.Print("Convert Database " & mProjectDatabaseName & " from Version 4 to Version 5")

        cat = New Catalog
        cat.ActiveConnection = mPdbConnection

        t = cat.Tables("SourceScanResults")
        Try
            c = t.Columns("IsVerbatim")
        Catch
            c = Nothing
        End Try
        If c Is Nothing Then
            c = New ADOX.Column
            With c
                .Name = "IsVerbatim"
                .Type = DataTypeEnum.adBoolean
                .ParentCatalog = cat
                .Properties("Default").Value = "No"
                .Properties("Nullable").Value = False
                .Properties("Description").Value = "True for verbatim strings."
            End With
            t.Columns.Append(c)
            mPdbConnection.Execute("UPDATE SourceScanResults SET IsVerbatim = False")
        End If

        Try
            c = t.Columns("ContainsEscape")
        Catch
            c = Nothing
        End Try
        If c Is Nothing Then
            c = New ADOX.Column
            With c
                .Name = "ContainsEscape"
                .Type = DataTypeEnum.adBoolean
                .ParentCatalog = cat
                .Properties("Default").Value = "No"
                .Properties("Nullable").Value = False
                .Properties("Description").Value = "True for strings containing escape sequences."
            End With
            t.Columns.Append(c)
            mPdbConnection.Execute("UPDATE SourceScanResults SET ContainsEscape = False")
        End If

        c = Nothing
        t = Nothing
        cat = Nothing

        ' update version info
        SaveAttribute("DatabaseVersion", "5", 5)

    End Sub


    ''' <summary>
    ''' Rebuilds the SourceCodeString flag in GeneralIDs. Every flag is cleared first. Projects of
    ''' the same kind that gets round brackets in the constructor then skip the scan and keep all
    ''' flags at 0. In other projects an ID is flagged when a text contains an escape character and
    ''' the ID is neither used by a property nor linked to a verbatim scan result.
    ''' </summary>
    Private Sub ConvertDbFormat_5_to_6()

        Dim bContainsEscape As Boolean
        Dim rs As ADODB.Recordset
        Dim rstmp As ADODB.Recordset
        Dim ThisID As Integer
        Dim LastID As Integer
        Dim Text As String

        ' erase the bit field
        mPdbConnection.Execute("UPDATE GeneralIDs SET SourceCodeString = 0")

        ' not for VB projects
        If mProj.Kind <> "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}" Then
            ' Rows are ordered by StringID so that all texts of one ID come one after another.
            rs = mPdbConnection.Execute("SELECT * FROM GeneralTexts ORDER BY StringID")
            LastID = -1
            Do Until rs.EOF
                ThisID = rs.Fields("StringID").Value

                If ThisID <> LastID Then

                    ' LastID is set to the current ID only once a text with an escape character is
                    ' found. Later rows of that ID are then skipped, while an ID whose first text
                    ' has no escape keeps getting its other texts checked.
                    LastID = -1

                    Text = rs.Fields("LanguageText").Value

                    ' does the text contain escape sequences?
                    bContainsEscape = ContainsEscapeCharacter(Text)
                    If bContainsEscape Then
                        ' only strings which are not used for properties
                        rstmp = mPdbConnection.Execute("SELECT Count(*) AS Cnt FROM Properties WHERE StringID = " & ThisID)
                        If rstmp.Fields("Cnt").Value = 0 Then
                            ' if this is a verbatim string, we do not want to mark it
                            ' as containing escape sequences
                            rstmp = mPdbConnection.Execute("SELECT Count(*) AS Cnt FROM SourceScanResults WHERE IsVerbatim AND StringID = " & ThisID)
                            If rstmp.Fields("Cnt").Value = 0 Then
                                mPdbConnection.Execute("UPDATE GeneralIDs    SET SourceCodeString = 1 WHERE StringID = " & ThisID)
                            End If
                        End If
                        LastID = ThisID
                    End If
                End If

                rs.MoveNext()

            Loop


        End If ' If mProj.Kind <> "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}" Then

        ' update version info
        SaveAttribute("DatabaseVersion", "6", 6)


    End Sub

    ''' <summary>
    ''' Adds the nullable ResourceName column to Properties if it is missing. No backfill is done,
    ''' so existing rows get no value, and version 7 is recorded either way.
    ''' </summary>
    Private Sub ConvertDbFormat_6_to_7()
        Dim cat As ADOX.Catalog
        Dim t As ADOX.Table
        Dim c As ADOX.Column

        Debug.Print("Convert Database " & mProjectDatabaseName & " from Version 6 to Version 7")

        cat = New Catalog
        cat.ActiveConnection = mPdbConnection

        t = cat.Tables("Properties")
        Try
            c = t.Columns("ResourceName")
        Catch
            c = Nothing
        End Try
        If c Is Nothing Then
            c = New ADOX.Column
            With c
                .Name = "ResourceName"
                .Type = DataTypeEnum.adVarWChar
                .ParentCatalog = cat
                .Properties("Nullable").Value = True
                .Properties("Jet OLEDB:Allow Zero Length").Value = True
                .Properties("Description").Value = "Name of resource string"
            End With
            t.Columns.Append(c)
        End If

        c = Nothing
        t = Nothing
        cat = Nothing

        ' update version info
        SaveAttribute("DatabaseVersion", "7", 7)

    End Sub


    ''' <summary>
    ''' Adds the Hidden column to Properties if it is missing and sets it to 0 (False) on all
    ''' existing rows before recording version 8.
    ''' </summary>
    Private Sub ConvertDbFormat_7_to_8()
        Dim cat As ADOX.Catalog
        Dim t As ADOX.Table
        Dim c As ADOX.Column

        cat = New Catalog
        cat.ActiveConnection = mPdbConnection

        t = cat.Tables("Properties")
        Try
            c = t.Columns("Hidden")
        Catch
            c = Nothing
        End Try
        If c Is Nothing Then
            c = New ADOX.Column
            With c
                .Name = "Hidden"
                .Type = DataTypeEnum.adBoolean
                .ParentCatalog = cat
                .Properties("Default").Value = "No"
                .Properties("Nullable").Value = False
                .Properties("Description").Value = "True if the property is hidden."
            End With
            t.Columns.Append(c)
            mPdbConnection.Execute("UPDATE Properties SET Hidden = 0")
        End If

        c = Nothing
        t = Nothing
        cat = Nothing

        ' update version info
        SaveAttribute("DatabaseVersion", "8", 8)

    End Sub

    ''' <summary>
    ''' Creates two tables and then records version 9. ControlsScanResults has an auto-increment
    ''' primary key. ToolboxBitmapCache is keyed by ProgID and stores a binary bitmap per control.
    ''' Neither table is checked for existence before it is created.
    ''' </summary>
    Private Sub ConvertDbFormat_8_to_9()
        Dim cat As ADOX.Catalog
        Dim t As ADOX.Table
        Dim c As ADOX.Column

        cat = New Catalog
        cat.ActiveConnection = mPdbConnection


        ' ControlsScanResults
        t = New ADOX.Table
        t.Name = "ControlsScanResults"

        c = New ADOX.Column
        With c
            .Name = "ControlsScanID"
            .Type = DataTypeEnum.adInteger
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("AutoIncrement").Value = True
            .Properties("Description").Value = "Primary key for this table (for convenience - not really necessary)"
        End With
        t.Columns.Append(c)
        t.Keys.Append("PK_ControlsScanID", KeyTypeEnum.adKeyPrimary, "ControlsScanID")

        c = New ADOX.Column
        With c
            .Name = "Component"
            .Type = DataTypeEnum.adVarWChar
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Properties("Description").Value = "Name of the component (Form, UserControl, UserDocument)"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "FullName"
            .Type = DataTypeEnum.adVarWChar
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Jet OLEDB:Allow Zero Length").Value = True
            .Properties("Description").Value = "Full name of the property"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "ShortName"
            .Type = DataTypeEnum.adVarWChar
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Jet OLEDB:Allow Zero Length").Value = True
            .Properties("Description").Value = "Short name of the property"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "ClassName"
            .Type = DataTypeEnum.adVarWChar
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Jet OLEDB:Allow Zero Length").Value = True
            .Properties("Description").Value = "Class name of control"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "ProgID"
            .Type = DataTypeEnum.adVarWChar
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Jet OLEDB:Allow Zero Length").Value = True
            .Properties("Description").Value = "ProgID of control"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "OriginalText"
            .Type = DataTypeEnum.adLongVarWChar
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Jet OLEDB:Allow Zero Length").Value = True
            .Properties("Description").Value = "Original text string"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "SortKey"
            .Type = DataTypeEnum.adVarWChar
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Jet OLEDB:Allow Zero Length").Value = True
            .Properties("Description").Value = "Sorting key for siblings"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "NodeType"
            .Type = DataTypeEnum.adInteger
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Description").Value = "Node type in tree structure"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "Expanded"
            .Type = DataTypeEnum.adBoolean
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Description").Value = "Node is expanded"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "ItemLevel"
            .Type = DataTypeEnum.adInteger
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Description").Value = "Depth in tree stucture"
        End With
        t.Columns.Append(c)

        c = New ADOX.Column
        With c
            .Name = "ArrayIndexOrCount"
            .Type = DataTypeEnum.adInteger
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Description").Value = "Size of or index in string array"
        End With
        t.Columns.Append(c)

        cat.Tables.Append(t)

        t = New ADOX.Table
        t.Name = "ToolboxBitmapCache"

        c = New ADOX.Column
        With c
            .Name = "ProgID"
            .Type = DataTypeEnum.adVarWChar
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Properties("Description").Value = "ProgID of control"
        End With
        t.Columns.Append(c)

        ' ProgID is the primary key, so the cache can hold at most one bitmap per control ProgID.
        t.Keys.Append("PK_ProgID", KeyTypeEnum.adKeyPrimary, "ProgID")

        c = New ADOX.Column
        With c
            .Name = "ToolboxBitmap"
            .Type = DataTypeEnum.adLongVarBinary
            .ParentCatalog = cat
            .Properties("Nullable").Value = False
            .Properties("Description").Value = "Toolbox bitmap for control"
        End With
        t.Columns.Append(c)

        cat.Tables.Append(t)

        t = Nothing
        cat = Nothing

        ' update version info
        SaveAttribute("DatabaseVersion", "9", 9)

    End Sub

End Class
