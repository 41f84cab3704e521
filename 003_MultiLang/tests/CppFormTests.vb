' The Controls tab on a C++ project: its form is scanned through the designer View Designer opens.
Public Class CppFormTests

    <Fact>
    Public Sub ScanListsTheCppFormsControlsAndTexts()
        Using s = ControlsTests.Session()
            s.OpenProject("CppApp")
            Assert.Equal({"0:System.Windows.Forms.Form||||", "1:Form1.h||||", "2:Form1|Form|||", "3:Text||1|C++ Sample|C++ Sample",
                          "2:button1|Button|||", "3:Text||3|Close|Close", "2:label1|Label|||", "3:Text||2|Hello from a C++ form.|Hello from a C++ form."},
                         ControlsTests.Rows(s).Where(Function(r) Not r.StartsWith("3:") OrElse r.StartsWith("3:Text")).ToArray())
            s.Check()
        End Using
    End Sub

End Class
