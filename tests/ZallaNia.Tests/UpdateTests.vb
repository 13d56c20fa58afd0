Public Class UpdateTests

    ' Ticks Update on these rows and presses Install/Update, with this folder as the update server.
    Private Shared Function UpdateRows(form As ZallaNia.fMain, server As String, ParamArray appNames As String()) As List(Of String)
        Environment.SetEnvironmentVariable("ISH_UPDATE_SERVER", server)
        Using boxes As New MessageBoxes
            For Each appName As String In appNames
                Row(form, appName).Cells("colUpdate").Value = True
            Next
            form.cmdInstallUpdate.PerformClick()
            ' The list is returned as it stood when the click finished, before Dispose stops the
            ' watcher.
            Return boxes.Texts
        End Using
    End Function

    <Fact>
    Public Sub UpdatesTheTickedApplicationsFolderLeavesTheOthersAndCopiesGetCode()
        ServeApps("Demo|101|DemoPlan|2.4|3|https://demoplan.example|DemoPlan")
        ' Alpha exists on the server too, but its row is not ticked, so its own.lsp must stay and
        ' x.lsp must not arrive.
        Dim server As String = NewFolder("AcadApps/DemoPlan/new.lsp", "AcadApps/DemoPlan/changed.lsp", "AcadApps/DemoPlan/sub/deep.txt", "AcadApps/Alpha/x.lsp")
        Dim apps As String = NewFolder("DemoPlan/changed.lsp", "DemoPlan/gone.lsp", "Alpha/own.lsp")
        Dim form = OpenMain(apps, "Demo")
        Assert.Empty(UpdateRows(form, server, "DemoPlan"))
        Assert.True(File.Exists(Path.Combine(apps, "DemoPlan/new.lsp")))
        ' NewFolder writes each file's relative path as its content, so the content shows that the
        ' server copy replaced the local one.
        Assert.Equal("AcadApps/DemoPlan/changed.lsp", File.ReadAllText(Path.Combine(apps, "DemoPlan/changed.lsp")))
        ' The local gone.lsp is absent from the server, so the update must delete it, and the
        ' server's sub folder must be copied in as well.
        Assert.False(File.Exists(Path.Combine(apps, "DemoPlan/gone.lsp")))
        Assert.True(File.Exists(Path.Combine(apps, "DemoPlan/sub/deep.txt")))
        Assert.Equal({"own.lsp"}, Directory.GetFiles(Path.Combine(apps, "Alpha")).Select(Function(file) Path.GetFileName(file)))
        ' After the update, GetCode.dcl is expected at the top of the program folder, although no
        ' server folder holds it.
        Assert.True(File.Exists(Path.Combine(apps, "GetCode.dcl")))
        form.Close()
    End Sub

    <Fact>
    Public Sub FetchesAnIgnoredSegmentsFolderIntoTheFolderWithoutIt()
        ' The server folder is AcadApps/Shared/DemoLib, but the only local folder expected is
        ' DemoLib, so the segment carrying $IGNORE$ is dropped locally.
        ServeApps("Demo|104|DemoLib|1.0|1|https://demolib.example|Shared_$IGNORE$/DemoLib")
        Dim server As String = NewFolder("AcadApps/Shared/DemoLib/lib.lsp")
        Dim apps As String = NewFolder()
        Dim form = OpenMain(apps, "Demo")
        Assert.Empty(UpdateRows(form, server, "DemoLib"))
        Assert.Equal({"DemoLib"}, Directory.GetDirectories(apps).Select(Function(folder) Path.GetFileName(folder)))
        Assert.True(File.Exists(Path.Combine(apps, "DemoLib/lib.lsp")))
        form.Close()
    End Sub

    <Fact>
    Public Sub TheInstallerUpdatesItsOwnFolderAndClosesTheWindow()
        ServeApps("Demo|900|JalviDorInstaller|3.0|1|https://installer.example|JalviDorInstaller")
        Dim server As String = NewFolder("AcadApps/JalviDorInstaller/ZallaNia.exe")
        Dim apps As String = NewFolder()
        Dim form = OpenMain(apps, "Demo")
        ' The installer row gets one box whose text begins in upper case, its files are fetched,
        ' and afterwards the window must be disposed.
        Assert.Equal({"JALVIDORInstaller will be closed to be updated."}, UpdateRows(form, server, "JalviDorInstaller"))
        Assert.True(File.Exists(Path.Combine(apps, "JalviDorInstaller/ZallaNia.exe")))
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub AMissingUpdateFolderShowsTheError()
        ServeApps("Demo|101|DemoPlan|2.4|3|https://demoplan.example|DemoPlan")
        Dim form = OpenMain(NewFolder(), "Demo")
        Dim texts = UpdateRows(form, NewFolder(), "DemoPlan")
        Assert.StartsWith("Error while update/installation (Update folder not found", texts.Single())
        form.Close()
    End Sub
End Class
