Imports System.Globalization
Imports System.Threading

Public Class CreateStyleLibraryDialogTests
    Implements IDisposable

    Private ReadOnly culture As CultureInfo = Thread.CurrentThread.CurrentUICulture
    Private ReadOnly scratch As String

    Public Sub New()
        Host.Start()
        scratch = Path.Combine(Root, Guid.NewGuid().ToString("n"))
        Environment.SetEnvironmentVariable("HOST_DESIGN_DATA_PATH", DesignData(scratch))
        Environment.SetEnvironmentVariable("HOST_INSTALL_PATH", Path.Combine(scratch, "install"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Thread.CurrentThread.CurrentCulture = culture
        Thread.CurrentThread.CurrentUICulture = culture
    End Sub

    ''' <summary>A design data folder under parent: Materials.txt, a Balloon.xml of its own and a read-only DesignData.exe.</summary>
    Private Shared Function DesignData(parent As String) As String
        Dim folder = Path.Combine(parent, "design data")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "Materials.txt"), "steel")
        File.WriteAllText(Path.Combine(folder, "Balloon.xml"), "<DesignData/>")
        File.WriteAllText(Path.Combine(folder, "DesignData.exe"), "exe")
        File.SetAttributes(Path.Combine(folder, "DesignData.exe"), FileAttributes.ReadOnly)
        Return folder
    End Function

    ''' <summary>Types the folder and clicks OK; when a warning opens, the next step gives its text.</summary>
    Private Shared Function TypeAndOk(dialog As CreateStyleLibraryDialog, folder As String) As Action
        Return Sub()
                   dialog.NewLibraryTextBox.Text = folder
                   dialog.OKButton.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub OpensInTheHostsLocaleWithItsLayoutAndTheListedLibraries()
        Environment.SetEnvironmentVariable("HOST_LOCALE", "fr-FR")
        Using dialog As New CreateStyleLibraryDialog
            Environment.SetEnvironmentVariable("HOST_LOCALE", Nothing)
            Assert.Equal("fr-FR", Thread.CurrentThread.CurrentUICulture.Name)
            Dim shown As Boolean, method As Integer = -1, sources As New List(Of String)
            Dim result = ShowWith(dialog, Sub()
                                              shown = dialog.Controls.Cast(Of Control)().All(Function(c) c.Visible AndAlso c.Enabled AndAlso c.Width > 0)
                                              method = dialog.CreationMethodComboBox.SelectedIndex
                                              sources = dialog.SourceLibraryComboBox.Items.Cast(Of Object)().Select(Function(item) item.ToString()).ToList()
                                          End Sub,
                                  Sub() dialog.CancelButton.PerformClick())
            Assert.True(shown)
            Assert.Equal("Create Style Library", dialog.Text)
            Assert.Equal("Copy an existing style library", dialog.CreationMethodComboBox.Items(method))
            Assert.Equal(Environment.GetEnvironmentVariable("HOST_STYLE_LIBRARIES").Split(Path.PathSeparator), sources.Take(2))
        End Using
    End Sub

    <Fact>
    Public Sub CreateNewDisablesTheSourceControlsAndCopyExistingEnablesThem()
        Using dialog As New CreateStyleLibraryDialog
            Dim sourceControls = {CType(dialog.SourceLibraryLabel, Control), dialog.SourceLibraryComboBox, dialog.SourceLibraryButton}
            dialog.CreationMethodComboBox.SelectedIndex = 1
            Assert.All(sourceControls, Sub(c) Assert.False(c.Enabled))
            dialog.CreationMethodComboBox.SelectedIndex = 0
            Assert.All(sourceControls, Sub(c) Assert.True(c.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub BrowsingForTheNewLibraryFillsItsBoxUnlessCancelled()
        Dim folder = Directory.CreateDirectory(Path.Combine(scratch, "picked")).FullName
        Using dialog As New CreateStyleLibraryDialog
            Dim picked As String = Nothing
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
        Dim folder = Library(Guid.NewGuid().ToString("n"))
        Using dialog As New CreateStyleLibraryDialog
            ShowWith(dialog, Sub() dialog.SourceLibraryButton.PerformClick(), Sub() PickFolder(folder))
            Dim added As StyleLibraryComboBoxItem = dialog.SourceLibraryComboBox.SelectedItem
            Assert.Equal(folder, added.ItemPath)
            Assert.Contains(added, Keeper.Items.Cast(Of Object)())
        End Using
    End Sub

    <Fact>
    Public Sub BrowsingForABadSourceLibraryWarnsAndOpensTheBrowserAgain()
        Dim warnings As New List(Of String)
        Dim bad = {Library("mixed", 29, 30), Library("new", 30, 30), Library("old", 28, 28), Library("locked-source", locked:=True)}
        Using dialog As New CreateStyleLibraryDialog
            Dim selected = dialog.SourceLibraryComboBox.SelectedItem
            Dim steps As New List(Of Action) From {Sub() dialog.SourceLibraryButton.PerformClick()}
            For Each folder In bad
                steps.Add(Sub() PickFolder(folder))
                steps.Add(Sub() warnings.Add(CloseMessage()))
            Next
            steps.Add(AddressOf CancelBrowser)
            ShowWith(dialog, steps.ToArray())
            Assert.Same(selected, dialog.SourceLibraryComboBox.SelectedItem)
        End Using
        Dim text As Func(Of String, String) = AddressOf StyleLibraryCommon.StyleResources.GetString
        Assert.Equal({text("IDS_MIXED_FILE_VERSIONS_TEXT"), text("IDS_STYLE_LIBRARY_IS_TOO_NEW_TEXT_1"),
                      text("IDS_CONFIRM_MIGRATE_STYLE_LIBRARY_TEXT_1") & Environment.NewLine & Environment.NewLine & text("IDS_USE_STYLE_LIBRARY_MANAGER_SHORT_TEXT"),
                      text("IDS_STYLE_LIBRARY_READ_ONLY_TEXT")}, warnings)
    End Sub
End Class
