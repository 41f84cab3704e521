' Turns escaped string text into the characters it stands for, with one decoder following C# rules
' and one following C/C++ rules, plus a test for whether text holds any backslash. Both decoders
' share one shape: a single index walks the input left to right and copies plain characters to a
' StringBuilder. On a backslash, the decoder reads the next character to pick a case and moves the
' index past whatever digits that case consumes. The module keeps no state between calls, so the
' functions can be called in any order.
Option Strict On
Option Explicit On

Imports System.Text

Module modEscape

    ''' <summary>
    ''' Decodes C# escape sequences. An unknown escape letter is dropped together with its
    ''' backslash, so "\q" yields "". A lone trailing backslash is also dropped.
    ''' </summary>
    Public Function UnEscapeCS(ByVal InputString As String) As String
        Dim C As Char
        Dim Num As String
        Dim I, J As Integer
        Dim Temp As StringBuilder = New StringBuilder

        I = 0
        ' Passing Nothing makes Length throw, and an empty input returns an empty string.
        Do While I < InputString.Length
            C = InputString.Chars(I)
            I = I + 1
            If C = "\"c Then
                If I < InputString.Length Then
                    C = InputString.Chars(I)
                    I = I + 1
                    Select Case C
                        Case "'"c, """"c, "\"c
                            Temp.Append(C)
                        Case "a"c
                            Temp.Append(Chr(7))
                        Case "b"c
                            Temp.Append(ControlChars.Back)
                        Case "f"c
                            Temp.Append(ControlChars.FormFeed)
                        Case "n"c
                            Temp.Append(ControlChars.Lf)
                        Case "r"c
                            Temp.Append(ControlChars.Cr)
                        Case "t"c
                            Temp.Append(ControlChars.Tab)
                        Case "v"c
                            Temp.Append(ControlChars.VerticalTab)
                        Case "0"c
                            Temp.Append(ControlChars.NullChar)
                        Case "x"c
                            ' Up to 4 hex digits form one character. For example, "\x41424"
                            ' gives U+4142 then "4".
                            If I < InputString.Length AndAlso System.Uri.IsHexDigit(InputString.Chars(I)) Then
                                J = 1
                                Do While J < 4 AndAlso I + J < InputString.Length AndAlso System.Uri.IsHexDigit(InputString.Chars(I + J))
                                    J = J + 1
                                Loop
                                Num = InputString.Substring(I, J)
                                I = I + J
                                Temp.Append(ChrW(CInt(CLng("&H" & Num))))
                            End If
                        Case "u"c
                            If I + 3 < InputString.Length Then
                                Num = InputString.Substring(I, 4)
                                I = I + 4
                                Temp.Append(ChrW(CInt(CLng("&H" & Num))))
                            End If
                        Case "U"c
                            ' \U needs 8 characters, read as one code point and appended
                            ' as a surrogate pair when it lies outside the basic plane.
                            If I + 7 < InputString.Length Then
                                Num = InputString.Substring(I, 8)
                                I = I + 8
                                Temp.Append(Char.ConvertFromUtf32(CInt(CLng("&H" & Num))))
                            End If
                    End Select
                End If
            Else
                Temp.Append(C)
            End If
        Loop
        UnEscapeCS = Temp.ToString
    End Function

    Public Function UnEscapeCPP(ByVal InputString As String) As String
        Dim C As Char
        Dim Num As String
        Dim I, J As Integer
        Dim Temp As StringBuilder = New StringBuilder

        I = 0
        Do While I < InputString.Length
            C = InputString.Chars(I)
            I = I + 1
            If C = "\"c Then
                If I < InputString.Length Then
                    C = InputString.Chars(I)
                    I = I + 1
                    Select Case C
                        Case "'"c, """"c, "\"c
                            Temp.Append(C)
                        Case "a"c
                            Temp.Append(Chr(7))
                        Case "b"c
                            Temp.Append(ControlChars.Back)
                        Case "f"c
                            Temp.Append(ControlChars.FormFeed)
                        Case "n"c
                            Temp.Append(ControlChars.Lf)
                        Case "r"c
                            Temp.Append(ControlChars.Cr)
                        Case "t"c
                            Temp.Append(ControlChars.Tab)
                        Case "v"c
                            Temp.Append(ControlChars.VerticalTab)
                        Case "?"c
                            Temp.Append(C)
                        ' The first digit is stepped back onto so it counts as part of the number.
                        ' Up to 3 octal digits form one character. For example, "\101"
                        ' gives "A", and "\1014" gives "A" then "4".
                        Case "0"c, "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c
                            I = I - 1
                            ' After the step back, this test always passes here. J starts at 1 for
                            ' the digit already known, so "\0" alone gives a null character and
                            ' "\012" gives a line feed.
                            If I < InputString.Length AndAlso "01234567".IndexOf(InputString.Chars(I)) <> -1 Then
                                J = 1
                                Do While J < 3 AndAlso I + J < InputString.Length AndAlso "01234567".IndexOf(InputString.Chars(I + J)) <> -1
                                    J = J + 1
                                Loop
                                Num = InputString.Substring(I, J)
                                I = I + J
                                ' Unlike the ChrW used for hex, Chr maps values from 128 upward
                                ' through the system's ANSI code page, so the character produced
                                ' by "\377" depends on that page.
                                Temp.Append(Chr(CInt(CLng("&O" & Num))))
                            End If
                        ' \X and \x are decoded the same way, with up to 4 hex digits per
                        ' character.
                        Case "X"c
                            ' Unlike the C# decoder, this outer loop keeps reading groups of up to
                            ' four hex digits until a non-hex character appears. So "\x414243"
                            ' gives U+4142 then "C", and "\x41424" gives U+4142 then U+0004, where
                            ' UnEscapeCS would give "4" as the last character.
                            Do While I < InputString.Length AndAlso System.Uri.IsHexDigit(InputString.Chars(I))
                                J = 1
                                Do While J < 4 AndAlso I + J < InputString.Length AndAlso System.Uri.IsHexDigit(InputString.Chars(I + J))
                                    J = J + 1
                                Loop
                                Num = InputString.Substring(I, J)
                                I = I + J
                                Temp.Append(ChrW(CInt(CLng("&H" & Num))))
                            Loop
                        Case "x"c
                            Do While I < InputString.Length AndAlso System.Uri.IsHexDigit(InputString.Chars(I))
                                J = 1
                                Do While J < 4 AndAlso I + J < InputString.Length AndAlso System.Uri.IsHexDigit(InputString.Chars(I + J))
                                    J = J + 1
                                Loop
                                Num = InputString.Substring(I, J)
                                I = I + J
                                Temp.Append(ChrW(CInt(CLng("&H" & Num))))
                            Loop
                    End Select
                End If
            Else
                Temp.Append(C)
            End If
        Loop
        UnEscapeCPP = Temp.ToString
    End Function

    ''' <summary>
    ''' Any backslash counts, whether or not it starts a valid escape.
    ''' </summary>
    Public Function ContainsEscapeCharacter(ByVal Text As String) As Boolean
        Dim I As Integer

        ' Passing Nothing makes IndexOf throw, and an empty string gives False.
        I = Text.IndexOf("\")
        ContainsEscapeCharacter = (I <> -1)
    End Function

End Module
