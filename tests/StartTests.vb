Imports System.Reflection

' Windows Forms keeps one list of open forms for the whole process: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Runs each test's forms on a thread of their own, as a program's main thread runs them.</summary>
Public Module Ui

    ''' <summary>
    ''' Runs body on a new STA thread and waits for it. In every case that thread closes all open
    ''' forms before it ends, so the next test starts with none. Any exception from body is rethrown
    ''' here on the test's own thread.
    ''' </summary>
    Public Sub RunOnUi(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              body()
                                          Catch ex As Exception
                                              failure = ex
                                          Finally
                                              For Each f In Application.OpenForms.Cast(Of Form).ToList
                                                  f.Close()
                                              Next
                                          End Try
                                      End Sub)
        ' Windows Forms controls need a single-threaded apartment.
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        t.Join()
        ' Wrapping keeps the original exception, with its stack trace, as the inner exception.
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Public Function Hidden(ByVal owner As Object, ByVal name As String) As Object
        ' Reads an instance field by name, public or not. For a name with no such field, GetField
        ' returns Nothing and the call throws a NullReferenceException.
        Return owner.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(owner)
    End Function

End Module

Public Class StartTests

    <Fact>
    Public Sub TheApplicationOpensForm1AndReadmeOpensForm2()
        RunOnUi(Sub()
                    ' Builds the Visual Basic application class through its non-public constructor
                    ' and calls OnCreateMainForm as startup would, then reads MainForm to see
                    ' which form it chose.
                    Dim app = GetType(classes.Form1).Assembly.GetType("My.MyApplication")
                    Dim instance = Activator.CreateInstance(app, True)
                    Dim inside = BindingFlags.Instance Or BindingFlags.NonPublic
                    app.GetMethod("OnCreateMainForm", inside).Invoke(instance, Nothing)
                    Dim main = CType(app.GetProperty("MainForm", inside).GetValue(instance), Form)
                    Assert.IsType(Of classes.Form1)(main)
                    main.Show()
                    Application.DoEvents()
                    Assert.Equal("CUBE ASSEMBLY SOLUTION", main.Text)
                    Dim entry = main.Controls.OfType(Of PictureBox).Single
                    ' The entry picture box is sized to fit its bitmap exactly.
                    Assert.Equal(entry.Size, entry.Image.Size)

                    ' Button5 must open a visible Form2 whose Label1 text mentions "left" and
                    ' whose picture box holds an image.
                    CType(main.Controls("Button5"), Button).PerformClick()
                    Application.DoEvents()
                    Dim readme = Application.OpenForms.OfType(Of classes.Form2).Single
                    Assert.True(readme.Visible)
                    Assert.Contains("left", readme.Controls("Label1").Text)
                    Assert.NotNull(CType(readme.Controls("PictureBox1"), PictureBox).Image)
                End Sub)
    End Sub

End Class
