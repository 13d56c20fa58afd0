' Stand-in for the framework's System.Management (WMI): under Mono it throws NotImplementedException.
' It answers the two queries that fMain makes, Win32_DiskDrive and Win32_OperatingSystem, from this machine's
' /etc/machine-id.
Namespace System.Management

    Public Class ManagementObjectSearcher
        Private ReadOnly queryString As String

        Public Sub New(queryString As String)
            Me.queryString = queryString
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim machineId As String = IO.File.ReadAllText("/etc/machine-id").Trim()
            Dim found As New ManagementObjectCollection
            ' Unlike real WMI, which evaluates the whole query, this stub only looks for either
            ' class name in the text and returns an empty collection for anything else.
            If queryString.Contains("Win32_DiskDrive") Then
                Dim drive As New ManagementObject
                drive("DeviceID") = "\\.\PHYSICALDRIVE0"
                drive("Signature") = UInteger.Parse(machineId.Substring(0, 8), Globalization.NumberStyles.HexNumber)
                found.Add(drive)
            ElseIf queryString.Contains("Win32_OperatingSystem") Then
                Dim system As New ManagementObject
                system("SerialNumber") = machineId
                found.Add(system)
            End If
            Return found
        End Function
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    Public Class ManagementObject
        Private ReadOnly properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public Property Item(propertyName As String) As Object
            Get
                Return properties(propertyName)
            End Get
            Set(value As Object)
                properties(propertyName) = value
            End Set
        End Property
    End Class
End Namespace
