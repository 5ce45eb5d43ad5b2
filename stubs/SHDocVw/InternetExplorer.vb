''' <summary>
''' Stand-in for Internet Explorer's SHDocVw.InternetExplorer (namespace SHDocVw, the project's
''' name), a host program that no machine here has. It opens no browser: a window made visible
''' writes one line to standard output with the address it was sent to.
''' </summary>
Public Class InternetExplorer

    Private address As String

    Public Sub Navigate2(ByVal URL As Object)
        address = CStr(URL)
    End Sub

    Public WriteOnly Property Visible() As Boolean
        Set(ByVal value As Boolean)
            If value Then
                Console.WriteLine("Internet Explorer window opens on " + address)
            End If
        End Set
    End Property

End Class
