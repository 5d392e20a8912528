' Windows form that drives a cubepuzzle object held in d. On load it sizes d to the form and adds
' a picture box for entering parts. Dragging over that box shades cells of the part being entered.
' Button2 adds another picture box that shows a snapshot of the entered part, then bumps the part
' count. Button1 locks out entry and starts solve_puzzle, while a timer repaints the form under a
' lock on d.part. Two help documents are written from resources to temp files, opened with the
' shell, and deleted on close.
Imports System.io

Namespace classes
Public Class Form1

    Dim d = New cubepuzzle
    Dim solve As Boolean = False
    Dim temporyfile(1) As String

    Private Sub partbox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Once solving starts, drags are ignored so the entered parts stay fixed.
        If solve = True Then Exit Sub

        Dim b_dragleft As Boolean
        Dim b_dragright As Boolean

        ' If no button or both buttons are held, both flags stay False.
        If e.Button = Windows.Forms.MouseButtons.Left Then b_dragleft = True
        If e.Button = Windows.Forms.MouseButtons.Right Then b_dragright = True

        d.shaderect(e.Y, e.X, b_dragleft, b_dragright)

    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim pb As PictureBox = d.picbox(False)
        Me.Controls.Add(pb)
        d.enter_part()
        ' The box gets a clone, so it keeps this snapshot after the entry map is reset below.
        pb.Image = d.partentrymap.clone
        d.npartnumber += 1
        d.partentrymap()


    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            ' Separate Try blocks mean a failure deleting the first file still lets the second be
            ' deleted. Errors are ignored.
            If temporyfile(0) IsNot Nothing Then System.IO.File.Delete(temporyfile(0))
        Catch ex As Exception
        End Try
        Try
            If temporyfile(1) IsNot Nothing Then System.IO.File.Delete(temporyfile(1))
        Catch ex As Exception
        End Try


    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Fast mode is on by default, and RadioButton1 turns it off.
        d.fast = True
        d.wide = Me.Width
        d.high = Me.Height

        Dim pb As PictureBox = d.picbox(True)
        Me.Controls.Add(pb)
        ' Only this entry box gets the drag handler. The boxes added by Button2 are display-only.
        AddHandler pb.MouseMove, AddressOf partbox_MouseMove
        pb.Image = d.partentrymap

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Button2.Enabled = False
        Button1.Enabled = False
        solve = True
        d.solve_puzzle()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' The lock on d.part keeps the repaint from running while other code holds the same
        ' object.
        SyncLock d.part
            Me.Refresh()
        End SyncLock

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Append is False, so each click rewrites the same temp file.
        My.Computer.FileSystem.WriteAllBytes(documentfile(0), My.Resources.Impuzzables, False)
        Try
            Process.Start(temporyfile(0))
        Catch ex As Exception
            MessageBox.Show("Cant display this document")
        End Try

    End Sub

    ' The .mht ending lets Process.Start open it with the associated viewer. The name is made
    ' once, and the empty file that names it is deleted.
    Private Function documentfile(ByVal n As Integer) As String

        If temporyfile(n) Is Nothing Then
            temporyfile(n) = Path.GetTempFileName
            File.Delete(temporyfile(n))
            ' For example, a temp name of tmp5.tmp becomes tmp5.tmpipz.mht.
            temporyfile(n) &= "ipz.mht"
        End If
        Return temporyfile(n)

    End Function

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        My.Computer.FileSystem.WriteAllBytes(documentfile(1), My.Resources.information, False)
        Try
            Process.Start(temporyfile(1))
        Catch ex As Exception
            MessageBox.Show("Cant display this document")
        End Try

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Form2.Show()
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then d.fast = False Else d.fast = True
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked


        ' The link is marked visited before the attempt, so it shows as visited even when opening
        ' fails.
        e.Link.Visited = True
        Dim url As String = "http://www.cubesite.example/"
        Try

            Process.Start(url)

        Catch ex As Exception
            MessageBox.Show("Cant connect to this site")
        End Try

    End Sub
End Class
End Namespace
