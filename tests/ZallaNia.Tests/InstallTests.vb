Public Class InstallTests

    ' Ticks Install on the rows with menus and presses Install/Update while the stand-in CAD runs; returns what it printed.
    ' The message boxes shown on the way must be these (none by default).
    Private Shared Function InstallInto(cad As String, apps As String, profile As String, ParamArray boxTexts As String()) As String()
        ServeApps("Demo|101|DemoPlan|2.4|3|https://demoplan.example|DemoPlan",
                  "Demo|102|DemoPipe|1.7|1|https://demopipe.example|PipeTools")
        ' A fresh profile folder per case lets the test search just that folder for the
        ' registration file written during install.
        Environment.SetEnvironmentVariable("ALLUSERSPROFILE", profile)
        Dim form = OpenMain(apps, "Demo")
        ' This click happens before the box watcher exists, so only the boxes of the
        ' Install/Update click are checked.
        form.cmdInstallAll.PerformClick()
        Dim output As String = ""
        Using boxes As New MessageBoxes
            WithCad(cad, Sub() output = CadOutput(AddressOf form.cmdInstallUpdate.PerformClick))
            Assert.Equal(boxTexts, boxes.Texts)
        End Using
        form.Close()
        Return output.Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub AutoCadGetsThePathOnceAndItsVersionsMenusAndTheRegistrationFileIsWritten()
        Dim apps As String = NewFolder("DemoPlan/DemoPlan_24_00_x64.cuix", "DemoPlan/DemoPlan_BC_24_00_x64.cuix", "DemoPlan/DemoPlan_23_00_x64.cuix", "PipeTools/Pipe_24_00_x64.cui")
        Dim profile As String = NewFolder()
        ' SupportPath keeps C:\CAD\Support and gains the program path after a semicolon, while
        ' TRUSTEDPATHS gets the path with \... appended.
        Assert.Equal({"SupportPath = C:\CAD\Support;" & apps,
                      "TRUSTEDPATHS = ;" & apps & "\...",
                      "MenuGroups.Load " & Path.Combine(apps, "PipeTools", "Pipe_24_00_x64.cui"),
                      "MenuGroups.Load " & Path.Combine(apps, "DemoPlan", "DemoPlan_24_00_x64.cuix")}, InstallInto("acad", apps, profile))
        Dim registration As String = Directory.GetFiles(profile, "*.ISHCod", SearchOption.AllDirectories).Single()
        ' Substring(profile.Length + 1) drops the profile folder and its separator, leaving the
        ' expected relative folder.
        Assert.Equal("Example Engineering/00_ISH_AcadInstaller", Path.GetDirectoryName(registration).Substring(profile.Length + 1))
        Assert.Contains("Name: Demo" & vbCrLf, File.ReadAllText(registration))
    End Sub

    <Fact>
    Public Sub BricsCadGetsOnlyTheBricsCadMenus()
        Dim apps As String = NewFolder("DemoPlan/DemoPlan_BC_22_01_x64.cuix", "DemoPlan/DemoPlan_22_01_x64.cuix", "DemoPlan/DemoPlan_24_00_x64.cuix")
        Assert.Equal({"SupportPath = C:\CAD\Support;" & apps,
                      "MenuGroups.Load " & Path.Combine(apps, "DemoPlan", "DemoPlan_BC_22_01_x64.cuix")}, InstallInto("bricscad", apps, NewFolder()))
    End Sub

    <Fact>
    Public Sub ABusyCadKeepsItsSupportPathAndTheUserIsTold()
        Dim apps As String = NewFolder("PipeTools/Pipe_24_00_x64.cui")
        ' Busy is shared, so the Finally must clear it, or later tests in the run would find the
        ' support path unreadable.
        CadFiles.Busy = True
        Try
            Assert.Equal({"MenuGroups.Load " & Path.Combine(apps, "PipeTools", "Pipe_24_00_x64.cui")},
                         InstallInto("acad", apps, NewFolder(), "Error adding support path (Call was rejected by callee.)"))
        Finally
            CadFiles.Busy = False
        End Try
    End Sub

    <Fact>
    Public Sub UpdateRefusesWhileTheCadRuns()
        ServeApps("Demo|101|DemoPlan|2.4|3|https://demoplan.example|DemoPlan")
        ' The server holds AcadApps/DemoPlan/new.lsp, so a completed update would have added
        ' new.lsp, which the check at the end rules out.
        Environment.SetEnvironmentVariable("ISH_UPDATE_SERVER", NewFolder("AcadApps/DemoPlan/new.lsp"))
        Dim apps As String = NewFolder("DemoPlan/old.lsp")
        Dim form = OpenMain(apps, "Demo")
        Row(form, "DemoPlan").Cells("colUpdate").Value = True
        Using boxes As New MessageBoxes
            WithCad("acad", AddressOf form.cmdInstallUpdate.PerformClick)
            ' The watcher answers every box with Cancel. The second box must ask to close the CAD,
            ' and the last one reports that the update was abandoned.
            Assert.Equal(5, boxes.Texts.Count)
            Assert.StartsWith("Please close the CAD-application to execute the update", boxes.Texts(1))
            Assert.Equal("CAD-Application was not closed, update process could not be continued.", boxes.Texts.Last())
        End Using
        Assert.Equal({"old.lsp"}, Directory.GetFiles(Path.Combine(apps, "DemoPlan")).Select(Function(file) Path.GetFileName(file)))
        form.Close()
    End Sub
End Class
