Imports SHDocVw
Imports System.Xml
Imports System.IO
Public Class MainForm

    ''' <summary>
    ''' These are the 47 keys that may be assigned. Edit checks new keys against this list.
    ''' </summary>
    Public Shared theKeys() As String = New String() {"q", "w", "e", "r", "t", "y", "u", "i", "o", "p", "a", "s", "d", "f", "g", "h", "j", "k", "l", "z", "x", "c", "v", "b", "n", "m", "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", "-", "=", "[", "]", "\", ";", "'", ",", ".", "/", "`"}

    ''' <summary>
    ''' The key codes of theKeys, in the same order, as a US keyboard sends them; the main window
    ''' finds a released key's character here.
    ''' </summary>
    Public Shared theKeyCodes() As Keys = New Keys() {Keys.Q, Keys.W, Keys.E, Keys.R, Keys.T, Keys.Y, Keys.U, Keys.I, Keys.O, Keys.P, Keys.A, Keys.S, Keys.D, Keys.F, Keys.G, Keys.H, Keys.J, Keys.K, Keys.L, Keys.Z, Keys.X, Keys.C, Keys.V, Keys.B, Keys.N, Keys.M, Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.D5, Keys.D6, Keys.D7, Keys.D8, Keys.D9, Keys.D0, Keys.OemMinus, Keys.Oemplus, Keys.OemOpenBrackets, Keys.OemCloseBrackets, Keys.OemPipe, Keys.OemSemicolon, Keys.OemQuotes, Keys.Oemcomma, Keys.OemPeriod, Keys.OemQuestion, Keys.Oemtilde}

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
        Dim keyNodes As XmlNodeList = XMLDOC.SelectNodes("/Shortcuts/HotKey/Key")

        Dim keyNode As XmlNode
        ' The released key's place in theKeyCodes, or -1 for a key that may not be assigned.
        Dim found As Integer = Array.IndexOf(theKeyCodes, e.KeyCode)
        For Each keyNode In keyNodes
            ' The key's character in theKeys is lowercase and the stored key is lowercased, so
            ' pressing Q matches a stored "q" or "Q", and pressing 1 matches a stored "1".
            If found >= 0 AndAlso theKeys(found) = keyNode.InnerText.ToLower Then
                Dim ie As SHDocVw.InternetExplorer
                ie = New InternetExplorer()
                ' ChildNodes(1) is the URL, given the Key-then-URL order Edit writes. Each
                ' matching pair opens its own Internet Explorer window.
                ie.Navigate2(keyNode.ParentNode.ChildNodes(1).InnerText)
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
            Dim root As XmlNode

            root = document.CreateElement("Shortcuts")
            document.AppendChild(root)
            document.Save("HotKeys.xml")


        End If

    End Sub
End Class
