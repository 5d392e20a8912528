Namespace classes
''' <summary>
''' The cube puzzle that Form1 drives: the parts drawn on the entry picture, and the search that
''' assembles them into the 3x3x3 cube.
''' </summary>
Public Class cubepuzzle

    Public fast As Boolean = True
    Public wide As Integer
    Public high As Integer
    Public npartnumber As Integer
    ' part(n)(layer, row, column) is True where part n has a cell; the entry picture and the
    ' search draw under a lock on it.
    Public part As New List(Of Boolean(,,))

    Const cellsize As Integer = 40
    Const margin As Integer = 20
    Const gridsize As Integer = 3 * cellsize
    Const entrytop As Integer = 50
    Const slowpause As Integer = 500

    Dim entrymap As New Bitmap(3 * gridsize + 4 * margin, gridsize + 3 * margin)
    Dim entrybox As PictureBox
    ' The part numbers entered for solving, and the part number + 1 that fills each cell of the cube.
    Dim pieces As New List(Of Integer)
    Friend cube(2, 2, 2) As Integer
    Friend message As String
    Friend search As Threading.Thread

    Public Function picbox(ByVal entry As Boolean) As PictureBox

        Dim pb As New PictureBox
        If entry Then
            pb.Location = New Point(margin, entrytop)
            pb.Size = entrymap.Size
            entrybox = pb
        Else
            ' Thumbnails go in rows below the entry picture, as many to a row as wide allows.
            Dim w As Integer = entrymap.Width \ 2
            Dim h As Integer = entrymap.Height \ 2
            Dim perrow As Integer = Math.Max(1, (wide - 2 * margin) \ (w + 10))
            pb.Size = New Size(w, h)
            pb.SizeMode = PictureBoxSizeMode.Zoom
            pb.Location = New Point(margin + (npartnumber Mod perrow) * (w + 10), entrytop + entrymap.Height + 10 + (npartnumber \ perrow) * (h + 10))
        End If
        Return pb

    End Function

    Public Function partentrymap() As Bitmap

        Dim cells = partcells(npartnumber)
        Dim fill(2, 2, 2) As Integer
        For l = 0 To 2
            For r = 0 To 2
                For c = 0 To 2
                    If cells(l, r, c) Then fill(l, r, c) = npartnumber + 1
                Next
            Next
        Next
        drawmap(fill)
        If entrybox IsNot Nothing Then entrybox.Invalidate()
        Return entrymap

    End Function

    Public Sub shaderect(ByVal row As Integer, ByVal col As Integer, ByVal dragleft As Boolean, ByVal dragright As Boolean)

        If Not dragleft And Not dragright Then Exit Sub
        Dim x As Integer = col - margin
        Dim y As Integer = row - margin
        If x < 0 Or y < 0 Or y >= gridsize Then Exit Sub
        Dim layer As Integer = x \ (gridsize + margin)
        x -= layer * (gridsize + margin)
        If layer > 2 Or x >= gridsize Then Exit Sub

        partcells(npartnumber)(layer, y \ cellsize, x \ cellsize) = dragleft
        partentrymap()

    End Sub

    Public Sub enter_part()

        ' A part with no cells takes no part in solving.
        For Each cell In partcells(npartnumber)
            If cell Then pieces.Add(npartnumber) : Exit Sub
        Next

    End Sub

    Public Sub solve_puzzle()

        search = New Threading.Thread(AddressOf findsolution)
        search.IsBackground = True
        search.Start()

    End Sub

    Private Function partcells(ByVal n As Integer) As Boolean(,,)

        While part.Count <= n
            part.Add(New Boolean(2, 2, 2) {})
        End While
        Return part(n)

    End Function

    Private Sub findsolution()

        ' Each part's placements in the cube, as bits of layer * 9 + row * 3 + column.
        Dim options As New List(Of List(Of Integer))
        Dim keys As New List(Of String)
        Dim total As Integer = 0
        For Each n In pieces
            Dim cells As New List(Of Integer())
            For l = 0 To 2
                For r = 0 To 2
                    For c = 0 To 2
                        If part(n)(l, r, c) Then cells.Add(New Integer() {l, r, c})
                    Next
                Next
            Next
            total += cells.Count
            Dim turns = rotations(cells)
            keys.Add(turns.Select(AddressOf shapekey).Min)
            Dim masks As New List(Of Integer)
            For Each shape In turns
                For dl = 0 To 2 - shape.Max(Function(v) v(0))
                    For dr = 0 To 2 - shape.Max(Function(v) v(1))
                        For dc = 0 To 2 - shape.Max(Function(v) v(2))
                            masks.Add(shapemask(shape, dl * 9 + dr * 3 + dc))
                        Next
                    Next
                Next
            Next
            options.Add(masks)
        Next

        If total <> 27 Then
            message = "No solution: the parts have " & total & " cells, the cube has 27."
        ElseIf Not place(options, keys, New Boolean(options.Count - 1) {}, 0) Then
            message = "No solution: these parts can't fill the cube."
        End If
        drawmap(cube)

    End Sub

    ' The 24 rotations of a part, without repeats, each moved to the corner and its cells in
    ' layer, row, column order.
    Private Function rotations(ByVal cells As List(Of Integer())) As List(Of Integer()())

        Dim result As New List(Of Integer()())
        Dim seen As New HashSet(Of String)
        Dim axes As Integer()() = {New Integer() {0, 1, 2}, New Integer() {1, 2, 0}, New Integer() {2, 0, 1},
                                   New Integer() {0, 2, 1}, New Integer() {2, 1, 0}, New Integer() {1, 0, 2}}
        For p = 0 To 5
            For s = 0 To 7
                Dim sign() As Integer = {If((s And 1) = 0, 1, -1), If((s And 2) = 0, 1, -1), If((s And 4) = 0, 1, -1)}
                ' The first three orders of the axes are even: a turn, not a mirror, keeps the determinant at 1.
                If sign(0) * sign(1) * sign(2) <> If(p < 3, 1, -1) Then Continue For
                Dim a = axes(p)
                Dim turned = cells.Select(Function(v) New Integer() {sign(0) * v(a(0)), sign(1) * v(a(1)), sign(2) * v(a(2))}).ToList
                Dim low() As Integer = {turned.Min(Function(v) v(0)), turned.Min(Function(v) v(1)), turned.Min(Function(v) v(2))}
                Dim shape = turned.Select(Function(v) New Integer() {v(0) - low(0), v(1) - low(1), v(2) - low(2)}).OrderBy(Function(v) v(0) * 9 + v(1) * 3 + v(2)).ToArray
                If seen.Add(shapekey(shape)) Then result.Add(shape)
            Next
        Next
        Return result

    End Function

    Private Function shapekey(ByVal shape As Integer()()) As String
        Return String.Join(";", shape.Select(Function(v) String.Join(",", v)))
    End Function

    Private Function shapemask(ByVal shape As Integer()(), ByVal offset As Integer) As Integer
        Return shape.Sum(Function(v) 1 << (v(0) * 9 + v(1) * 3 + v(2) + offset))
    End Function

    ' Takes the empty cell, or the unused part, that the fewest placements are left for, tries
    ' each of them in turn, and goes on until the cube is full or every way has failed.
    Private Function place(ByVal options As List(Of List(Of Integer)), ByVal keys As List(Of String), ByVal used() As Boolean, ByVal filled As Integer) As Boolean

        If filled = (1 << 27) - 1 Then Return True
        Dim free As New List(Of KeyValuePair(Of Integer, Integer))
        Dim fewest As List(Of KeyValuePair(Of Integer, Integer)) = Nothing
        For i = 0 To options.Count - 1
            If used(i) Then Continue For
            Dim n As Integer = i
            Dim own = options(i).Where(Function(m) (m And filled) = 0).Select(Function(m) New KeyValuePair(Of Integer, Integer)(n, m)).ToList
            If fewest Is Nothing OrElse own.Count < fewest.Count Then fewest = own
            free.AddRange(own)
        Next
        For cell = 0 To 26
            Dim bit As Integer = 1 << cell
            If (filled And bit) <> 0 Then Continue For
            Dim covering = free.Where(Function(p) (p.Value And bit) <> 0).ToList
            If covering.Count < fewest.Count Then fewest = covering
        Next

        ' Larger parts go first: they leave fewer gaps that nothing fills. Parts of the same shape
        ' would only repeat each other's tries.
        Dim tried As New HashSet(Of String)
        For Each p In fewest.OrderByDescending(Function(q) Convert.ToString(q.Value, 2).Count(Function(bit) bit = "1"c))
            If Not tried.Add(keys(p.Key) & "@" & p.Value) Then Continue For
            used(p.Key) = True
            setcells(p.Value, pieces(p.Key) + 1)
            If place(options, keys, used, filled Or p.Value) Then Return True
            setcells(p.Value, 0)
            used(p.Key) = False
        Next
        Return False

    End Function

    Private Sub setcells(ByVal mask As Integer, ByVal value As Integer)

        SyncLock part
            For cell = 0 To 26
                If (mask And (1 << cell)) <> 0 Then cube(cell \ 9, (cell \ 3) Mod 3, cell Mod 3) = value
            Next
            drawmap(cube)
        End SyncLock
        If Not fast Then Threading.Thread.Sleep(slowpause)

    End Sub

    ' Draws the three layers as 3x3 grids side by side, each cell filled in the colour of the part
    ' number + 1 that fill holds for it, white where it holds 0, and the message below them.
    Private Sub drawmap(ByVal fill(,,) As Integer)

        SyncLock part
            Using g = Graphics.FromImage(entrymap)
                g.Clear(Color.Gainsboro)
                For l = 0 To 2
                    For r = 0 To 2
                        For c = 0 To 2
                            Dim rect As New Rectangle(margin + l * (gridsize + margin) + c * cellsize, margin + r * cellsize, cellsize, cellsize)
                            Using b As New SolidBrush(If(fill(l, r, c) = 0, Color.White, colour(fill(l, r, c) - 1)))
                                g.FillRectangle(b, rect)
                            End Using
                            g.DrawRectangle(Pens.Black, rect)
                        Next
                    Next
                Next
                If message IsNot Nothing Then g.DrawString(message, SystemFonts.DefaultFont, Brushes.Black, margin, 2 * margin + gridsize)
            End Using
        End SyncLock

    End Sub

    ' Each part number gets its own hue, the next one turned on by the golden angle.
    Private Function colour(ByVal n As Integer) As Color

        Dim h As Double = ((n * 137.508) Mod 360) / 60
        Dim f As Double = h - Math.Floor(h)
        Dim v As Integer = 230
        Dim p As Integer = 46
        Dim q As Integer = CInt(v - (v - p) * f)
        Dim t As Integer = CInt(p + (v - p) * f)
        Select Case Math.Floor(h)
            Case 0 : Return Color.FromArgb(v, t, p)
            Case 1 : Return Color.FromArgb(q, v, p)
            Case 2 : Return Color.FromArgb(p, v, t)
            Case 3 : Return Color.FromArgb(p, q, v)
            Case 4 : Return Color.FromArgb(t, p, v)
            Case Else : Return Color.FromArgb(v, p, q)
        End Select

    End Function

End Class
End Namespace
