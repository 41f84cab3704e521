''' <summary>
''' Collects code-model elements by walking either one project item's file code model or a whole
''' code model, descending recursively through namespaces and classes. Every class element and every
''' using-statement element it meets is added to the list in the order it is found, so a containing
''' class comes before the classes nested in it. Both the standard EnvDTE interfaces and the Visual
''' C++ code-model types are handled, because Visual C++ namespaces and classes expose their members
''' through their own interfaces.
''' </summary>
Public Class clsClassArray
    Inherits System.Collections.ArrayList

    ''' <summary>
    ''' Items without a FileCodeModel, such as non-code files, give an empty list rather than an
    ''' error.
    ''' </summary>
    Sub New(ByVal Pit As EnvDTE.ProjectItem)

        Dim ce As EnvDTE.CodeElement

        'Only continue if there are actually code objects in the project item 
        If Not Pit.FileCodeModel Is Nothing AndAlso TypeOf Pit.FileCodeModel Is EnvDTE.FileCodeModel Then
            'ok there is a FileCodeModel but keep in mind that there can also be a VCFileCodeModel instead!
            For Each ce In Pit.FileCodeModel.CodeElements
                ' Each top-level element is handed to the recursion, which decides whether to add
                ' it, descend into it, or skip it.
                AddClassesRecursive(ce)
            Next
        End If

    End Sub

    Sub New(ByVal cm As EnvDTE.CodeModel)


        Dim ce As EnvDTE.CodeElement

        ' Walks every top-level element of the whole code model.
        For Each ce In cm.CodeElements
            AddClassesRecursive(ce)
        Next

    End Sub

    '2.1: For C++/CLI we will need to recurse explicitly...
    Private Sub AddClassesRecursive(ByVal ce As EnvDTE.CodeElement)
        Dim ce_member As EnvDTE.CodeElement

        ' Elements of any other kind (functions, properties, enums, interfaces and so on) are
        ' neither added nor searched, so nothing beneath them is collected.
        Select Case ce.Kind
            Case EnvDTE.vsCMElement.vsCMElementClass
                ' The class is added before its members are walked, which puts outer classes ahead
                ' of nested ones.
                Me.Add(ce)
                If TypeOf ce Is EnvDTE.CodeClass Then
                    Dim cc As EnvDTE.CodeClass = CType(ce, EnvDTE.CodeClass)
                    If Not cc.Members Is Nothing Then
                        For Each ce_member In cc.Members
                            AddClassesRecursive(ce_member)
                        Next
                    End If
                ElseIf TypeOf ce Is Microsoft.VisualStudio.VCCodeModel.VCCodeClass Then
                    Dim cc As Microsoft.VisualStudio.VCCodeModel.VCCodeClass = CType(ce, Microsoft.VisualStudio.VCCodeModel.VCCodeClass)
                    If Not cc.Members Is Nothing Then
                        For Each ce_member In cc.Members
                            AddClassesRecursive(ce_member)
                        Next
                    End If
                End If

            Case EnvDTE.vsCMElement.vsCMElementUsingStmt
                ' Using statements are collected together with classes, so consumers must check
                ' each element's Kind.
                Me.Add(ce)
                If TypeOf ce Is EnvDTE.CodeClass Then
                    Dim cc As EnvDTE.CodeClass = CType(ce, EnvDTE.CodeClass)
                    If Not cc.Members Is Nothing Then
                        For Each ce_member In cc.Members
                            AddClassesRecursive(ce_member)
                        Next
                    End If
                End If

            ' Namespaces themselves are never added; they are only searched for the classes and
            ' using statements inside them.
            Case EnvDTE.vsCMElement.vsCMElementNamespace
                If TypeOf ce Is EnvDTE.CodeNamespace Then
                    Dim cn As EnvDTE.CodeNamespace = CType(ce, EnvDTE.CodeNamespace)
                    If Not cn.Members Is Nothing Then
                        For Each ce_member In cn.Members
                            AddClassesRecursive(ce_member)
                        Next
                    End If
                ElseIf TypeOf ce Is Microsoft.VisualStudio.VCCodeModel.VCCodeNamespace Then
                    Dim cn As Microsoft.VisualStudio.VCCodeModel.VCCodeNamespace = CType(ce, Microsoft.VisualStudio.VCCodeModel.VCCodeNamespace)
                    If Not cn.Members Is Nothing Then
                        For Each ce_member In cn.Members
                            AddClassesRecursive(ce_member)
                        Next
                    End If
                End If
        End Select
    End Sub

End Class
