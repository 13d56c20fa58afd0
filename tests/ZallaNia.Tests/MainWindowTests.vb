Imports System.Globalization
Imports System.Threading

Public Class MainWindowTests

    ''' <summary>
    ''' A cell holding Nothing counts as unticked through If(value, False), so only rows whose cell
    ''' is True give their AppName.
    ''' </summary>
    Private Shared Function Ticked(form As ZallaNia.fMain, column As String) As String()
        Return form.dgApps.Rows.Cast(Of DataGridViewRow)().Where(Function(row) CBool(If(row.Cells(column).Value, False))).
            Select(Function(row) CStr(row.Cells("AppName").Value)).ToArray()
    End Function

    ' Writes an executable shell script that runs this command.
    Private Shared Sub WriteScript(file As String, command As String)
        ' The script is written with vbLf line ends for sh and made executable, waiting for chmod
        ' so it is runnable before use.
        IO.File.WriteAllText(file, "#!/bin/sh" & vbLf & command & vbLf)
        Process.Start("chmod", "+x " & file).WaitForExit()
    End Sub

    ' Waits up to five seconds for a file that another process writes.
    Private Shared Function WaitForFile(file As String) As String
        ' Fifty tries 100 ms apart give the five seconds, and Nothing comes back if the file never
        ' appears.
        For i As Integer = 1 To 50
            If IO.File.Exists(file) Then Return IO.File.ReadAllText(file).Trim()
            Thread.Sleep(100)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub AllAndNoneTickTheBoxesAndInstallOnlyWhereThereAreMenus()
        Dim form = OpenMain(NewFolder("Alpha/a.lsp", "DemoPlan/DemoPlan_24_00_x64.cuix"), "")
        ' cmdUpdateAll is expected to tick every row, while cmdInstallAll ticks only DemoPlan, the
        ' one folder holding a .cuix menu.
        form.cmdUpdateAll.PerformClick()
        Assert.Equal({"Alpha", "DemoPlan"}, Ticked(form, "colUpdate"))
        form.cmdInstallAll.PerformClick()
        Assert.Equal({"DemoPlan"}, Ticked(form, "InstallAcad"))
        form.dgApps.Refresh()
        ' Alpha has no menu file, so its Install cell must be read-only while DemoPlan's stays
        ' editable.
        Assert.Equal({True, False}, {Row(form, "Alpha").Cells("InstallAcad").ReadOnly, Row(form, "DemoPlan").Cells("InstallAcad").ReadOnly})
        form.cmdUpdateNone.PerformClick()
        form.cmdInstallNone.PerformClick()
        Assert.Empty(Ticked(form, "colUpdate").Concat(Ticked(form, "InstallAcad")))
        form.Close()
    End Sub

    ' Opens the folder dialog's nodes down to that folder, as a user clicks through them.
    Private Shared Function FolderNode(node As TreeNode, folder As String) As TreeNode
        ' The node is expanded before its children are read, as a user's click would do. Each
        ' child's folder comes from its non-public RealPath property, read by reflection.
        node.Expand()
        For Each child As TreeNode In node.Nodes
            Dim childPath As String = CStr(child.GetType().GetProperty("RealPath").GetValue(child))
            If childPath = folder Then Return child
            ' The search always descends into My Computer, and otherwise only into a child that is
            ' a parent folder of the target. For example, /tmp leads on towards /tmp/zallania-x.
            ' TrimEnd lets the root / match as /.
            If child.Text = "My Computer" OrElse (childPath.StartsWith("/") AndAlso folder.StartsWith(childPath.TrimEnd("/"c) & "/")) Then
                Return FolderNode(child, folder)
            End If
        Next
        ' Nothing comes back when no child leads to the folder, which leaves the dialog without a
        ' selection.
        Return Nothing
    End Function

    <Fact>
    Public Sub BrowseSetsTheProgramPathWhichComesBackAtTheNextStart()
        Dim chosen As String = NewFolder("Alpha/a.lsp")
        Dim form = OpenMain(NewFolder(), "")
        ' The folder dialog is modal, so the click below returns only once it closes. A timer on
        ' the same message loop finds the dialog by its TreeView, selects the folder and answers
        ' OK.
        Dim pick As New Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
        AddHandler pick.Tick, Sub()
                                  For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                      Dim tree = dialog.Controls.OfType(Of TreeView)().FirstOrDefault()
                                      If tree IsNot Nothing Then
                                          ' The timer is stopped first so the handler does not run
                                          ' again while the dialog is closing.
                                          pick.Stop()
                                          tree.SelectedNode = FolderNode(tree.Nodes(0), chosen)
                                          dialog.DialogResult = DialogResult.OK
                                      End If
                                  Next
                              End Sub
        form.cmd_FindISHPath.PerformClick()
        pick.Dispose()
        Assert.Equal(chosen, form.txt_ProgramPath.Text)
        form.Close()
        ' Reload rereads the stored settings, so the second window proves the browsed path was
        ' saved, not just held in memory.
        ZallaNia.My.MySettings.Default.Reload()
        form = ShowMain()
        Assert.Equal(chosen, form.txt_ProgramPath.Text)
        Assert.Equal({"Alpha"}, AppNames(form))
        form.Close()
    End Sub

    <Fact>
    Public Sub TheCustomerNameIsKeptThroughItsBindingAndDevTesterIsRefused()
        ServeApps()
        Dim form = OpenMain(NewFolder(), "")
        ' No Save comes before the assert, so the text box writes the name straight into
        ' as_txtCustomername.
        form.txt_CustomerName.Text = "Demo Customer"
        Assert.Equal("Demo Customer", ZallaNia.My.MySettings.Default.as_txtCustomername)
        form.txt_CustomerName.Text = "DEV_TESTER"
        ' DEV_TESTER is refused by cutting its last character, leaving DEV_TESTE.
        Assert.Equal("DEV_TESTE", form.txt_CustomerName.Text)
        form.txt_CustomerName.Text = "Demo Customer"
        form.Close()
        ZallaNia.My.MySettings.Default.Save()
        ZallaNia.My.MySettings.Default.Reload()
        ServeApps()
        form = ShowMain()
        Assert.Equal("Demo Customer", form.txt_CustomerName.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub MailHandsTheHotlineAddressToTheDesktop()
        Dim desktop As String = NewFolder()
        ' A fake xdg-open, placed first on PATH, writes its arguments to a file named opened, so
        ' the link the program hands to the desktop can be read back.
        WriteScript(Path.Combine(desktop, "xdg-open"), "echo ""$@"" > """ & desktop & "/opened""")
        Dim searchPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", desktop & ":" & searchPath)
        Try
            Dim form = OpenMain(NewFolder(), "")
            form.cmdOpenMail.PerformClick()
            ' The script runs in another process, so the test waits for its file rather than
            ' reading it at once.
            Assert.Equal("mailto:hotline@vendor.example", WaitForFile(Path.Combine(desktop, "opened")))
            form.Close()
        Finally
            ' PATH is restored so later tests do not pick up the fake xdg-open.
            Environment.SetEnvironmentVariable("PATH", searchPath)
        End Try
    End Sub

    <Fact>
    Public Sub RemoteMaintenanceStartsTheProgramBesideItElseShowsTheError()
        ' The remote maintenance program is expected beside the ZallaNia assembly. Here it is a
        ' script that writes yes into the started file.
        Dim program As String = Path.Combine(Path.GetDirectoryName(GetType(ZallaNia.fMain).Assembly.Location), "fvw_kV3.exe")
        Dim started As String = Path.Combine(NewFolder(), "started")
        WriteScript(program, "echo yes > """ & started & """")
        Dim form = OpenMain(NewFolder(), "")
        Using boxes As New MessageBoxes
            form.cmdFernwartung.PerformClick()
            Assert.Equal("yes", WaitForFile(started))
            ' With the program deleted, the second click must fail and show exactly one box with
            ' the start error.
            File.Delete(program)
            form.cmdFernwartung.PerformClick()
            Assert.StartsWith("Error starting remote control software (", boxes.Texts.Single())
        End Using
        File.Delete(program)
        form.Close()
    End Sub

    <Fact>
    Public Sub TheFrameworkCheckShowsTheRegistryValue()
        ' Mono's registry is pointed at a fresh folder so the framework key created below belongs
        ' to this test only.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", NewFolder())
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full").SetValue("Version", "4.8.09032")
        Dim form = OpenMain(NewFolder(), "")
        Using boxes As New MessageBoxes
            form.cmd_CheckFramework.PerformClick()
            Assert.Equal({"The value is 4.8.09032"}, boxes.Texts)
        End Using
        form.Close()
    End Sub

    <Fact>
    Public Sub UnderAGermanCultureTheWindowAndItsMessagesAreGerman()
        ServeApps("Demo|101|DemoPlan|2.4|3|https://demoplan.example|DemoPlan")
        ' The update server is an empty folder, so the update fails and the one box must be the
        ' German form of the update error.
        Environment.SetEnvironmentVariable("ISH_UPDATE_SERVER", NewFolder())
        Dim culture As CultureInfo = Thread.CurrentThread.CurrentUICulture
        ' The UI culture is set on the thread that creates the form and is restored in the
        ' Finally.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE")
        Try
            Dim form = OpenMain(NewFolder(), "Demo")
            Assert.Equal("Aktualisieren", form.cmdUpdateApps.Text)
            Using boxes As New MessageBoxes
                form.cmdUpdateAll.PerformClick()
                form.cmdInstallUpdate.PerformClick()
                Assert.StartsWith("Fehler beim Update/Installation (", boxes.Texts.Single())
            End Using
            form.Close()
        Finally
            Thread.CurrentThread.CurrentUICulture = culture
        End Try
    End Sub
End Class
