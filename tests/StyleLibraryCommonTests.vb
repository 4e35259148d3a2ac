Imports StatusEnum = StyleControlLibrary.StyleLibraryCommon.StyleManagementStatusEnum
Imports FilesEnum = StyleControlLibrary.StyleLibraryCommon.StyleLibraryFilesStatusEnum

Public Class StyleLibraryCommonTests
    Private ReadOnly projects As String

    Public Sub New()
        Host.Start()
        projects = Path.Combine(Root, "projects-" & Guid.NewGuid().ToString("n"))
        Directory.CreateDirectory(projects)
        Environment.SetEnvironmentVariable("HOST_PROJECTS", projects)
    End Sub

    ''' <summary>A listed project whose styles folder is name-styles beside it.</summary>
    Private Function Project(name As String, useStyleLibrary As String, Optional folder As String = Nothing) As String
        Dim file = Path.Combine(If(folder, projects), name & ".ipj")
        IO.File.WriteAllText(file, "<Project StylesFolder=""" & name & "-styles"" UseStyleLibrary=""" & useStyleLibrary & """/>")
        Return file
    End Function

    <Fact>
    Public Sub StyleManagementStatusFollowsTheProjectsStyleSettings()
        Assert.Equal(StatusEnum.ManagementOn, StyleLibraryCommon.GetStyleManagementStatus(Project("writes", "Yes")))
        Assert.Equal(StatusEnum.ManagementReadOnly, StyleLibraryCommon.GetStyleManagementStatus(Project("reads", "ReadOnly")))
        Assert.Equal(StatusEnum.ManagementOff, StyleLibraryCommon.GetStyleManagementStatus(Project("ignores", "No")))
    End Sub

    <Fact>
    Public Sub StyleManagementIsOffForAMissingOrUnlistedProject()
        Assert.Equal(StatusEnum.ManagementOff, StyleLibraryCommon.GetStyleManagementStatus(Path.Combine(projects, "missing.ipj")))
        Assert.Equal(StatusEnum.ManagementOff, StyleLibraryCommon.GetStyleManagementStatus(Project("elsewhere", "Yes", Root)))
    End Sub

    <Fact>
    Public Sub FilesStatusComesFromTheFilesNamedLikeTheTemplatesCollections()
        Dim folder = Library("status") & Path.DirectorySeparatorChar
        Assert.Equal(FilesEnum.AllWritable, StyleLibraryCommon.GetStyleLibraryFilesStatus(folder))
        Assert.False(folder.EndsWith(Path.DirectorySeparatorChar))
        IO.File.SetAttributes(Path.Combine(folder, "Dimension.xml"), FileAttributes.ReadOnly)
        Assert.Equal(FilesEnum.AllReadOnly, StyleLibraryCommon.GetStyleLibraryFilesStatus(folder))
        Assert.Equal(FilesEnum.None, StyleLibraryCommon.GetStyleLibraryFilesStatus(projects))
        Assert.Equal(FilesEnum.None, StyleLibraryCommon.GetStyleLibraryFilesStatus(Path.Combine(Root, "missing")))
    End Sub

    <Fact>
    Public Sub StylesFolderAndProjectComeFromTheProjectList()
        Dim listed = Project("listed", "Yes")
        Assert.Equal(Path.Combine(projects, "listed-styles"), StyleLibraryCommon.GetStyleLibraryDirectory(listed))
        Assert.Equal(listed, StyleLibraryCommon.GetIpjFile(listed.ToUpper()).PathName)
        Dim unlisted = Project("unlisted", "Yes", Root)
        Assert.Equal(String.Empty, StyleLibraryCommon.GetStyleLibraryDirectory(unlisted))
        Assert.Null(StyleLibraryCommon.GetIpjFile(unlisted))
    End Sub
End Class
