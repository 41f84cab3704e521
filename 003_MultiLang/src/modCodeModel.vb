' Regenerates an ml_UpdateControls method in each form or user-control class of a source file,
' using the code model to find classes and methods and edit points to rewrite the text. For each
' such class any old method is deleted in place and the component's node is located in the global
' controls tree. One assignment per string property below that node is then written in VB, C# or
' C++ syntax, chosen by the project kind. Helpers search the code model by name, test base classes
' and add a using directive to C# files. stControlsGlobal and ControlsInfoArray must be filled
' before AddMlUpdateControlsProjectItemEx runs.
Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions
Imports EnvDTE
Imports Microsoft.VisualStudio.VCCodeModel
Imports VSLangProj

Module modCodeModel

    ''' <summary>
    ''' Depth-first search for a function by name, compared case-insensitively. It descends only
    ''' into classes and namespaces, returns the first match in member order, and returns Nothing
    ''' for any other element kind.
    ''' </summary>
    Public Function FindFunctionRecursive2(ByVal ce As CodeElement, ByVal Name As String) As CodeElement
        Dim Member As CodeElement
        Dim ret As CodeElement
        Dim cc As CodeClass
        Dim cn As CodeNamespace

        ret = Nothing
        Select Case ce.Kind
                Case vsCMElement.vsCMElementFunction
                    If StrComp(ce.Name, Name, CompareMethod.Text) = 0 Then
                        ret = ce
                    End If
                Case vsCMElement.vsCMElementClass
                    cc = CType(ce, CodeClass)
                    If Not cc.Members Is Nothing Then
                        For Each Member In cc.Members
                            ret = FindFunctionRecursive2(Member, Name)
                            If Not ret Is Nothing Then Exit For
                        Next
                    End If
                Case vsCMElement.vsCMElementNamespace
                    cn = CType(ce, CodeNamespace)
                    If Not cn.Members Is Nothing Then
                        For Each Member In cn.Members
                            ret = FindFunctionRecursive2(Member, Name)
                            If Not ret Is Nothing Then Exit For
                        Next
                    End If
                Case Else
        End Select
        FindFunctionRecursive2 = ret
    End Function

    ''' <summary>
    ''' Searches each top-level element of the item's code model in turn and, on the first hit,
    ''' reports the function's first and last line through the ByRef arguments. When nothing is
    ''' found those arguments are left untouched and False is returned, as it also is when the item
    ''' has no code model.
    ''' </summary>
    Public Function FindFunction(ByVal Pit As ProjectItem, ByVal Name As String, ByRef FirstLine As Integer, ByRef LastLine As Integer) As Boolean
        Dim Element As CodeElement
        Dim FoundElement As CodeElement
        Dim ElementList As CodeElements

        If Not Pit.FileCodeModel Is Nothing Then
            ElementList = Pit.FileCodeModel.CodeElements
            For Each Element In ElementList
                FoundElement = FindFunctionRecursive2(Element, Name)
                If FoundElement Is Nothing Then
                    FindFunction = False
                Else
                    FirstLine = FoundElement.StartPoint.Line
                    LastLine = FoundElement.EndPoint.Line
                    FindFunction = True
                    Exit For
                End If
            Next
        End If
    End Function
    
    ''' <summary>
    ''' Adds a using MultiLang directive to a C# file unless a line already matches one, allowing
    ''' leading whitespace and spaces before the semicolon.
    ''' </summary>
    Public Sub CheckForUsingMultiLang(ByVal Pit As EnvDTE.ProjectItem)
        Dim CEP As EnvDTE.EditPoint
        Dim ep As EnvDTE.EditPoint
        Dim ret As Boolean
        Dim Capture As EnvDTE.TextRanges

        ' The first code element only supplies an edit point into the document, so the item needs
        ' a code model with at least one element.
        CEP = Pit.FileCodeModel.CodeElements.Item(1).StartPoint.CreateEditPoint
        ep = CEP.CreateEditPoint
        ep.StartOfDocument()
        ' The search starts at the top of the document; when it fails the edit point stays there,
        ' so the directive lands on the file's first line.
        ret = ep.FindPattern("^[ \t]*using[ \t]+MultiLang[ \t]*;", EnvDTE.vsFindOptions.vsFindOptionsRegularExpression, Nothing, Capture)
        If Not ret Then
            ep.Insert("using MultiLang;" & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Form is tested before UserControl; any exception raised while checking bases yields Neither
    ''' instead of propagating.
    ''' </summary>
    Public Function FormOrControl(ByVal cc As CodeClass) As enumFormOrControl

        Try
            If cc.IsDerivedFrom("System.Windows.Forms.Form") Then
                FormOrControl = enumFormOrControl.Form
            ElseIf cc.IsDerivedFrom("System.Windows.Forms.UserControl") Then
                FormOrControl = enumFormOrControl.Control
            Else
                FormOrControl = enumFormOrControl.Neither
            End If
        Catch
            FormOrControl = enumFormOrControl.Neither
        End Try
    End Function

    ''' <summary>
    ''' Same test as FormOrControl reduced to a Boolean; errors count as False.
    ''' </summary>
    Public Function IsFormOrControl(ByVal cc As CodeClass) As Boolean

        Try
            If cc.IsDerivedFrom("System.Windows.Forms.Form") Then
                IsFormOrControl = True
            ElseIf cc.IsDerivedFrom("System.Windows.Forms.UserControl") Then
                IsFormOrControl = True
            Else
                IsFormOrControl = False
            End If
        Catch
            IsFormOrControl = False
        Finally
        End Try
    End Function

    Public Function IsFormOrControlVC(ByVal cc As VCCodeClass) As Boolean

        Try
            If cc.IsDerivedFrom("System.Windows.Forms.Form") Then
                IsFormOrControlVC = True
            ElseIf cc.IsDerivedFrom("System.Windows.Forms.UserControl") Then
                IsFormOrControlVC = True
            Else
                IsFormOrControlVC = False
            End If
        Catch
            IsFormOrControlVC = False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Dispatches on the element's interface; with Option Strict Off the element is passed to the
    ''' typed parameter without an explicit cast. Elements that are neither kind of class give
    ''' False.
    ''' </summary>
    Public Function IsCodeElementFormOrControl(ByVal ce As CodeElement) As Boolean

        If TypeOf ce Is CodeClass Then
            IsCodeElementFormOrControl = IsFormOrControl(ce)
        ElseIf TypeOf ce Is VCCodeClass Then
            IsCodeElementFormOrControl = IsFormOrControlVC(ce)
        Else
            IsCodeElementFormOrControl = False
        End If
    End Function

    ''' <summary>
    ''' True only when Pattern matches after the element's start and the match ends before the
    ''' element's end, so a match further down the file is rejected.
    ''' </summary>
    Public Function FindPattern(ByVal cel As CodeElement, ByVal Pattern As String, ByVal FindOptions As vsFindOptions) As Boolean
        Dim ret As Boolean
        Dim cep As EditPoint
        Dim ep As EditPoint
        Dim ret2 As Boolean

        cep = cel.StartPoint.CreateEditPoint
        ret = cep.FindPattern(Pattern, FindOptions, ep, Nothing)
        If ret Then
            If ep.LessThan(cel.EndPoint) Then
                ret2 = True
            End If
        End If

        FindPattern = ret2
    End Function

    Public Delegate Sub MlUpdateControlsAdded(ByVal Name As String)
    ''' <summary>
    ''' For each form or user-control class in the item, replaces ml_UpdateControls with freshly
    ''' generated code and then reports the class name through CallBack, which may be Nothing.
    ''' </summary>
    Public Sub AddMlUpdateControlsProjectItemEx(ByVal Pit As EnvDTE.ProjectItem, ByVal CallBack As MlUpdateControlsAdded)
        Dim cel As EnvDTE.CodeElement
        Dim EpStart As EnvDTE.EditPoint
        Dim cel1 As EnvDTE.CodeElement
        Dim Spaces As String
        Dim Line As Integer
        Dim txt As String
        Dim m As Match
        ' Matches a line's leading whitespace, which is used to copy the indentation of the method
        ' or class being edited.
        Dim RE As Regex = New Regex("^\s*")
        Dim ClassName As String
        Dim CompIndex As Integer
        Dim CC1 As EnvDTE.CodeClass
        Dim CC2 As VCCodeClass
        Dim EpEnd As EnvDTE.EditPoint
        Dim NodeType As enumNodeType
        Dim NodeInfo As ControlsNodeInfo
        Dim ResourceName As String
        Dim ResourceString As String
        Dim NewString As String
        Dim FirstPos As Integer
        Dim ProjectSubType As String
        Dim IndexLast As Integer
        Dim stControls As AxSftTree.AxSftTree

        For Each cel In New clsClassArray(Pit)
            If IsCodeElementFormOrControl(cel) Then
                If TypeOf cel Is CodeClass Then
                    CC1 = CType(cel, CodeClass)
                    ClassName = CC1.Name
                ElseIf TypeOf cel Is VCCodeClass Then
                    CC2 = CType(cel, VCCodeClass)
                    ClassName = CC2.Name
                End If


                ' first handle ml_UpdateControls
                cel1 = FindFunctionRecursive2(cel, "ml_UpdateControls")
                If Not cel1 Is Nothing Then
                    ' An existing method is cut out whole, from the start of its first line to the
                    ' start of the line after its last. EpStart stays where it stood, so the new
                    ' method is written in the same place with the same indentation.
                    EpStart = cel1.StartPoint.CreateEditPoint
                    EpStart.StartOfLine()
                    txt = EpStart.GetText(EpStart.LineLength)
                    m = RE.Match(txt)
                    Spaces = m.Value
                    EpEnd = cel1.EndPoint.CreateEditPoint
                    EpEnd.StartOfLine()
                    EpEnd.LineDown()
                    EpStart.Delete(EpEnd)
                Else
                    ' Without an existing method, text goes before the class's closing line, two
                    ' spaces deeper than that line; a closing line indented four spaces gives six.
                    EpStart = cel.EndPoint.CreateEditPoint()
                    EpStart.StartOfLine()
                    txt = EpStart.GetText(EpStart.LineLength)
                    m = RE.Match(txt)
                    Spaces = m.Value & "  "
                End If
                ' The tree is searched by the item's name; -1 means the component is not in the
                ' tree, and no method is written.
                IndexForComponentInControlsTree(Pit.Name, CompIndex)
                If CompIndex <> -1 Then
                    ProjectSubType = CurrentProject.Project.Kind
                    ' The header follows the project kind: C# files first get the using MultiLang
                    ' directive, and C++ gets a private: label before the method.
                    Select Case ProjectSubType
                        Case PrjKind2.prjKindSDEVBProject, PrjKind.prjKindVBProject
                            EpStart.Insert(Spaces & "Private Sub ml_UpdateControls()" & vbCrLf)
                        Case PrjKind.prjKindCSharpProject, PrjKind2.prjKindSDECSharpProject
                            CheckForUsingMultiLang(Pit)
                            EpStart.Insert(Spaces & "private void ml_UpdateControls()" & vbCrLf)
                            EpStart.Insert(Spaces & "{" & vbCrLf)
                        Case PrjKind2.prjKindCpp
                            EpStart.Insert(Spaces & "private:" & vbCrLf)
                            EpStart.Insert(Spaces & "void ml_UpdateControls()" & vbCrLf)
                            EpStart.Insert(Spaces & "{" & vbCrLf)
                    End Select
                    stControls = stControlsGlobal

                    ' The component's dependent rows follow its node, so with CompIndex 10 and a
                    ' count of 5 the loop visits rows 11 through 15.
                    IndexLast = CompIndex + stControls.DependentCount(CompIndex, 1)
                    For Line = CompIndex + 1 To IndexLast
                        NodeType = stControls.ItemData(Line)
                        ' Only simple properties and string array elements become assignments;
                        ' other node types in the range are skipped.
                        If NodeType = enumNodeType.ntSimpleProperty OrElse NodeType = enumNodeType.ntStringArrayElement Then
                            NodeInfo = ControlsInfoArray.GetForIndex(Line)
                            ResourceName = NodeInfo.ResourceName
                            ' Column 3 holds the current text, which becomes the literal default
                            ' argument.
                            ResourceString = stControls.CellText(Line, 3)
                            ' The text is cut at its first CR LF, CR or LF so that the generated
                            ' literal stays on one line; a value of Line1, a line break and Line2
                            ' becomes Line1.
                            FirstPos = ResourceString.IndexOf(vbCrLf)
                            If FirstPos <> -1 Then
                                ResourceString = ResourceString.Substring(0, FirstPos)
                            End If
                            FirstPos = ResourceString.IndexOf(ControlChars.Cr)
                            If FirstPos <> -1 Then
                                ResourceString = ResourceString.Substring(0, FirstPos)
                            End If
                            FirstPos = ResourceString.IndexOf(ControlChars.Lf)
                            If FirstPos <> -1 Then
                                ResourceString = ResourceString.Substring(0, FirstPos)
                            End If
                            
                            ProjectSubType = CurrentProject.Project.Kind
                            Select Case ProjectSubType
                                Case PrjKind2.prjKindSDEVBProject, PrjKind.prjKindVBProject
                                    ' VB output uses Me for $this and doubles each quote, so a
                                    ' value a"b is written as "a""b".
                                    ResourceName = Replace(ResourceName, "$this", "Me")
                                    NewString = Replace(ResourceString, """", """""")
                                    EpStart.Insert(Spaces & "  " & ResourceName & " = ml_string(" & CStr(NodeInfo.StringID) & ", """ & NewString & """ )" & vbCrLf)
                                Case PrjKind2.prjKindSDECSharpProject, PrjKind.prjKindCSharpProject
                                    ResourceName = Replace(ResourceName, "$this", "this")
                                    ' Backslashes are doubled before quotes are escaped; the
                                    ' reverse order would also double the backslash just added in
                                    ' front of each quote.
                                    NewString = Replace(Replace(ResourceString, "\", "\\"), """", "\""")
                                    EpStart.Insert(Spaces & "  " & ResourceName & " = ml.ml_string(" & CStr(NodeInfo.StringID) & ", """ & NewString & """ ) ;" & vbCrLf)
                                Case PrjKind2.prjKindCpp
                                    ResourceName = Replace(ResourceName, "$this", "this")
                                    ' C++ also turns each member dot into ->, so $this.label1.Text
                                    ' becomes this->label1->Text.
                                    ResourceName = Replace(ResourceName, ".", "->")
                                    NewString = Replace(Replace(ResourceString, "\", "\\"), """", "\""")
                                    EpStart.Insert(Spaces & "  " & ResourceName & " = ML_STRING(" & CStr(NodeInfo.StringID) & ", """ & NewString & """ ) ;" & vbCrLf)
                            End Select
                        End If
                    Next Line
                    stControls = Nothing
                    ProjectSubType = CurrentProject.Project.Kind
                    Select Case ProjectSubType
                        Case PrjKind2.prjKindSDEVBProject, PrjKind.prjKindVBProject
                            EpStart.Insert(Spaces & "End Sub" & vbCrLf)
                        Case PrjKind2.prjKindSDECSharpProject, PrjKind.prjKindCSharpProject, PrjKind2.prjKindCpp
                            EpStart.Insert(Spaces & "}" & vbCrLf)
                    End Select

                    ' The callback fires only after the whole method, including its closing line,
                    ' has been written.
                    If CallBack IsNot Nothing Then CallBack(ClassName)
                End If
            End If
        Next
    End Sub

End Module
