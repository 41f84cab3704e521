Imports System.Windows.Forms
Imports EnvDTE

Module modVSNetUtil

    Sub GetTextWindow(ByVal Pit As ProjectItem, _
                      ByRef TW As TextWindow, _
                      ByRef Doc As Document, _
                      ByRef Wnd As Window, _
                      ByRef HasText As Boolean, _
                      ByRef WasOpen As Boolean)
        Dim FileName As String

        ' To receive a text window, the file must be a source code file
        ' (in VS 2005 you may code in C# or C++ inside ":-) ASP.NET
        HasText = False
        WasOpen = False
        TW = Nothing
        Doc = Nothing

        ' look if the file has code
        If Not (Pit.FileCodeModel Is Nothing) Then
            HasText = True

            ' Get filename
            FileName = Pit.FileNames(0)

            ' Try to get the document and the textwindow
            ' If already parse, Doc is not Nothing
            Doc = Pit.Document
            If Doc Is Nothing Then
                ' Try to get the document from opened documents
                Try
                    Doc = oDte.Documents.Item(FileName)
                Catch
                    Doc = Nothing
                End Try
            End If

            ' Now if Doc is not Nothing, then the file is open
            If Not Doc Is Nothing Then
                ' Look for a TextWindow
                For Each Wnd In Doc.Windows
                    If TypeOf (Wnd.Object) Is TextWindow Then
                        WasOpen = True
                        TW = Wnd.Object
                        Exit For
                    End If
                Next
            End If

            If Not WasOpen Then
                ' file not open in text window. Open a TextWindow
                oDte.ExecuteCommand("File.OpenFile """ & FileName & """", "")
                Doc = oDte.Documents.Item(FileName)
                ' Get TextWindow
                For Each Wnd In Doc.Windows
                    If TypeOf (Wnd.Object) Is TextWindow Then
                        TW = Wnd.Object
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    Function GetPit(ByVal FileName As String) As EnvDTE.ProjectItem
        Return GetPitRecursive(CurrentProject.Project.ProjectItems, FileName)
    End Function

    Private Function GetPitRecursive(ByVal Pits As EnvDTE.ProjectItems, ByVal FileName As String) As ProjectItem
        Dim Pit As EnvDTE.ProjectItem
        Dim Pit2 As EnvDTE.ProjectItem

        Try
            Pit = Pits.Item(FileName)
        Catch
            Pit = Nothing
        End Try

        If Pit Is Nothing Then
            ' not found. Try children
            For Each Pit2 In Pits
                If Not Pit2.ProjectItems Is Nothing AndAlso Pit2.ProjectItems.Count > 0 Then
                    Pit = GetPitRecursive(Pit2.ProjectItems, FileName)
                    If Not Pit Is Nothing Then
                        Exit For
                    End If
                End If
            Next
        End If
        Return Pit
    End Function
End Module
