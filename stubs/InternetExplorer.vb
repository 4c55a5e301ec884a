' Stand-in for Internet Explorer, which CreateObject("InternetExplorer.Application") reaches through
' COM on Windows: Navigate writes the address it was given to standard output.
<System.Runtime.InteropServices.ProgId("InternetExplorer.Application")>
Public Class InternetExplorer
    Public Property Visible As Boolean

    Public Sub Navigate(adresse As String)
        Console.WriteLine(adresse)
    End Sub
End Class
