''' <summary>
''' One entry of the list. Whether it is read-only is decided once in the constructor and never
''' updated.
''' </summary>
Public Class StyleLibraryComboBoxItem
#Region "Member variables"
    Private type As StyleLibraryComboBoxItemTypeEnum
    Private path As String
    Private name As String
    Private readOnlyItem As Boolean = False
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The files checked are those of the library's folder, for a project library its project's
    ''' styles folder. GetStyleLibraryFilesStatus trims a trailing separator from that folder, so the
    ''' Balloon.xml check below uses the trimmed folder, while ItemPath keeps the path as given.
    ''' </summary>
    Public Sub New(ByRef type As StyleLibraryComboBoxItemTypeEnum, Optional ByRef path As String = "", Optional ByRef name As String = "")
        Me.type = type
        Me.path = path
        Me.name = name
        Dim libraryDirectory As String = path

        If type = StyleLibraryComboBoxItemTypeEnum.ProjectLibrary Then
            libraryDirectory = StyleLibraryCommon.GetStyleLibraryDirectory(path)

            ' Is the library protected under project control?
            If StyleLibraryCommon.GetStyleManagementStatus(path) = StyleLibraryCommon.StyleManagementStatusEnum.ManagementReadOnly Then
                readOnlyItem = True
            End If
        End If

        ' Is the library files read-only?
        If (StyleLibraryCommon.GetStyleLibraryFilesStatus(libraryDirectory) <> StyleLibraryCommon.StyleLibraryFilesStatusEnum.AllWritable) Then
            readOnlyItem = True
        End If

        ' Just a quick check by checking balloon library.
        Dim filePath As String = IO.Path.Combine(libraryDirectory, "Balloon.xml")
        If libraryDirectory <> String.Empty AndAlso IO.File.Exists(filePath) Then
            Try
                ' Opening for write only tests access. The file already exists, so nothing is
                ' created, and any failure counts as read-only.
                IO.File.OpenWrite(filePath).Close()
            Catch ex As Exception
                readOnlyItem = True
            End Try
        End If
    End Sub
#End Region

#Region "Public Properties"
    Public ReadOnly Property ItemType() As StyleLibraryComboBoxItemTypeEnum
        Get
            Return type
        End Get
    End Property

    Public ReadOnly Property ItemPath() As String
        Get
            Return path
        End Get
    End Property

    Public ReadOnly Property ItemName() As String
        Get
            Return name
        End Get
    End Property

    Public ReadOnly Property ReadOnlyStyleLibrary() As Boolean
        Get
            Return readOnlyItem
        End Get
    End Property
#End Region

    Public Overrides Function ToString() As String
        Dim itemString As String = String.Empty

        Select Case ItemType
            Case StyleLibraryComboBoxItemTypeEnum.DefaultLibrary
                itemString = name
            Case StyleLibraryComboBoxItemTypeEnum.ProjectLibrary
                itemString = name
            Case StyleLibraryComboBoxItemTypeEnum.UserLibrary
                itemString = path
            Case StyleLibraryComboBoxItemTypeEnum.Separator
                itemString = "-"
        End Select

        Return itemString
    End Function

    Public Enum StyleLibraryComboBoxItemTypeEnum
        DefaultLibrary = 0
        ProjectLibrary = 1
        UserLibrary = 2
        Separator = 3
    End Enum
End Class
