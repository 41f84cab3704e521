' Collects the project items of one kind from a whole project into this ArrayList, so callers can
' iterate them as a flat list. The constructor walks the project's item tree depth-first. An item
' is stored only when its Kind equals the first GUID tested below; the other listed kinds are
' matched and ignored.
Imports EnvDTE

Public Class clsProjectItemArray
    Inherits ArrayList

    Public Sub New(ByVal Proj As Project)
        '------------------------------------------------------------
        'Am 26-08-2004 erstmals eingef?gt.
        '------------------------------------------------------------
        AddChildren(Proj.ProjectItems)
    End Sub

    Private Sub AddChildren(ByVal Pits As ProjectItems)
        '------------------------------------------------------------
        'Am 26-08-2004 erstmals eingef?gt.
        '------------------------------------------------------------
        Dim Pit As ProjectItem
        Dim Kind As String

        For Each Pit In Pits
            Kind = Pit.Kind
            Select Case Kind
                Case "{6BB5F8EE-4483-11D3-8BCF-00C04F8EC28C}"
                    Add(Pit)
                Case "{6BB5F8EF-4483-11D3-8BCF-00C04F8EC28C}", "{6BB5F8F0-4483-11D3-8BCF-00C04F8EC28C}"
                Case "{66A2671F-8FB5-11D2-AA7E-00C04F688DDE}", "{66A26722-8FB5-11D2-AA7E-00C04F688DDE}"
                Case "{EA6618E8-6E24-4528-94BE-6889FE16485C}"
                Case "{6BB5F8F0-4483-11D3-8BCF-00C04F8EC28C}"
            End Select
            ' Children are searched whatever the parent's kind, so matching items nested under
            ' folders or other items are found as well.
            If Not Pit.ProjectItems Is Nothing Then
                AddChildren(Pit.ProjectItems)
            End If
        Next
    End Sub

End Class
