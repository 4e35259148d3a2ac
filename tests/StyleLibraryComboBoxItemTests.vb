Imports ItemType = StyleControlLibrary.StyleLibraryComboBoxItem.StyleLibraryComboBoxItemTypeEnum

Public Class StyleLibraryComboBoxItemTests
    Public Sub New()
        Host.Start()
    End Sub

    <Fact>
    Public Sub ItemShowsNameFolderOrDashByType()
        Dim folder = Library("shown")
        Assert.Equal("Shown", New StyleLibraryComboBoxItem(ItemType.DefaultLibrary, folder, "Shown").ToString())
        Assert.Equal("Shown", New StyleLibraryComboBoxItem(ItemType.ProjectLibrary, folder, "Shown").ToString())
        Assert.Equal(folder, New StyleLibraryComboBoxItem(ItemType.UserLibrary, folder, "Shown").ToString())
        Assert.Equal("-", New StyleLibraryComboBoxItem(ItemType.Separator).ToString())
    End Sub

    <Fact>
    Public Sub ItemIsReadOnlyUnlessAllItsFilesAreWritable()
        Assert.False(New StyleLibraryComboBoxItem(ItemType.UserLibrary, Library("writable")).ReadOnlyStyleLibrary)
        Assert.True(New StyleLibraryComboBoxItem(ItemType.UserLibrary, Library("read-only", locked:=True)).ReadOnlyStyleLibrary)
        Assert.True(New StyleLibraryComboBoxItem(ItemType.UserLibrary, Path.Combine(Root, "none")).ReadOnlyStyleLibrary)
    End Sub

    <Fact>
    Public Sub ProjectLibraryIsReadOnlyWhenItsProjectManagesStylesReadOnlyOrItsStylesFolderIs()
        Dim projects = Path.Combine(Root, "item-projects")
        Directory.CreateDirectory(projects)
        Environment.SetEnvironmentVariable("HOST_PROJECTS", projects)
        Dim project = Function(name As String, styles As String, useStyleLibrary As String) As String
                          Dim file = Path.Combine(projects, name & ".ipj")
                          IO.File.WriteAllText(file, "<Project StylesFolder=""" & styles & """ UseStyleLibrary=""" & useStyleLibrary & """/>")
                          Return file
                      End Function
        Assert.False(New StyleLibraryComboBoxItem(ItemType.ProjectLibrary, project("writes", Library("writes-styles"), "Yes")).ReadOnlyStyleLibrary)
        Assert.True(New StyleLibraryComboBoxItem(ItemType.ProjectLibrary, project("reads", Library("reads-styles"), "ReadOnly")).ReadOnlyStyleLibrary)
        Assert.True(New StyleLibraryComboBoxItem(ItemType.ProjectLibrary, project("locked", Library("locked-styles", locked:=True), "Yes")).ReadOnlyStyleLibrary)
    End Sub
End Class
