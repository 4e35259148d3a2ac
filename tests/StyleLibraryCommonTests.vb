Imports StatusEnum = StyleControlLibrary.StyleLibraryCommon.StyleManagementStatusEnum
Imports FilesEnum = StyleControlLibrary.StyleLibraryCommon.StyleLibraryFilesStatusEnum

Public Class StyleLibraryCommonTests
    ''' <summary>
    ''' A new folder for each test instance, exported as HOST_PROJECTS. Projects made inside it are
    ''' treated as listed, and those under Root are not.
    ''' </summary>
    Private ReadOnly projects As String

    Public Sub New()
        Host.Start()
        projects = Path.Combine(Root, "projects-" & Guid.NewGuid().ToString("n"))
        Directory.CreateDirectory(projects)
        Environment.SetEnvironmentVariable("HOST_PROJECTS", projects)
    End Sub

    <Fact>
    Public Sub StyleManagementStatusFollowsTheProjectsStyleSettings()
        Assert.Equal(StatusEnum.ManagementOn, StyleLibraryCommon.GetStyleManagementStatus(Project(projects, "writes", "Yes")))
        Assert.Equal(StatusEnum.ManagementReadOnly, StyleLibraryCommon.GetStyleManagementStatus(Project(projects, "reads", "ReadOnly")))
        ' The third Project argument ("Yes", "ReadOnly" or "No") selects On, ReadOnly or Off.
        Assert.Equal(StatusEnum.ManagementOff, StyleLibraryCommon.GetStyleManagementStatus(Project(projects, "ignores", "No")))
    End Sub

    <Fact>
    Public Sub StyleManagementIsOffForAMissingOrUnlistedProject()
        Assert.Equal(StatusEnum.ManagementOff, StyleLibraryCommon.GetStyleManagementStatus(Path.Combine(projects, "missing.ipj")))
        ' A missing file gives Off. So does a project outside the listed folder, even with "Yes".
        Assert.Equal(StatusEnum.ManagementOff, StyleLibraryCommon.GetStyleManagementStatus(Project(Root, "elsewhere", "Yes")))
    End Sub

    <Fact>
    Public Sub FilesStatusComesFromTheFilesNamedLikeTheTemplatesCollections()
        Dim folder = Library("status") & Path.DirectorySeparatorChar
        Assert.Equal(FilesEnum.AllWritable, StyleLibraryCommon.GetStyleLibraryFilesStatus(folder))
        ' This holds only if the call rewrote the caller's variable without its trailing
        ' separator, so the parameter is passed ByRef.
        Assert.False(folder.EndsWith(Path.DirectorySeparatorChar))
        IO.File.SetAttributes(Path.Combine(folder, "Dimension.xml"), FileAttributes.ReadOnly)
        ' Making Dimension.xml read-only is enough to change the result to AllReadOnly.
        Assert.Equal(FilesEnum.AllReadOnly, StyleLibraryCommon.GetStyleLibraryFilesStatus(folder))
        Assert.Equal(FilesEnum.None, StyleLibraryCommon.GetStyleLibraryFilesStatus(projects))
        ' The projects folder, which has no library files, and a folder that does not exist both
        ' give None.
        Assert.Equal(FilesEnum.None, StyleLibraryCommon.GetStyleLibraryFilesStatus(Path.Combine(Root, "missing")))
    End Sub

    <Fact>
    Public Sub StylesFolderAndProjectComeFromTheProjectList()
        Dim listed = Project(projects, "listed", "Yes")
        ' The styles folder is the project's name plus "-styles", next to the project.
        Assert.Equal(Path.Combine(projects, "listed-styles"), StyleLibraryCommon.GetStyleLibraryDirectory(listed))
        ' Looking up the upper-cased path still finds the entry, and PathName keeps the original
        ' spelling.
        Assert.Equal(listed, StyleLibraryCommon.GetIpjFile(listed.ToUpper()).PathName)
        Dim unlisted = Project(Root, "unlisted", "Yes")
        Assert.Equal(String.Empty, StyleLibraryCommon.GetStyleLibraryDirectory(unlisted))
        ' An unlisted project gives an empty folder and Nothing.
        Assert.Null(StyleLibraryCommon.GetIpjFile(unlisted))
    End Sub
End Class
