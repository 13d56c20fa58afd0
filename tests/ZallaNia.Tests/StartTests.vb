''' <summary>
''' Checks start-up: the saved program path is shown and its subfolders are listed, compared
''' case-insensitively. A saved path that doesn't exist must fall back to ProgPathDefault.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub LoadsTheSavedProgramPathElseTheDefaultAndListsItsFolders()
        Dim apps As String = NewFolder("Alpha/a.lsp", "Beta/b.lsp")
        Using boxes As New MessageBoxes
            Dim form = OpenMain(apps, "")
            Assert.Equal(apps, form.txt_ProgramPath.Text)
            Assert.Equal({"ALPHA", "BETA"}, AppNames(form).Select(Function(name) name.ToUpper()))
            form.Close()

            form = OpenMain(Path.Combine(apps, "missing"), "")
            Assert.Equal(ZallaNia.My.MySettings.Default.ProgPathDefault, form.txt_ProgramPath.Text)
            form.Close()
        End Using
    End Sub
End Class
