''' <summary>
''' Scans source through EnvDTE edit points, one logical line per Parse call, recording each string
''' literal and each ml_string, ml.ml_string or ML_STRING call as a SubStringInfo. Parse picks the
''' scanner for ParserLanguage. Each scanner resets the per-line state and moves the shared cursor
''' mEpCurrent through helper methods until the line ends, skipping comments and preprocessor lines.
''' A comment holding the hide marker marks the line hidden, and QuickSetHidden adds or removes that
''' marker using positions the last Parse saved. Since the cursor is the caller's own edit point,
''' each Parse leaves it on the next line, so repeated calls walk a document.
''' </summary>
Public Class clsSourceParser2

    ''' <summary>
    ''' Copy of the start point that stays fixed while the cursor moves. OriginalSourceLine is read
    ''' from it, and QuickSetHidden makes new points from it.
    ''' </summary>
    Private mEpStart As EnvDTE.EditPoint
    ''' <summary>
    ''' Scanning cursor shared by every helper. Parse sets it to the caller's edit point object
    ''' itself, not a copy, so every move here also moves the caller's point.
    ''' </summary>
    Private mEpCurrent As EnvDTE.EditPoint
    ''' <summary>
    ''' Each Extract…String call sets these two around the body it has just read, and they are
    ''' handed straight to a new SubStringInfo. Each call makes fresh points, so earlier entries
    ''' keep their own.
    ''' </summary>
    Private mEpStringStart As EnvDTE.EditPoint
    Private mEpStringEnd As EnvDTE.EditPoint
    Private mOriginalString As String
    ''' <summary>
    ''' Entries for the current line in the order found; cleared at the start of every Parse.
    ''' </summary>
    Private mSubStrings As New ArrayList
    Private mEnableLoadResString As Boolean
    Private mParserLanguage As enumProgrammingLanguage = enumProgrammingLanguage.clVisualBasic
    ''' <summary>
    ''' Set by Parse when any comment on the line contains mMlHideString anywhere in its text.
    ''' </summary>
    Private mIsHidden As Boolean
    Private mHasComment As Boolean
    ''' <summary>
    ''' Start of the line's comment, at the apostrophe or at the two slashes; Nothing when the line
    ''' has none. QuickSetHidden replaces or deletes from here to the end of the line.
    ''' </summary>
    Private mCommentPos As EnvDTE.EditPoint
    ''' <summary>
    ''' First and last editor lines covered by the last Parse. They differ when a continuation, a
    ''' block comment or a verbatim string carried scanning onward.
    ''' </summary>
    Private mStartLine As Integer
    Private mEndLine As Integer
    Private mMlHideString As String = "MLHIDE"
    ''' <summary>
    ''' Instance field initialisers run in declaration order, so these two see the default marker;
    ''' the MlHideString setter rebuilds them whenever the marker changes.
    ''' </summary>
    Private mMlHideStringVB As String = "'" & mMlHideString
    Private mMlHideStringC As String = "//" & mMlHideString

    ''' <summary>
    ''' Chooses which scanner Parse uses and which comment syntax QuickSetHidden writes, so set it
    ''' before calling Parse.
    ''' </summary>
    Public Property ParserLanguage() As enumProgrammingLanguage
        Get
            ParserLanguage = mParserLanguage
        End Get
        Set(ByVal NewValue As enumProgrammingLanguage)
            mParserLanguage = NewValue
        End Set
    End Property

    ''' <summary>
    ''' Default property, so parser(i) gives the i-th entry of the last Parse, zero-based; valid
    ''' indexes run from 0 to Parse's return value minus one.
    ''' </summary>
    Default Public ReadOnly Property SubString(ByVal Index As Integer) As SubStringInfo
        Get
            SubString = CType(mSubStrings.Item(Index), SubStringInfo)
        End Get
    End Property

    ''' <summary>
    ''' Setting this changes only the flag; QuickSetHidden is what changes the source.
    ''' </summary>
    Public Property IsHidden() As Boolean
        Get
            IsHidden = mIsHidden
        End Get
        Set(ByVal NewValue As Boolean)
            mIsHidden = NewValue
        End Set
    End Property

    ''' <summary>
    ''' Source text from the start point to where scanning stopped, including any continued lines.
    ''' </summary>
    Public ReadOnly Property OriginalSourceLine() As String
        Get
            OriginalSourceLine = mOriginalString
        End Get
    End Property

    Public ReadOnly Property StartLine() As Integer
        Get
            StartLine = mStartLine
        End Get
    End Property

    Public ReadOnly Property EndLine() As Integer
        Get
            EndLine = mEndLine
        End Get
    End Property

    Public Property MlHideString() As String
        Get
            MlHideString = mMlHideString
        End Get
        Set(ByVal Value As String)
            ' Both commented forms are rebuilt so the VB and C-style markers always match the new
            ' text.
            mMlHideString = Value
            mMlHideStringVB = "'" & mMlHideString
            mMlHideStringC = "//" & mMlHideString
        End Set
    End Property

    ''' <summary>
    ''' Returns the number of entries found. For a language value not listed below nothing is
    ''' scanned and the result is 0.
    ''' </summary>
    Public Function Parse(ByVal epStart As EnvDTE.EditPoint) As Integer
        Select Case mParserLanguage
            Case enumProgrammingLanguage.clVisualBasic
                Parse = ParseVB(epStart)
            Case enumProgrammingLanguage.clCSharp
                Parse = ParseCs(epStart)
            Case enumProgrammingLanguage.clCpp
                Parse = ParseCpp(epStart)
        End Select
    End Function

    ''' <summary>
    ''' Needs a prior Parse, since it relies on the start point, last line and comment position
    ''' Parse saved; it does nothing when the requested state already matches IsHidden.
    ''' </summary>
    Public Sub QuickSetHidden(ByVal NewHidden As Boolean)
        If NewHidden <> mIsHidden Then
            Dim epEndPos As EnvDTE.EditPoint

            epEndPos = mEpStart.CreateEditPoint
            ' The edited range always ends at the end of the last line the parse reached.
            epEndPos.MoveToLineAndOffset(mEndLine, 1)
            epEndPos.EndOfLine()
            If NewHidden Then
                ' An existing comment is replaced whole, from its first character to the line end,
                ' by the marker comment, so its former text is lost.
                If mHasComment Then
                    Select Case mParserLanguage
                        Case enumProgrammingLanguage.clVisualBasic
                            mCommentPos.ReplaceText(epEndPos, mMlHideStringVB, 0)
                        Case enumProgrammingLanguage.clCSharp, enumProgrammingLanguage.clCpp
                            mCommentPos.ReplaceText(epEndPos, mMlHideStringC, 0)
                    End Select
                Else
                    ' Without a comment, spaces are added until the point passes offset 70, so the
                    ' marker starts at offset 71; a line ending at offset 40 gets 31 spaces. A
                    ' line already past that gets the marker directly after its last character.
                    Do While epEndPos.LineCharOffset <= 70
                        epEndPos.Insert(" ")
                    Loop
                    Select Case mParserLanguage
                        Case enumProgrammingLanguage.clVisualBasic
                            epEndPos.Insert(mMlHideStringVB)
                        Case enumProgrammingLanguage.clCSharp, enumProgrammingLanguage.clCpp
                            epEndPos.Insert(mMlHideStringC)
                    End Select
                End If
            Else
                ' Unhiding deletes the whole comment from its start to the line end, not only the
                ' marker.
                mCommentPos.Delete(epEndPos)
            End If
        End If
    End Sub

    Private Function ParseCpp(ByVal epStart As EnvDTE.EditPoint) As Integer
        '------------------------------------------------------------
        'Am 20-05-2004 erstmals eingef?gt.
        '------------------------------------------------------------
        Dim Ch As Char
        Dim epNext As EnvDTE.EditPoint
        Dim CommentString As String

        mEpStart = epStart.CreateEditPoint
        ' Every per-line field is reset first, so the results describe only this call's line.
        mSubStrings.Clear()
        mIsHidden = False
        mHasComment = False
        mCommentPos = Nothing
        mStartLine = epStart.Line
        mEndLine = mStartLine
        mEpCurrent = epStart
        ' The loop stops at a line end, but a block comment search can cross lines first, so one
        ' call may cover several editor lines.
        Do While Not mEpCurrent.AtEndOfLine
            ' epNext records the position at the start of each step; it marks where a word or call
            ' begins and is compared with the cursor after the step.
            epNext = mEpCurrent.CreateEditPoint
            Ch = mEpCurrent.GetText(1)
            If Char.IsWhiteSpace(Ch) Then
                ' Skip white space.
            ElseIf Char.IsLetterOrDigit(Ch) Then
                'Identifier or keyword
                If epNext.AtStartOfLine OrElse Not Char.IsLetterOrDigit(epNext.GetText(-1)) Then
                    ' Reached only at the start of a word, as tested just above. Debug.WriteLine
                    ' calls are skipped whole, so their strings are never collected.
                    If CheckFunctionName("Debug.WriteLine") Then
                        GotoEndOfLine()
                    ElseIf CheckFunctionName("ML_STRING") Then
                        ' For ML_STRING(12, "text") the ID is 12. With no digits ExtractInteger
                        ' gives -1, the same value as no ID at all.
                        Dim StringId As Integer = -1
                        If CheckNextChar("(") Then
                            SkipWhiteSpace()
                            StringId = ExtractInteger()
                            SkipWhiteSpace()
                            If CheckNextChar(",") Then
                                Dim bIsSLiteral As Boolean
                                Dim bIsLLiteral As Boolean

                                SkipWhiteSpace()
                                ' Each prefix letter is consumed if present, so S"..." and L"..."
                                ' inside the call are both accepted.
                                bIsSLiteral = CheckNextChar("S")
                                bIsLLiteral = CheckNextChar("L")
                                If CheckNextChar("""") Then
                                    Dim Str As String
                                    Dim SubStrInfo As SubStringInfo

                                    Str = ExtractCString()
                                    SkipWhiteSpace()
                                    ' An entry is added only when the closing parenthesis follows
                                    ' the literal; otherwise nothing is recorded and scanning
                                    ' resumes where the cursor stopped.
                                    If CheckNextChar(")") Then
                                        SubStrInfo = New SubStringInfo(Str, mEpStringStart, mEpStringEnd, mParserLanguage)
                                        SubStrInfo.StringId = StringId
                                        SubStrInfo.IsSLiteral = bIsSLiteral
                                        SubStrInfo.IsLLiteral = bIsLLiteral
                                        ' Outer points run from the start of the name to just past
                                        ' the closing parenthesis, the range QuickInsertMlString
                                        ' later replaces.
                                        SubStrInfo.SetOuterPosStartEnd(epNext, mEpCurrent)
                                        SubStrInfo.StringType = enumStringType.stMlString
                                        mSubStrings.Add(SubStrInfo)
                                    End If
                                End If
                            End If
                        End If
                    ElseIf Ch = "S"c OrElse Ch = "L"c Then
                        ' A word starting with S or L and directly followed by a quote is a
                        ' prefixed literal, such as L"abc"; the two characters are skipped and the
                        ' body is read.
                        CommentString = mEpCurrent.GetText(2)
                        If CommentString = "S""" OrElse CommentString = "L""" Then
                            Dim Str As String
                            Dim SubStrInfo As SubStringInfo

                            mEpCurrent.CharRight(2)
                            Str = ExtractCString()
                            ' Plain prefixed literals get no outer points here; OuterEditPoint
                            ' derives them later from the prefix.
                            SubStrInfo = New SubStringInfo(Str, mEpStringStart, mEpStringEnd, mParserLanguage)
                            If CommentString = "S""" Then
                                SubStrInfo.IsSLiteral = True
                            Else
                                SubStrInfo.IsLLiteral = True
                            End If
                            mSubStrings.Add(SubStrInfo)
                        End If
                    End If
                End If
            Else
                Select Case Ch
                    Case ControlChars.Quote
                        Dim Str As String
                        Dim SubStrInfo As SubStringInfo

                        ' Step past the opening quote so the extractor starts on the first
                        ' character of the body.
                        mEpCurrent.CharRight(1)
                        Str = ExtractCString()
                        SubStrInfo = New SubStringInfo(Str, mEpStringStart, mEpStringEnd, mParserLanguage)
                        mSubStrings.Add(SubStrInfo)
                    Case "'"c
                        Dim TestStr As String

                        'Check for single quoted double quote or backslash.
                        TestStr = mEpCurrent.GetText(4)
                        ' For '\"' the cursor moves 3 to the closing quote, and for '"' it moves
                        ' 2, so a quote inside a character literal never opens a string.
                        If TestStr = "'\""'" Then
                            mEpCurrent.CharRight(3)
                        ElseIf TestStr.Substring(0, 3) = "'""'" Then
                            mEpCurrent.CharRight(2)
                        End If
                    Case "#"c
                        ' Preprocessor lines such as #include are skipped together with any string
                        ' they hold.
                        GotoEndOfLine()
                    Case "/"c
                        CommentString = mEpCurrent.GetText(2)
                        Select Case CommentString
                            Case "//"
                                Dim TestIndex As Integer
                                Dim Len As Integer
                                Dim RestLine As String

                                ' RestLine runs from the comment start to the line end: with
                                ' LineLength 30 and the cursor at offset 21 it takes 10
                                ' characters, offsets 21 to 30.
                                Len = mEpCurrent.LineLength
                                RestLine = mEpCurrent.GetText(Len - mEpCurrent.LineCharOffset + 1)
                                TestIndex = RestLine.IndexOf(mMlHideString)
                                ' The marker may appear anywhere in the comment, and the comment
                                ' start is kept for QuickSetHidden.
                                mIsHidden = TestIndex <> -1
                                mHasComment = True
                                mCommentPos = mEpCurrent.CreateEditPoint

                                GotoEndOfLine()
                            Case "/*"
                                mEpCurrent.CharRight(2)
                                ' The search goes on over later lines, so a block comment may end
                                ' on another line; the two steps after it pass the closing marker.
                                mEpCurrent.FindPattern("*/", 0, Nothing, Nothing)
                                mEpCurrent.CharRight(2)
                        End Select
                End Select
            End If
            ' A step that did not move the cursor, such as white space, the middle of a word or an
            ' unhandled symbol, is advanced by one character here, which keeps the loop from
            ' stalling.
            If Not mEpCurrent.AtEndOfLine AndAlso mEpCurrent.EqualTo(epNext) Then mEpCurrent.CharRight(1)
        Loop
        ' Text from the saved start to where scanning stopped becomes OriginalSourceLine.
        mOriginalString = mEpStart.GetText(mEpCurrent)
        ' epStart has moved together with mEpCurrent, so its line is the last one scanned.
        mEndLine = epStart.Line
        ' Steps the caller's point over the line break to the start of the next line, ready for
        ' the next Parse.
        epStart.CharRight(1)
        Return mSubStrings.Count
    End Function

    Private Function ParseCs(ByVal epStart As EnvDTE.EditPoint) As Integer
        '------------------------------------------------------------
        'Am 18-03-2003 erstmals eingef?gt.
        '------------------------------------------------------------
        Dim Ch As Char
        Dim epNext As EnvDTE.EditPoint

        mEpStart = epStart.CreateEditPoint
        mSubStrings.Clear()
        mIsHidden = False
        mHasComment = False
        mCommentPos = Nothing
        mStartLine = epStart.Line
        mEndLine = mStartLine
        mEpCurrent = epStart
        Do While Not mEpCurrent.AtEndOfLine
            epNext = mEpCurrent.CreateEditPoint
            Ch = mEpCurrent.GetText(1)
            If Char.IsWhiteSpace(Ch) Then
                ' Skip white space.
            ElseIf Char.IsLetterOrDigit(Ch) Then
                'Identifier or keyword
                If epNext.AtStartOfLine OrElse Not Char.IsLetterOrDigit(epNext.GetText(-1)) Then
                    If CheckFunctionName("Debug.WriteLine") Then
                        GotoEndOfLine()
                    ElseIf CheckFunctionName("ml.ml_string") Then
                        ' C# calls are written ml.ml_string(id, "text") or with a verbatim @"text"
                        ' body, and name matching ignores case.
                        Dim StringId As Integer = -1
                        If CheckNextChar("(") Then
                            SkipWhiteSpace()
                            StringId = ExtractInteger()
                            SkipWhiteSpace()
                            If CheckNextChar(",") Then
                                Dim bIsVerbatim As Boolean
                                Dim Str As String
                                Dim SubStrInfo As SubStringInfo

                                SkipWhiteSpace()
                                bIsVerbatim = CheckNextChar("@")
                                If CheckNextChar("""") Then
                                    ' Verbatim bodies use doubled quotes and may span lines;
                                    ' regular bodies use backslash escapes and stop at the line
                                    ' end.
                                    If bIsVerbatim Then
                                        Str = ExtractVerbatimString()
                                    Else
                                        Str = ExtractCString()
                                    End If
                                    SkipWhiteSpace()
                                    If CheckNextChar(")") Then
                                        SubStrInfo = New SubStringInfo(Str, mEpStringStart, mEpStringEnd, mParserLanguage)
                                        SubStrInfo.StringId = StringId
                                        SubStrInfo.IsVerbatim = bIsVerbatim
                                        SubStrInfo.SetOuterPosStartEnd(epNext, mEpCurrent)
                                        SubStrInfo.StringType = enumStringType.stMlString
                                        mSubStrings.Add(SubStrInfo)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                Select Case Ch
                    Case ControlChars.Quote
                        Dim Str As String
                        Dim SubStrInfo As SubStringInfo

                        mEpCurrent.CharRight(1)
                        Str = ExtractCString()
                        SubStrInfo = New SubStringInfo(Str, mEpStringStart, mEpStringEnd, mParserLanguage)
                        mSubStrings.Add(SubStrInfo)
                    Case "'"c
                        Dim TestStr As String

                        'Check for single quoted double quote or backslash.
                        TestStr = mEpCurrent.GetText(4)
                        If TestStr = "'\""'" Then
                            mEpCurrent.CharRight(3)
                        ElseIf TestStr.Substring(0, 3) = "'""'" Then
                            mEpCurrent.CharRight(2)
                        End If
                    Case "@"c
                        Dim CommentString As String

                        CommentString = mEpCurrent.GetText(2)
                        ' An @ directly before a quote starts a verbatim literal outside any call;
                        ' an @ before anything else is passed over by the step at the loop's end.
                        If CommentString = "@""" Then
                            Dim Str As String
                            Dim SubStrInfo As SubStringInfo

                            mEpCurrent.CharRight(2)
                            Str = ExtractVerbatimString()
                            SubStrInfo = New SubStringInfo(Str, mEpStringStart, mEpStringEnd, mParserLanguage)
                            SubStrInfo.IsVerbatim = True
                            mSubStrings.Add(SubStrInfo)
                        End If
                    Case "#"c
                        GotoEndOfLine()
                    Case "/"c
                        Dim CommentString As String

                        CommentString = mEpCurrent.GetText(2)
                        Select Case CommentString
                            Case "//"
                                Dim TestIndex As Integer
                                Dim Len As Integer
                                Dim RestLine As String

                                Len = mEpCurrent.LineLength
                                RestLine = mEpCurrent.GetText(Len - mEpCurrent.LineCharOffset + 1)
                                TestIndex = RestLine.IndexOf(mMlHideString)
                                mIsHidden = TestIndex <> -1
                                mHasComment = True
                                mCommentPos = mEpCurrent.CreateEditPoint

                                GotoEndOfLine()
                            Case "/*"
                                mEpCurrent.CharRight(2)
                                mEpCurrent.FindPattern("*/", 0, Nothing, Nothing)
                                mEpCurrent.CharRight(2)
                        End Select
                End Select
            End If
            If Not mEpCurrent.AtEndOfLine AndAlso mEpCurrent.EqualTo(epNext) Then mEpCurrent.CharRight(1)
        Loop
        mOriginalString = mEpStart.GetText(mEpCurrent)
        mEndLine = epStart.Line
        epStart.CharRight(1)
        Return mSubStrings.Count
    End Function

    Private Function ParseVB(ByVal epStart As EnvDTE.EditPoint) As Integer
        '------------------------------------------------------------
        'Am 12-11-2003 erstmals eingef?gt.
        '------------------------------------------------------------
        Dim Ch As Char
        Dim epNext As EnvDTE.EditPoint

        mEpStart = epStart.CreateEditPoint
        mSubStrings.Clear()
        mIsHidden = False
        mHasComment = False
        mCommentPos = Nothing
        mStartLine = epStart.Line
        mEndLine = mStartLine
        mEpCurrent = epStart
        Do While Not mEpCurrent.AtEndOfLine
            epNext = mEpCurrent.CreateEditPoint
            Ch = mEpCurrent.GetText(1)
            If Char.IsWhiteSpace(Ch) Then
                ' Skip white space.
            ElseIf Char.IsLetterOrDigit(Ch) Then
                'Identifier or keyword
                If epNext.AtStartOfLine OrElse Not Char.IsLetterOrDigit(epNext.GetText(-1)) Then
                    ' Rem comments, Debug.WriteLine calls and Const declarations are skipped to
                    ' the end of the logical line, so strings in them are never collected.
                    If CheckFunctionName("Rem") Then
                        GotoEndOfLine()
                    ElseIf CheckFunctionName("Debug.WriteLine") Then
                        GotoEndOfLine()
                    ElseIf CheckFunctionName("Const") Then
                        GotoEndOfLine()
                    ElseIf CheckFunctionName("ml_string") Then
                        ' For ml_string(5, "Hi") the entry gets ID 5 and text Hi; VB bodies keep
                        ' doubled quotes exactly as written.
                        Dim StringId As Integer = -1
                        If CheckNextChar("(") Then
                            SkipWhiteSpace()
                            StringId = ExtractInteger()
                            SkipWhiteSpace()
                            If CheckNextChar(",") Then
                                SkipWhiteSpace()
                                If CheckNextChar("""") Then
                                    Dim Str As String
                                    Dim SubStrInfo As SubStringInfo

                                    Str = ExtractString()
                                    SkipWhiteSpace()
                                    If CheckNextChar(")") Then
                                        SubStrInfo = New SubStringInfo(Str, mEpStringStart, mEpStringEnd, mParserLanguage)
                                        SubStrInfo.StringId = StringId
                                        SubStrInfo.SetOuterPosStartEnd(epNext, mEpCurrent)
                                        SubStrInfo.StringType = enumStringType.stMlString
                                        mSubStrings.Add(SubStrInfo)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                Select Case Ch
                    Case ControlChars.Quote
                        Dim Str As String
                        Dim SubStrInfo As SubStringInfo

                        mEpCurrent.CharRight(1)
                        Str = ExtractString()
                        SubStrInfo = New SubStringInfo(Str, mEpStringStart, mEpStringEnd, mParserLanguage)
                        mSubStrings.Add(SubStrInfo)
                    ' Reaching an apostrophe here always means a comment, because quotes inside
                    ' strings have already been consumed by ExtractString.
                    Case "'"c
                        Dim Len As Integer
                        Dim RestLine As String
                        Dim TestIndex As Integer

                        Len = mEpCurrent.LineLength
                        RestLine = mEpCurrent.GetText(Len - mEpCurrent.LineCharOffset + 1)
                        TestIndex = RestLine.IndexOf(mMlHideString)
                        mIsHidden = TestIndex <> -1
                        mHasComment = True
                        mCommentPos = mEpCurrent.CreateEditPoint

                        GotoEndOfLine()
                    Case "#"c
                        GotoEndOfLine()
                End Select
            End If

            If Not mEpCurrent.AtEndOfLine AndAlso mEpCurrent.EqualTo(epNext) Then mEpCurrent.CharRight(1)
            ' At a line end, a physical line whose trimmed text ends in an underscore continues.
            ' Stepping right moves onto the next line, so the loop condition lets scanning carry
            ' on there.
            If mParserLanguage = enumProgrammingLanguage.clVisualBasic AndAlso mEpCurrent.AtEndOfLine Then
                'Check for continuation line.
                Dim LineStr As String

                ' Reading backwards by the line length from the line end gives the whole physical
                ' line.
                LineStr = mEpCurrent.GetText(-mEpCurrent.LineLength)
                LineStr = LineStr.TrimEnd()
                If LineStr.EndsWith("_") Then
                    mEpCurrent.CharRight(1)
                End If
            End If
        Loop
        mOriginalString = mEpStart.GetText(mEpCurrent)
        mEndLine = epStart.Line
        epStart.CharRight(1)
        Return mSubStrings.Count
    End Function

    ''' <summary>
    ''' Compares the text at the cursor with Name, ignoring case. A match counts only when followed
    ''' by the line end, white space or an opening parenthesis, so "Const" does not match
    ''' "Constant". On success the cursor ends past the name and any white space after it.
    ''' </summary>
    Private Function CheckFunctionName(ByVal Name As String) As Boolean
        '------------------------------------------------------------
        'Am 30-10-2003 erstmals eingef?gt.
        '------------------------------------------------------------
        Dim TestText As String
        Dim Len As Integer

        CheckFunctionName = False
        Len = Name.Length
        TestText = mEpCurrent.GetText(Len)
        If String.Compare(TestText, Name, True) = 0 Then
            'We found it. Let's look if the next char is not an alphanumeric.
            Dim ep As EnvDTE.EditPoint
            Dim Ch As Char

            ep = mEpCurrent
            ep.CharRight(Len)
            Ch = ep.GetText(1)
            If ep.AtEndOfLine OrElse Char.IsWhiteSpace(Ch) Then
                'OK
            ElseIf Ch = "("c Then
                'OK
            Else
                Exit Function
            End If
            CheckFunctionName = True
            mEpCurrent = ep
            SkipWhiteSpace()
        End If
    End Function

    Private Sub SkipWhiteSpace()
        '------------------------------------------------------------
        'Am 30-10-2003 erstmals eingef?gt.
        '------------------------------------------------------------
        Do While Char.IsWhiteSpace(mEpCurrent.GetText(1))
            mEpCurrent.CharRight()
        Loop
    End Sub

    Private Function ExtractInteger() As Integer
        '------------------------------------------------------------
        'Am 30-10-2003 erstmals eingef?gt.
        '------------------------------------------------------------
        Dim Ch As Char
        Dim lOldOffset As Integer
        Dim lLen As Integer

        SkipWhiteSpace()
        lOldOffset = mEpCurrent.LineCharOffset
        If mEpCurrent.GetText(1) = "-" Then
            'Negative number.
            mEpCurrent.CharRight()
        End If
        Do While Char.IsDigit(mEpCurrent.GetText(1))
            mEpCurrent.CharRight()
        Loop
        ' lLen is the start offset minus the end offset, so it is zero or negative, and GetText
        ' with a negative count reads backwards over the number. For "42," starting at offset 10
        ' the cursor ends at 12, lLen is -2 and "42" is parsed. With no sign and no digits the
        ' result is -1.
        lLen = lOldOffset - mEpCurrent.LineCharOffset
        If lLen = 0 Then
            Return -1
        Else
            Return Integer.Parse(mEpCurrent.GetText(lLen))
        End If
    End Function

    ''' <summary>
    ''' Consumes Expected only when it is the very next character, with no white space skipped;
    ''' callers call SkipWhiteSpace first where spaces are allowed.
    ''' </summary>
    Private Function CheckNextChar(ByVal Expected As Char) As Boolean
        '------------------------------------------------------------
        'Am 30-10-2003 erstmals eingef?gt.
        '------------------------------------------------------------
        If mEpCurrent.GetText(1) = Expected Then
            mEpCurrent.CharRight(1)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reads a VB string body starting just after the opening quote. A doubled quote is stepped
    ''' over as one pair and kept in the text, so "say ""hi""" yields say ""hi"". Scanning stops at
    ''' the closing quote or the line end, and the cursor is left past a closing quote when one was
    ''' found.
    ''' </summary>
    Private Function ExtractString() As String
        '------------------------------------------------------------
        'Am 30-10-2003 erstmals eingef?gt.
        '------------------------------------------------------------
        mEpStringStart = mEpCurrent.CreateEditPoint
        Do While Not mEpCurrent.AtEndOfLine
            If mEpCurrent.GetText(1) <> """" Then
                mEpCurrent.CharRight(1)
            ElseIf mEpCurrent.GetText(2) = """""" Then
                mEpCurrent.CharRight(2)
            Else
                Exit Do
            End If
        Loop
        mEpStringEnd = mEpCurrent.CreateEditPoint
        ExtractString = mEpStringStart.GetText(mEpStringEnd)
        'Over closing quote.
        If Not mEpCurrent.AtEndOfLine Then mEpCurrent.CharRight(1)
    End Function

    Private Function ExtractVerbatimString() As String
        '------------------------------------------------------------
        'Am 25-04-2004 erstmals eingef?gt.
        '------------------------------------------------------------
        mEpStringStart = mEpCurrent.CreateEditPoint
        ' Bounded by the end of the document rather than the line, since a C# verbatim literal may
        ' span lines; doubled quotes are kept as written.
        Do While Not mEpCurrent.AtEndOfDocument
            If mEpCurrent.GetText(1) <> """" Then
                mEpCurrent.CharRight(1)
            ElseIf mEpCurrent.GetText(2) = """""" Then
                mEpCurrent.CharRight(2)
            Else
                Exit Do
            End If
        Loop
        mEpStringEnd = mEpCurrent.CreateEditPoint
        ExtractVerbatimString = mEpStringStart.GetText(mEpStringEnd)
        'Over closing quote.
        If Not mEpCurrent.AtEndOfLine Then mEpCurrent.CharRight(1)
    End Function

    Private Function ExtractCString() As String
        '------------------------------------------------------------
        'Am 25-03-2004 erstmals eingef?gt.
        '------------------------------------------------------------
        mEpStringStart = mEpCurrent.CreateEditPoint
        Do While Not mEpCurrent.AtEndOfLine
            ' Backslash pairs are stepped over together, so in "a\\" the escaped backslash does
            ' not hide the closing quote, and in "a\"b" the escaped quote does not end the body.
            ' Escapes stay in the text as written.
            If mEpCurrent.GetText(2) = "\""" Then
                mEpCurrent.CharRight(2)
            ElseIf mEpCurrent.GetText(2) = "\\" Then
                mEpCurrent.CharRight(2)
            ElseIf mEpCurrent.GetText(1) = """" Then
                Exit Do
            Else
                mEpCurrent.CharRight(1)
            End If
        Loop
        mEpStringEnd = mEpCurrent.CreateEditPoint
        ExtractCString = mEpStringStart.GetText(mEpStringEnd)
        'Over closing quote.
        If Not mEpCurrent.AtEndOfLine Then mEpCurrent.CharRight(1)
    End Function

    Private Sub GotoEndOfLine()
        '------------------------------------------------------------
        'Am 31-05-2004 erstmals eingef?gt.
        '------------------------------------------------------------
        mEpCurrent.EndOfLine()
        ' In Visual Basic, while the line's last character is an underscore, the cursor steps over
        ' the line break to the end of the next line, so a skipped statement covers all its
        ' continued lines. Only an underscore that is the very last character counts here, unlike
        ' the trimmed test in ParseVB.
        If mParserLanguage = enumProgrammingLanguage.clVisualBasic Then
            Do While mEpCurrent.GetText(-1) = "_"
                mEpCurrent.CharRight(1)
                mEpCurrent.EndOfLine()
            Loop
        End If
    End Sub
End Class

''' <summary>
''' One string literal or marked-string call found by clsSourceParser2. Text is the literal's body
''' as written in the source; the inner points enclose it, the outer points the whole call.
''' </summary>
Public Class SubStringInfo
    ''' <summary>
    ''' -1 means no ID. Plain literals keep it, ExtractInteger returns it when a call has no number,
    ''' and QuickInsertMlString then writes no call.
    ''' </summary>
    Public StringId As Integer = -1
    ''' <summary>
    ''' Prefix returns the first flag that is set, in the order verbatim, S, L, and that prefix is
    ''' written back when the literal is rebuilt.
    ''' </summary>
    Public IsSLiteral As Boolean
    Public IsLLiteral As Boolean
    Public IsVerbatim As Boolean
    ''' <summary>
    ''' Plain literals keep stOriginalString; the parsers set stMlString for entries found inside a
    ''' marked-string call.
    ''' </summary>
    Public StringType As enumStringType = enumStringType.stOriginalString
    Private mText As String
    ''' <summary>
    ''' Inner points enclose the body without its quotes: the start is just after the opening quote
    ''' and the end is at the closing one.
    ''' </summary>
    Private mInnerStart As EnvDTE.EditPoint
    Private mInnerEnd As EnvDTE.EditPoint
    ''' <summary>
    ''' Outer points stay Nothing for plain literals until OuterEditPoint first works them out.
    ''' </summary>
    Private mOuterStart As EnvDTE.EditPoint
    Private mOuterEnd As EnvDTE.EditPoint
    Private mLanguage As enumProgrammingLanguage

    Public Sub New(ByVal Text As String, ByVal InnerStart As EnvDTE.EditPoint, ByVal InnerEnd As EnvDTE.EditPoint, ByVal Language As enumProgrammingLanguage)
        mText = Text
        mInnerStart = InnerStart
        mInnerEnd = InnerEnd
        mLanguage = Language
    End Sub

    ''' <summary>
    ''' The parser passes its moving cursor as the end, so both points are copied.
    ''' </summary>
    Public Sub SetOuterPosStartEnd(ByVal StartPoint As EnvDTE.EditPoint, ByVal EndPoint As EnvDTE.EditPoint)
        mOuterStart = StartPoint.CreateEditPoint
        mOuterEnd = EndPoint.CreateEditPoint
    End Sub

    Public ReadOnly Property Text() As String
        Get
            Return mText
        End Get
    End Property

    Public ReadOnly Property InnerEditPoint() As EnvDTE.EditPoint
        Get
            Return mInnerStart
        End Get
    End Property

    ''' <summary>
    ''' Start of the call name, or of the prefix or opening quote of a plain literal.
    ''' </summary>
    Public ReadOnly Property OuterEditPoint() As EnvDTE.EditPoint
        Get
            ' For a plain literal the outer start is the inner start moved left over the prefix
            ' and the opening quote, 2 characters for @"abc", and the outer end is one past the
            ' closing quote.
            If mOuterStart Is Nothing Then
                mOuterStart = mInnerStart.CreateEditPoint
                mOuterStart.CharLeft(Prefix.Length + 1)
                mOuterEnd = mInnerEnd.CreateEditPoint
                mOuterEnd.CharRight(1)
            End If
            Return mOuterStart
        End Get
    End Property

    Private ReadOnly Property Prefix() As String
        Get
            If IsVerbatim Then Return "@"
            If IsSLiteral Then Return "S"
            If IsLLiteral Then Return "L"
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Replaces the literal's body in the source with NewText, written as source text.
    ''' </summary>
    Public Sub QuickUpdateString(ByVal NewText As String)
        ' Quotes, prefix and any surrounding call lie outside the inner points and stay in place.
        mInnerStart.ReplaceText(mInnerEnd, NewText, 0)
        mText = NewText
    End Sub

    ''' <summary>
    ''' Writes the literal as a marked-string call with the given ID, in the syntax the parser
    ''' recognises for the language. ID -1 writes the plain literal instead, removing the call.
    ''' </summary>
    Public Sub QuickInsertMlString(ByVal Id As Integer)
        ' mText is the body as written in the source, so its escapes carry over unchanged; Id 7 in
        ' C# with text Hi gives ml.ml_string(7, "Hi").
        Dim NewText As String = Prefix & """" & mText & """"

        If Id <> -1 Then
            Select Case mLanguage
                Case enumProgrammingLanguage.clVisualBasic
                    NewText = "ml_string(" & Id & ", " & NewText & ")"
                Case enumProgrammingLanguage.clCSharp
                    NewText = "ml.ml_string(" & Id & ", " & NewText & ")"
                Case enumProgrammingLanguage.clCpp
                    NewText = "ML_STRING(" & Id & ", " & NewText & ")"
            End Select
        End If
        ' The OuterEditPoint getter runs before its argument is read, so mOuterEnd is already
        ' filled in for plain literals when it is passed. The whole outer range, call or bare
        ' literal, is replaced.
        OuterEditPoint.ReplaceText(mOuterEnd, NewText, 0)
    End Sub
End Class
