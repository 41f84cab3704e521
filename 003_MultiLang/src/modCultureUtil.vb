' Maps a Windows LCID to a CultureInfo by scanning all cultures in order, returning the first with
' that LCID, or Nothing when none matches.
Option Strict On
Option Explicit On

Imports System.Globalization

Module modCultureUtil


    Public Function LcidToCulture(ByVal Lcid As Integer) As CultureInfo
        Dim C As CultureInfo
        Dim Cultures() As CultureInfo
        Dim Culture As Integer

        Cultures = CultureInfo.GetCultures(CultureTypes.AllCultures)
        For Culture = 0 To Cultures.Length - 1
            C = Cultures(Culture)
            If C.LCID = Lcid Then
                LcidToCulture = C
                Exit For
            End If
        Next Culture
    End Function

End Module
