Imports System.Reflection
Imports System.Threading

Public Module Harness
    Private ReadOnly serviceData As String = Path.Combine(Path.GetTempPath(), "zallania-tests-customers.txt")
    Private serviceStarted As Boolean

    ' Gives the registration service stand-in these data lines and points the program at it.
    Public Sub ServeApps(ParamArray lines As String())
        File.WriteAllLines(serviceData, lines.Select(Function(line) line.Replace("|", ControlChars.Tab)))
        If Not serviceStarted Then
            Dim service As New Thread(Sub() Program.Main({"18731", serviceData})) With {.IsBackground = True}
            service.Start()
            Thread.Sleep(500)
            serviceStarted = True
        End If
        ZallaNia.My.MySettings.Default("ZallaNia_WebRegister_Reg") = "http://localhost:18731/Register.asmx"
    End Sub

    ' Makes a new folder that holds these files (paths relative to it, content = the path).
    Public Function NewFolder(ParamArray files As String()) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "zallania-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        For Each file As String In files
            Dim target As String = Path.Combine(folder, file)
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            IO.File.WriteAllText(target, file)
        Next
        Return folder
    End Function

    ' Starts the program's main window as the program does, with these saved settings.
    Public Function OpenMain(programPath As String, customer As String) As ZallaNia.fMain
        ZallaNia.My.MySettings.Default.ProgPathCurrent = programPath
        ZallaNia.My.MySettings.Default.as_txtCustomername = customer
        Return ShowMain()
    End Function

    Public Function ShowMain() As ZallaNia.fMain
        Dim form As New ZallaNia.fMain
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Function AppNames(form As ZallaNia.fMain) As String()
        Return form.dgApps.Rows.Cast(Of DataGridViewRow)().Select(Function(row) CStr(row.Cells("AppName").Value)).ToArray()
    End Function

    Public Function Row(form As ZallaNia.fMain, appName As String) As DataGridViewRow
        Return form.dgApps.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("AppName").Value) = appName)
    End Function

    ' Runs a stand-in CAD process (stubs/fake-cad.sh) under that name while the action runs. A shell starts it and
    ' waits for it, so that it is not this process's own child (Mono names those by their path) and is reaped.
    Public Sub WithCad(name As String, action As Action)
        Dim script As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "fake-cad.sh")
        Dim shell As Process = Process.Start(New ProcessStartInfo("sh", "-c ""sh '" & script & "' " & name & " 60 & wait""") With {.UseShellExecute = False})
        Thread.Sleep(300)
        Try
            action()
        Finally
            For Each cad As Process In Process.GetProcessesByName(name)
                cad.Kill()
            Next
            shell.WaitForExit()
        End Try
    End Sub

    ' What the CAD stand-in prints while the action runs.
    Public Function CadOutput(action As Action) As String
        Dim original As TextWriter = Console.Out
        Dim output As New StringWriter
        Console.SetOut(output)
        Try
            action()
        Finally
            Console.SetOut(original)
        End Try
        Return output.ToString()
    End Function
End Module

' Answers Cancel to each message box the program shows, so that no test waits on one, and keeps their texts.
Public Class MessageBoxes
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private WithEvents watch As New Windows.Forms.Timer With {.Interval = 50, .Enabled = True}

    Private Sub Watch_Tick(sender As Object, e As EventArgs) Handles watch.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If box.GetType().Name = "MessageBoxForm" AndAlso box.DialogResult = DialogResult.None Then
                Texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                box.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        watch.Dispose()
    End Sub
End Class
