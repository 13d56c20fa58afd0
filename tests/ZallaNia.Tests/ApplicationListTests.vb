Public Class ApplicationListTests

    <Fact>
    Public Sub ListsTheServersApplicationsAndTheOtherLocalFoldersWithTheInstallerLast()
        ' The Other line belongs to another customer, so Hidden must stay out, and DemoPipe names
        ' two folders separated by a semicolon.
        ServeApps("Demo|900|JalviDorInstaller|3.0|1|https://installer.example|JalviDorInstaller",
                  "Demo|101|DemoPlan|2.4|3|https://demoplan.example|DemoPlan",
                  "Demo|102|DemoPipe|1.7|1|https://demopipe.example|PipeTools;PipeTools/Library",
                  "Other|103|Hidden|1.0|1|https://hidden.example|Hidden")
        ' SYMBOLS, VORLAGEN and PipeTools are absent from the expected names, so they are left out
        ' or covered by the DemoPipe row.
        Dim apps As String = NewFolder("DemoPlan/a.lsp", "PipeTools/p.lsp", "Alpha/a.lsp", "SYMBOLS/s.dwg", "VORLAGEN/v.dwt", "JalviDorInstaller/i.txt")
        Using boxes As New MessageBoxes
            Dim form = OpenMain(apps, "Demo")
            Assert.Equal({"Alpha", "DemoPipe", "DemoPlan", "JalviDorInstaller"}, AppNames(form))
            Dim plan = CType(Row(form, "DemoPlan").DataBoundItem, ZallaNia.WebRegister.ApplicationInfo)
            Assert.Equal({101, 3}, {plan.AppID, plan.LicenseCount})
            Assert.Equal({"2.4", "https://demoplan.example"}, {plan.AppVersion, plan.www})
            form.Close()
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub ShowsItsMessageAndListsTheLocalFoldersWhenTheServiceCantBeReached()
        ServeApps()
        ZallaNia.My.MySettings.Default("ZallaNia_WebRegister_Reg") = "http://localhost:1/Register.asmx"
        Using boxes As New MessageBoxes
            Dim form = OpenMain(NewFolder("Alpha/a.lsp"), "Demo")
            Assert.Equal({"Alpha"}, AppNames(form))
            Assert.StartsWith("Es ist ein Fehler beim Abfragen der Applikationsliste aufgetreten", boxes.Texts.Single())
            form.Close()
        End Using
    End Sub
End Class
