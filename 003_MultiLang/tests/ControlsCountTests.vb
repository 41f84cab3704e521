' The control counts that modControlsCount caches per project item in a copy of the shipped
' project database template, opened with modDbUtil's connect string.
Public Class ControlsCountTests
    Implements IDisposable

    Private ReadOnly mFile As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & "_ml.mdb")
    Private ReadOnly mPdb As New ADODB.Connection

    Public Sub New()
        ' Each test works on its own copy of the template, named with a fresh GUID, so tests do
        ' not share a database; Dispose closes and deletes it.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Templates", "Template.mdb"), mFile)
        mPdb.Open(MakeConnectString(mFile))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mPdb.Close()
        IO.File.Delete(mFile)
    End Sub

    <Fact>
    Public Sub CountsAreSavedInOneBatch()
        OpenControlsCountTable(mPdb)
        Assert.Equal(15, SavedControlsCount("Form1.vb"))
        ' CorrectControlsCount gives the new count minus the cached one and keeps the new one: 20
        ' - 15 = 5, then 18 - 20 = -2.
        Assert.Equal(5, CorrectControlsCount("Form1.vb", 20))
        Assert.Equal(-2, CorrectControlsCount("Form1.vb", 18))
        SaveControlsCountTable()

        OpenControlsCountTable(mPdb)
        Assert.Equal(18, SavedControlsCount("Form1.vb"))
        Assert.Equal(400, mPdb.Execute("SELECT * FROM ComponentInfoCache").Fields("LineCount").Value)
    End Sub

    <Fact>
    Public Sub CountsNotSavedAreLost()
        OpenControlsCountTable(mPdb)
        CorrectControlsCount("Form1.vb", 30)

        ' Reopening without SaveControlsCountTable drops the unsaved 30, so the count still reads
        ' 15.
        OpenControlsCountTable(mPdb)
        Assert.Equal(15, SavedControlsCount("Form1.vb"))
    End Sub

End Class
