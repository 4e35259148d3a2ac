' Keeps every style library drop-down in the application showing the same list and stops the user
' from landing on items that cannot be chosen. Each new box registers itself in a shared list
' whose first entry acts as the template. InitStyleLibraryComboBoxes fills that template once from
' the style manager's library map and copies its items into every box. AddUserLibrary later
' appends a separator and extra paths to all boxes. The selection handlers skip separators and,
' unless enabled, read-only libraries: a keyboard move walks on to the nearest allowed item, and
' any other choice falls back to the last allowed one.
#Region "Imports"
Imports Autodesk.AutodeskInventor.StyleManager
Imports System.IO
Imports IPJPROJECTTREELib
Imports IPJPROJECTLISTLib
#End Region

Public Class StyleLibraryComboBox

#Region "Member variables"
    ''' <summary>
    ''' Set once the template box has been filled, so later calls to InitStyleLibraryComboBoxes do
    ''' not add the name map again.
    ''' </summary>
    Private Shared initialized As Boolean

    ''' <summary>
    ''' When False, read-only libraries are drawn grey and refused as selections.
    ''' </summary>
    Private enableReadOnlyItems As Boolean

    ''' <summary>
    ''' Every box ever constructed, in creation order; entry 0 is the template whose items all
    ''' others copy. The item objects themselves are shared between boxes, not duplicated.
    ''' </summary>
    Private Shared theComboBoxList As New ArrayList
    ''' <summary>
    ''' Index of the last item accepted as selectable, used both as the fallback choice and as the
    ''' reference point that decides which way the keyboard walk goes.
    ''' </summary>
    Private mruSelectedIndex As Integer
    ''' <summary>
    ''' True between a key press and its release, marking selection changes made in that window as
    ''' keyboard driven.
    ''' </summary>
    Private keyboardSelection As Boolean
    ''' <summary>
    ''' Guards against re-entry, because assigning SelectedIndex inside the handlers raises
    ''' SelectedIndexChanged again.
    ''' </summary>
    Private resettingSelection As Boolean

    ' Add User library variables
    Private Shared addedUserLibrary As Boolean = False
    ''' <summary>
    ''' The item most recently added or matched by AddUserLibrary, exposed through
    ''' LastAddedUserLibrary.
    ''' </summary>
    Private Shared theAddedUserLibrary As StyleLibraryComboBoxItem = Nothing

#End Region

#Region "Constructors"
    Public Sub New()
        enableReadOnlyItems = False

        mruSelectedIndex = 0
        keyboardSelection = False
        resettingSelection = False

        Application.EnableVisualStyles()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        theComboBoxList.Add(Me)

        ' A box created after the template was filled starts with the same items; the very first
        ' box reads its own empty list here, so it waits for InitStyleLibraryComboBoxes.
        Dim templateItems As ComboBox.ObjectCollection = theComboBoxList(0).Items
        If templateItems.Count > 0 Then
            Call Init(templateItems)
        End If
    End Sub

    ''' <summary>
    ''' Copies template items only into an empty box, so calling it on the template itself or on an
    ''' already filled box adds nothing; it then switches to owner drawing with a list that cannot
    ''' be typed into and selects the first item.
    ''' </summary>
    Private Sub Init(ByRef templateItems As ComboBox.ObjectCollection)
        ' Assign items
        If Me.Items.Count = 0 Then
            For Each Item In templateItems
                Me.Items.Add(Item)

            Next
        End If

        Me.DrawMode = DrawMode.OwnerDrawFixed
        Me.DropDownStyle = ComboBoxStyle.DropDownList

        If Me.Items.Count <> 0 Then Me.SelectedIndex = 0
    End Sub

#End Region

