' Manages the hot key list kept in HotKeys.xml, where a Shortcuts root holds HotKey elements, each
' with a Key child followed by a URL child. Each handler loads the file fresh, changes or rebuilds
' it, and saves it back, and the list box is filled on load. Adding appends one HotKey after
' checking the key against MainForm.theKeys and the existing entries. Deleting one key or all keys
' rewrites the file, then opens a new Edit and closes this one so the list reloads.
Imports System.Xml
Imports System.IO
Public Class Edit


    ''' <summary>
    ''' One key and its URL, filled from two parallel node lists in Edit_Load.
    ''' </summary>
    Public Structure Key_URL
        Public Key As String
        Public URL As String
    End Structure


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click


        Dim hotKeyNode As XmlNode
        Dim document As XmlDocument = New XmlDocument
        ' Stops the loader from resolving external references, such as a DTD named in the file.
        document.XmlResolver = Nothing

        document.Load("HotKeys.xml")
        hotKeyNode = document.CreateElement("HotKey")

        Dim HotKey As String = InputBox("Please Enter in a valid one character hot key.")
        Dim HotURL As String = InputBox("Please Enter a valid Website to go to when you press the specified hot key.")
        Dim i As Integer


        Dim DaElement, DaURL As XmlNode
        Dim keyFree As Integer = 1
        Dim keyAllowed As Boolean = False
        Dim KeyList As XmlNodeList
        Dim keyTaken As Boolean = True


        ' The key must be one of the characters in MainForm.theKeys, so an empty or
        ' multi-character entry never matches.
        For i = 0 To MainForm.theKeys.Length - 1
            If HotKey = MainForm.theKeys(i) Then
                keyAllowed = True
            End If
        Next

        KeyList = document.SelectNodes("/Shortcuts/HotKey/Key")

        ' Any existing Key with the same text marks the key as taken.
        For Each DaElement In KeyList
            If DaElement.InnerText = HotKey Then
                keyFree = 0
            End If
        Next


        If keyFree = 1 Then
            keyTaken = False
        End If
        ' Both checks must pass, and the same message is shown whether the key is taken or is not
        ' in MainForm.theKeys.
        If keyAllowed = True And keyTaken = False Then

            DaElement = document.CreateElement("Key")
            DaURL = document.CreateElement("URL")


            ' Key is appended before URL, the order Edit_Load and Button1_Click rely on when they
            ' read the URL.
            hotKeyNode.AppendChild(DaElement)
            hotKeyNode.AppendChild(DaURL)
            DaURL.AppendChild(document.CreateTextNode(HotURL))

            DaElement.AppendChild(document.CreateTextNode(HotKey))
            document.DocumentElement.AppendChild(hotKeyNode)
            document.Save("HotKeys.xml")
            ListHotKeys.Items.Add(HotKey + " : goes to: " + HotURL)

        Else

            MsgBox("sorry, the requested hotkey is already taken, please try another or delete the current one.")

        End If


    End Sub



    Private Sub Edit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim document As XmlDocument = New XmlDocument
        document.XmlResolver = Nothing

        document.Load("HotKeys.xml")

        ' Slots never filled keep a Nothing Key, which VB compares equal to an empty string, so
        ' the final loop skips them.
        Dim myInfo(100) As Key_URL
        Dim DaNodeList As XmlNodeList = document.SelectNodes("/Shortcuts/HotKey/Key")
        Dim DaElement As XmlNode
        Dim DaURLList As XmlNodeList = document.SelectNodes("/Shortcuts/HotKey/URL")
        Dim DaURL As XmlNode
        Dim i As Integer

        i = 0

        For Each DaElement In DaNodeList
            myInfo(i).Key = DaElement.InnerText
            i = i + 1
        Next

        i = 0
        ' URLs are matched to keys by position, so the Nth URL goes with the Nth Key.
        For Each DaURL In DaURLList
            myInfo(i).URL = DaURL.InnerText
            i = i + 1
        Next


        For i = 0 To myInfo.Length - 1
            If myInfo(i).Key <> "" Then
                ListHotKeys.Items.Add(myInfo(i).Key + " :goes to: " + myInfo(i).URL)
            End If
        Next


    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        File.Delete("HotKeys.xml")
        Dim document As XmlDocument = New XmlDocument

        Dim root As XmlNode

        root = document.CreateElement("Shortcuts")
        document.AppendChild(root)
        document.Save("HotKeys.xml")


        ' Opening a new Edit and closing this one makes Edit_Load show the now empty list.
        Dim newEdit As New Edit

        newEdit.Show()
        Me.Close()


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim delete As String = InputBox("hotkey to delete")
        Dim document As XmlDocument = New XmlDocument
        Dim root As XmlNode
        Dim keyFound As Boolean = False


        document.XmlResolver = Nothing
        document.Load("HotKeys.xml")
        Dim DaNodeList As XmlNodeList = document.SelectNodes("/Shortcuts/HotKey/Key")
        Dim DaElement As XmlNode


        For Each DaElement In DaNodeList
            If DaElement.InnerText = delete Then
                keyFound = True
            End If
        Next

        If keyFound = True Then

            ' Columns 1 and 2 hold the key and the URL, and kept entries fill rows from 0 upward;
            ' deleting w from q, w, e leaves q in row 0 and e in row 1.
            Dim pairs(MainForm.theKeys.Length, 2) As String
            Dim i As Integer = 0
            For Each DaElement In DaNodeList
                If DaElement.InnerText <> delete Then
                    pairs(i, 1) = DaElement.InnerText
                    ' ChildNodes(1) is the URL, since each HotKey holds Key then URL.
                    pairs(i, 2) = DaElement.ParentNode.ChildNodes(1).InnerText
                    i = i + 1
                End If
            Next

            File.Delete("HotKeys.xml")
            Dim newDocument As XmlDocument = New XmlDocument


            root = newDocument.CreateElement("Shortcuts")
            newDocument.AppendChild(root)

            For i = 0 To MainForm.theKeys.Length
                ' Unfilled rows hold Nothing, which equals an empty string here, so only kept
                ' entries are written.
                If pairs(i, 1) <> "" Then
                    Dim DaElement2, DaURL2, hotKeyNode As XmlNode


                    hotKeyNode = newDocument.CreateElement("HotKey")
                    DaElement2 = newDocument.CreateElement("Key")
                    DaURL2 = newDocument.CreateElement("URL")


                    hotKeyNode.AppendChild(DaElement2)
                    hotKeyNode.AppendChild(DaURL2)
                    DaURL2.AppendChild(newDocument.CreateTextNode(pairs(i, 2)))

                    DaElement2.AppendChild(newDocument.CreateTextNode(pairs(i, 1)))
                    newDocument.DocumentElement.AppendChild(hotKeyNode)
                End If
            Next

            newDocument.Save("HotKeys.xml")

            Dim newEdit As New Edit

            newEdit.Show()
            Me.Close()

        Else

            MsgBox("sorry, you specified a nonexistent hotkey, please try again.")
        End If


    End Sub
End Class
