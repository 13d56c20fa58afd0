' Plain stand-in for the CAD programs AutoCAD and BricsCAD, which can't be had here. It is no rebuild: it
' answers, late-bound, what fMain calls, and prints each change that it receives to standard output.
Imports System.Runtime.InteropServices

<ProgId("Autocad.Application")>
Public Class AcadApplication
    Inherits CadApplication

    Public Sub New()
        MyBase.New("AutoCAD 2021 - [Drawing1.dwg]", "24.0s (LMS Tech)", "C:\Program Files\Autodesk\AutoCAD 2021")
    End Sub
End Class

<ProgId("BricscadApp.AcadApplication")>
Public Class BricscadApplication
    Inherits CadApplication

    Public Sub New()
        MyBase.New("BricsCAD V22 - [Drawing1.dwg]", "22.1s (x64)", "C:\Program Files\Bricsys\BricsCAD V22 en_US")
    End Sub
End Class

Public Class CadApplication
    Public ReadOnly Property Caption As String
    Public ReadOnly Property Version As String
    Public ReadOnly Property Path As String
    Public ReadOnly Property Preferences As New CadPreferences
    Public ReadOnly Property Documents As New List(Of CadDocument) From {New CadDocument}
    Public ReadOnly Property MenuGroups As New CadMenuGroups

    Public Sub New(caption As String, version As String, path As String)
        Me.Caption = caption
        Me.Version = version
        Me.Path = path
    End Sub
End Class

Public Class CadPreferences
    Public ReadOnly Property Files As New CadFiles
End Class

Public Class CadFiles
    Private supportPathValue As String = "C:\CAD\Support"
    ' Set by a test: the CAD stays busy and rejects each read of the support path, as a working CAD does.
    Public Shared Busy As Boolean

    Public Property SupportPath As String
        Get
            If Busy Then Throw New COMException("Call was rejected by callee.")
            Return supportPathValue
        End Get
        Set(value As String)
            supportPathValue = value
            Console.WriteLine("SupportPath = " & value)
        End Set
    End Property
End Class

Public Class CadDocument
    Private ReadOnly variables As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {{"TRUSTEDPATHS", ""}}

    Public Function GetVariable(name As String) As Object
        Return variables(name)
    End Function

    Public Sub SetVariable(name As String, value As Object)
        variables(name) = value
        Console.WriteLine(name & " = " & value.ToString())
    End Sub
End Class

Public Class CadMenuGroups
    Public Sub Load(menuFileName As String)
        Console.WriteLine("MenuGroups.Load " & menuFileName)
    End Sub
End Class
