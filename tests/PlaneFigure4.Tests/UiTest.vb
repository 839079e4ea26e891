' Each test starts from the program's first state, answers the message boxes that its jobs open
' and closes every window at its end. Tests share the program's module variables: run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public MustInherit Class UiTest
    Implements IDisposable

    ' The texts of the message boxes shown so far, and the answers to give them in turn (OK when none is left).
    Protected ReadOnly Said As New List(Of String)
    Protected ReadOnly Answers As New Queue(Of DialogResult)
    Private ReadOnly Answerer As New Timer With {.Interval = 50}

    Protected Sub New()
        FigureData = "" : SaveCheck = True : EndCheck = False : OpenCheck = False : MyFolder_Val = "."
        AddHandler Answerer.Tick, AddressOf AnswerMessageBox
        Answerer.Start()
    End Sub

    Private Sub AnswerMessageBox(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Said.Add(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
                Exit For
            End If
        Next
    End Sub

    ' 操作卓 as the program shows it: its Shown handler opens 座標平面.
    Protected Function ShowConsole() As Form1
        Global.PlaneFigure4.My.Forms.Form1.Show()
        Pump(Function() Global.PlaneFigure4.My.Forms.Form2.Visible)
        Return Global.PlaneFigure4.My.Forms.Form1
    End Function

    Protected Function ShowConsole(mode As String) As Form1
        Dim f = ShowConsole()
        f.ModeComboBox.Text = mode
        Return f
    End Function

    ' Types a segment into the four boxes.
    Protected Shared Sub Type(f As Form1, x1 As String, y1 As String, x2 As String, y2 As String)
        f.x1.Text = x1 : f.y1.Text = y1 : f.x2.Text = x2 : f.y2.Text = y2
    End Sub

    ' Handles window events until done says so, for at most the given seconds.
    Protected Shared Sub Pump(done As Func(Of Boolean), Optional seconds As Integer = 10)
        Dim limit = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Answerer.Dispose()
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
    End Sub
End Class
