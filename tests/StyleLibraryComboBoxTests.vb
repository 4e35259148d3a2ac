Imports ItemType = StyleControlLibrary.StyleLibraryComboBoxItem.StyleLibraryComboBoxItemTypeEnum

Public Class StyleLibraryComboBoxTests
    Public Sub New()
        ' xUnit builds a new instance of the test class for each test, so Host.Start runs before
        ' every test here.
        Host.Start()
    End Sub

    ''' <summary>A drop-down that takes key presses and draws its items, as Windows Forms asks it to.</summary>
    Private Class TestBox
        Inherits StyleLibraryComboBox

        ''' <summary>
        ''' Raises key down and then key up through the protected handlers, so a test sees whatever
        ''' either handler does to the selection, as with a real key press.
        ''' </summary>
        Public Sub Press(key As Keys)
            OnKeyDown(New KeyEventArgs(key))
            OnKeyUp(New KeyEventArgs(key))
        End Sub

        ''' <summary>
        ''' Runs the focus-loss handling directly, without a form or a real change of focus.
        ''' </summary>
        Public Sub LoseFocus()
            OnLostFocus(EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Assigning to the function name makes the bitmap the return value, and Using disposes
        ''' only the Graphics. The fore colour is black and the back colour white, so black pixels
        ''' can come only from the item's own drawing.
        ''' </summary>
        Public Function Draw(index As Integer) As Bitmap
            Draw = New Bitmap(200, 20)
            Using canvas = Graphics.FromImage(Draw)
                canvas.Clear(Color.White)
                OnDrawItem(New DrawItemEventArgs(canvas, Font, New Rectangle(0, 0, 200, 20), index, DrawItemState.None, Color.Black, Color.White))
            End Using
        End Function
    End Class

    <Fact>
    Public Sub EveryDropDownShowsTheItemsOfTheNameMapFilledOnce()
        Dim listed = Environment.GetEnvironmentVariable("HOST_STYLE_LIBRARIES")
        ' The first two shared items must match the folders in HOST_STYLE_LIBRARIES, split on the
        ' path separator and kept in order.
        Assert.Equal(listed.Split(Path.PathSeparator), Keeper.Items.Cast(Of StyleLibraryComboBoxItem)().Take(2).Select(Function(item) item.ItemPath))
        ' After the variable changes, a new init and a new drop-down must still show exactly the
        ' shared items, without the "later" folder.
        Environment.SetEnvironmentVariable("HOST_STYLE_LIBRARIES", Library("later"))
        Try
            Assert.True(StyleLibraryComboBox.InitStyleLibraryComboBoxes())
            Using box As New StyleLibraryComboBox
                Assert.Equal(Keeper.Items.Cast(Of Object)(), box.Items.Cast(Of Object)())
                Assert.DoesNotContain(Path.Combine(Root, "later"), box.Items.Cast(Of StyleLibraryComboBoxItem)().Select(Function(item) item.ItemPath))
            End Using
        Finally
            ' Restores the variable so later tests read the original list.
            Environment.SetEnvironmentVariable("HOST_STYLE_LIBRARIES", listed)
        End Try
    End Sub

    <Fact>
    Public Sub AddUserLibraryAddsAFolderOnceAfterOneSeparator()
        Using box As New StyleLibraryComboBox
            ' The GUID makes the folder unique, so additions from other tests in the shared list
            ' cannot match it.
            Dim folder = Library("added-" & Guid.NewGuid().ToString("n"))
            ' Upper case and a trailing separator in the argument must still give an item whose
            ' path equals the folder as Library returned it.
            StyleLibraryComboBox.AddUserLibrary(folder.ToUpper() & Path.DirectorySeparatorChar)
            Dim added = StyleLibraryComboBox.LastAddedUserLibrary
            Assert.Equal(folder, added.ItemPath)
            ' The same item object ends both the shared list and the already open drop-down.
            Assert.Same(added, Keeper.Items(Keeper.Items.Count - 1))
            Assert.Same(added, box.Items(box.Items.Count - 1))
            StyleLibraryComboBox.AddUserLibrary(Library("other-" & Guid.NewGuid().ToString("n")))
            Dim count = box.Items.Count
            ' Adding the first folder again after another one keeps the earlier item and adds no
            ' duplicate.
            StyleLibraryComboBox.AddUserLibrary(folder)
            Assert.Same(added, StyleLibraryComboBox.LastAddedUserLibrary)
            Assert.Equal(count, box.Items.Count)
            ' Two user libraries still bring in only one separator.
            Assert.Single(box.Items.Cast(Of StyleLibraryComboBoxItem)(), Function(item) item.ItemType = ItemType.Separator)
        End Using
    End Sub

    <Fact>
    Public Sub SeparatorsAndDisallowedReadOnlyLibrariesCannotStaySelected()
        ' The items are good, locked, the separator, then user libraries.
        StyleLibraryComboBox.AddUserLibrary(Library("user"))
        Using box As New TestBox
            Assert.Equal(0, box.SelectedIndex)
            box.Press(Keys.Down)
            ' Down from index 0 skips the locked item 1 and the separator 2 and lands on the user
            ' library at 3.
            Assert.Equal(3, box.SelectedIndex)
            box.SelectedIndex = 2
            ' Choosing the separator sends the selection back to 3, the last allowed item.
            Assert.Equal(3, box.SelectedIndex)
            box.SelectedIndex = 1
            Assert.Equal(3, box.SelectedIndex)
            box.Press(Keys.Up)
            ' Up from 3 skips 2 and 1 and reaches 0.
            Assert.Equal(0, box.SelectedIndex)
            box.ReadOnlyItemsEnabled = True
            box.SelectedIndex = 1
            ' Once read-only items are enabled, the locked item can stay selected.
            Assert.Equal(1, box.SelectedIndex)
        End Using
        ' A drop-down with no items loses focus with nothing to restore, and its checks go on.
        Using box As New TestBox
            box.Items.Clear()
            ' With no items, losing focus must not throw.
            box.LoseFocus()
            box.Items.AddRange(Keeper.Items.Cast(Of Object)().ToArray())
            box.SelectedIndex = 2
            ' After refilling, choosing the separator falls back to 0, so the checks still work
            ' after the empty focus loss.
            Assert.Equal(0, box.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub SeparatorsDrawAsALineAndDisallowedReadOnlyLibrariesGreyed()
        StyleLibraryComboBox.AddUserLibrary(Library("user"))
        Using box As New TestBox
            Dim black = Color.Black.ToArgb()
            Dim grey = SystemColors.GrayText.ToArgb()
            Dim separator = box.Draw(2)
            ' Row 10 is the middle of the 20-pixel rectangle, and each of its 200 pixels must be
            ' GrayText.
            Assert.All(Enumerable.Range(0, 200), Sub(x) Assert.Equal(grey, separator.GetPixel(x, 10).ToArgb()))
            ' Flattens all 4000 pixels (200 × 20) into a list of ARGB values.
            Dim colours = Function(picture As Bitmap) (From x In Enumerable.Range(0, 200) From y In Enumerable.Range(0, 20) Select picture.GetPixel(x, y).ToArgb()).ToList()
            Assert.Contains(black, colours(box.Draw(0)))
            Dim locked = colours(box.Draw(1))
            Assert.Contains(grey, locked)
            ' The locked item is drawn in grey with no black at all.
            Assert.DoesNotContain(black, locked)
            box.ReadOnlyItemsEnabled = True
            Assert.Contains(black, colours(box.Draw(1)))
        End Using
    End Sub
End Class
