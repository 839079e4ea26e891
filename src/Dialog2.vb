''' <summary>
''' Writes FigureData to a file in MyFolder_Val under a name the user types, asking before it
''' replaces a name already there. Load takes the folder's names once from SetSaveDialog. A
''' completed save sets SaveCheck, and when the end button set EndCheck it also closes Form1; any
''' other close clears EndCheck.
''' </summary>
Public Class Dialog2

    ' 保存するフォルダーのファイル名（「:」区切り）。同じ名前の確認に使う
    Private FileNames As String = ""

    Private Sub Dialog2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FileNames = SetSaveDialog()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim FileName As String = TextBox1.Text
        ' 「.txt」の前に名前がなければ 保存しない
        If FileName = "" Or FileName = ".txt" Then Exit Sub
        If SameNameIn(FileNames, FileName) Then
            If MsgBox(FileName & " は既にあります。上書きしますか ?", MsgBoxStyle.YesNo, " 保 存") <> MsgBoxResult.Yes Then Exit Sub
        End If
        ' False replaces an existing file rather than appending to it.
        My.Computer.FileSystem.WriteAllText(IO.Path.Combine(MyFolder_Val, FileName), FigureData, False)
        SaveCheck = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' DialogResult is already OK when Close runs, so the FormClosed handler keeps EndCheck and
        ' the test below still sees it.
        Me.Close()
        ' 終了ボタンからの保存なら、終了ボタンの「いいえ」と同じく 操作卓を閉じて終わる
        If EndCheck Then
            Form1.DialogResult = System.Windows.Forms.DialogResult.OK
            Form1.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ' OK 以外で閉じたとき（キャンセル、閉じるボタン、Alt+F4）は 終了ボタンからの保存を取り消す
    Private Sub Dialog2_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then EndCheck = False
    End Sub

End Class
