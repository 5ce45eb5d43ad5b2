Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports Xunit

''' <summary>
''' One test a job of shared/JOBS.md, each in its own temporary folder as the current folder,
''' driving the real forms as a user would. The prompts and messages that a click opens are
''' answered from a timer, since InputBox and MsgBox are modal.
''' </summary>
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' Each test class instance gets its own random folder under the temp path, so the relative
    ''' path HotKeys.xml used by the forms and by Store and Stored never sees another test's file.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' This is read when the field is initialised, before the constructor changes the current
    ''' folder, so Dispose can move back to where the run started.
    ''' </summary>
    Private ReadOnly startFolder As String = Environment.CurrentDirectory
    ''' <summary>
    ''' Click returns message texts that are compared whole against these two strings, so any change
    ''' in wording or punctuation fails the test.
    ''' </summary>
    Private Const Taken As String = "sorry, the requested hotkey is already taken, please try another or delete the current one."
    Private Const Nonexistent As String = "sorry, you specified a nonexistent hotkey, please try again."

    Public Sub New()
        Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
    End Sub

    ''' <summary>
    ''' Forms are closed before the folder is deleted. ToList copies OpenForms first because closing
    ''' a form removes it from that collection while the loop runs.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            open.Close()
        Next
        ' The current folder moves out of the temporary folder before the recursive delete removes
        ' it.
        Environment.CurrentDirectory = startFolder
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>Writes HotKeys.xml with the given key, URL pairs.</summary>
    Private Sub Store(ByVal ParamArray pairs() As String)
        Dim text As String = "<Shortcuts>"
        For i As Integer = 0 To pairs.Length - 1 Step 2
            text += "<HotKey><Key>" + pairs(i) + "</Key><URL>" + pairs(i + 1) + "</URL></HotKey>"
        Next
        File.WriteAllText("HotKeys.xml", text + "</Shortcuts>")
    End Sub

    ''' <summary>The pairs under HotKeys.xml's Shortcuts root as "Key=k URL=u", in file order.</summary>
    Private Function Stored() As List(Of String)
        Dim document As New XmlDocument
        document.Load("HotKeys.xml")
        Assert.Equal("Shortcuts", document.DocumentElement.Name)
        ' The first two children are named from the file itself, so a HotKey whose children are
        ' swapped or renamed gives a different string and fails the comparison. An empty root
        ' gives an empty list.
        Return document.SelectNodes("/Shortcuts/HotKey").Cast(Of XmlNode)() _
            .Select(Function(pair) pair.ChildNodes(0).Name + "=" + pair.ChildNodes(0).InnerText + " " +
                                   pair.ChildNodes(1).Name + "=" + pair.ChildNodes(1).InnerText).ToList()
    End Function

    Private Function OpenMainForm() As MainForm
        ' Show is not modal, so the test goes on while the form stays open until Dispose closes
        ' it.
        Dim main As New MainForm
        main.Show()
        Return main
    End Function

    Private Function OpenEditor() As Edit
        CType(OpenMainForm().Controls("btnEdit"), Button).PerformClick()
        ' Single fails unless the click left exactly one editor open.
        Return Application.OpenForms.OfType(Of Edit)().Single()
    End Function

    ''' <summary>The editor that a delete opened in place of the one given.</summary>
    Private Function Reopened(ByVal edit As Edit) As Edit
        ' Single plus NotSame proves the delete closed the old editor and opened exactly one new
        ' one.
        Dim editor As Edit = Application.OpenForms.OfType(Of Edit)().Single()
        Assert.NotSame(edit, editor)
        Return editor
    End Function

    Private Function Listed(ByVal edit As Edit) As String()
        Return CType(edit.Controls("ListHotKeys"), ListBox).Items.Cast(Of String)().ToArray()
    End Function

    ''' <summary>
    ''' Clicks a button, types the answers into the prompts it opens and presses OK, and closes
    ''' each message it shows. Returns the messages' texts (Mono keeps one in msgbox_text).
    ''' </summary>
    Private Function Click(ByVal form As Form, ByVal button As String, ByVal ParamArray answers() As String) As List(Of String)
        ' PerformClick does not return until the handler's modal InputBox and MsgBox loops end.
        ' This timer ticks inside those loops on the same thread and plays the user.
        Dim messages As New List(Of String)
        Dim pending As New Queue(Of String)(answers)
        Dim user As New Timer With {.Interval = 50}
        AddHandler user.Tick,
            Sub()
                ' A tick that comes before a dialog is up finds nothing modal and waits for the
                ' next one.
                Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                If dialog Is Nothing Then Return
                Dim box As TextBox = dialog.Controls.OfType(Of TextBox)().FirstOrDefault()
                ' A dialog without a TextBox is taken for a message. One with a TextBox is taken
                ' for a prompt and gets the next answer.
                If box Is Nothing Then
                    messages.Add(CStr(dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)))
                    dialog.Close()
                Else
                    ' If more prompts open than answers were given, Dequeue throws here.
                    box.Text = pending.Dequeue()
                    CType(dialog.AcceptButton, Button).PerformClick()
                End If
            End Sub
        user.Start()
        CType(form.Controls(button), Button).PerformClick()
        user.Stop()
        ' Any answer left over means the click opened fewer prompts than expected.
        Assert.Empty(pending)
        Return messages
    End Function

    <Fact>
    Public Sub StartOpensMainWindowAndCreatesOnlyAMissingFile()
        Dim title As String = Nothing, caption As String = Nothing
        ' The entry point blocks in its message loop. This timer reads the main window's title and
        ' button caption once the window appears, then closes it so Invoke can return.
        Dim user As New Timer With {.Interval = 50}
        AddHandler user.Tick,
            Sub()
                Dim main As Form = Application.OpenForms.OfType(Of MainForm)().FirstOrDefault()
                If main Is Nothing Then Return
                user.Stop()
                title = main.Text
                caption = main.Controls("btnEdit").Text
                main.Close()
            End Sub
        user.Start()
        GetType(MainForm).Assembly.EntryPoint.Invoke(Nothing, Nothing)

        Assert.Equal("Internet HotKey Utility", title)
        Assert.Equal("Edit Hot Keys", caption)
        ' With no file present at start, Stored loading an empty Shortcuts root shows the program
        ' created one.
        Assert.Empty(Stored())

        Store("q", "http://q.example/")
        Dim before As String = File.ReadAllText("HotKeys.xml")
        OpenMainForm()
        ' Opening the main form over an existing file must leave its text byte for byte as it was.
        Assert.Equal(before, File.ReadAllText("HotKeys.xml"))
    End Sub

    <Fact>
    Public Sub ReleasedKeyOpensEveryMatchingWebsite()
        ' Both "q" and "Q" are stored so that one Q key press can show case is ignored. "w" is
        ' stored but never pressed.
        Store("q", "http://q.example/", "w", "http://w.example/", "Q", "http://big-q.example/",
              "1", "http://one.example/", "-", "http://minus.example/")
        Dim main As MainForm = OpenMainForm()
        Dim button As Control = main.Controls("btnEdit")
        Dim printed As New StringWriter
        ' The local named console hides the Console class, hence the full System.Console below.
        Dim console As TextWriter = System.Console.Out
        ' InternetExplorer's Visible setter writes the opened address to standard output, so
        ' capturing it records each website opened.
        System.Console.SetOut(printed)
        Try
            ' The key reaches the focused button as a window message; KeyPreview hands it to the form.
            For Each key As Keys In {Keys.Q, Keys.D1, Keys.OemMinus}
                Dim release As Message = Message.Create(button.Handle, &H101, New IntPtr(key), IntPtr.Zero)
                ' WndProc is protected, so reflection calls it on the button to send the release
                ' message through the control's own key handling.
                GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(button, New Object() {release})
            Next
        Finally
            ' Restored in Finally so output goes back to the real console even if an Invoke
            ' throws.
            System.Console.SetOut(console)
        End Try

        Assert.Contains("http://q.example/", printed.ToString())
        Assert.Contains("http://big-q.example/", printed.ToString())
        Assert.DoesNotContain("http://w.example/", printed.ToString())
        ' A digit or punctuation key opens the pair stored under its character.
        Assert.Contains("http://one.example/", printed.ToString())
        Assert.Contains("http://minus.example/", printed.ToString())
    End Sub

    <Fact>
    Public Sub EditHotKeysListsTheStoredPairs()
        Store("q", "http://q.example/", "w", "http://w.example/")
        Assert.Equal({"q :goes to: http://q.example/", "w :goes to: http://w.example/"}, Listed(OpenEditor()))
    End Sub

    <Fact>
    Public Sub AddStoresAFreeAllowedKeyAndRefusesOthers()
        Store("q", "http://q.example/")
        Dim edit As Edit = OpenEditor()

        ' No message texts means the add succeeded silently after its two prompts, key then URL.
        Assert.Empty(Click(edit, "btnAdd", "w", "http://w.example/"))
        Assert.Equal({"Key=q URL=http://q.example/", "Key=w URL=http://w.example/"}, Stored())
        Assert.Contains(Listed(edit), Function(item) item.StartsWith("w ") And item.EndsWith("http://w.example/"))

        Dim before As String = File.ReadAllText("HotKeys.xml")
        ' "Q" is refused like "q", so the taken check ignores case.
        For Each refused As String In {"q", "Q"}
            Assert.Equal({Taken}, Click(edit, "btnAdd", refused, "http://other.example/"))
            Assert.Equal(before, File.ReadAllText("HotKeys.xml"))
        Next
        Assert.Equal(2, Listed(edit).Length)
    End Sub

    <Fact>
    Public Sub DeleteOneDropsEveryPairOfTheKeyAndKeepsTheOthers()
        ' "q" is stored twice to show a delete removes every pair with that key, not just the
        ' first.
        Store("q", "http://q.example/", "w", "http://w.example/", "q", "http://q2.example/", "e", "http://e.example/")
        Dim edit As Edit = OpenEditor()

        Dim before As String = File.ReadAllText("HotKeys.xml")
        ' Button1 deletes one key. An unknown key shows the nonexistent message and leaves the
        ' file untouched.
        Assert.Equal({Nonexistent}, Click(edit, "Button1", "z"))
        Assert.Equal(before, File.ReadAllText("HotKeys.xml"))

        Assert.Empty(Click(edit, "Button1", "q"))
        Assert.Equal({"Key=w URL=http://w.example/", "Key=e URL=http://e.example/"}, Stored())
        Assert.Equal({"w :goes to: http://w.example/", "e :goes to: http://e.example/"}, Listed(Reopened(edit)))
    End Sub

    <Fact>
    Public Sub DeleteAllEmptiesTheFileAndTheReopenedList()
        Store("q", "http://q.example/", "w", "http://w.example/")
        Dim edit As Edit = OpenEditor()

        ' Deleting all asks nothing. No answers are given, so any prompt would throw in the timer.
        Assert.Empty(Click(edit, "btnDelete"))
        ' Stored still loads the file and checks its root, so the file stays as an empty Shortcuts
        ' element rather than being removed.
        Assert.Empty(Stored())
        Assert.Empty(Listed(Reopened(edit)))
    End Sub

End Class