#Region "Shared Methods"
    ''' <summary>
    ''' Returns False when no box exists yet or the name map produced no items, leaving initialized
    ''' unset so a later call can try again; once successful, further calls do nothing but return
    ''' True.
    ''' </summary>
    Public Shared Function InitStyleLibraryComboBoxes() As Boolean
        If Not initialized Then
            If theComboBoxList.Count > 0 Then
                Dim templateBox As StyleLibraryComboBox = theComboBoxList(0)
                Dim tempItem As StyleLibraryComboBoxItem

                ' Get the style library name map.
                For Each MapItem As StyleLibraryNameMapItem In StyleManager.StyleLibraryNameMap
                    ' Each map entry becomes a user library item, so its read-only state is worked
                    ' out once, here, by the item's constructor.
                    tempItem = New StyleLibraryComboBoxItem(StyleLibraryComboBoxItem.StyleLibraryComboBoxItemTypeEnum.UserLibrary, MapItem.StyleLibraryPath, MapItem.Name)
                    templateBox.Items.Add(tempItem)
                Next
            Else
                Return False
            End If

            If theComboBoxList(0).Items.Count <> 0 Then
                For Each box As StyleLibraryComboBox In theComboBoxList
                    ' Boxes that already hold items are only reset to the first item; empty boxes
                    ' receive the template's items.
                    Call box.Init(theComboBoxList(0).Items)
                Next
            Else
                Return False
            End If
        End If

        initialized = True
        Return True
    End Function
#End Region

#Region "Overriden Event Methods"
    ''' <summary>
    ''' Separators draw as a grey line across the middle of the row, and read-only items, when not
    ''' enabled, draw as grey text with no background or focus rectangle; all others draw normally.
    ''' Items are read through late binding, so each entry must expose the item class's members.
    ''' </summary>
    Protected Sub StyleLibraryComboBox_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles Me.DrawItem
        If e.Index >= 0 AndAlso e.Index <= Me.Items.Count - 1 Then
            If Me.Items(e.Index).itemType = StyleLibraryComboBoxItem.StyleLibraryComboBoxItemTypeEnum.Separator Then
                ' Height / 2 yields a Double that is rounded back to Integer, e.g. Y 10 and height
                ' 15 give 17.5, which rounds to 18.
                Dim yPos As Integer = e.Bounds.Y + e.Bounds.Height / 2

                e.Graphics.DrawLine(System.Drawing.SystemPens.GrayText, e.Bounds.X, yPos, e.Bounds.X + e.Bounds.Width, yPos)
            Else
                If (Me.Items(e.Index).ReadOnlyStyleLibrary And Not enableReadOnlyItems) Then
                    Dim myBrush As New SolidBrush(System.Drawing.SystemColors.GrayText)
                    e.Graphics.DrawString(Me.Items(e.Index).ToString, e.Font, myBrush, New System.Drawing.RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                    myBrush.Dispose()
                Else
                    ' Draw the background of the control for each item.
                    e.DrawBackground()
                    Dim myBrush As SolidBrush

                    ' Determine the color of the brush to draw each item based 
                    ' on the state of the item to draw.
                    If ((e.State And DrawItemState.Disabled) = DrawItemState.Disabled) Then
                        myBrush = New SolidBrush(System.Drawing.SystemColors.GrayText)
                    Else
                        myBrush = New SolidBrush(e.ForeColor)
                    End If

                    ' Draw the current item text based on the current Font 
                    ' and the custom brush settings.
                    e.Graphics.DrawString(Me.Items(e.Index).ToString, e.Font, myBrush, New System.Drawing.RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                    myBrush.Dispose()

                    ' If the control has focus, draw a focus rectangle around the selected item.
                    e.DrawFocusRectangle()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Example with items A, separator, B and A selected: pressing Down lands on index 1, which is
    ''' above mruSelectedIndex 0, so the walk moves to index 2 and B is selected. Choosing the
    ''' separator with the mouse skips the walk and restores A.
    ''' </summary>
    Private Sub StyleLibraryComboBox_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles Me.SelectedIndexChanged
        Dim newSelectedIndex As Integer

        If resettingSelection Then Exit Sub

        ' Determine if selected item is selectable.
        Dim selectableItem As Boolean = IsSelectable(SelectedIndex)

        If selectableItem Then
            mruSelectedIndex = SelectedIndex
            Exit Sub
        End If

        ' Set before any assignment to SelectedIndex so the nested event returns at once instead
        ' of running this logic again.
        resettingSelection = True
        newSelectedIndex = SelectedIndex

        'Determine if a user is doing keyboard based selection to avoid an endless loop:
        If keyboardSelection Then
            ' Walks in the direction the key moved, stopping at the list's first or last item; if
            ' that end is also unselectable, the check below falls back to the previous choice.
            If SelectedIndex < mruSelectedIndex Then

                While Not IsSelectable(newSelectedIndex) And newSelectedIndex > 0
                    newSelectedIndex -= 1
                End While
            ElseIf SelectedIndex > mruSelectedIndex Then

                While Not IsSelectable(newSelectedIndex) And newSelectedIndex < Me.Items.Count - 1
                    newSelectedIndex += 1
                End While
            End If
        End If

        If IsSelectable(newSelectedIndex) Then
            SelectedIndex = newSelectedIndex
        Else
            SelectedIndex = mruSelectedIndex
        End If

        resettingSelection = False
        ' Read back after the reset so the fallback matches whatever index the box now shows.
        mruSelectedIndex = SelectedIndex
    End Sub

    Private Sub StyleLibraryComboBox_LostFocus(sender As Object, e As System.EventArgs) Handles Me.LostFocus
        ' Restores the last selectable item without running the selection checks. A box with no
        ' items has none to restore.
        If Me.Items.Count = 0 Then Exit Sub
        resettingSelection = True
        SelectedIndex = mruSelectedIndex
        resettingSelection = False
    End Sub

    ''' <summary>
    ''' Raises the flag before the base class handles the key, so the selection change that key
    ''' causes is treated as keyboard driven.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(e As System.Windows.Forms.KeyEventArgs)
        keyboardSelection = True
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As System.Windows.Forms.KeyEventArgs)
        keyboardSelection = False
        MyBase.OnKeyUp(e)
    End Sub

#End Region

#Region "Public Properties"
    Public Property ReadOnlyItemsEnabled() As Boolean
        Get
            Return enableReadOnlyItems
        End Get
        Set(ByVal value As Boolean)
            enableReadOnlyItems = value
        End Set
    End Property
    Public Shared ReadOnly Property LastAddedUserLibrary() As StyleLibraryComboBoxItem
        Get
            Return theAddedUserLibrary
        End Get
    End Property
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Separators are never selectable, and read-only libraries are selectable only while
    ''' ReadOnlyItemsEnabled is True. The index must lie within the item list.
    ''' </summary>
    Private Function IsSelectable(ByRef index As Integer) As Boolean
        Dim isItemSelectable As Boolean = True
        If Me.Items(index).itemType = StyleLibraryComboBoxItem.StyleLibraryComboBoxItemTypeEnum.Separator Then
            isItemSelectable = False

        ElseIf (Me.Items(index).ReadOnlyStyleLibrary And Not enableReadOnlyItems) Then

            isItemSelectable = False
        End If

        Return isItemSelectable
    End Function
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Paths are matched after trimming a trailing separator and lowercasing, e.g. C:\Libs\Mine\
    ''' becomes c:\libs\mine. A match only records the existing item. Otherwise the first new
    ''' library also appends one separator to every box, and each new library item is a single
    ''' instance added to all boxes.
    ''' </summary>
    Public Shared Sub AddUserLibrary(libraryPath As String)
        ' Ensure no trailing slash.
        libraryPath = libraryPath.TrimEnd(Path.DirectorySeparatorChar).ToLower

        ' if library is in list, update form.
        For Each Item As StyleLibraryComboBoxItem In theComboBoxList(0).Items
            If Item.ItemType = StyleLibraryComboBoxItem.StyleLibraryComboBoxItemTypeEnum.Separator Then Continue For

            If Item.ItemPath = libraryPath Then
                theAddedUserLibrary = Item
                Exit Sub
            End If
        Next

        ' The separator goes in only once, ahead of the first added path; theAddedUserLibrary
        ' holds it only until the next statement replaces it.
        If Not addedUserLibrary Then
            theAddedUserLibrary = New StyleLibraryComboBoxItem(StyleLibraryComboBoxItem.StyleLibraryComboBoxItemTypeEnum.Separator)
            For Each box As StyleLibraryComboBox In theComboBoxList
                box.Items.Add(theAddedUserLibrary)
            Next
            addedUserLibrary = True
        End If

        ' Stored with the normalised path, so a later call naming the same folder with a trailing
        ' separator or in upper case finds this item instead of adding another.
        theAddedUserLibrary = New StyleLibraryComboBoxItem(StyleLibraryComboBoxItem.StyleLibraryComboBoxItemTypeEnum.UserLibrary, libraryPath)
        For Each box As StyleLibraryComboBox In theComboBoxList
            box.Items.Add(theAddedUserLibrary)
        Next
    End Sub

#End Region

End Class
