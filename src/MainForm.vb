Imports SHDocVw
Imports System.Xml
Imports System.IO
Public Class MainForm

    ''' <summary>
    ''' These are the 47 keys that may be assigned. Edit checks new keys against this list.
    ''' </summary>
    Public Shared theKeys() As String = New String() {"q", "w", "e", "r", "t", "y", "u", "i", "o", "p", "a", "s", "d", "f", "g", "h", "j", "k", "l", "z", "x", "c", "v", "b", "n", "m", "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", "-", "=", "[", "]", "\", ";", "'", ",", ".", "/", "`"}

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' KeyPreview is set in the designer, so key presses reach this handler even while the button
    ''' has focus.
    ''' </summary>
    Public Sub MainForm_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

        Dim XMLDOC As XmlDocument = New XmlDocument
        XMLDOC.XmlResolver = Nothing
        XMLDOC.Load("HotKeys.xml")
        Dim bigD As XmlNodeList = XMLDOC.SelectNodes("/Shortcuts/HotKey/Key")

        Dim doug As XmlNode
        For Each doug In bigD
            ' Both sides are lowercased, so pressing Q gives "q" and matches a stored "q" or "Q".
            If e.KeyCode.ToString.ToLower() = doug.InnerText.ToLower Then
                Dim ie As SHDocVw.InternetExplorer
                ie = New InternetExplorer()
                ' ChildNodes(1) is the URL, given the Key-then-URL order Edit writes. Each
                ' matching pair opens its own Internet Explorer window.
                ie.Navigate2(doug.ParentNode.ChildNodes(1).InnerText)
                ie.Visible = True
            End If
        Next

    End Sub


    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim daEdit As New Edit
        daEdit.Show()
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Creates an empty Shortcuts file on first run, so every later load of HotKeys.xml finds
        ' one.
        If (File.Exists("HotKeys.xml")) Then
        Else

            Dim document As XmlDocument = New XmlDocument
            Dim writeMode As XmlNode

            writeMode = document.CreateElement("Shortcuts")
            document.AppendChild(writeMode)
            document.Save("HotKeys.xml")


        End If

    End Sub
End Class
