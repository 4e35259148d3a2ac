Imports System.Globalization
Imports System.Threading

''' <summary>
''' xUnit builds a new instance for each test and calls Dispose after it, so every test gets its own
''' scratch folder and design data, while Host.Start runs its setup only on the first call and
''' shares Root, the template, the listed libraries and Keeper across the run.
''' </summary>
Public Class CreateStyleLibraryDialogTests
    Implements IDisposable

    ''' <summary>
    ''' The dialog is expected to switch the thread's UI culture to the host locale (see the first
    ''' test), so the culture in force when the test starts is kept here for Dispose to put back;
    ''' otherwise it could carry over into later tests.
    ''' </summary>
    Private ReadOnly culture As CultureInfo = Thread.CurrentThread.CurrentUICulture
    Private ReadOnly scratch As String

    Public Sub New()
        Host.Start()
        ' The "n" format gives a GUID of 32 hex digits without hyphens, so each test writes under
        ' a folder of its own; the folder is not created here but by DesignData's CreateDirectory
        ' of the nested path.
        scratch = Path.Combine(Root, Guid.NewGuid().ToString("n"))
        Environment.SetEnvironmentVariable("HOST_DESIGN_DATA_PATH", DesignData(scratch))
        ' The install folder is named but left empty, so it holds no design data unless a test
        ' creates some there.
        Environment.SetEnvironmentVariable("HOST_INSTALL_PATH", Path.Combine(scratch, "install"))
    End Sub

    ''' <summary>
    ''' Only the cultures are restored; environment variables and files under scratch stay as the
    ''' test left them.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Thread.CurrentThread.CurrentCulture = culture
        Thread.CurrentThread.CurrentUICulture = culture
    End Sub

    ''' <summary>A design data folder under parent: Materials.txt, a Balloon.xml of its own and a read-only DesignData.exe.</summary>
    Private Shared Function DesignData(parent As String) As String
        ' Balloon.xml here holds <DesignData/> rather than the libraries' <Styles/>, so after a
        ' create-new the test can tell whether the template's copy replaced it; DesignData.exe
        ' lets a test check which files are taken.
        Dim folder = Path.Combine(parent, "Design Data")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "Materials.txt"), "steel")
        File.WriteAllText(Path.Combine(folder, "Balloon.xml"), "<DesignData/>")
        File.WriteAllText(Path.Combine(folder, "DesignData.exe"), "exe")
        File.SetAttributes(Path.Combine(folder, "DesignData.exe"), FileAttributes.ReadOnly)
        Return folder
    End Function

    ''' <summary>A step that types the folder and clicks OK.</summary>
    Private Shared Function TypeAndOk(dialog As CreateStyleLibraryDialog, folder As String) As Action
        ' The step is returned, not run, because ShowWith must run it on a timer tick while the
        ' dialog is modal.
        Return Sub()
                   dialog.NewLibraryTextBox.Text = folder
                   dialog.OKButton.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub OpensInTheHostsLocaleWithItsLayoutAndTheListedLibraries()
        ' The locale is set only around the constructor and cleared at once, so the assertion that
        ' follows shows that the culture is taken when the dialog is built, and later tests fall
        ' back to the UI culture.
        Environment.SetEnvironmentVariable("HOST_LOCALE", "fr-FR")
        Using dialog As New CreateStyleLibraryDialog
            Environment.SetEnvironmentVariable("HOST_LOCALE", Nothing)
            Assert.Equal("fr-FR", Thread.CurrentThread.CurrentUICulture.Name)
            ' method starts at -1, so if the step never stores a real index, Items(-1) makes the
            ' assertion fail instead of passing by chance; all three values are read inside a
            ' step, while the dialog is shown and laid out.
            Dim shown As Boolean, method As Integer = -1, sources As New List(Of String)
            ShowWith(dialog, Sub()
                                 ' Width > 0 catches a control that the layout squeezed away;
                                 ' requiring every control to be enabled also means the source
                                 ' controls are on when the dialog opens.
                                 shown = dialog.Controls.Cast(Of Control)().All(Function(c) c.Visible AndAlso c.Enabled AndAlso c.Width > 0)
                                 method = dialog.CreationMethodComboBox.SelectedIndex
                                 sources = dialog.SourceLibraryComboBox.Items.Cast(Of Object)().Select(Function(item) item.ToString()).ToList()
                             End Sub,
                     Sub() dialog.CancelButton.PerformClick())
            Assert.True(shown)
            Assert.Equal("Create Style Library", dialog.Text)
            Assert.Equal("Copy an existing style library", dialog.CreationMethodComboBox.Items(method))
            ' The first two entries of the source drop-down must be the two HOST_STYLE_LIBRARIES
            ' folders, "good" then "locked", each shown as its full path.
            Assert.Equal(Environment.GetEnvironmentVariable("HOST_STYLE_LIBRARIES").Split(Path.PathSeparator), sources.Take(2))
        End Using
    End Sub

    <Fact>
    Public Sub CreateNewDisablesTheSourceControlsAndCopyExistingEnablesThem()
        Using dialog As New CreateStyleLibraryDialog
            ' The CType gives the array literal the element type Control, so the combo box and the
            ' button widen to it.
            Dim sourceControls = {CType(dialog.SourceLibraryLabel, Control), dialog.SourceLibraryComboBox, dialog.SourceLibraryButton}
            ' Index 1 is create new and index 0 is copy existing; the dialog is never shown here,
            ' so the switch must take effect on the index change alone.
            dialog.CreationMethodComboBox.SelectedIndex = 1
            Assert.All(sourceControls, Sub(c) Assert.False(c.Enabled))
            dialog.CreationMethodComboBox.SelectedIndex = 0
            Assert.All(sourceControls, Sub(c) Assert.True(c.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub BrowsingForTheNewLibraryFillsItsBoxUnlessCancelled()
        ' FullName is the absolute path that PickFolder walks down the tree and that the box must
        ' then hold.
        Dim folder = Directory.CreateDirectory(Path.Combine(scratch, "picked")).FullName
        Using dialog As New CreateStyleLibraryDialog
            Dim picked As String = Nothing
            ' The browse click blocks in its modal browser, the next step answers it, and the
            ' third step reads the box and opens the browser again for CancelBrowser to dismiss;
            ' the box must still hold the first pick afterwards.
            ShowWith(dialog, Sub() dialog.NewLibraryButton.PerformClick(), Sub() PickFolder(folder),
                     Sub()
                         picked = dialog.NewLibraryTextBox.Text
                         dialog.NewLibraryButton.PerformClick()
                     End Sub,
                     AddressOf CancelBrowser)
            Assert.Equal(folder, picked)
            Assert.Equal(folder, dialog.NewLibraryTextBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub BrowsingForAGoodSourceLibraryAddsItToEveryDropDownAndSelectsIt()
        ' A GUID name makes a library that no earlier test has added; with no Version attributes
        ' and writable files it passes every check.
        Dim folder = Library(Guid.NewGuid().ToString("n"))
        Using dialog As New CreateStyleLibraryDialog
            ShowWith(dialog, Sub() dialog.SourceLibraryButton.PerformClick(), Sub() PickFolder(folder))
            Dim added As StyleLibraryComboBoxItem = dialog.SourceLibraryComboBox.SelectedItem
            Assert.Equal(folder, added.ItemPath)
            ' Keeper is the drop-down that Host.Start made, so the very same item is expected to
            ' show up in every StyleLibraryComboBox, not only the dialog's.
            Assert.Contains(added, Keeper.Items.Cast(Of Object)())
        End Using
    End Sub

    <Fact>
    Public Sub BrowsingForABadSourceLibraryWarnsAndOpensTheBrowserAgain()
        Dim warnings As New List(Of String)
        ' Each folder fails one check, in the order the warnings are expected: versions 29 and 30
        ' give signs {0, 1}, mixed; 30 and 30 give {1}, too new; 28 and 28 give {-1}, needs
        ' migration; the locked one has current versions but read-only files.
        Dim bad = {Library("mixed", 29, 30), Library("new", 30, 30), Library("old", 28, 28), Library("locked-source", locked:=True)}
        Using dialog As New CreateStyleLibraryDialog
            Dim selected = dialog.SourceLibraryComboBox.SelectedItem
            Dim steps As New List(Of Action) From {Sub() dialog.SourceLibraryButton.PerformClick()}
            For Each folder In bad
                ' A For Each variable declared in the loop is new on each pass, so each lambda
                ' picks its own folder; after each pick the next step closes the warning, and the
                ' browser must then be open again for the next pick.
                steps.Add(Sub() PickFolder(folder))
                steps.Add(Sub() warnings.Add(CloseMessage()))
            Next
            steps.Add(AddressOf CancelBrowser)
            ShowWith(dialog, steps.ToArray())
            ' After four refused picks and a cancel, the selection must be the very item it was
            ' before browsing.
            Assert.Same(selected, dialog.SourceLibraryComboBox.SelectedItem)
        End Using
        ' The expected migration warning is two resource texts joined by a blank line.
        Dim text As Func(Of String, String) = AddressOf StyleLibraryCommon.StyleResources.GetString
        Assert.Equal({text("IDS_MIXED_FILE_VERSIONS_TEXT"), text("IDS_STYLE_LIBRARY_IS_TOO_NEW_TEXT_1"),
                      text("IDS_CONFIRM_MIGRATE_STYLE_LIBRARY_TEXT_1") & Environment.NewLine & Environment.NewLine & text("IDS_USE_STYLE_LIBRARY_MANAGER_SHORT_TEXT"),
                      text("IDS_STYLE_LIBRARY_READ_ONLY_TEXT")}, warnings)
    End Sub

    <Fact>
    Public Sub OkCopiesTheSourceLibraryIntoTheNewFolder()
        ' The source is read-only and holds a stray DesignData.exe; it is selected through the
        ' item that AddUserLibrary made, and the copy must have only the two .xml files, with
        ' Normal attributes, so read-only is not carried over and the .exe is not copied.
        Dim source = Library(Guid.NewGuid().ToString("n"), locked:=True)
        File.WriteAllText(Path.Combine(source, "DesignData.exe"), "exe")
        Dim target = Path.Combine(scratch, "copy")
        StyleLibraryComboBox.AddUserLibrary(source)
        Using dialog As New CreateStyleLibraryDialog
            dialog.SourceLibraryComboBox.SelectedItem = StyleLibraryComboBox.LastAddedUserLibrary
            ' The folder is typed with a trailing separator; the box keeps it, while the files
            ' must land in the folder without it.
            Assert.Equal(DialogResult.OK, ShowWith(dialog, TypeAndOk(dialog, target & Path.DirectorySeparatorChar)))
            Assert.Equal(target & Path.DirectorySeparatorChar, dialog.NewLibraryTextBox.Text)
        End Using
        ' OrderBy makes the comparison independent of the order in which GetFiles lists the names.
        Assert.Equal({"Balloon.xml", "Dimension.xml"}, Directory.GetFiles(target).Select(AddressOf Path.GetFileName).OrderBy(Function(name) name))
        Assert.All(Directory.GetFiles(target), Sub(file) Assert.Equal(FileAttributes.Normal, IO.File.GetAttributes(file)))
    End Sub

    Private Shared Function CreateNew(dialog As CreateStyleLibraryDialog) As Action
        ' The index change is returned as a step, so it happens while the dialog is shown, before
        ' the folder is typed.
        Return Sub() dialog.CreationMethodComboBox.SelectedIndex = 1
    End Function

    <Fact>
    Public Sub OkCreatesTheNewLibraryFromTheDesignDataAndThenTheTemplate()
        Dim target = Path.Combine(scratch, "new")
        Using dialog As New CreateStyleLibraryDialog
            Assert.Equal(DialogResult.OK, ShowWith(dialog, CreateNew(dialog), TypeAndOk(dialog, target)))
        End Using
        ' Materials.txt can only come from the design data and Dimension.xml only from the
        ' template, and Balloon.xml reads <Styles/>, so the template is copied after the design
        ' data and over it; DesignData.exe must be left out.
        Assert.Equal({"Balloon.xml", "Dimension.xml", "Materials.txt"}, Directory.GetFiles(target).Select(AddressOf Path.GetFileName).OrderBy(Function(name) name))
        Assert.Equal("<Styles/>", File.ReadAllText(Path.Combine(target, "Balloon.xml")))
    End Sub

    <Fact>
    Public Sub CreateNewTakesTheDesignDataUnderTheInstallFolderWhenItsOwnFolderIsMissing()
        ' The design data folder now points at a missing folder, and a full "Design Data" folder
        ' is made under the install folder that the constructor set, so the only design data left
        ' is the one found through the install path.
        Environment.SetEnvironmentVariable("HOST_DESIGN_DATA_PATH", Path.Combine(scratch, "missing"))
        DesignData(Path.Combine(scratch, "install"))
        Dim target = Path.Combine(scratch, "from install")
        Using dialog As New CreateStyleLibraryDialog
            Assert.Equal(DialogResult.OK, ShowWith(dialog, CreateNew(dialog), TypeAndOk(dialog, target)))
        End Using
        Assert.True(File.Exists(Path.Combine(target, "Materials.txt")))
    End Sub

    ''' <summary>For each folder: types it, clicks OK and closes the warning; gives each warning's text and whether the dialog stayed open.</summary>
    Private Shared Function Warnings(dialog As CreateStyleLibraryDialog, method As Integer, ParamArray folders As String()) As List(Of String)
        ' texts collects two entries per folder: the warning's text (Nothing when no message box
        ' is open), then the dialog's Visible as "True" or "False", which is the pair that Warned
        ' builds.
        Dim texts As New List(Of String)
        Dim steps As New List(Of Action) From {Sub() dialog.CreationMethodComboBox.SelectedIndex = method}
        For Each folder In folders
            ' The OK click opens a modal message box and blocks in its tick, so the following
            ' step, on the next tick, is the one that reads and closes it.
            steps.Add(TypeAndOk(dialog, folder))
            steps.Add(Sub() texts.Add(CloseMessage()))
            steps.Add(Sub() texts.Add(dialog.Visible.ToString()))
        Next
        steps.Add(Sub() dialog.CancelButton.PerformClick())
        ShowWith(dialog, steps.ToArray())
        Return texts
    End Function

    Private Shared Function Warned(name As String) As String()
        Return {StyleLibraryCommon.StyleResources.GetString(name), "True"}
    End Function

    <Fact>
    Public Sub CopyExistingWarnsAndStaysOpenForABlankFullOrInnerFolder()
        Dim full = Library(Guid.NewGuid().ToString("n"))
        ' source is the first entry of the host's drop-down, and a folder inside it must be
        ' refused as a subdirectory.
        Dim source = CType(Keeper.Items(0), StyleLibraryComboBoxItem).ItemPath
        Using dialog As New CreateStyleLibraryDialog
            ' A blank name gives the copy-failed text, a folder that already holds files the
            ' not-empty text, and a folder inside the source the subdirectory text; each pair ends
            ' in "True" because the dialog stays open.
            Assert.Equal(Warned("IDS_COPY_STYLE_LIBRARY_FAILED").Concat(Warned("IDS_INVALID_STYLE_LIBRARY_PATH_NOT_EMPTY_FOLDER_TEXT")).Concat(Warned("IDS_INVALID_STYLE_LIBRARY_PATH_SUBDIRECTORY")),
                         Warnings(dialog, 0, " ", full, Path.Combine(source, "inner")))
        End Using
        AssertNothingIn(Path.Combine(source, "inner"))
    End Sub

    <Fact>
    Public Sub CreateNewWarnsAndStaysOpenForABadFolderOrWithoutDesignData()
        Dim designData = Environment.GetEnvironmentVariable("HOST_DESIGN_DATA_PATH")
        Dim inDesignData = Path.Combine(designData, "inner")
        Dim inTemplate = Path.Combine(Environment.GetEnvironmentVariable("HOST_TEMPLATE_LIBRARY"), "inner")
        Using dialog As New CreateStyleLibraryDialog
            Dim subdirectory = Warned("IDS_INVALID_STYLE_LIBRARY_PATH_SUBDIRECTORY")
            Assert.Equal(Warned("IDS_NEW_STYLE_LIBRARY_FAILED").Concat(Warned("IDS_INVALID_STYLE_LIBRARY_PATH_NOT_EMPTY_FOLDER_TEXT")).Concat(subdirectory).Concat(subdirectory),
                         Warnings(dialog, 1, "", Library(Guid.NewGuid().ToString("n")), inDesignData, inTemplate))
            ' The setting is changed while the dialog stays open, so it must be read again at OK;
            ' this test's install folder has no design data either, so creating is expected to
            ' fail.
            Environment.SetEnvironmentVariable("HOST_DESIGN_DATA_PATH", Path.Combine(scratch, "missing"))
            Assert.Equal(Warned("IDS_NEW_STYLE_LIBRARY_FAILED"), Warnings(dialog, 1, Path.Combine(scratch, "no design data")))
        End Using
        ' No refused attempt may leave files behind, not even an empty target folder with content.
        AssertNothingIn(inDesignData)
        AssertNothingIn(inTemplate)
        AssertNothingIn(Path.Combine(scratch, "no design data"))
    End Sub

    <Fact>
    Public Sub CancelClosesTheDialogAndCreatesNothing()
        Dim target = Path.Combine(scratch, "cancelled")
        Using dialog As New CreateStyleLibraryDialog
            ' The folder is typed before Cancel, and nothing may be created for it.
            Assert.Equal(DialogResult.Cancel, ShowWith(dialog, Sub() dialog.NewLibraryTextBox.Text = target, Sub() dialog.CancelButton.PerformClick()))
        End Using
        AssertNothingIn(target)
    End Sub

    ''' <summary>What Windows does on F1 (Mono's Windows Forms raises no HelpRequested for it).</summary>
    Private Shared Sub PressF1(dialog As Form)
        ' Reflection reaches the protected OnHelpRequested of Control and runs it on the form with
        ' a HelpEventArgs at the empty point, as an F1 key press would.
        GetType(Control).GetMethod("OnHelpRequested", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dialog, {New HelpEventArgs(Point.Empty)})
    End Sub

    <Fact>
    Public Sub HelpButtonAndF1AskTheHostsHelpForTheDialogsTopic()
        ' The help stub writes to standard output, so output is sent to a StringWriter and given
        ' back in Finally, even when a step fails.
        Dim output = Console.Out
        Dim written As New StringWriter
        Console.SetOut(written)
        Try
            Using dialog As New CreateStyleLibraryDialog
                ShowWith(dialog, Sub() dialog.HelpButton.PerformClick(), Sub() PressF1(dialog))
            End Using
        Finally
            Console.SetOut(output)
        End Try
        ' Splitting on the topic name gives one part more than it has matches: two matches give
        ' three parts, and 3 - 1 = 2, one match for the button and one for F1.
        Assert.Equal(2, written.ToString().Split({"StyleControlLibrary_CreateStyleLibraryDialog_Dialog.htm"}, StringSplitOptions.None).Length - 1)
    End Sub

    <Fact>
    Public Sub PointingAtTheSourceDropDownShowsItsTextAsATooltip()
        Using dialog As New CreateStyleLibraryDialog
            Dim tip As String = Nothing
            ' The cursor is moved to the point (5, 5) of the drop-down in screen coordinates, and
            ' the next tick reads the tooltip, which must be the drop-down's text and not empty.
            ShowWith(dialog, Sub() Cursor.Position = dialog.SourceLibraryComboBox.PointToScreen(New Point(5, 5)),
                     Sub() tip = dialog.ToolTip1.GetToolTip(dialog.SourceLibraryComboBox))
            Assert.Equal(dialog.SourceLibraryComboBox.Text, tip)
            Assert.NotEqual("", tip)
        End Using
    End Sub
End Class
