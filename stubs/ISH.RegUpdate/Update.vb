' Stand-in for the vendor's update library ISH.RegUpdate, which can't be had here.
' The update server is a folder on this machine, named by the environment variable ISH_UPDATE_SERVER.
' DoUpdate makes the local folder match "<update server>/<ServerpathRel>". ShowForm, Silent, RunSynchron and
' WaitforMainExeToClose only shape how the real library shows and times its work: they are accepted and unused.
Namespace ISH.RegUpdate.Update

    Public Class UpdateCFG
        Public Property SearchSubForlders As Boolean
        Public Property ServerpathRel As String
        Public Property ShowForm As Boolean
        Public Property RunSynchron As Boolean
        Public Property DeleteFiles As Boolean
        Public Property doExchange As Boolean
        Public Property WaitforMainExeToClose As Boolean
        Public Property AddNewFiles As Boolean
        Public Property Silent As Boolean
    End Class

    Public Class Update

        Public Shared Sub DoUpdate(localDirectory As String, cfg As UpdateCFG)
            Dim serverRoot As String = Environment.GetEnvironmentVariable("ISH_UPDATE_SERVER")
            If String.IsNullOrEmpty(serverRoot) Then Throw New InvalidOperationException("ISH_UPDATE_SERVER is not set")
            Dim serverDirectory As String = Path.Combine(serverRoot, cfg.ServerpathRel)
            If Not Directory.Exists(serverDirectory) Then Throw New DirectoryNotFoundException("Update folder not found: " & serverDirectory)
            Synchronize(serverDirectory, localDirectory, cfg)
        End Sub

        Private Shared Sub Synchronize(serverDirectory As String, localDirectory As String, cfg As UpdateCFG)
            Directory.CreateDirectory(localDirectory)
            For Each serverFile As String In Directory.GetFiles(serverDirectory)
                Dim localFile As String = Path.Combine(localDirectory, Path.GetFileName(serverFile))
                If Not File.Exists(localFile) Then
                    If cfg.AddNewFiles Then File.Copy(serverFile, localFile)
                ElseIf cfg.doExchange AndAlso Not File.ReadAllBytes(serverFile).SequenceEqual(File.ReadAllBytes(localFile)) Then
                    File.Copy(serverFile, localFile, True)
                End If
            Next
            If cfg.DeleteFiles Then
                For Each localFile As String In Directory.GetFiles(localDirectory)
                    If Not File.Exists(Path.Combine(serverDirectory, Path.GetFileName(localFile))) Then File.Delete(localFile)
                Next
            End If
            If cfg.SearchSubForlders Then
                For Each serverSubDirectory As String In Directory.GetDirectories(serverDirectory)
                    Synchronize(serverSubDirectory, Path.Combine(localDirectory, Path.GetFileName(serverSubDirectory)), cfg)
                Next
            End If
        End Sub
    End Class
End Namespace
