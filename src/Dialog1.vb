''' <summary>
''' Lets the user pick a figure file from MyFolder_Val, loads it into FigureData and redraws the
''' plane with it. Load places the dialog at DlogLeft/DlogTop, Shown activates it, the first
''' activation fills the list through GetFileNames, and OK then reads the chosen file.
''' </summary>
Public Class Dialog1

    Private Sub Dialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = DlogLeft
        Me.Top = DlogTop
    End Sub

    Private Sub Dialog1_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' ウィンドウ マネージャーが前面にしない時も、ここで前面にして一覧を作らせる
        Me.Activate()
    End Sub

    Private Sub Dialog1_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' GetFileNames は Form.ActiveForm のタイトルを書き換えるので、このダイアログが前面になった時に一度だけ呼ぶ
        RemoveHandler Me.Activated, AddressOf Dialog1_Activated
        GetFileNames()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' ファイルが選ばれていなければ何もしない
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        ' The list holds bare file names, so each is joined to MyFolder_Val; the file's text
        ' replaces the whole current figure.
        FigureData = ReadFigureData(IO.Path.Combine(MyFolder_Val, ListBox1.SelectedItem))
        ' Clearing first keeps the previous figure from showing under the new one.
        ClearScreen()                   ' 画面のクリア
        DrawFigure(FigureData)          ' 画面に描画
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
