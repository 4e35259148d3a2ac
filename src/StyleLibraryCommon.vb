' Answers three questions about a style library for the combo box items: where a project's styles
' folder is, whether the project keeps its styles under read-only control, and whether the
' library's style files can be written. Project lookups go through GetIpjFile, which finds the
' project among the registered project files; the status and folder methods then query that
' project's styles folder. Every method traps errors and returns its empty or off result instead
' of raising.
#Region "Imports"
Imports System.Resources
Imports System.Reflection
Imports System.IO
Imports Autodesk.AutodeskInventor.StyleManager
Imports IPJPROJECTTREELib
Imports IPJPROJECTLISTLib


#End Region

Public Class StyleLibraryCommon

#Region "Shared member variables"

    ''' <summary>
    ''' Resources embedded in this assembly under the StyleControlLibrary.Resources base name.
    ''' </summary>
    Public Shared StyleResources As ResourceManager = New ResourceManager("StyleControlLibrary.Resources", System.Reflection.Assembly.GetExecutingAssembly)


#End Region

#Region "Public Shared Methods"
    ''' <summary>
    ''' A missing project file, a project that GetIpjFile does not find (calling on Nothing raises
    ''' and jumps to the handler) or any other failure gives ManagementOff. Example: locateOp 4
    ''' gives ManagementReadOnly, 6 gives ManagementOn, and 2 or 0 give ManagementOff.
    ''' </summary>
    Public Shared Function GetStyleManagementStatus(ByRef projectPath As String) As StyleManagementStatusEnum
        On Error GoTo ErrorHandler
        If IO.File.Exists(projectPath) = False Then Return StyleManagementStatusEnum.ManagementOff

        ' Get current style library path
        Dim theStylesPath As String = String.Empty

        ' Get styles path.
        Dim locateOp As Integer
        GetIpjFile(projectPath).GetStylesFolder(2, theStylesPath, locateOp)

        Dim isProjectRead As Boolean
        Dim isProjectWrite As Boolean

        ' Bit 4 set without bit 2 gives ManagementReadOnly. Both bits set gives ManagementOn.
        ' Anything else gives ManagementOff.
        If (locateOp And 4) = 4 Then isProjectRead = True Else isProjectRead = False
        If (locateOp And 2) = 2 Then isProjectWrite = True Else isProjectWrite = False


        If isProjectRead And Not (isProjectWrite) Then
            Return StyleManagementStatusEnum.ManagementReadOnly
        ElseIf isProjectRead And isProjectWrite Then
            Return StyleManagementStatusEnum.ManagementOn
        Else
            Return StyleManagementStatusEnum.ManagementOff
        End If


' Reached only through an error, since every path above returns before it.
ErrorHandler:
        Return StyleManagementStatusEnum.ManagementOff
    End Function


    ''' <summary>
    ''' The trim is written back through ByRef, so the caller's variable changes too. Each file name
    ''' of the template library's style collections is looked for in the folder. One read-only file
    ''' is enough for AllReadOnly: three found with one read-only gives AllReadOnly, and none found
    ''' gives None.
    ''' </summary>
    Public Shared Function GetStyleLibraryFilesStatus(ByRef styleLibraryDirectory As String) As StyleLibraryFilesStatusEnum
        On Error GoTo ErrorHandler
        styleLibraryDirectory = styleLibraryDirectory.TrimEnd(Path.DirectorySeparatorChar)
        If IO.Directory.Exists(styleLibraryDirectory) = False Then Return StyleLibraryFilesStatusEnum.None

        ' Get current template style library collection.
        Dim theTemplateStyleLibrary As StyleLibrary = StyleLibrary.TemplateStyleLibrary
        Dim filePath As String = String.Empty

        Dim filesChecked As Integer
        Dim readOnlyChecked As Boolean

        ' From here on, an error skips only the failing statement, so a file that cannot be
        ' checked is passed over instead of ending the method at ErrorHandler.
        On Error Resume Next
        For Each StyleCollection As StyleCollection In theTemplateStyleLibrary.StyleCollections
            filePath = Path.Combine(styleLibraryDirectory, IO.Path.GetFileName(StyleCollection.Path))

            If IO.File.Exists(filePath) Then
                filesChecked += 1

                If (IO.File.GetAttributes(filePath) And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                    readOnlyChecked = True
                End If
            End If
        Next

        If filesChecked = 0 Then
            Return StyleLibraryFilesStatusEnum.None
        ElseIf readOnlyChecked Then
            Return StyleLibraryFilesStatusEnum.AllReadOnly
        Else
            Return StyleLibraryFilesStatusEnum.AllWritable
        End If

' Catches errors raised before the switch to Resume Next, such as fetching the template library.
ErrorHandler:
        Return StyleLibraryFilesStatusEnum.None

    End Function

    ''' <summary>
    ''' Returns the project's styles folder without a trailing separator, or an empty string when
    ''' the project file is missing or unregistered or the lookup fails.
    ''' </summary>
    Public Shared Function GetStyleLibraryDirectory(ByRef projectPath As String) As String
        On Error GoTo ErrorHandler
        If IO.File.Exists(projectPath) = False Then Return String.Empty

        ' Get current style library path.
        Dim theStylesPath As String = String.Empty

        ' Get styles path.
        Dim locateOp As Integer
        GetIpjFile(projectPath).GetStylesFolder(2, theStylesPath, locateOp)

        Return theStylesPath.TrimEnd(Path.DirectorySeparatorChar)

ErrorHandler:
        Return String.Empty
    End Function


    ''' <summary>
    ''' Only the listed project path is trimmed before the case-insensitive comparison, so a
    ''' projectPath ending in a separator finds no match. Leaving the loop without a match runs into
    ''' ErrorHandler and returns Nothing, the same result as a failure.
    ''' </summary>
    <CLSCompliant(False)>
    Public Shared Function GetIpjFile(ByRef projectPath As String) As IpjFile
        On Error GoTo ErrorHandler
        Dim projectList As IIpjProjectListCtrl = New IPJPROJECTLISTLib.IpjProjectListCtrl
        Dim projectFile As String
        Dim theProjectFile As IpjFile
        For projectFileNumber As Integer = 0 To projectList.FileList.FileCount - 1
            theProjectFile = projectList.FileList.GetFileAt(projectFileNumber)
            projectFile = theProjectFile.PathName.TrimEnd(Path.DirectorySeparatorChar)
            If String.Compare(projectPath, projectFile, True) = 0 Then
                Return theProjectFile
            End If
        Next

ErrorHandler:
        Return Nothing
    End Function

#End Region

#Region "Public Enumerations"
    ''' <summary>
    ''' ManagementReadOnly is the value that marks a project library item read-only.
    ''' </summary>
    Public Enum StyleManagementStatusEnum
        ManagementOff = 0
        ManagementReadOnly = 1
        ManagementOn = 2
    End Enum

    ''' <summary>
    ''' AllReadOnly means at least one checked file is read-only, not necessarily every one.
    ''' </summary>
    Public Enum StyleLibraryFilesStatusEnum
        None = 0
        AllReadOnly = 1
        AllWritable = 2
    End Enum

#End Region

End Class
