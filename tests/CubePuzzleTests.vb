Imports System.IO
Imports System.Reflection

''' <summary>
''' Drives Form1 as a user would, through mouse moves on the entry picture and button clicks, and
''' reads private state by reflection to check the drawing and the solution.
''' </summary>
Public Class CubePuzzleTests

    ' The seven parts of the Soma cube, each cell as layer, row and column.
    Shared ReadOnly Soma() As String = {"000 001 010", "000 010 020 021", "000 001 002 011", "001 002 010 011",
                                        "000 001 010 101", "000 001 010 110", "000 001 010 100"}

    ''' <summary>
    ''' Pumps messages once after Show so the form finishes loading before a test touches its
    ''' controls.
    ''' </summary>
    Private Shared Function Shown() As classes.Form1
        Dim f As New classes.Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Takes the first picture box on the form as the entry picture; the submit test relies on
    ''' thumbnails coming after it in the control list.
    ''' </summary>
    Private Shared Function Entry(ByVal f As Form) As PictureBox
        Return f.Controls.OfType(Of PictureBox).First
    End Function

    Private Shared Sub Click(ByVal f As Form, ByVal name As String)
        CType(f.Controls(name), Button).PerformClick()
    End Sub

    ' Raises the entry picture's MouseMove at a pixel, as moving the mouse over it does.
    Private Shared Sub MoveAt(ByVal f As Form, ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer)
        ' OnMouseMove is protected, so it is invoked by reflection to raise MouseMove with the
        ' given button held, at a pixel in the picture box's own coordinates.
        GetType(Control).GetMethod("OnMouseMove", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Entry(f), {New MouseEventArgs(button, 0, x, y, 0)})
    End Sub

    ' The middle of a cell of the entry picture: its three layers are grids side by side.
    Private Shared Function Middle(ByVal cell As String) As Point
        ' Cells are 40 pixels with a 20-pixel margin and gap, so a layer grid starts every 140
        ' pixels. Cell "210" (layer 2, row 1, column 0) gives X = 40 + 280 + 0 = 320 and Y = 40 +
        ' 40 = 80.
        Return New Point(40 + Val(cell(0)) * 140 + Val(cell(2)) * 40, 40 + Val(cell(1)) * 40)
    End Function

    Private Shared Sub Move(ByVal f As Form, ByVal button As MouseButtons, ByVal cell As String)
        MoveAt(f, button, Middle(cell).X, Middle(cell).Y)
    End Sub

    ''' <summary>
    ''' Lists, in layer, row, column order, each cell whose middle pixel is any colour but white,
    ''' the colour of an empty cell.
    ''' </summary>
    Private Shared Function Shaded(ByVal picture As Image) As String()
        Dim cells As New List(Of String)
        For n = 0 To 26
            Dim cell = String.Format("{0}{1}{2}", n \ 9, (n \ 3) Mod 3, n Mod 3)
            If CType(picture, Bitmap).GetPixel(Middle(cell).X, Middle(cell).Y).ToArgb <> Color.White.ToArgb Then cells.Add(cell)
        Next
        Return cells.ToArray
    End Function

    Private Shared Sub Submit(ByVal f As Form, ByVal part As String)
        ' RemoveEmptyEntries lets an empty string submit a part with no cells.
        For Each cell In part.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            Move(f, MouseButtons.Left, cell)
        Next
        Click(f, "Button2")
    End Sub

    Private Shared Function Solve(ByVal f As Form) As Object
        Click(f, "Button1")
        Dim d = Hidden(f, "d")
        ' The search runs on its own thread. Waiting with DoEvents and short sleeps, instead of
        ' Join, keeps this UI thread pumping messages until the thread ends.
        Do While CType(Hidden(d, "search"), Threading.Thread).IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return d
    End Function

    ' A shape moved to the corner, as sorted cells.
    Private Shared Function Key(ByVal cells As IEnumerable(Of Integer())) As String
        Dim low = Enumerable.Range(0, 3).Select(Function(i) cells.Min(Function(v) v(i))).ToArray
        Return String.Join(" ", cells.Select(Function(v) String.Concat(v(0) - low(0), v(1) - low(1), v(2) - low(2))).OrderBy(Function(s) s))
    End Function

    ' Every turn of a shape, reached by quarter turns about two axes.
    Private Shared Function Turns(ByVal part As String) As HashSet(Of String)
        Dim found As New HashSet(Of String)
        Dim todo As New Queue(Of List(Of Integer()))
        todo.Enqueue(part.Split(" "c).Select(Function(c) New Integer() {Val(c(0)), Val(c(1)), Val(c(2))}).ToList)
        Do While todo.Count > 0
            Dim shape = todo.Dequeue
            If Not found.Add(Key(shape)) Then Continue Do
            ' (x, y, z) to (x, z, -y) is a quarter turn about the layer axis, and (x, y, z) to (z,
            ' y, -x) is one about the row axis. Together they reach all 24 orientations, and since
            ' Key ignores position, repeats stop the queue from growing.
            todo.Enqueue(shape.Select(Function(v) New Integer() {v(0), v(2), -v(1)}).ToList)
            todo.Enqueue(shape.Select(Function(v) New Integer() {v(2), v(1), -v(0)}).ToList)
        Loop
        Return found
    End Function

    <Fact>
    Public Sub DrawingShadesWithTheLeftButtonAndClearsWithTheRight()
        RunOnUi(Sub()
                    Dim f = Shown()
                    Move(f, MouseButtons.Left, "210")
                    ' 150,60 lies in the gap between the first two layer grids and 60,170 below
                    ' them, so neither is expected to shade a cell; the move with no button must
                    ' not shade 000 either.
                    Move(f, MouseButtons.None, "000")
                    MoveAt(f, MouseButtons.Left, 150, 60)
                    MoveAt(f, MouseButtons.Left, 60, 170)
                    Assert.Equal({"210"}, Shaded(Entry(f).Image))
                    ' The right button clears the shaded cell again.
                    Move(f, MouseButtons.Right, "210")
                    Assert.Empty(Shaded(Entry(f).Image))
                End Sub)
    End Sub

    <Fact>
    Public Sub SubmittingShowsTheThumbnailAndStartsABlankPart()
        RunOnUi(Sub()
                    Dim f = Shown()
                    Dim d = Hidden(f, "d")
                    Submit(f, "000 111")
                    ' The thumbnail is the only picture box after the entry one. It must show the
                    ' part's cells and sit below the entry picture, and the entry picture must be
                    ' left blank for part number 1.
                    Dim thumbnail = f.Controls.OfType(Of PictureBox).Skip(1).Single
                    Assert.Equal({"000", "111"}, Shaded(thumbnail.Image))
                    Assert.True(thumbnail.Top > Entry(f).Bottom)
                    Assert.Equal(1, CInt(d.npartnumber))
                    Assert.Empty(Shaded(Entry(f).Image))
                End Sub)
    End Sub

    <Fact>
    Public Sub SolvesTheSomaCube()
        RunOnUi(Sub()
                    Dim f = Shown()
                    ' The seven parts hold 3 + 6 x 4 = 27 cells, exactly enough to fill the cube.
                    For Each part In Soma
                        Submit(f, part)
                    Next
                    Dim d = Solve(f)
                    Dim cube = CType(Hidden(d, "cube"), Integer(,,))
                    Assert.Null(Hidden(d, "message"))
                    Assert.DoesNotContain(0, cube.Cast(Of Integer))
                    ' Part n was submitted n-th, so its cells carry n + 1 in cube. Their shape,
                    ' moved to the corner, must be one of the turns of Soma(n).
                    For n = 0 To 6
                        Dim cells As New List(Of Integer())
                        For i = 0 To 26
                            If cube(i \ 9, (i \ 3) Mod 3, i Mod 3) = n + 1 Then cells.Add({i \ 9, (i \ 3) Mod 3, i Mod 3})
                        Next
                        Assert.Contains(Key(cells), Turns(Soma(n)))
                    Next
                    Assert.Equal(27, Shaded(Entry(f).Image).Length)
                End Sub)
    End Sub

    <Fact>
    Public Sub SlowSolveOfTooFewCellsSaysSoAndStopsDrawing()
        RunOnUi(Sub()
                    Dim f = Shown()
                    Dim d = Hidden(f, "d")
                    ' Checking RadioButton1 turns fast off, so the search pauses after each
                    ' drawing.
                    CType(f.Controls("RadioButton1"), RadioButton).Checked = True
                    Assert.False(CBool(d.fast))
                    Submit(f, "000 001")
                    ' The blank part is not counted, so the cells total 2.
                    Submit(f, "")
                    Solve(f)
                    Assert.Equal("No solution: the parts have 2 cells, the cube has 27.", Hidden(d, "message"))
                    ' After the search ends, both buttons are expected to stay disabled and moves
                    ' over the entry picture to stop changing the part.
                    Assert.False(f.Controls("Button1").Enabled Or f.Controls("Button2").Enabled)
                    Move(f, MouseButtons.Left, "111")
                    Assert.False(CBool(d.part(d.npartnumber)(1, 1, 1)))
                End Sub)
    End Sub

    <Fact>
    Public Sub PartsThatCannotFillTheCubeSaySo()
        RunOnUi(Sub()
                    Dim f = Shown()
                    ' Two layers less a corner, and a layer with a cell on its middle: the second leaves
                    ' two layers less a middle cell.
                    Submit(f, "001 002 010 011 012 020 021 022 100 101 102 110 111 112 120 121 122")
                    Submit(f, "000 001 002 010 011 012 020 021 022 111")
                    ' 17 + 10 = 27 cells, so the count check passes and the search itself must be
                    ' what fails.
                    Dim d = Solve(f)
                    Assert.Equal("No solution: these parts can't fill the cube.", Hidden(d, "message"))
                End Sub)
    End Sub

    <Fact>
    Public Sub DocumentsAndSiteSayWhenTheyCannotOpenAndClosingDeletesTheDocuments()
        RunOnUi(Sub()
                    Dim f = Shown()
                    Dim said As New List(Of String)
                    ' Message boxes are modal and would block PerformClick. A Windows Forms timer
                    ' ticks on this thread inside their message loop, so it can record each box's
                    ' text and close it.
                    Using closer As New Timer With {.Interval = 100}
                        AddHandler closer.Tick, Sub()
                                                    For Each box In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name = "MessageBoxForm").ToList
                                                        said.Add(Hidden(box, "msgbox_text"))
                                                        box.Close()
                                                    Next
                                                End Sub
                        closer.Start()
                        Click(f, "Button3")
                        Click(f, "Button4")
                        Dim link = CType(f.Controls("LinkLabel1"), LinkLabel)
                        ' OnLinkClicked is protected, so the link is clicked by reflection with
                        ' its first link.
                        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
                    End Using
                    Assert.Equal({"Cant display this document", "Cant display this document", "Cant connect to this site"}, said.ToArray)
                    ' The form keeps two document paths in temporyfile. Both must hold their
                    ' expected content while the form is open and be deleted once it closes.
                    Dim documents = CType(Hidden(f, "temporyfile"), String())
                    Assert.Contains("Impuzzables", File.ReadAllText(documents(0)))
                    Assert.StartsWith("MIME-Version", File.ReadAllText(documents(1)))
                    f.Close()
                    Assert.False(File.Exists(documents(0)) Or File.Exists(documents(1)))
                End Sub)
    End Sub

End Class
