Imports System.Reflection

' Test helpers: the host's part (its settings pointed at a scratch folder, its own drop-down alive
' for the whole run) and a user's (answering the modal windows that a shown dialog opens).
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Host
    Public Root As String
    Public Keeper As StyleLibraryComboBox

    ''' <summary>Once a run: the template library, the listed libraries good and locked (read-only), and the host's drop-down filled from them.</summary>
    Sub Start()
        If Root IsNot Nothing Then Return
        Root = Path.Combine(Path.GetTempPath(), "styles-" & Guid.NewGuid().ToString("n"))
        Environment.SetEnvironmentVariable("HOST_TEMPLATE_LIBRARY", Library("template"))
        Environment.SetEnvironmentVariable("HOST_STYLE_LIBRARIES", Library("good") & Path.PathSeparator & Library("locked", locked:=True))
        Keeper = New StyleLibraryComboBox
        StyleLibraryComboBox.InitStyleLibraryComboBoxes()
    End Sub

    ''' <summary>A new folder under Root holding Balloon.xml and Dimension.xml with the given Version attributes (0: none).</summary>
    Function Library(name As String, Optional balloonVersion As Integer = 0, Optional dimensionVersion As Integer = 0, Optional locked As Boolean = False) As String
        Dim folder = Path.Combine(Root, name)
        Directory.CreateDirectory(folder)
        For Each file In {("Balloon.xml", balloonVersion), ("Dimension.xml", dimensionVersion)}
            Dim filePath = Path.Combine(folder, file.Item1)
            IO.File.WriteAllText(filePath, If(file.Item2 = 0, "<Styles/>", "<Styles Version=""" & file.Item2 & """/>"))
            If locked Then IO.File.SetAttributes(filePath, FileAttributes.ReadOnly)
        Next
        Return folder
    End Function

    ''' <summary>A project file name.ipj in the folder, whose styles folder is name-styles beside it.</summary>
    Function Project(folder As String, name As String, useStyleLibrary As String) As String
        Dim file = Path.Combine(folder, name & ".ipj")
        IO.File.WriteAllText(file, "<Project StylesFolder=""" & name & "-styles"" UseStyleLibrary=""" & useStyleLibrary & """/>")
        Return file
    End Function

    ''' <summary>Shows the dialog modally and runs each step on a timer tick meanwhile; a step that opens a modal window blocks, and the next one answers it. What is left open at the end is closed.</summary>
    Function ShowWith(dialog As Form, ParamArray steps As Action()) As DialogResult
        Dim failure As Exception = Nothing
        Dim closeAll As Action = Sub()
                                     For Each open In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
                                         open.Close()
                                     Next
                                 End Sub
        Later(steps.Select(Function(stepAction) New Action(Sub()
                                                               Try
                                                                   stepAction()
                                                               Catch ex As Exception
                                                                   If failure Is Nothing Then failure = ex
                                                                   closeAll()
                                                               End Try
                                                           End Sub)).Concat({closeAll}).ToArray())
        ShowWith = dialog.ShowDialog()
        For Each timer In pending
            timer.Dispose()
        Next
        pending.Clear()
        If failure IsNot Nothing Then Throw New Exception("A step failed", failure)
    End Function

    Private ReadOnly pending As New List(Of Timer)

    Private Sub Later(steps As Action())
        If steps.Length = 0 Then Return
        Dim timer As New Timer With {.Interval = 300}
        pending.Add(timer)
        AddHandler timer.Tick, Sub()
                                   timer.Dispose()
                                   pending.Remove(timer)
                                   Later(steps.Skip(1).ToArray())
                                   steps(0)()
                               End Sub
        timer.Start()
    End Sub

    Private Function TopForm() As Form
        Return Application.OpenForms.Cast(Of Form)().Last()
    End Function

    ''' <summary>Closes the message box on top and gives its text; Nothing when none is open.</summary>
    Function CloseMessage() As String
        Dim box = TopForm()
        If box.GetType().Name <> "MessageBoxForm" Then Return Nothing
        CloseMessage = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
        box.Close()
    End Function

    ''' <summary>Picks the folder in the open folder browser down the tree from the file system's root, then OK.</summary>
    Sub PickFolder(folder As String)
        Dim browser = TopForm()
        Dim tree = browser.Controls.OfType(Of TreeView)().First()
        Dim node = tree.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "My Computer")
        node.Expand()
        node = node.Nodes.Cast(Of TreeNode)().First(Function(n) "/".Equals(n.Tag))
        For Each part In folder.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
            node.Expand()
            node = node.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = part)
        Next
        tree.SelectedNode = node
        Click(browser, "OK")
    End Sub

    Sub CancelBrowser()
        Click(TopForm(), "Cancel")
    End Sub

    Private Sub Click(window As Form, text As String)
        window.Controls.OfType(Of Button)().First(Function(b) b.Text = text).PerformClick()
    End Sub

    ''' <summary>Asserts that the folder is missing or empty.</summary>
    Sub AssertNothingIn(folder As String)
        Assert.True(Not Directory.Exists(folder) OrElse Directory.GetFileSystemEntries(folder).Length = 0)
    End Sub
End Module
