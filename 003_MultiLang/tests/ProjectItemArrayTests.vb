' Checks which items clsProjectItemArray yields for projects of the sample solution, and in what
' order. Each test gets its own copy of that solution: the constructor copies the Sample folder
' next to the test binaries into a unique temporary folder, and Dispose deletes that folder with
' everything in it. OpenProject opens Sample.sln in a new host object on every call. The last test
' relies on this to read the project again after adding a file through an earlier instance.
Imports System.IO
Imports System.Linq

' clsProjectItemArray over the sample solution of the host stand-in (a copy in a temporary folder).
Public Class ProjectItemArrayTests
    Implements IDisposable

    ''' <summary>
    ''' The GUID in "N" format is 32 hex digits with no dashes, so every test instance gets a folder
    ''' name of its own.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "mlhost-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        FileIO.FileSystem.CopyDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Sample"), Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    Private Function OpenProject(ByVal Name As String) As EnvDTE.Project
        Dim Dte As New VSHost.DteImpl
        Dte.Solution.Open(Path.Combine(Folder, "Sample.sln"))
        Return Dte.Solution.Projects.Item(Name)
    End Function

    Private Shared Function Names(ByVal Items As clsProjectItemArray) As String()
        ' The names keep the order the array enumerates, so the assertions also check order.
        Return Items.Cast(Of EnvDTE.ProjectItem)().Select(Function(Pit) Pit.Name).ToArray()
    End Function

    <Fact>
    Public Sub ListsTheFilesOfAProjectWithTheFormsResources()
        Assert.Equal({"Form1.vb", "Form1.resx", "Greeting.vb"}, Names(New clsProjectItemArray(OpenProject("VBApp"))))
    End Sub

    <Fact>
    Public Sub DescendsIntoFoldersWithoutListingThem()
        Assert.Equal({"CppApp.cpp", "stdafx.cpp", "CppApp.h", "Form1.h", "Form1.resx", "stdafx.h"}, Names(New clsProjectItemArray(OpenProject("CppApp"))))
    End Sub

    <Fact>
    Public Sub FindsAFileAddedUnderAFormAfterTheProjectIsReadAgain()
        Dim Form As EnvDTE.ProjectItem = OpenProject("CSApp").ProjectItems.Item("Form1.cs")
        ' The empty file is written before it is added under Form1.cs, so AddFromFile has a file
        ' on disk to add.
        File.WriteAllText(Path.Combine(Folder, "CSApp", "Form1.de.resx"), "")
        Form.ProjectItems.AddFromFile(Path.Combine(Folder, "CSApp", "Form1.de.resx"))
        ' Uses a fresh host object that opens the solution from the folder again, so the list
        ' reflects the project as read again, not the tree the item was added to.
        Dim Items As New clsProjectItemArray(OpenProject("CSApp"))
        Assert.Equal({"Form1.cs", "Form1.resx", "Form1.de.resx", "Messages.cs"}, Names(Items))
        ' Index 2 is Form1.de.resx in the expected order. Equal(Of Object) compares the enum value
        ' with the boxed property value.
        Assert.Equal(Of Object)(VSLangProj.prjBuildAction.prjBuildActionEmbeddedResource, Items(2).Properties.Item("BuildAction").Value)
    End Sub

End Class
