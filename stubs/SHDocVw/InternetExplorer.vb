''' <summary>
''' Stand-in for Internet Explorer's SHDocVw.InternetExplorer (namespace SHDocVw, the project's
''' name), a host program that no machine here has. It opens no browser: a window made visible
''' writes one line to standard output with the address it was sent to.
''' </summary>
Public Class InternetExplorer

    Private address As String
    Private shown As Boolean

    Public Sub Navigate2(ByVal URL As Object)
        address = CStr(URL)
    End Sub

    Public Property Visible() As Boolean
        Get
            Return shown
        End Get
        Set(ByVal value As Boolean)
            shown = value
            If value Then
                Console.WriteLine("Internet Explorer window opens on " + address)
            End If
        End Set
    End Property

End Class
