''' <summary>
''' Drives the main window's grid view, which shows six boxes per page over a listing of eight
''' pictures. N pages forward and wraps to the start. A double-click opens single view, and Enter
''' goes back to the grid. A click toggles a check, and Ctrl+A checks the page. Delete and Ctrl+D
''' remove the checked or the unchecked files, a number key sends the checked files or, with Ctrl
''' held, every filled box, and holding Shift while the pointer enters a box checks it.
''' </summary>
Public Class GridTests
    Inherits UiTest

    <Fact>
    Public Sub PagesChecksAndOpensABoxInSingleView()
        Pictures("h"c)
        Dim form = Grid(Start(), 1)
        Assert.Equal("Files 1-6 from 8", form.Label2.Text)
        Assert.Equal(Listing()(5), Box(form, 5).ImageLocation)

        Key(form, Keys.N)
        ' The second page keeps the label 7-12, though only files 7 and 8 exist: boxes 0-1 hold
        ' Listing indices 6-7, and box 2 wraps to index 0.
        Assert.Equal("Files 7-12 from 8", form.Label2.Text)
        Assert.Equal(Listing()(7), Box(form, 1).ImageLocation)
        Assert.Equal(Listing()(0), Box(form, 2).ImageLocation)
        Raise(Box(form, 1), "OnDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 2, 2, 0))
        ' The double-clicked box 1 holds the eighth file, so single view opens at 8 of 8.
        Assert.Equal("File: 8 from 8", form.Label2.Text)
        Key(form, Keys.Enter)
        Assert.Equal("Files 7-12 from 8", form.Label2.Text)
        Key(form, Keys.N)
        Assert.Equal("Files 1-6 from 8", form.Label2.Text)

        Click(Box(form, 0))
        Assert.Equal("Selected file: " & Listing()(0) & " Checked: 1", form.StatusL.Text)
        Click(Box(form, 0))
        Assert.Equal("", form.StatusL.Text)
        Key(form, Keys.A Or Keys.Control)
        ' Only the six boxes of the page are checked, not all eight files.
        Assert.EndsWith("Checked: 6", form.StatusL.Text)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheCheckedBoxesAndTheListClosesUpWhileCtrlDDeletesTheUncheckedOnes()
        Pictures("h"c)
        Dim form = Grid(Start(), 1)
        ' The second page shows the last two files, then wraps to the first four.
        Key(form, Keys.N)
        Dim checkedFiles = {Box(form, 1).ImageLocation, Box(form, 3).ImageLocation}
        Click(Box(form, 1))
        Click(Box(form, 3))

        Key(form, Keys.Delete)

        Assert.False(checkedFiles.Any(AddressOf File.Exists))
        ' Two of eight are gone, leaving 6, while the page start stays at 6. The remaining six
        ' fill the page in wrapped order, so both sides are sorted before comparing.
        Assert.Equal("Files 6-11 from 6", form.Label2.Text)
        Dim page = Enumerable.Range(0, 6).Select(Function(i) Box(form, i).ImageLocation).ToArray()
        Assert.Equal(Listing().OrderBy(Function(n) n), page.OrderBy(Function(n) n))
        Click(Box(form, 0))
        Click(Box(form, 3))
        Key(form, Keys.D Or Keys.Control)
        ' Only the two checked files survive Ctrl+D.
        Assert.Equal({page(0), page(3)}.OrderBy(Function(n) n), Listing().OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub ANumberKeySendsTheCheckedBoxesOrWithCtrlHeldEveryFilledBox()
        Pictures("h"c)
        Dim target As String = Path.Combine(Dir, "one")
        Directory.CreateDirectory(target)
        Setting("MoveOn1", target)
        Dim form = Grid(Start(), 1)
        Dim checkedFiles = Enumerable.Range(0, 4).Select(Function(i) Box(form, i).ImageLocation).ToArray()
        For i As Integer = 0 To 3
            Click(Box(form, i))
        Next

        Key(form, Keys.D1)
        Assert.Equal(checkedFiles.Select(AddressOf Path.GetFileName).OrderBy(Function(n) n), Directory.GetFiles(target).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
        ' Four of eight files moved and four remain, so boxes 4 and 5 are left without an image.
        Assert.Equal("Files 1-6 from 4", form.Label2.Text)
        Assert.Null(Box(form, 4).Image)
        Assert.Null(Box(form, 5).Image)

        Hold(form, "ctrl", Sub() Key(form, Keys.D1))
        ' With Ctrl held, the four unchecked filled boxes go too: 4 + 4 = 8 in the target, and
        ' none are left in the listing.
        Assert.Equal(8, Directory.GetFiles(target).Length)
        Assert.Empty(Listing())
    End Sub

    <Fact>
    Public Sub ShiftHeldWhileThePointerEntersBoxesChecksThem()
        Pictures("h"c)
        Dim form = Grid(Start(), 1)
        Raise(Box(form, 3), "OnMouseEnter", EventArgs.Empty)
        ' Without Shift, entering a box checks nothing.
        Assert.Equal("", form.StatusL.Text)

        Hold(form, "shift", Sub()
                                Raise(Box(form, 0), "OnMouseEnter", EventArgs.Empty)
                                Raise(Box(form, 1), "OnMouseEnter", EventArgs.Empty)
                            End Sub)

        ' The status names the last box entered and counts both.
        Assert.Equal("Selected file: " & Box(form, 1).ImageLocation & " Checked: 2", form.StatusL.Text)
    End Sub
End Class
