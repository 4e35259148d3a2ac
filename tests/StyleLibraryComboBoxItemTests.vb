Imports ItemType = StyleControlLibrary.StyleLibraryComboBoxItem.StyleLibraryComboBoxItemTypeEnum

''' <summary>
''' Host.Start returns at once after its first call, so building this class once per test does not
''' rebuild the shared libraries or the drop-down.
''' </summary>
Public Class StyleLibraryComboBoxItemTests
    Public Sub New()
        Host.Start()
    End Sub

    <Fact>
    Public Sub ItemShowsNameFolderOrDashByType()
        Dim folder = Library("shown")
        ' Default and project items show the name they were given, a user item shows its folder,
        ' and a separator shows a dash.
        Assert.Equal("Shown", New StyleLibraryComboBoxItem(ItemType.DefaultLibrary, folder, "Shown").ToString())
        Assert.Equal("Shown", New StyleLibraryComboBoxItem(ItemType.ProjectLibrary, folder, "Shown").ToString())
        Assert.Equal(folder, New StyleLibraryComboBoxItem(ItemType.UserLibrary, folder, "Shown").ToString())
        Assert.Equal("-", New StyleLibraryComboBoxItem(ItemType.Separator).ToString())
    End Sub

    <Fact>
    Public Sub ItemIsReadOnlyUnlessAllItsFilesAreWritable()
        Assert.False(New StyleLibraryComboBoxItem(ItemType.UserLibrary, Library("writable")).ReadOnlyStyleLibrary)
        Assert.True(New StyleLibraryComboBoxItem(ItemType.UserLibrary, Library("read-only", locked:=True)).ReadOnlyStyleLibrary)
        ' A folder that does not exist also counts as read-only.
        Assert.True(New StyleLibraryComboBoxItem(ItemType.UserLibrary, Path.Combine(Root, "none")).ReadOnlyStyleLibrary)
    End Sub

    <Fact>
    Public Sub ProjectLibraryIsReadOnlyWhenItsProjectManagesStylesReadOnlyOrItsStylesFolderIs()
        ' The project list is the .ipj files under Root, and each project names "<name>-styles" as
        ' its styles folder, which matches the libraries made next; HOST_PROJECTS stays set after
        ' this test.
        Environment.SetEnvironmentVariable("HOST_PROJECTS", Root)
        Library("item-writes-styles")
        Library("item-reads-styles")
        Library("item-locked-styles", locked:=True)
        ' "Yes" with writable files is writable, "ReadOnly" is read-only even with writable files,
        ' and "Yes" with read-only files is read-only.
        Assert.False(New StyleLibraryComboBoxItem(ItemType.ProjectLibrary, Project(Root, "item-writes", "Yes")).ReadOnlyStyleLibrary)
        Assert.True(New StyleLibraryComboBoxItem(ItemType.ProjectLibrary, Project(Root, "item-reads", "ReadOnly")).ReadOnlyStyleLibrary)
        Assert.True(New StyleLibraryComboBoxItem(ItemType.ProjectLibrary, Project(Root, "item-locked", "Yes")).ReadOnlyStyleLibrary)
    End Sub
End Class
