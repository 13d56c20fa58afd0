Imports System.IO
Imports System.IO.Path
Imports System.IO.DriveInfo
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32.Registry
Imports System.Runtime.InteropServices

''' <summary>
''' Main installer form. The grid dgApps lists applications gathered from the web service and from
''' the folders under the program path. Its two checkbox columns drive the work: colupdate marks
''' applications to download into local folders, and InstallAcad marks applications whose menus are
''' loaded into one running AutoCAD or BricsCAD instance.
''' </summary>
Public Class fMain
    '
    Private Const pCellIndexToWatch As Integer = 5 ' index of column to watch for mouseover
    '
    Private Sub fMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '
        Dim tmpPath As String = My.Settings.ProgPathCurrent

        ' The starting path is chosen in this order: the saved current path if that folder still
        ' exists, then the parent of the running folder when the program runs from the matching
        ' development folder on drive C, then the saved default. Assigning txt_ProgramPath.Text
        ' raises TextChanged, which stores the path again if it exists.
        If My.Computer.FileSystem.DirectoryExists(tmpPath) Then
            txt_ProgramPath.Text = tmpPath
        Else
            'Set Path to Development-Folder
            If My.Application.Info.DirectoryPath.ToUpper.EndsWith("\ISHAcadAppsBaseNET\JalviDorInstaller".ToUpper) AndAlso
                    My.Application.Info.DirectoryPath.ToUpper.StartsWith("C:\") Then
                ' Combining with ".." gives the folder one level above the executable's folder,
                ' written with a trailing "\.." segment rather than resolved.
                txt_ProgramPath.Text = My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, "..")
            Else
                'Set Path to Default
                txt_ProgramPath.Text = My.Settings.ProgPathDefault
            End If
        End If

        'Get Application-List/Installation Status
        cmdUpdateApps_Click(Nothing, Nothing)

    End Sub
    ''' <summary>
    ''' Runs in three stages, all gated by CADClosed. First the ticked updates are downloaded while
    ''' no CAD may run. Then GetCode.dcl is copied if it is absent. Finally the menus of the rows
    ''' ticked for installation are loaded into exactly one running CAD instance. Any exception
    ''' outside the inner handlers ends the whole run with a single message.
    ''' </summary>
    Private Sub cmdInstallUpdate_Click(sender As Object, e As EventArgs) Handles cmdInstallUpdate.Click
        '
        Try
            ' Only the wait-for-close loop below can set this to False; the copy, install and
            ' settings-save stages all require it to stay True.
            Dim CADClosed As Boolean = True ' False if CAD is still running after the requests to close it
            '
            Dim tmpAppCount As Integer = 0
            ' Counts rows ticked in colupdate. When the count is zero, the running-CAD check and
            ' the download step are both skipped.
            For Each tmpRow As DataGridViewRow In dgApps.Rows
                If tmpRow.Cells("colupdate").Value Then tmpAppCount += 1
            Next
            ' Check if CAD is closed
            Dim ProcList As New List(Of Process)
            If tmpAppCount > 0 Then
                ' Both process names are compared in lower case, so running instances of either
                ' CAD product block the download.
                For Each tmpProc As Process In Process.GetProcesses()
                    If tmpProc.ProcessName.ToLower = "acad" Then
                        ProcList.Add(tmpProc)
                    ElseIf tmpProc.ProcessName.ToLower = "bricscad" Then
                        ProcList.Add(tmpProc)
                    End If
                Next tmpProc
                If ProcList.Count > 0 Then
                    ShowMsgBox("Zu diesem Zeitpunkt (zum Download der Updates) darf die CAD Applikation nicht gestartet sein," & vbCrLf & "bitte schliessen Sie Ihr CAD Programm um die Updates durchzuführen.",
                               "At this state (while downloadung the updates) the CAD application should not be started," & vbCrLf & "please close the CAD-application to execute the update.")
                    ' The user gets up to three prompts. On each pass only the first process still
                    ' running is reported, and then the inner loop ends. Example: CAD stays open
                    ' the whole time, so passes i=3, 2 and 1 each show a prompt, and pass i=0 sets
                    ' CADClosed to False. If every process has exited by pass 1, no further prompt
                    ' appears and CADClosed stays True.
                    For i = 3 To 0 Step -1
                        For Each tmpProc As Process In ProcList
                            If Not tmpProc.HasExited Then 'Check if CAD is open
                                If i = 0 Then
                                    CADClosed = False
                                Else
                                    ShowMsgBox("Bitte schliessen Sie Ihr CAD Programm um die Updates durchzuführen (" & tmpProc.MainWindowTitle & ").",
                                               "Please close the CAD-application to execute the update (" & tmpProc.MainWindowTitle & ").")
                                End If
                                Exit For
                            End If
                        Next tmpProc
                    Next i
                End If

                If CADClosed Then
                    'Updates
                    For Each tmpRow As DataGridViewRow In dgApps.Rows
                        ' CBool makes an unset (Nothing) checkbox value count as False.
                        If CBool(tmpRow.Cells("colupdate").Value) Then
                            UpdateApplication(txt_ProgramPath.Text, tmpRow.DataBoundItem)
                            ' UpdateApplication closes this form when it updates the installer
                            ' itself. Stopping at that point avoids touching the grid of a
                            ' disposed form.
                            If IsDisposed Then Exit For
                        End If
                    Next tmpRow
                End If
            End If

            'GetCode.dcl
            If CADClosed Then
                Dim tmpDCLPath As String = IO.Path.Combine(txt_ProgramPath.Text, "GetCode.dcl")
                ' An existing GetCode.dcl is never overwritten. A failed copy is only reported, so
                ' the installation stage still runs.
                If Not IO.File.Exists(tmpDCLPath) Then
                    Try
                        IO.File.Copy(
                                IO.Path.Combine(My.Application.Info.DirectoryPath, "Getcode.dcl"),
                                tmpDCLPath)
                    Catch ex As Exception
                        ShowMsgBox("Fehler beim Kopieren der GetCode.dcl (" & ex.Message & ")",
                                   "Error copying GetCode.dcl (" & ex.Message & ")")
                    End Try
                End If


                'Application-List numbers
                Dim tmpAcadCount As Integer = 0
                For Each tmpRow As DataGridViewRow In dgApps.Rows
                    If CBool(tmpRow.Cells("InstallAcad").Value) Then tmpAcadCount += 1
                Next
                ' The installation stage, including the registration file written after the loop,
                ' runs only when at least one row is ticked in InstallAcad.
                If tmpAcadCount > 0 Then
                    Dim WaitForCAD As Boolean = True 'When True, keep looking for one running CAD instance to install into

                    ' Each pass first looks for exactly one "acad" process and, failing that, for
                    ' exactly one "bricscad" process. OK on a prompt starts another pass; Cancel
                    ' ends the loop, and getMsgBoxResult also returns Cancel when it shows
                    ' nothing.
                    While WaitForCAD
                        ProcList = New List(Of Process)
                        For Each tmpProc As Process In Process.GetProcesses()
                            If tmpProc.ProcessName.ToLower = "acad" Then
                                ProcList.Add(tmpProc)
                            End If
                        Next tmpProc
                        If ProcList.Count = 1 Then
                            ' GetObject with an empty path attaches to the already running
                            ' instance registered under this COM ProgID. This is why exactly one
                            ' process is required: with several instances, the code cannot choose
                            ' which one it reaches.
                            Dim AcadAPP As Object = GetObject(, "Autocad.Application")

                            For Each tmpRow As DataGridViewRow In dgApps.Rows
                                If CBool(tmpRow.Cells("InstallAcad").Value) Then
                                    LoadApp_Acad(AcadAPP, tmpRow.DataBoundItem, txt_ProgramPath.Text)
                                End If
                            Next tmpRow
                            ' Ends the loop after one pass of loading, whether or not the
                            ' individual loads succeeded; their errors are reported inside
                            ' LoadApp_Acad.
                            WaitForCAD = False
                        ElseIf ProcList.Count > 1 Then
                            If getMsgBoxResult(MsgBoxStyle.OkCancel, "Zur Installation darf nur eine AutoCAD-Instanz laufen",
                                                                     "Only one instance of your CAD-application should be activate to continue the installation.") = MsgBoxResult.Cancel Then WaitForCAD = False
                        End If


                        ' Reached after no single AutoCAD was found, or after OK on the too-many
                        ' prompt. ProcList is then replaced by the BricsCAD list, so the check at
                        ' the end of the pass looks at BricsCAD processes only.
                        If WaitForCAD Then
                            ProcList = New List(Of Process)
                            For Each tmpProc As Process In Process.GetProcesses()
                                If tmpProc.ProcessName.ToLower = "bricscad" Then
                                    ProcList.Add(tmpProc)
                                End If
                            Next tmpProc
                            If ProcList.Count = 1 Then
                                ' BricsCAD is reached through its own ProgID. The object is then
                                ' used with the same late-bound calls as the AutoCAD one.
                                Dim AcadAPP As Object = GetObject(, "BricscadApp.AcadApplication")

                                For Each tmpRow As DataGridViewRow In dgApps.Rows
                                    If CBool(tmpRow.Cells("InstallAcad").Value) Then
                                        LoadApp_Brics(AcadAPP, tmpRow.DataBoundItem, txt_ProgramPath.Text)
                                    End If
                                Next tmpRow
                                WaitForCAD = False
                            ElseIf ProcList.Count > 1 Then
                                If getMsgBoxResult(MsgBoxStyle.OkCancel, "Zur Installation darf nur eine BricsCAD-Instanz laufen",
                                                                         "Only one instance of your CAD-application should be activate to continue the installation.") = MsgBoxResult.Cancel Then WaitForCAD = False
                            End If
                        End If

                        ' ProcList holds whichever list was built last in this pass. A count of
                        ' zero means no usable instance was found for it, so the user is asked to
                        ' start the CAD program and press OK.
                        If ProcList.Count = 0 Then
                            If getMsgBoxResult(MsgBoxStyle.OkCancel, "Bitte starten Sie Ihr CAD Programm mit dem gewünschten Profil und einer aktiven Zeichnung",
                                                                     "Please start your CAD-Application with the profile you use and make sure one drawing is active.") = MsgBoxResult.Cancel Then WaitForCAD = False
                        End If
                    End While

                    ' Written after the wait loop however it ended, including after Cancel, using
                    ' the customer name currently in the text box.
                    ISH_WriteFakeRegFile(txt_CustomerName.Text)
                End If
                '
                'speichern
                My.Settings.Save()

            Else
                ' Reached only when CAD was still running on the last pass of the close-request
                ' loop.
                ShowMsgBox("CAD Programm wurde nicht beendet, Updateprozess nicht durchgeführt.",
                           "CAD-Application was not closed, update process could not be continued.")
            End If
            '
        Catch ex As Exception
            ShowMsgBox("Fehler beim Update/Installation (" & ex.Message & ")",
                       "Error while update/installation (" & ex.Message & ")")

        End Try

    End Sub
    ''' <summary>
    ''' Reads the support path through late binding. It retries up to 10 times, 100 ms apart,
    ''' because a busy CAD instance can reject COM calls. On the tenth failure the original
    ''' exception is rethrown to InsertSupportpath. Appending "" turns a Nothing result into an
    ''' empty string, so any successful read ends the loop.
    ''' </summary>
    <DebuggerHidden>
    Private Function GetSupportPaths(acadapp As Object) As String
        Dim tmpSupportPaths As String = Nothing
        Dim cnt As Integer = 0
        While tmpSupportPaths Is Nothing AndAlso cnt < 10
            Try
                tmpSupportPaths = acadapp.Preferences.Files.SupportPath & ""
            Catch ex As Exception
                cnt += 1
                If cnt = 10 Then Throw
                System.Threading.Thread.Sleep(100)
            End Try
        End While
        Return tmpSupportPaths
    End Function
    ''' <summary>
    ''' Adds ISHPath to the CAD support path unless some entry already equals it, compared
    ''' case-insensitively. For applications whose caption does not start with "BRICS", it also adds
    ''' the path to TRUSTEDPATHS in its "\..." form. Any failure is shown as one message and does
    ''' not stop the menu loading that follows.
    ''' </summary>
    Private Sub InsertSupportpath(ISHPath As String, AcadApp As Object)
        Try
            Dim tmpSupportPaths As String = GetSupportPaths(AcadApp)
            ' Splitting on ";" gives the individual entries. An empty support path yields one
            ' empty entry, which cannot match a non-empty ISHPath.
            Dim tmpSupportPathList() As String = tmpSupportPaths.Split(";")
            Dim isInList As Boolean = False
            For Each tmpPath As String In tmpSupportPathList
                If tmpPath.ToLower = ISHPath.ToLower Then
                    isInList = True
                    Exit For
                End If
            Next
            If Not isInList Then
                ' The support path is written back only when something was added, so repeated
                ' installs do not grow it.
                tmpSupportPaths = tmpSupportPaths & ";" & ISHPath
                AcadApp.Preferences.Files.SupportPath = tmpSupportPaths
            End If

            ' The TRUSTEDPATHS system variable is read and set through the first open document, so
            ' this step needs at least one drawing open. The wait loop's prompt asks the user for
            ' that.
            If Not AcadApp.Caption.ToString.ToUpper.StartsWith("BRICS") Then
                Dim TRUSTEDPATHSVal As String = AcadApp.Documents(0).GetVariable("TRUSTEDPATHS")

                If Not TRUSTEDPATHSVal Is Nothing Then
                    ' Both sides are wrapped in semicolons so only a whole entry matches. Example:
                    ' with TRUSTEDPATHS "C:\A\..." and ISHPath "C:\B", the text ";C:\A\...;" does
                    ' not contain ";C:\B\...;", so the value becomes "C:\A\...;C:\B\...".
                    If ((";" & TRUSTEDPATHSVal & ";").ToUpper).Contains(";" & ISHPath.ToUpper & "\...;") Then
                    Else
                        AcadApp.Documents(0).SetVariable("TRUSTEDPATHS", TRUSTEDPATHSVal & ";" & ISHPath & "\...")
                    End If
                Else

                End If
            End If

        Catch ex As Exception
            ShowMsgBox("Fehler beim Eintragen des Supportpfades(" & ex.Message & ")",
                       "Error adding support path (" & ex.Message & ")")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the menu files of one application into AutoCAD. The files are chosen by a file-name
    ''' suffix built from the running CAD version. Files carrying the BricsCAD "_BC" marker are
    ''' skipped. Failed loads are ignored one by one, and a message is shown only when no matching
    ''' file exists at all.
    ''' </summary>
    Private Sub LoadApp_Acad(acadapp As Object, App As WebRegister.ApplicationInfo, ISHPath As String)
        Try
            InsertSupportpath(ISHPath, acadapp)
            '
            Dim tmpAcadVersion As String = acadapp.Version.Split(" ")(0).Replace("s", "") ' 19.0
            '
            Dim CUIVersion As Integer = tmpAcadVersion.Split(".")(0)  ' Version 1900 (=>19.*
            ' Example: a Version text of "19.0s (x)" becomes "19.0" after taking the text before
            ' the first space and removing "s". That gives CUIVersion 19 and CUIRelease 0. A
            ' version text without a "." makes this index fail, and the outer handler reports it.
            Dim CUIRelease As Integer = tmpAcadVersion.Split(".")(1)
            Dim CUIPlatform As String = "x64"
            '
            Dim ISH_Folder As String = My.Computer.FileSystem.CombinePath(ISHPath, App.AppName)
            ' Falls back to the first AppFolders entry when no folder named after the application
            ' exists. If neither exists, GetFiles throws and the outer handler reports the error.
            If Not Directory.Exists(ISH_Folder) AndAlso App.AppFolders <> String.Empty Then
                ISH_Folder = My.Computer.FileSystem.CombinePath(ISHPath, App.AppFolders.Split(";")(0))
            End If

            ' Example: version 19.0 gives "_19_00_x64.cuix", so the search pattern
            ' "*_19_00_x64.cuix" matches files such as "Tools_19_00_x64.cuix". The platform is
            ' always x64 here.
            Dim cuixChild As String = "_" & CUIVersion.ToString("00") & "_" & CUIRelease.ToString("00") & "_" & CUIPlatform & ".cuix"
            Dim foundCUIxFiles = My.Computer.FileSystem.GetFiles(ISH_Folder, FileIO.SearchOption.SearchTopLevelOnly, "*" & cuixChild)
            Dim MenuFileCount As Integer = 0 ' Number of menu files

            If Not foundCUIxFiles Is Nothing AndAlso foundCUIxFiles.Count > 0 Then
                For Each strCUIxPath In foundCUIxFiles
                    ' Excludes names ending in "_BC_19_00_x64.cuix" (for the example version),
                    ' which are the BricsCAD menus that LoadApp_Brics loads.
                    If Not strCUIxPath.Contains("_BC" & cuixChild) Then
                        ' Counted before the load is attempted, so a file that fails to load still
                        ' suppresses the "no menu file" message.
                        MenuFileCount += 1

                        'Menü an AutoCAD schicken (Load)
                        Try
                            Dim strIshCUIxPath As String = My.Computer.FileSystem.CombinePath(ISH_Folder, strCUIxPath)

                            ' Loaded through the late-bound MenuGroups collection. A failure here,
                            ' for example a menu group already loaded, is swallowed so the
                            ' remaining files are still tried.
                            acadapp.MenuGroups.Load(strIshCUIxPath)
                        Catch ex As Exception
                        End Try
                    End If
                Next strCUIxPath
            Else
            End If

            ' Same search as above for the older ".cui" format, sharing the same counter.
            Dim cuiChild As String = "_" & CUIVersion.ToString("00") & "_" & CUIRelease.ToString("00") & "_" & CUIPlatform & ".cui"
            Dim foundCUIFiles = My.Computer.FileSystem.GetFiles(ISH_Folder, FileIO.SearchOption.SearchTopLevelOnly, "*" & cuiChild)
            If Not foundCUIFiles Is Nothing AndAlso foundCUIFiles.Count > 0 Then
                For Each strCUIPath In foundCUIFiles
                    If Not strCUIPath.Contains("_BC" & cuiChild) Then
                        MenuFileCount += 1

                        'Menü an AutoCAD schicken (Load)
                        Try
                            Dim strIshCUIPath As String = My.Computer.FileSystem.CombinePath(ISH_Folder, strCUIPath)
                            acadapp.MenuGroups.Load(strIshCUIPath)
                        Catch ex As Exception
                        End Try
                    End If
                Next strCUIPath
            Else


            End If

            If MenuFileCount <= 0 Then
                ' Mid is 1-based while LastIndexOf is 0-based, so adding 2 starts just after the
                ' last backslash. Example: for a Path of "C:\Apps\CAD" the last "\" is at index 7,
                ' and Mid from position 9 gives "CAD".
                Dim tmpCadName As String = Mid(acadapp.path, acadapp.Path.lastindexof("\") + 2)
                ShowMsgBox("Keine Menüdatei(en) vorhanden für " & App.AppName & " zu " & tmpCadName & vbCrLf &
                           "(Versionsdetails: " & App.AppName & " / " & CUIVersion.ToString("00") & "_" & CUIRelease.ToString("00") & "_" & CUIPlatform & ")",
                           "No menu file available for " & App.AppName & " on top of " & tmpCadName & vbCrLf &
                           "(Version details: " & App.AppName & " / " & CUIVersion.ToString("00") & "_" & CUIRelease.ToString("00") & "_" & CUIPlatform & ")")

            End If
        Catch ex As Exception
            ShowMsgBox("Fehler beim Laden der Menüdatei (" & ex.Message & ")",
                       "Error loading menu-file (" & ex.Message & ")")
        End Try
    End Sub
    ''' <summary>
    ''' BricsCAD counterpart of LoadApp_Acad. It looks only for files carrying the "_BC_" marker and
    ''' searches ".cuix" files only for version texts from "22.0" upward, while ".cui" files are
    ''' always searched. Per-file load errors are swallowed, and the count decides whether the "no
    ''' menu files" message appears.
    ''' </summary>
    Private Sub LoadApp_Brics(acadapp As Object, App As WebRegister.ApplicationInfo, ISHPath As String)
        Try
            InsertSupportpath(ISHPath, acadapp)


            '
            Dim tmpAcadVersion As String = acadapp.Version.Split(" ")(0).Replace("s", "") ' 18.1
            '
            Dim CUIVersion As Integer = tmpAcadVersion.Split(".")(0)  ' Version 18
            Dim CUIRelease As Integer = tmpAcadVersion.Split(".")(1)
            Dim CUIPlatform As String = "x64"
            Dim MenuFileCount As Integer = 0 ' Number of menu files
            '
            Dim ISH_Folder As String = My.Computer.FileSystem.CombinePath(ISHPath, App.AppName)
            ' Same folder fallback as in LoadApp_Acad: the first AppFolders entry is used when no
            ' folder named after the application exists.
            If Not Directory.Exists(ISH_Folder) AndAlso App.AppFolders <> String.Empty Then
                ISH_Folder = My.Computer.FileSystem.CombinePath(ISHPath, App.AppFolders.Split(";")(0))
            End If

            ' A text comparison, not a numeric one. Example: "23.1" is not less than "22.0", so
            ' the ".cuix" search runs, while "21.2" skips it.
            If Not tmpAcadVersion < "22.0" Then
                'Search for Cuix Menu Files
                Dim cuixChild As String = "_BC_" & CUIVersion.ToString("00") & "_" & CUIRelease.ToString("00") & "_" & CUIPlatform & ".cuix"
                Dim foundCUIxFiles = My.Computer.FileSystem.GetFiles(ISH_Folder, FileIO.SearchOption.SearchTopLevelOnly, "*" & cuixChild)
                If Not foundCUIxFiles Is Nothing AndAlso foundCUIxFiles.Count > 0 Then
                    For Each strCUIxPath In foundCUIxFiles
                        ' Counted before loading, as in LoadApp_Acad, so a failed load still
                        ' counts as a found menu.
                        MenuFileCount += 1

                        'Menü an AutoCAD schicken (Load)
                        Try
                            Dim strIshCUIxPath As String = My.Computer.FileSystem.CombinePath(ISH_Folder, strCUIxPath)

                            acadapp.MenuGroups.Load(strIshCUIxPath)
                        Catch ex As Exception
                        End Try
                    Next strCUIxPath
                Else
                    'No menu files found! -> dedicated Error Message will be shown below the else
                End If
            End If

            ' The ".cui" search runs for every version. Both searches feed MenuFileCount, so the
            ' message below appears only when neither found a file.
            Dim cuiChild As String = "_BC_" & CUIVersion.ToString("00") & "_" & CUIRelease.ToString("00") & "_" & CUIPlatform & ".cui"
            Dim foundCUIfiles = My.Computer.FileSystem.GetFiles(ISH_Folder, FileIO.SearchOption.SearchTopLevelOnly, "*" & cuiChild)
            If Not foundCUIfiles Is Nothing AndAlso foundCUIfiles.Count > 0 Then
                For Each strCUIPath In foundCUIfiles
                    MenuFileCount += 1

                    'Menü an AutoCAD schicken (Load)
                    Try
                        Dim strIshCUIPath As String = My.Computer.FileSystem.CombinePath(ISH_Folder, strCUIPath)
                        acadapp.MenuGroups.Load(strIshCUIPath)
                    Catch ex As Exception
                    End Try
                Next strCUIPath
            Else
            End If


            If MenuFileCount <= 0 Then
                ShowMsgBox("Keine Menüdateien gefunden (" & App.AppName & " / BC_" & CUIVersion.ToString("00") & "_" & CUIRelease.ToString("00") & "_" & CUIPlatform & ")",
                           "No menu files found (" & App.AppName & ")")
            End If
            '
        Catch ex As Exception
            ShowMsgBox("Fehler beim Laden der Menüatei (" & ex.Message & ")",
                       "Error loading menu file (" & ex.Message & ")")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid's list. Applications come first from the web service for the entered
    ''' customer name, then from subfolders of the program path that no listed application already
    ''' covers. Both are merged into one dictionary keyed by AppName and bound through
    ''' getAppsListSorted. A service failure is shown but does not stop the local folder scan.
    ''' </summary>
    Private Sub cmdUpdateApps_Click(sender As Object, e As EventArgs) Handles cmdUpdateApps.Click
        '
        Try
            ' Columns are defined in the designer; without this, binding would add a column for
            ' every ApplicationInfo property.
            dgApps.AutoGenerateColumns = False
            Dim tmpAppDic As New Dictionary(Of String, WebRegister.ApplicationInfo)

            'Get Apps from DB
            Try
                ' With no customer name, the service is not called and only local folders are
                ' listed.
                If txt_CustomerName.Text <> String.Empty Then
                    Dim reg As New WebRegister.Reg
                    ' Enables TLS 1.1 and 1.2 process-wide and turns off Expect: 100-continue
                    ' before the web service call. The default credentials are also passed to the
                    ' proxy, so authenticating proxies work.
                    Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls11 Or System.Net.SecurityProtocolType.Tls12  '3072
                    reg.Credentials = System.Net.CredentialCache.DefaultCredentials
                    reg.Proxy = System.Net.WebRequest.DefaultWebProxy
                    reg.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                    System.Net.ServicePointManager.Expect100Continue = False

                    Dim lstApps = reg.GetApps(txt_CustomerName.Text)
                    For Each tmpApp As WebRegister.ApplicationInfo In lstApps
                        ' When the service returns the same AppName twice, the first entry wins.
                        If Not tmpAppDic.ContainsKey(tmpApp.AppName) Then tmpAppDic.Add(tmpApp.AppName, tmpApp)
                    Next
                End If
            Catch ex As Exception
                MsgBox("Es ist ein Fehler beim Abfragen der Applikationsliste aufgetreten" & vbCrLf & ex.Message)
            End Try
            '
            'Get Apps from XML
            If txt_ProgramPath.Text <> String.Empty AndAlso Directory.Exists(txt_ProgramPath.Text) Then
                For Each tmpPath As String In Directory.GetDirectories(txt_ProgramPath.Text)
                    'Check not to show Symbols-Directory
                    'Check not to show Vorlagen-Directory

                    If Not tmpPath.ToUpper = txt_ProgramPath.Text.ToUpper & DirectorySeparatorChar & "SYMBOLS" AndAlso
                       Not tmpPath.ToUpper = txt_ProgramPath.Text.ToUpper & DirectorySeparatorChar & "VORLAGEN" Then

                        Dim tmpXMLApp As New WebRegister.ApplicationInfo
                        ' Removing the parent path and then every separator leaves the bare folder
                        ' name. Example: "D:\Apps\Tools" becomes "\Tools" and then "Tools".
                        Dim tmpFolderName As String = tmpPath.Replace(Path.GetDirectoryName(tmpPath), "").Replace(DirectorySeparatorChar, "")
                        tmpXMLApp.AppFolders = tmpFolderName
                        tmpXMLApp.AppName = tmpFolderName
                        ' Local-only entries carry HideFromUpdate, since the service holds no
                        ' update source for them.
                        tmpXMLApp.HideFromUpdate = True

                        'Check if App already known
                        Dim AppKnown As Boolean = False
                        ' A folder counts as known when it matches, case-insensitively, either an
                        ' application's name or the first entry of its AppFolders. Only unmatched
                        ' folders are added as extra rows.
                        For Each tmpApp As WebRegister.ApplicationInfo In tmpAppDic.Values
                            If tmpApp.AppName.ToLower = tmpXMLApp.AppName.ToLower Then
                                AppKnown = True
                                Exit For
                            End If
                            If tmpApp.AppFolders <> String.Empty Then
                                If tmpApp.AppFolders.Split(";")(0).ToLower = tmpXMLApp.AppName.ToLower Then
                                    AppKnown = True
                                    Exit For
                                End If
                            End If
                        Next

                        If Not AppKnown Then
                            tmpAppDic.Add(tmpXMLApp.AppName, tmpXMLApp)

                        End If
                    End If
                Next
            End If
            '
            'BIND TO DATASOURCE
            dgApps.DataSource = getAppsListSorted(tmpAppDic.Values.ToArray)
            '
        Catch ex As Exception
            MsgBox("Es ist ein Fehler beim aktualisieren der Applikationsliste aufgetreten" & vbCrLf & ex.Message)

        End Try
        '
    End Sub
    ''' <summary>
    ''' For rows whose application has no menu files, the watched column is drawn as an empty cell
    ''' with only the background and the top and bottom grid lines. The cell is also made read-only,
    ''' so the installation checkbox can be neither seen nor ticked. hasMenus runs a file search on
    ''' every paint of that cell.
    ''' </summary>
    Private Sub dgApps_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgApps.CellPainting
        If e.ColumnIndex = pCellIndexToWatch AndAlso e.RowIndex >= 0 Then
            Dim Row As DataGridViewRow = dgApps.Rows(e.RowIndex)
            If Not hasMenus(Row) Then
                Dim CheckCell As DataGridViewCell = Row.Cells(pCellIndexToWatch)
                Dim backColorBrush As Brush = New SolidBrush(e.CellStyle.BackColor)
                Dim gridBrush As Brush = New SolidBrush(dgApps.GridColor)
                Dim gridLinePen As Pen = New Pen(gridBrush)

                ' Made read-only during painting, so the lock is applied to a row only once it is
                ' drawn.
                CheckCell.ReadOnly = True

                'find cell boundaries rectangle
                e.Graphics.FillRectangle(backColorBrush, e.CellBounds)

                ' Draw lines
                e.Graphics.DrawLine(gridLinePen, e.CellBounds.Left, e.CellBounds.Top - 1, e.CellBounds.Right, e.CellBounds.Top - 1)
                e.Graphics.DrawLine(gridLinePen, e.CellBounds.Left, e.CellBounds.Bottom - 1, e.CellBounds.Right, e.CellBounds.Bottom - 1)

                ' Handled stops the grid's own painting, which would otherwise draw the checkbox
                ' over the blank fill.
                e.Handled = True

                gridLinePen.Dispose()
                gridLinePen = Nothing

                gridBrush.Dispose()
                gridBrush = Nothing

                backColorBrush.Dispose()
                backColorBrush = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True when any folder listed in the row's AppFolders exists under the program path
    ''' and directly contains a file matching "*.cui*", which covers both ".cui" and ".cuix". A row
    ''' with no bound item or with empty AppFolders gives False. The search stops at the first
    ''' folder with a hit.
    ''' </summary>
    Private Function hasMenus(ByRef Row As DataGridViewRow) As Boolean
        '
        Dim tmpMenu As Boolean = False
        If Not Row Is Nothing AndAlso Not Row.DataBoundItem Is Nothing Then
            Dim tmpAppFolder As String = CType(Row.DataBoundItem, WebRegister.ApplicationInfo).AppFolders
            '
            If String.IsNullOrEmpty(tmpAppFolder) Then
                tmpMenu = False
            Else
                For Each tmpFolderName As String In tmpAppFolder.Split(";")
                    Dim tmpFolderPath As String = My.Computer.FileSystem.CombinePath(txt_ProgramPath.Text, tmpFolderName)
                    If My.Computer.FileSystem.DirectoryExists(tmpFolderPath) Then
                        Dim tmpFiles = My.Computer.FileSystem.GetFiles(tmpFolderPath, FileIO.SearchOption.SearchTopLevelOnly, ("*.cui*"))
                        If Not tmpFiles Is Nothing AndAlso tmpFiles.Count > 0 Then
                            tmpMenu = True
                            Exit For
                        End If
                    End If
                Next
            End If
        End If
        Return tmpMenu
    End Function
    ''' <summary>
    ''' Downloads updates for each AppFolders entry of one application, one after another, since
    ''' GetUpdateConfig makes each run synchronous. The installer's own entry is handled
    ''' differently: a single asynchronous update waits for this program to exit, and then the form
    ''' closes, which the caller detects through IsDisposed.
    ''' </summary>
    Private Sub UpdateApplication(ISHAcadAppsBasePath As String, App As WebRegister.ApplicationInfo)
        Dim tmpAppFolders() As String = App.AppFolders.Split(";")
        If App.AppName.ToLower <> "JALVIDORInstaller".ToLower Then
            For Each tmpFolderName As String In tmpAppFolders
                Dim tmpLocalDirectory As String = ""
                Dim tmpWebDirectory As String = ""

                ' A folder entry containing the "_$IGNORE$" marker names a server path that
                ' differs from the local one. The web path drops only the marker text, while the
                ' local path drops every path segment that ends with it. Example:
                ' "BASE/SUB_$IGNORE$/TOOLS" downloads from "BASE/SUB/TOOLS" into
                ' "<base>\BASE\TOOLS". The detection is case-insensitive, but the removal matches
                ' the marker exactly as written.
                If tmpFolderName.ToUpper.Contains("_$IGNORE$") Then
                    tmpWebDirectory = tmpFolderName.Replace("_$IGNORE$", "")

                    For Each tmpStr As String In tmpFolderName.Replace("\", "/").Split("/")
                        If Not tmpStr.ToUpper.EndsWith("_$IGNORE$") Then tmpLocalDirectory = IO.Path.Combine(tmpLocalDirectory, tmpStr)
                    Next
                    tmpLocalDirectory = IO.Path.Combine(ISHAcadAppsBasePath, tmpLocalDirectory)
                Else
                    tmpLocalDirectory = IO.Path.Combine(ISHAcadAppsBasePath, tmpFolderName)
                    tmpWebDirectory = tmpFolderName
                End If

                ' The server path is the configured prefix plus "/" plus the web-side folder.
                ISH.RegUpdate.Update.Update.DoUpdate(tmpLocalDirectory, GetUpdateConfig(My.Settings.UpdatePath_Prae & "/" & tmpWebDirectory))
            Next
        Else
            ShowMsgBox("JALVIDORInstaller wird geschlossen um sicht selbst zu aktualisieren",
                       "JALVIDORInstaller will be closed to be updated.")
            Dim tmpUpdCfg As ISH.RegUpdate.Update.UpdateCFG = GetUpdateConfig(My.Settings.UpdatePath_Prae & "/" & tmpAppFolders(0))
            ' Only the installer's own update runs asynchronously and waits for the main
            ' executable to close, because the files being replaced belong to this running
            ' program.
            tmpUpdCfg.RunSynchron = False
            tmpUpdCfg.WaitforMainExeToClose = True
            ISH.RegUpdate.Update.Update.DoUpdate(IO.Path.Combine(ISHAcadAppsBasePath, tmpAppFolders(0)), tmpUpdCfg)
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Builds the update settings shared by every download. Subfolders are searched, a progress
    ''' form is shown, the run is synchronous, and new files are added while local files missing on
    ''' the server are deleted. Callers change RunSynchron and WaitforMainExeToClose only for the
    ''' self-update.
    ''' </summary>
    Private Function GetUpdateConfig(remotePath As String, Optional silent As Boolean = False) As ISH.RegUpdate.Update.UpdateCFG
        Dim tmpUpdCfg As New ISH.RegUpdate.Update.UpdateCFG
        With tmpUpdCfg
            .SearchSubForlders = True
            .ServerpathRel = remotePath
            .ShowForm = True
            .RunSynchron = True
            .DeleteFiles = True
            .doExchange = True
            .WaitforMainExeToClose = False
            .AddNewFiles = True
            .Silent = silent
        End With
        Return tmpUpdCfg
    End Function
    ''' <summary>
    ''' Ticks every row for update, including rows that only exist locally.
    ''' </summary>
    Private Sub cmdUpdateAll_Click(sender As Object, e As EventArgs) Handles cmdUpdateAll.Click
        '
        If Not dgApps.Rows Is Nothing AndAlso dgApps.Rows.Count > 0 Then
            For Each tmpRow As DataGridViewRow In dgApps.Rows
                tmpRow.Cells("colupdate").Value = True
            Next
        End If
        '
    End Sub
    Private Sub cmdUpdateNone_Click(sender As Object, e As EventArgs) Handles cmdUpdateNone.Click
        '
        If Not dgApps.Rows Is Nothing AndAlso dgApps.Rows.Count > 0 Then
            For Each tmpRow As DataGridViewRow In dgApps.Rows
                tmpRow.Cells("colupdate").Value = False
            Next
        End If
        '

    End Sub
    ''' <summary>
    ''' Ticks installation only for rows with menu files, matching the cells that the painting code
    ''' leaves editable.
    ''' </summary>
    Private Sub cmdInstallAll_Click(sender As Object, e As EventArgs) Handles cmdInstallAll.Click
        '
        If Not dgApps.Rows Is Nothing AndAlso dgApps.Rows.Count > 0 Then
            For Each tmpRow As DataGridViewRow In dgApps.Rows
                If hasMenus(tmpRow) Then tmpRow.Cells("InstallAcad").Value = True
            Next
        End If
        '
    End Sub
    ''' <summary>
    ''' Clears only the rows with menu files; rows without menu files have locked cells that are
    ''' left as they are.
    ''' </summary>
    Private Sub cmdInstallNone_Click(sender As Object, e As EventArgs) Handles cmdInstallNone.Click
        '
        If Not dgApps.Rows Is Nothing AndAlso dgApps.Rows.Count > 0 Then
            For Each tmpRow As DataGridViewRow In dgApps.Rows
                If hasMenus(tmpRow) Then tmpRow.Cells("InstallAcad").Value = False
            Next
        End If
    End Sub
    ''' <summary>
    ''' Writes a small text registration file holding a fixed application number and version, an
    ''' empty expiry and protection field, and the given name. The file name is built from those
    ''' numbers and the disk signature from GetHDDSerial, with dots removed. It is stored in an
    ''' application folder under ALLUSERSPROFILE, which is created if missing. All errors are
    ''' swallowed.
    ''' </summary>
    Public Sub ISH_WriteFakeRegFile(RegName As String)
        '
        Try

            Dim AppNr As String = "00"
            Dim ApplVersion As String = "01"
            Dim strProtection As String = ""
            Dim strText As String = ""
            '
            strText = strText & "Applicationnumber: " & AppNr & vbCrLf
            ' Right-aligns the version to four characters: "    01" trimmed to its last four
            ' characters gives "  01".
            strText = strText & "Version: " & Strings.Right("    " & ApplVersion, 4) & vbCrLf
            strText = strText & "Ablaufdatum: " & vbCrLf
            strText = strText & "Schutz: " & strProtection & vbCrLf
            strText = strText & "Name: " & RegName & vbCrLf
            '
            'entry in the file:
            '
            Dim tmpFile As String = Replace(AppNr & "_" & ApplVersion & "_" & GetHDDSerial(), ".", "") & ".ISHCod"
            tmpFile = IO.Path.Combine(Path.Combine(Environment.GetEnvironmentVariable("ALLUSERSPROFILE"), "Example Engineering\" & AppNr & "_ISH_AcadInstaller") & "\", tmpFile)

            If Not Directory.Exists(Path.GetDirectoryName(tmpFile)) Then Directory.CreateDirectory(Path.GetDirectoryName(tmpFile))
            '
            'write file
            Try
                File.WriteAllText(tmpFile, strText)
            Catch ex As Exception

            End Try

            '
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Queries WMI for disk drives and returns the Signature of the drive whose DeviceID is
    ''' PHYSICALDRIVE0. Errors on a single drive, such as a missing Signature making ToString fail,
    ''' are skipped. When no drive matches, the result is an empty string rather than the initial
    ''' "HDD".
    ''' </summary>
    Public Function GetHDDSerial() As String
        Dim oMs As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
        Dim HDID As String = "HDD"
        For Each oReturn As System.Management.ManagementObject In oMs.Get()
            Try
                Dim tmpDeviceID As String = oReturn("DeviceID").ToString()
                If tmpDeviceID = "\\.\PHYSICALDRIVE0" Then
                    'this uses the Signature field as the hardware ID and not the Serial field that may change with new systems
                    HDID = oReturn.Item("Signature").ToString
                    Return HDID
                End If
            Catch ex As Exception

            End Try
        Next
        HDID = ""
        Return HDID
    End Function
    ''' <summary>
    ''' Returns the SerialNumber of the first Win32_OperatingSystem object. An empty string is
    ''' returned when there is none or when WMI fails, and a failure is also shown to the user.
    ''' </summary>
    <DebuggerHidden>
    Public Function GetWindowsID() As String
        Dim tmpWindowsID As String = ""
        Try
            Dim objWMIService = New System.Management.ManagementObjectSearcher("Select * From Win32_OperatingSystem")
            Dim objItem As System.Management.ManagementObject
            Dim colItems As System.Management.ManagementObjectCollection = objWMIService.Get()
            For Each objItem In colItems
                tmpWindowsID = CStr(objItem("Serialnumber"))
                Exit For 'kann nogmals eine Searc geben
            Next 'objItem
        Catch ex As Exception
            ShowMsgBox("Fehler beim auslesen der Windows-ID" & vbCrLf & vbCrLf & ex.Message,
                       "Error getting Windows-ID" & vbCrLf & vbCrLf & ex.Message)
        End Try
        Return tmpWindowsID
    End Function
    ''' <summary>
    ''' Reads the first disk enumeration entry (value "0") under the disk service key in HKLM. The
    ''' result is 1 when that text contains "DISKVMWARE" or "VIRTUAL" in any case, and 0 otherwise.
    ''' A missing value comes back as Nothing, fails on ToUpper and yields 2, as does any other
    ''' exception.
    ''' </summary>
    Public Function CheckVmWare() As Integer
        'vmware returns 1
        'keine vmware 0
        'fehler 2
        Try
            Const strRegSubKeyName As String = "0"
            '
            Const strRegSubKey As String = "System\CurrentControlSet\Services\Disk\Enum"
            'Get Name os Subkey Enum
            Dim strRegSubKeyNameValue As String = GetValue("HKEY_LOCAL_MACHINE\" & strRegSubKey, strRegSubKeyName, Nothing)
            '
            If strRegSubKeyNameValue.ToUpper.Contains("DISKVMWARE") OrElse
                strRegSubKeyNameValue.ToUpper.Contains("VIRTUAL") Then
                Return 1
            Else
                Return 0
            End If
            '
        Catch ex As Exception
            Return 2
        End Try
    End Function
    Private Sub cmdOpenMail_Click(sender As Object, e As EventArgs) Handles cmdOpenMail.Click
        ' On Unix the mailto link goes through xdg-open. Elsewhere Process.Start hands it to the
        ' shell, which opens the default mail client.
        If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", "mailto:hotline@vendor.example") Else Process.Start("mailto:hotline@vendor.example")
    End Sub
    ''' <summary>
    ''' Starts the remote-support program from the application folder. If it is not there, the
    ''' program is first downloaded into that folder with the same TLS, proxy and credential
    ''' settings as the web service call, so later clicks reuse the local copy. Download or start
    ''' failures are shown as one message.
    ''' </summary>
    Private Sub cmdFernwartung_Click(sender As Object, e As EventArgs) Handles cmdFernwartung.Click
        '
        Try
            Dim tmpFernwartungPath As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "fvw_kV3.exe")
            If IO.File.Exists(tmpFernwartungPath) Then
                Process.Start(tmpFernwartungPath)
            Else
                Dim tmpWebClient As New Net.WebClient
                tmpWebClient.Credentials = System.Net.CredentialCache.DefaultCredentials
                Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls11 Or System.Net.SecurityProtocolType.Tls12  '3072
                tmpWebClient.Proxy = System.Net.WebRequest.DefaultWebProxy
                tmpWebClient.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                System.Net.ServicePointManager.Expect100Continue = False
                tmpWebClient.DownloadFile("https://download.vendor.example/download/fvw_kV3.exe", tmpFernwartungPath)
                Process.Start(tmpFernwartungPath)
            End If
        Catch ex As Exception
            ShowMsgBox("Fehler beim öffnen der Fernwartung (" & ex.Message & ")",
                       "Error starting remote control software (" & ex.Message & ")")
        End Try
        '
    End Sub
    ''' <summary>
    ''' The dialog result is ignored, so Cancel keeps the preselected path. Only an existing folder
    ''' is accepted, and assigning it triggers TextChanged, which saves the setting. The grid is not
    ''' reloaded here.
    ''' </summary>
    Private Sub cmd_FindISHPath_Click(sender As Object, e As EventArgs) Handles cmd_FindISHPath.Click
        '
        Try
            Dim FolderBrowser As New FolderBrowserDialog
            FolderBrowser.SelectedPath = txt_ProgramPath.Text
            FolderBrowser.ShowDialog()
            If FolderBrowser.SelectedPath <> String.Empty AndAlso Directory.Exists(FolderBrowser.SelectedPath) Then
                txt_ProgramPath.Text = FolderBrowser.SelectedPath
            End If
            '
        Catch ex As Exception

        End Try
        '
    End Sub
    ''' <summary>
    ''' Shows one message in the UI language. With two or more strings, the first is used when
    ''' L_Language reads "GERMAN" and the second for any other value. A single string is shown as
    ''' is. Nothing is shown when the chosen text is empty or only whitespace.
    ''' </summary>
    Private Sub ShowMsgBox(ParamArray MsgStr() As String)
        Dim tmpMsg As String = ""
        If Not MsgStr Is Nothing Then
            If MsgStr.GetUpperBound(0) >= 1 Then
                Select Case L_Language.Text

                    Case "GERMAN"
                        tmpMsg = MsgStr(0)
                    Case "ENGLISH"
                        tmpMsg = MsgStr(1)
                    Case Else
                        tmpMsg = MsgStr(1)
                End Select
            ElseIf MsgStr.GetUpperBound(0) = 0 Then
                tmpMsg = MsgStr(0)
            End If
        Else
        End If
        If tmpMsg.Trim.Length > 0 Then
            MsgBox(tmpMsg)
        End If
    End Sub
    ''' <summary>
    ''' Same language choice as ShowMsgBox, but with the given buttons. It returns Cancel when
    ''' nothing is shown, which the CAD wait loop treats as the user giving up.
    ''' </summary>
    Private Function getMsgBoxResult(MsgBoxButtons As MsgBoxStyle, ParamArray MsgStr() As String) As MsgBoxResult
        Dim tmpResult As MsgBoxResult = MsgBoxResult.Cancel
        Dim tmpMsg As String = ""
        If Not MsgStr Is Nothing Then
            If MsgStr.GetUpperBound(0) >= 1 Then
                Select Case L_Language.Text

                    Case "GERMAN"
                        tmpMsg = MsgStr(0)
                    Case "ENGLISH"
                        tmpMsg = MsgStr(1)
                    Case Else
                        tmpMsg = MsgStr(1)
                End Select
            ElseIf MsgStr.GetUpperBound(0) = 0 Then
                tmpMsg = MsgStr(0)
            End If
        Else
        End If
        If tmpMsg.Trim.Length > 0 Then
            tmpResult = MsgBox(tmpMsg, MsgBoxButtons)
        End If
        Return tmpResult
    End Function
    ''' <summary>
    ''' Returns the applications sorted by upper-case name, with the version in parentheses when
    ''' present, and the installer's own entry placed last. An empty or Nothing input gives an empty
    ''' array. Two entries with the same name and version make SortedList.Add throw, which the
    ''' caller's handler reports.
    ''' </summary>
    Private Function getAppsListSorted(apps() As WebRegister.ApplicationInfo) As WebRegister.ApplicationInfo()
        '
        'JalviDorInstaller must be on the last Position
        '
        Dim SortedAppList() As WebRegister.ApplicationInfo = New WebRegister.ApplicationInfo() {}
        Dim JalviDorInstFound As Boolean = False

        If Not apps Is Nothing AndAlso apps.Count > 0 Then
            Dim AppDic As New SortedList(Of String, WebRegister.ApplicationInfo)

            For Each tmpApp As WebRegister.ApplicationInfo In apps
                If tmpApp.AppName.ToLower = "JalviDorInstaller".ToLower Then
                    JalviDorInstFound = True
                Else
                    If Not tmpApp.AppVersion Is Nothing Then
                        AppDic.Add(tmpApp.AppName.ToUpper & " (" & tmpApp.AppVersion.ToString.ToUpper & ")", tmpApp)
                    Else
                        AppDic.Add(tmpApp.AppName.ToUpper, tmpApp)
                    End If
                End If
            Next tmpApp
            '
            If Not JalviDorInstFound Then
                ' The array gets one extra slot only when the installer entry exists, so the loop
                ' below can fill the last index. Example: three other apps and the installer give
                ' indexes 0 to 3, with the installer at 3.
                ReDim SortedAppList(0 To AppDic.Count - 1)
            Else
                ReDim SortedAppList(0 To AppDic.Count)
            End If
            Dim cnt As Integer = 0
            For Each tmpApp As WebRegister.ApplicationInfo In AppDic.Values
                SortedAppList(cnt) = tmpApp
                cnt += 1
            Next

            'Add JalviDorInstaller to the end
            For Each tmpApp As WebRegister.ApplicationInfo In apps
                If tmpApp.AppName.ToLower = "JalviDorInstaller".ToLower Then
                    ' If the installer name appears more than once, the last such entry ends up in
                    ' the final slot.
                    SortedAppList(SortedAppList.Count - 1) = tmpApp
                End If
            Next tmpApp

        End If
        '
        Return SortedAppList
    End Function
    ''' <summary>
    ''' Saves the path on every change, but only while the text names an existing folder, so partial
    ''' typing is not stored.
    ''' </summary>
    Private Sub txt_ProgramPath_TextChanged(sender As Object, e As EventArgs) Handles txt_ProgramPath.TextChanged
        If My.Computer.FileSystem.DirectoryExists(txt_ProgramPath.Text) Then
            My.Settings.ProgPathCurrent = txt_ProgramPath.Text
            My.Settings.Save()
        End If
    End Sub
    ''' <summary>
    ''' Applies the same name rule as the TextChanged handler when focus leaves the box: that one
    ''' customer name is kept only on computers whose name matches the pattern, and is replaced by a
    ''' different text elsewhere.
    ''' </summary>
    Private Sub txt_CustomerName_LostFocus(sender As Object, e As EventArgs) Handles txt_CustomerName.LostFocus
        If txt_CustomerName.Text.Trim.ToUpper = "DEV_TESTER" Then
            If Not My.Computer.Name.ToUpper Like "DEV_LT_TESTER*" Then
                txt_CustomerName.Text = "DEV_TESTE"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checked on every change as well as on leaving the box. The replacement text no longer equals
    ''' the checked name, so setting it here does not trigger the rule again.
    ''' </summary>
    Private Sub txt_CustomerName_TextChanged(sender As Object, e As EventArgs) Handles txt_CustomerName.TextChanged
        If txt_CustomerName.Text.Trim.ToUpper = "DEV_TESTER" Then
            If Not My.Computer.Name.ToUpper Like "DEV_LT_TESTER*" Then
                txt_CustomerName.Text = "DEV_TESTE"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the installed .NET Framework 4 version read from the registry. When the key or value
    ''' is missing, aValue is Nothing and the message ends after "The value is ".
    ''' </summary>
    Private Sub cmd_CheckFramework_Click(sender As Object, e As EventArgs) Handles cmd_CheckFramework.Click
        Dim aValue As Object
        aValue = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full", "Version", Nothing)

        MsgBox("The value is " & aValue)
    End Sub
    '
End Class
