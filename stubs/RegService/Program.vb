' Small working replacement of the vendor's registration web service, which can't be had here.
' It listens on loopback and answers the SOAP call GetApps(customerName) from a data file.
' Usage: RegService <port> [data file]   (the data file defaults to customers.txt beside the program)
' Data file: one line per application, tab-separated: customer, AppID, AppName, AppVersion, LicenseCount, www, AppFolders
Imports System.Net

Public Module Program
    Private ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private ReadOnly Service As XNamespace = "http://tempuri.org/"
    Private ReadOnly Fields As String() = {"AppID", "AppName", "AppVersion", "LicenseCount", "www", "AppFolders"}

    Public Sub Main(args As String())
        Dim dataFile As String = If(args.Length > 1, args(1), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "customers.txt"))
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://localhost:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("Registration service stand-in on http://localhost:" & args(0) & "/, data " & dataFile)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context, dataFile)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        Loop
    End Sub

    Private Sub Answer(context As HttpListenerContext, dataFile As String)
        Dim customer As String = XDocument.Load(context.Request.InputStream).Descendants(Service + "customerName").First().Value
        Dim result As New XElement(Service + "GetAppsResult")
        For Each line As String In IO.File.ReadAllLines(dataFile)
            Dim values As String() = line.Split(ControlChars.Tab)
            If values.Length = Fields.Length + 1 AndAlso values(0) = customer Then
                result.Add(New XElement(Service + "ApplicationInfo", Fields.Select(Function(name, i) New XElement(Service + name, values(i + 1)))))
            End If
        Next
        Dim response As New XDocument(New XElement(Soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", Soap),
                                                   New XElement(Soap + "Body", New XElement(Service + "GetAppsResponse", result))))
        context.Response.ContentType = "text/xml; charset=utf-8"
        Using writer As New IO.StreamWriter(context.Response.OutputStream)
            response.Save(writer)
        End Using
    End Sub
End Module
