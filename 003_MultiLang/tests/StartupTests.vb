' The add-in's start in the Visual Studio stand-in (jobs.md A1).
Public Class StartupTests

    <Fact>
    Public Sub StartRegistersTheCommandAndFillsTheToolWindow()
        Using s As New AddInSession
            s.Check()
            Assert.Equal("MultiLangVS2002.Connect.ML2002", s.Dte.Commands.Item("MultiLangVS2002.Connect.ML2002").Name)
            Dim Tools As Microsoft.Office.Core.CommandBar = CType(s.Dte.CommandBars, Microsoft.Office.Core.CommandBars).Item("Tools")
            Assert.Contains("Multi-Language Add-In (2002)", Tools.Controls.Cast(Of Microsoft.Office.Core.CommandBarControl)().Select(Function(c) c.Caption))
            Dim Output As EnvDTE.OutputWindow = s.Dte.Windows.Item(EnvDTE.Constants.vsWindowKindOutput).Object
            Assert.NotNull(Output.OutputWindowPanes.Item("Multi-Language"))
            Assert.Equal({"VBApp", "CSApp", "CppApp"}, s.Tool.cboProjects.Items.Cast(Of Object)().Select(Function(p) p.ToString()).ToArray())
        End Using
    End Sub

End Class
