''' <summary>
''' Secondary window showing a coordinate plane beside the main form Form1, redrawing the shared
''' FigureData when it is moved or finishes resizing. When shown it hands focus back to Form1, and
''' keeps Form1 topmost only while this window holds focus. Destroying this window's handle disposes
''' Form1 as well. The system close command is swallowed, so the title-bar close and Alt+F4 cannot
''' close it.
''' </summary>
Public Class Form2
    ''' <summary>
    ''' ControlBox is inverted rather than set to False, so the result depends on the designer
    ''' value.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        '最小化・最大化ボタンは不要の為表示しない様にする
        ControlBox = Not ControlBox

        'タイトル・バーの名前を変更する
        Me.Text = "　座　標　平　面"

        ' The start position comes from shared values read each time the form loads.
        Me.Left = PosForm2Left
        Me.Top = PosForm2Top

    End Sub
    'フォームが閉じられる時・・・・すると・・・・・・
    Private Sub Form_Close(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Closed
    End Sub
    'フォームが移動された時・・・・すると・・・・
    Private Sub Form2_ReMove(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.LocationChanged
        '座標再描画
        Call DrawLines(FigureData)
    End Sub
    '2画面座標軸画面Form2が閉じられた時・・・・すると・・・
    Private Sub Form2_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        '2つのフォームを開いておく必要はないので・・・
        '主画面FORM1Form1を閉じると
        'Form2を開く時・・Application.Run(New Form2())・・は不要なので・・・
        Form1.Dispose()
    End Sub
    '2画面座標軸画面Form2が表示された時・・・・すると・・・
    Private Sub Form2_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        'フォーカスを奪った主画面Form1にフォーカスを戻す
        Form1.Focus()
    End Sub
    'サイズ変更終了時・・・に座標の再描画
    Private Sub Form2_ReSize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        ' Redraw happens once when the drag ends, not on every intermediate size.
        Call DrawFigure(FigureData)
    End Sub
    'Form2が activate になった時・・
    Private Sub Form2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    End Sub
    '2画面座標軸画面Form2が得フォーカスした時・・・
    Private Sub Form2_focus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        ' Paired with the LostFocus handler; clearing TopMost there stops Form1 staying above
        ' other windows.
        Form1.TopMost = True
    End Sub
    '2画面座標軸画面Form2が失フォーカスした時・・メッセージボックスでの選択が終れば・・・
    Private Sub Form2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Form1.TopMost = False
    End Sub
    'PictureBox1 がクリックされた時・・
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
    End Sub
    'FORMをユーザーが閉じた時・・
    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
        End If
    End Sub
    'Formのタイトルバー上のメニューアイテムをクリックされた時 e.g.破棄ボタン・最大化ボタン・最小化ボタン等々
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        '閉じるボタンが押されたとき(Alt+F4でも反応する)
        If m.Msg = &H112 Then
            '破棄ボタン
            If (m.WParam.ToInt64() And &HFFF0L) = &HF060L Then
                '何もしない
                Return
            End If
        End If
        ' Every other message, and every other system command, must reach the base handler or the
        ' window would stop painting and responding.
        MyBase.WndProc(m)
    End Sub
End Class
