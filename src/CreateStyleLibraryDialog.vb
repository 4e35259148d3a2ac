Public Class CreateStyleLibraryDialog

    ''' <summary>
    ''' Help topic opened by ShowHelpHelper inside the help file named by StyleManager
    ''' Utilities.HelpFileName.
    ''' </summary>
    Private Const HelpPage As String = "StyleControlLibrary_CreateStyleLibraryDialog_Dialog.htm"

    ''' <summary>
    ''' Values 0 and 1 are compared directly with CreationMethodComboBox.SelectedIndex, so they must
    ''' stay in the same order as the two combo items loaded from resources.
    ''' </summary>
    Private Enum CreationMethodEnum
        CopyExistingLibrary
        CreateNewLibrary
    End Enum

    Public Sub New()

        Dim pUtil As New RxInventorUtilitiesInterop.Utilities

        ' The thread cultures are set to the Inventor locale before InitializeComponent, so the
        ' ResourceManager there loads the localized text and layout.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(pUtil.CurrentLocaleName)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(pUtil.CurrentLocaleName)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Dialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Errors from library setup are skipped so the creation method still gets its default of
        ' copying an existing library.
        On Error Resume Next

        ' Initialize Source and Target Library ComboBoxes
        StyleLibraryComboBox.InitStyleLibraryComboBoxes()

        ' Initialize Creation Method ComboBox
        CreationMethodComboBox.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Cancelling the folder dialog leaves the typed destination unchanged.
    ''' </summary>
    Private Sub NewLibraryButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewLibraryButton.Click

        ' Create open dialog
        Dim oOpenDialog As New Autodesk.AutodeskInventor.StyleManager.OpenDialog

        ' Display Browse for Folder dialog
        If oOpenDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            With NewLibraryTextBox
                .Text = oOpenDialog.SelectedPath
            End With ' NewLibraryTextBox
        End If

    End Sub

    Private Sub SourceLibraryButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SourceLibraryButton.Click

        ' Create open dialog
        Dim oOpenDialog As New Autodesk.AutodeskInventor.StyleManager.OpenDialog

        ' Display Browse for Folder dialog
        While oOpenDialog.ShowDialog(Me) <> System.Windows.Forms.DialogResult.Cancel

            ' Add user style library
            Dim oNameMapItem As Autodesk.AutodeskInventor.StyleManager.StyleLibraryNameMapItem = Autodesk.AutodeskInventor.StyleManager.StyleManager.AddNamedUserStyleLibrary(oOpenDialog.SelectedPath)

            ' Determine version status of selected library
            Dim oStyleLibrary As Autodesk.AutodeskInventor.StyleManager.StyleLibrary = Autodesk.AutodeskInventor.StyleManager.StyleManager.GetStyleLibrary(oNameMapItem.StyleLibraryPath)

            ' Select actions based on version status
            Select Case oStyleLibrary.VersionStatus

                Case Autodesk.AutodeskInventor.StyleManager.StyleLibrary.VersionStatusEnum.kMixedFileVersionsStatus

                    ' A warning is shown and the browser opens again.
                    System.Windows.Forms.MessageBox.Show(StyleLibraryCommon.StyleResources.GetString("IDS_MIXED_FILE_VERSIONS_TEXT"), _
                                                         StyleLibraryCommon.StyleResources.GetString("IDS_STYLE_LIBRARY_WARNING_CAPTION"), _
                                                         System.Windows.Forms.MessageBoxButtons.OK, _
                                                         System.Windows.Forms.MessageBoxIcon.Warning)

                Case Autodesk.AutodeskInventor.StyleManager.StyleLibrary.VersionStatusEnum.kStyleLibraryTooNewStatus

                    System.Windows.Forms.MessageBox.Show(StyleLibraryCommon.StyleResources.GetString("IDS_STYLE_LIBRARY_IS_TOO_NEW_TEXT_1"), _
                                                         StyleLibraryCommon.StyleResources.GetString("IDS_STYLE_LIBRARY_WARNING_CAPTION"), _
                                                         System.Windows.Forms.MessageBoxButtons.OK, _
                                                         System.Windows.Forms.MessageBoxIcon.Warning)

                Case Autodesk.AutodeskInventor.StyleManager.StyleLibrary.VersionStatusEnum.kStyleLibraryNeedsMigrationStatus

                    System.Windows.Forms.MessageBox.Show(StyleLibraryCommon.StyleResources.GetString("IDS_CONFIRM_MIGRATE_STYLE_LIBRARY_TEXT_1") & _
                                                         System.Environment.NewLine & _
                                                         System.Environment.NewLine & _
                                                         StyleLibraryCommon.StyleResources.GetString("IDS_USE_STYLE_LIBRARY_MANAGER_SHORT_TEXT"), _
                                                         StyleLibraryCommon.StyleResources.GetString("IDS_STYLE_LIBRARY_WARNING_CAPTION"), _
                                                         System.Windows.Forms.MessageBoxButtons.OK, _
                                                         System.Windows.Forms.MessageBoxIcon.Warning)

                ' Only this status can end the loop, and only when the library is not read-only.
                Case Autodesk.AutodeskInventor.StyleManager.StyleLibrary.VersionStatusEnum.kStyleLibraryVersionStatus

                    If oStyleLibrary.ReadWriteStatus = Autodesk.AutodeskInventor.StyleManager.StyleLibrary.ReadWriteStatusEnum.kReadOnlyStyleLibrary Then
                        System.Windows.Forms.MessageBox.Show(StyleLibraryCommon.StyleResources.GetString("IDS_STYLE_LIBRARY_READ_ONLY_TEXT"), _
                                        StyleLibraryCommon.StyleResources.GetString("IDS_INVALID_STYLE_LIBRARY_PATH_CAPTION"), _
                                        System.Windows.Forms.MessageBoxButtons.OK, _
                                        System.Windows.Forms.MessageBoxIcon.Warning)
                    Else
                        ' Refresh source library combo box
                        StyleLibraryComboBox.AddUserLibrary(oNameMapItem.StyleLibraryPath)
                        ' Select the last added user library to be the selected library
                        SourceLibraryComboBox.SelectedItem = StyleLibraryComboBox.LastAddedUserLibrary
                        ' The combo now holds the added library, so the loop ends with that
                        ' library selected.
                        Exit While
                    End If

            End Select

        End While

    End Sub

    ''' <summary>
    ''' Forwards to the StyleManager loader with this library's resources and up to three insert
    ''' strings.
    ''' </summary>
    Private Shared Function SafeLoadString(ByRef strName As String, _
                                           Optional ByRef item0 As String = "", _
                                           Optional ByRef item1 As String = "", _
                                           Optional ByRef item2 As String = "") As String

        Return Autodesk.AutodeskInventor.StyleManager.Utilities.SafeLoadString(StyleLibraryCommon.StyleResources, strName, item0, item1, item2)

    End Function

    ''' <summary>
    ''' The tooltip is refreshed on each mouse entry so it always shows the current selection's
    ''' text.
    ''' </summary>
    Private Sub SourceLibraryComboBox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SourceLibraryComboBox.MouseEnter
        'Set tooltip text
        ToolTip1.SetToolTip(SourceLibraryComboBox, SourceLibraryComboBox.Text)
    End Sub

    ''' <summary>
    ''' Index 0 is a copy of an existing library and needs a source; index 1 builds from design data
    ''' and disables the source controls.
    ''' </summary>
    Private Sub CreationMethodComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreationMethodComboBox.SelectedIndexChanged

        On Error Resume Next

        ' Enable or disable dialog controls based on creation method selected
        Select Case CreationMethodComboBox.SelectedIndex

            Case CreationMethodEnum.CopyExistingLibrary

                ' Enable source library combo box and button
                SourceLibraryLabel.Enabled = True
                SourceLibraryComboBox.Enabled = True
                SourceLibraryButton.Enabled = True

            Case CreationMethodEnum.CreateNewLibrary

                ' Disable source library combo box and button
                SourceLibraryLabel.Enabled = False
                SourceLibraryComboBox.Enabled = False
                SourceLibraryButton.Enabled = False

        End Select

    End Sub

    Private Sub HelpButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpButton.Click

        On Error Resume Next

        ShowHelpHelper()

    End Sub

    Private Sub MyBase_HelpRequested(ByVal sender As Object, ByVal e As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested

        On Error Resume Next

        ShowHelpHelper()
        ' Marking the event handled stops F1 help from also passing to the parent control.
        e.Handled = True

    End Sub

    Public Sub ShowHelpHelper()

        On Error Resume Next

        Autodesk.AutodeskInventor.StyleManager.Utilities.DisplayHelpTopic(Autodesk.AutodeskInventor.StyleManager.Utilities.HelpFileName, HelpPage)

    End Sub

    ''' <summary>
    ''' OKButton carries DialogResult.OK, so the library is built here while closing; a False result
    ''' sets e.Cancel so the dialog stays open and the path can be corrected.
    ''' </summary>
    Private Sub CreateStyleLibraryDialog_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If DialogResult = System.Windows.Forms.DialogResult.OK Then

            ' Get creation method
            Select Case CreationMethodComboBox.SelectedIndex

                Case CreationMethodEnum.CopyExistingLibrary
                    If Not CopyExistingLibrary() Then
                        e.Cancel = True
                        Exit Sub
                    End If

                Case CreationMethodEnum.CreateNewLibrary
                    If Not CreateNewLibrary() Then
                        e.Cancel = True
                        Exit Sub
                    End If
            End Select

        End If

    End Sub

    Private Function CopyExistingLibrary() As Boolean

        Try

            ' Get destination path
            Dim strDestinationPath As String = NewLibraryTextBox.Text.TrimEnd(System.IO.Path.DirectorySeparatorChar).ToLower()

            ' Throw an exception if the string is empty
            If strDestinationPath.Trim = String.Empty Then
                ' A blank or whitespace-only path is thrown into the Catch below, so it reports
                ' the general copy failure message.
                Throw New System.ArgumentNullException
            End If

            ' Throw an error if the destination location is a non-empty directory
            If System.IO.Directory.Exists(strDestinationPath) Then
                ' A missing folder or an empty one is accepted; any file or subfolder already
                ' there rejects it.
                If System.IO.Directory.GetFileSystemEntries(strDestinationPath).GetLength(0) <> 0 Then
                    ' The selected path is a non-empty directory
                    ShowWarningMessage("IDS_INVALID_STYLE_LIBRARY_PATH_NOT_EMPTY_FOLDER_TEXT")
                    Return False
                End If
            End If

            ' Get source path
            Dim strSourcePath As String = SourceLibraryComboBox.SelectedItem.ItemPath

            ' Throw an error if the destination is a sub-directory of the source
            If Autodesk.AutodeskInventor.StyleManager.Utilities.IsSubDirectory(strSourcePath, strDestinationPath) Then
                ' Selected path is a sub-directory of the source path
                ShowWarningMessage("IDS_INVALID_STYLE_LIBRARY_PATH_SUBDIRECTORY")
                ' A destination inside the source would land inside the tree being copied.
                Return False
            End If

            ' Launch wait cursor
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Copy library to new destination
            Autodesk.AutodeskInventor.StyleManager.Utilities.CopyDirectory(strSourcePath, strDestinationPath, True)

            ' Remove all read-only attributes from the target location and its contents.
            For Each strFileName As String In System.IO.Directory.GetFiles(strDestinationPath)
                ' Only the ReadOnly flag is cleared and other attributes are kept; GetFiles lists
                ' just the top level, so files in subfolders are left as they are.
                System.IO.File.SetAttributes(strFileName, System.IO.File.GetAttributes(strFileName) And Not System.IO.FileAttributes.ReadOnly)
            Next

            ' Remove DesignData.exe if copied from older source
            DeleteDesignDataExeFile(strDestinationPath)

            ' Cancel wait cursor
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch

            ' Cancel wait cursor
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' Throw a warning message for any other exception
            ShowWarningMessage("IDS_COPY_STYLE_LIBRARY_FAILED")
            ' Any failure in the steps above ends here, and returning False keeps the dialog open
            ' through the Closing handler.
            Return False

        End Try

        Return True

    End Function

    Private Function CreateNewLibrary() As Boolean

        Try

            ' Get destination path
            Dim strDestinationPath As String = NewLibraryTextBox.Text.TrimEnd(System.IO.Path.DirectorySeparatorChar).ToLower

            ' Throw an exception if the string is empty
            If strDestinationPath.Trim = String.Empty Then
                Throw New System.ArgumentNullException
            End If

            ' Throw an error if the destination location is a non-empty directory
            If System.IO.Directory.Exists(strDestinationPath) Then
                If System.IO.Directory.GetFileSystemEntries(strDestinationPath).GetLength(0) <> 0 Then
                    ' The selected path is a non-empty directory
                    ShowWarningMessage("IDS_INVALID_STYLE_LIBRARY_PATH_NOT_EMPTY_FOLDER_TEXT")
                    Return False
                End If
            End If

            ' Get source path
            Dim strSourcePath As String = Autodesk.AutodeskInventor.StyleManager.Utilities.oApprentice.FileOptions.DesignDataPath

            ' Fall back to the install folder if the design data path does not exist
            If Not System.IO.Directory.Exists(strSourcePath) Then
                ' Example: with no DesignDataPath folder present, the source becomes InstallPath
                ' combined with "Design Data".
                strSourcePath = System.IO.Path.Combine(Autodesk.AutodeskInventor.StyleManager.Utilities.oApprentice.InstallPath, "Design Data")
            End If

            If Not System.IO.Directory.Exists(strSourcePath) Then
                ' With neither folder present, this exception reaches the Catch and shows the new
                ' library failure message.
                Throw New System.IO.DirectoryNotFoundException
            End If

            ' Determine if the destination library is a sub-directory of the Source or Template libraries.
            If Autodesk.AutodeskInventor.StyleManager.Utilities.IsSubDirectory(strSourcePath, strDestinationPath) Or _
                Autodesk.AutodeskInventor.StyleManager.Utilities.IsSubDirectory(Autodesk.AutodeskInventor.StyleManager.StyleLibrary.TemplateStyleLibraryPath, strDestinationPath) Then
                ' Selected path is a sub-directory of the source path
                ShowWarningMessage("IDS_INVALID_STYLE_LIBRARY_PATH_SUBDIRECTORY")
                ' The destination may not sit under either folder that is copied into it, design
                ' data or template library.
                Return False
            End If

            ' Launch wait cursor
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Copy library to new destination
            Autodesk.AutodeskInventor.StyleManager.Utilities.CopyDirectory(strSourcePath, strDestinationPath, True)

            ' Remove all read-only attributes from the target location and its contents.
            For Each strFileName As String In System.IO.Directory.GetFiles(strDestinationPath)
                System.IO.File.SetAttributes(strFileName, System.IO.File.GetAttributes(strFileName) And Not System.IO.FileAttributes.ReadOnly)
            Next

            ' Remove DesignData.exe if copied from older source
            DeleteDesignDataExeFile(strDestinationPath)

            ' Copy template library to new destination
            strSourcePath = Autodesk.AutodeskInventor.StyleManager.StyleLibrary.TemplateStyleLibraryPath
            ' The template library goes into the same destination after the design data, so it is
            ' copied on top of that content.
            Autodesk.AutodeskInventor.StyleManager.Utilities.CopyDirectory(strSourcePath, strDestinationPath, True)

            ' Remove all read-only attributes from the target location and its contents.
            For Each strFileName As String In System.IO.Directory.GetFiles(strDestinationPath)
                ' Flags are cleared again because the template copy brings in new files.
                System.IO.File.SetAttributes(strFileName, System.IO.File.GetAttributes(strFileName) And Not System.IO.FileAttributes.ReadOnly)
            Next

            ' Cancel wait cursor
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch

            ' Cancel wait cursor
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' Throw a warning message for any other exception
            ShowWarningMessage("IDS_NEW_STYLE_LIBRARY_FAILED")
            Return False

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Any error returns False; both callers ignore the result, so a DesignData.exe that cannot be
    ''' removed does not fail creation.
    ''' </summary>
    Private Function DeleteDesignDataExeFile(ByRef designDataFolderPath As String) As Boolean
        Try

            Dim designDataFilePath As String = System.IO.Path.Combine(designDataFolderPath, "DesignData.exe")

            If System.IO.File.Exists(designDataFilePath) Then
                ' Remove file attributes.
                System.IO.File.SetAttributes(designDataFilePath, System.IO.File.GetAttributes(designDataFilePath) And Not System.IO.FileAttributes.ReadOnly)
                System.IO.File.Delete(designDataFilePath)
            End If

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' The caption is always the invalid path caption, even for the copy and creation failure
    ''' messages; display errors are ignored so the caller still returns False.
    ''' </summary>
    Private Sub ShowWarningMessage(ByRef resourceName As String)

        On Error Resume Next

        System.Windows.Forms.MessageBox.Show(StyleLibraryCommon.StyleResources.GetString(resourceName), _
                                             StyleLibraryCommon.StyleResources.GetString("IDS_INVALID_STYLE_LIBRARY_PATH_CAPTION"), _
                                             System.Windows.Forms.MessageBoxButtons.OK, _
                                             System.Windows.Forms.MessageBoxIcon.Warning)

    End Sub

End Class
