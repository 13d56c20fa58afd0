' Stand-in for GetObject(, Class). Under Mono there are no running COM objects, and Microsoft.VisualBasic's
' GetObject throws for that form. This module stands in the global namespace, where fMain's unqualified
' GetObject call finds it before Microsoft.VisualBasic's, and hands back CreateObject(Class): the CAD stand-in.
Public Module CadGetObject
    Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
        Return CreateObject([Class])
    End Function
End Module
