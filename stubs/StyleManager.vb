' A stand-in for the host CAD program's style manager API: only the members StyleControlLibrary
' calls. Its settings are the environment variables HOST_INSTALL_PATH, HOST_DESIGN_DATA_PATH,
' HOST_TEMPLATE_LIBRARY and HOST_STYLE_LIBRARIES, read when used (see README).
Namespace Autodesk.AutodeskInventor.StyleManager

    Friend Module Settings
        Function Setting(name As String) As String
            Return If(Environment.GetEnvironmentVariable(name), String.Empty)
        End Function
    End Module

    Public Class StyleManager
        Private Shared ReadOnly addedItems As New List(Of StyleLibraryNameMapItem)

        ''' <summary>The folders of HOST_STYLE_LIBRARIES, then those added since.</summary>
        Public Shared ReadOnly Property StyleLibraryNameMap As List(Of StyleLibraryNameMapItem)
            Get
                Dim map As New List(Of StyleLibraryNameMapItem)
                For Each folder As String In Setting("HOST_STYLE_LIBRARIES").Split(Path.PathSeparator)
                    If folder <> String.Empty Then map.Add(New StyleLibraryNameMapItem(folder))
                Next
                map.AddRange(addedItems)
                Return map
            End Get
        End Property

        Public Shared Function AddNamedUserStyleLibrary(libraryPath As String) As StyleLibraryNameMapItem
            libraryPath = libraryPath.TrimEnd(Path.DirectorySeparatorChar)
            Dim item = StyleLibraryNameMap.Find(Function(known) String.Equals(known.StyleLibraryPath, libraryPath, StringComparison.OrdinalIgnoreCase))
            If item Is Nothing Then
                item = New StyleLibraryNameMapItem(libraryPath)
                addedItems.Add(item)
            End If
            Return item
        End Function

        Public Shared Function GetStyleLibrary(libraryPath As String) As StyleLibrary
            Return New StyleLibrary(libraryPath)
        End Function
    End Class

    Public Class StyleLibraryNameMapItem
        Public ReadOnly Property StyleLibraryPath As String
        Public ReadOnly Property Name As String

        Public Sub New(libraryPath As String)
            StyleLibraryPath = libraryPath.TrimEnd(Path.DirectorySeparatorChar)
            Name = Path.GetFileName(StyleLibraryPath)
        End Sub
    End Class

    ''' <summary>A folder of style collection files, *.xml.</summary>
    Public Class StyleLibrary
        ''' <summary>The version of the collection files this host writes (VersionInfo.ProductVersionNumberMajor).</summary>
        Private Const CurrentVersion As Integer = 29
        Private ReadOnly folder As String

        Public Enum VersionStatusEnum
            kStyleLibraryVersionStatus
            kMixedFileVersionsStatus
            kStyleLibraryTooNewStatus
            kStyleLibraryNeedsMigrationStatus
        End Enum

        Public Enum ReadWriteStatusEnum
            kReadWriteStyleLibrary
            kReadOnlyStyleLibrary
        End Enum

        Public Sub New(libraryPath As String)
            folder = libraryPath
        End Sub

        Public Shared ReadOnly Property TemplateStyleLibraryPath As String
            Get
                Return Setting("HOST_TEMPLATE_LIBRARY")
            End Get
        End Property

        Public Shared ReadOnly Property TemplateStyleLibrary As StyleLibrary
            Get
                Return StyleManager.GetStyleLibrary(TemplateStyleLibraryPath)
            End Get
        End Property

        Public ReadOnly Property StyleCollections As List(Of StyleCollection)
            Get
                Dim files = Directory.GetFiles(folder, "*.xml")
                Array.Sort(files)
                Return files.Select(Function(file) New StyleCollection(file)).ToList()
            End Get
        End Property

        ''' <summary>Compares each file's root attribute Version (none: current) with CurrentVersion.</summary>
        Public ReadOnly Property VersionStatus As VersionStatusEnum
            Get
                Dim signs = StyleCollections.Select(Function(collection)
                                                        Dim version = XDocument.Load(collection.Path).Root.Attribute("Version")
                                                        Return If(version Is Nothing, 0, Math.Sign(CInt(version.Value) - CurrentVersion))
                                                    End Function).Distinct().ToList()
                If signs.Count > 1 Then Return VersionStatusEnum.kMixedFileVersionsStatus
                If signs.Contains(1) Then Return VersionStatusEnum.kStyleLibraryTooNewStatus
                If signs.Contains(-1) Then Return VersionStatusEnum.kStyleLibraryNeedsMigrationStatus
                Return VersionStatusEnum.kStyleLibraryVersionStatus
            End Get
        End Property

        Public ReadOnly Property ReadWriteStatus As ReadWriteStatusEnum
            Get
                If StyleCollections.Any(Function(collection) (File.GetAttributes(collection.Path) And FileAttributes.ReadOnly) <> 0) Then
                    Return ReadWriteStatusEnum.kReadOnlyStyleLibrary
                End If
                Return ReadWriteStatusEnum.kReadWriteStyleLibrary
            End Get
        End Property
    End Class

    Public Class StyleCollection
        Public ReadOnly Property Path As String

        Public Sub New(filePath As String)
            Path = filePath
        End Sub
    End Class

    ''' <summary>Browse for Folder, handed on to Windows Forms.</summary>
    Public Class OpenDialog
        Public Property SelectedPath As String = String.Empty

        Public Function ShowDialog(owner As IWin32Window) As DialogResult
            Using browser As New FolderBrowserDialog With {.SelectedPath = SelectedPath}
                ShowDialog = browser.ShowDialog(owner)
                SelectedPath = browser.SelectedPath
                ' The host's browser answers OK only with a folder.
                If Not Directory.Exists(SelectedPath) Then ShowDialog = DialogResult.Cancel
            End Using
        End Function
    End Class

    Public Class Apprentice
        Public ReadOnly Property InstallPath As String
            Get
                Return Setting("HOST_INSTALL_PATH")
            End Get
        End Property

        Public ReadOnly Property FileOptions As New FileOptions
    End Class

    Public Class FileOptions
        Public ReadOnly Property DesignDataPath As String
            Get
                Return Setting("HOST_DESIGN_DATA_PATH")
            End Get
        End Property
    End Class

    Public Class Utilities
        Public Shared ReadOnly Property oApprentice As New Apprentice

        Public Shared ReadOnly Property HelpFileName As String
            Get
                Return Path.Combine(oApprentice.InstallPath, "Help", "StyleManager.chm")
            End Get
        End Property

        ''' <summary>The host's help viewer is not rebuilt: the file and topic go to standard output.</summary>
        Public Shared Sub DisplayHelpTopic(helpFile As String, topic As String)
            Console.WriteLine("Help: " & helpFile & " " & topic)
        End Sub

        Public Shared Function SafeLoadString(resources As Resources.ResourceManager, name As String, item0 As String, item1 As String, item2 As String) As String
            Return String.Format(resources.GetString(name), item0, item1, item2)
        End Function

        ''' <summary>True when child is parent or lies below it, ignoring case and a trailing separator.</summary>
        Public Shared Function IsSubDirectory(parent As String, child As String) As Boolean
            parent = parent.TrimEnd(Path.DirectorySeparatorChar)
            child = child.TrimEnd(Path.DirectorySeparatorChar)
            Return String.Equals(parent, child, StringComparison.OrdinalIgnoreCase) OrElse
                child.StartsWith(parent & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)
        End Function

        Public Shared Sub CopyDirectory(source As String, destination As String, overwrite As Boolean)
            Directory.CreateDirectory(destination)
            For Each file As String In Directory.GetFiles(source)
                IO.File.Copy(file, Path.Combine(destination, Path.GetFileName(file)), overwrite)
            Next
            For Each folder As String In Directory.GetDirectories(source)
                CopyDirectory(folder, Path.Combine(destination, Path.GetFileName(folder)), overwrite)
            Next
        End Sub
    End Class

End Namespace
