''' <summary>
''' Runs the control panel for a line-segment drawing. The user types start and end coordinates, and
''' the panel either adds segments to the shared FigureData string (create mode) or removes matching
''' segments (erase mode), then redraws through DrawFigure. Each segment is stored as
''' "[color](x1,y1)(x2,y2)", and coordinates taken from the inputs are passed through ShisyaGonyu
''' first. The draw, next-line and delete handlers branch on the mode combo box's exact text, so a
''' mode must be chosen before they act. The shared flags OpenCheck and SaveCheck record whether an
''' erase succeeded and whether unsaved changes exist, and ENDButton reads SaveCheck before closing;
''' the system close command is ignored in WndProc.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'ControlBox を消す。
        Me.ControlBox = Not Me.ControlBox

        Me.Left = PosForm1Left      ' 操作卓の X 座標
        Me.Top = PosForm1Top        ' 操作卓の Y 座標

        ' データの読込は行いません。このフォームの OpenCheck を読込指示として使用します。
        ' OpenCheck は、Dialog1 では、読込ファイル選択の ダイアログの制御に使用

        OpenCheck = False
    End Sub

    Private Sub Form_Close(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
    End Sub

    Private Sub Form1_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' 操作卓の最後の処理
        Form2.Show()                    ' 画像の表示
        Me.TopMost = True               ' 操作卓を手前に
        x1.Focus()                      ' カーソルを入れる
    End Sub

    Private Sub Form1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
    End Sub
    Private Sub Form1_最小化ボタン(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub
    Private Sub Form1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        ' Dropping TopMost here lets other windows, including the dialogs, come in front once the
        ' panel loses focus.
        Me.TopMost = False
    End Sub

    ' 描画モードの設定
    Private Sub ModeComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeComboBox.SelectedIndexChanged
        ' Each Case string begins with a full-width space and must match the item text exactly;
        ' any other text shows "?", and ChangePlayMode then asks for a mode.
        Select Case ModeComboBox.Text
            Case "　画像を消す"
                ModeComboBox.ForeColor = Color.Black
                ModeComboBox.BackColor = Color.Yellow
                ' Switching mode clears all four coordinate inputs, so a half-entered segment from
                ' the other mode is not carried over.
                InitZahyoAtai()                         ' 座標値の初期化
                x1.Focus()
            Case "　画像を作る"
                ModeComboBox.ForeColor = Color.White
                ModeComboBox.BackColor = Color.Purple
                InitZahyoAtai()                         ' 座標値の初期化
                x1.Focus()
            Case Else
                MsgBox("?")
        End Select

        ' Runs for every selection, so the captions and visible controls always follow the current
        ' text.
        ChangePlayMode(ModeComboBox.Text)   ' 消去か 作成かの操作卓を作成
    End Sub

    ''' <summary>
    ''' Reconfigures the shared buttons instead of changing forms: in erase mode DrawButton erases,
    ''' DeleteButton is hidden and NextLine becomes a taller (79 rather than 42) "完 了" button; in
    ''' create mode the color list is rebuilt and reset to black, so an earlier color choice is lost
    ''' on every switch.
    ''' </summary>
    Public Sub ChangePlayMode(ByVal ModeWord As String)
        ' モードに応じた表示項目選択
        Select Case ModeWord
            Case "　画像を消す"
                Label5.Hide()
                Label6.Hide()
                ColorBox.Hide()

                DrawButton.Text = "消　去"
                NextLine.Text = "完 了"
                NextLine.Height = 79
                DeleteButton.Hide()

            Case "　画像を作る"
                Label5.Show()
                Label6.Show()
                ColorBox.Show()

                ' Clearing first keeps the nine colors from being added again each time create
                ' mode is chosen.
                ColorBox.Items.Clear()
                ColorBox.Items.Add("黒色") : ColorBox.Items.Add("赤色") : ColorBox.Items.Add("黄色") : ColorBox.Items.Add("緑色") : ColorBox.Items.Add("青色") : ColorBox.Items.Add("水色") : ColorBox.Items.Add("茶色") : ColorBox.Items.Add("紫色") : ColorBox.Items.Add("橙色")
                ColorBox.Text = "黒色"

                DrawButton.Text = "描　画"
                NextLine.Text = "次の線分"
                NextLine.Height = 42
                DeleteButton.Show()

            Case Else
                MsgBox("<描画モード>を選択してください。")
        End Select
    End Sub

    ' 座標値の初期化
    Sub InitZahyoAtai()
        ' 座標値を初期化
        y2.Text = "" : x2.Text = "" : y1.Text = "" : x1.Text = ""
        ' データの有無を確認し、チェック終了状態を設定
        If FigureData = "" Then
            ' OpenCheck is cleared in both branches, but SaveCheck is marked saved only when no
            ' figure exists, so an unsaved figure keeps its pending-save state across a mode
            ' change.
            OpenCheck = False
            SaveCheck = True
        Else
            OpenCheck = False
        End If
    End Sub

    ' 完 了 ・ 次の線分の操作
    Private Sub 次の線分Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextLine.Click
        ' 消去モード中か チェック
        If ModeComboBox.Text = "　画像を消す" Then
            ' 画像の有無のチェック( 読込があったか チェック)
            If OpenCheck = True Then

                ' In erase mode this button reacts only after an erase has succeeded, because
                ' 描画Button_Click sets OpenCheck to True then; it reports success once FigureData
                ' is empty and otherwise encourages the user to keep going.
                Dim PutNum As Integer
                ' Both message arrays have upper bound 3 and are filled from index 1, which is the
                ' range PutNum produces.
                Dim OKstring(3) As String
                OKstring(1) = "　完 了 です。" & vbCrLf & vbCrLf & "おめでとうございます。やりましたね。"
                OKstring(2) = "　消 去 されました。" & vbCrLf & vbCrLf & "頑張りましたね。大変でしたか？"
                OKstring(3) = "　素晴らしいです。" & vbCrLf & vbCrLf & "思い通りに進みましたね。"

                Dim NGstring(3) As String
                NGstring(1) = "残念、まだ残っています。"
                NGstring(2) = "あと少しです。がんばって。"
                NGstring(3) = "良いところまで来ていますよ。"

                ' Rnd returns a value in [0,1), so Int(Rnd()*3) is 0 to 2 and PutNum is 1, 2 or 3;
                ' for example Rnd() = 0.72 gives Int(2.16) + 1 = 3.
                PutNum = Int(Rnd() * 3) + 1

                If FigureData = "" Then
                    MsgBox(OKstring(PutNum), , "完 成")
                    ' テキストボックスのクリア
                    x1.Text = ""
                    y1.Text = ""
                    x2.Text = ""
                    y2.Text = ""
                    ' ロード・セーブ関連のフラグを初期状態へ
                    OpenCheck = False
                    SaveCheck = True
                Else
                    MsgBox(NGstring(PutNum), , "また挑戦してくださいね。")
                End If

            End If
        End If

        ' In create mode the button stores the segment and then moves the end point into the start
        ' fields, so the next segment continues from this one's end and only x2 and y2 need
        ' typing.
        If ModeComboBox.Text = "　画像を作る" Then
            If CheckInputValueSenbun() Then
                SenbunTsugiMakeData()    ' 次の線分のデータ整理
                SenbunTsugiMakeNext()    ' 次の線分のための準備
                x2.Focus()
            End If
        End If
    End Sub

    ' 描画 実行 : スケール の キャンバスへの表示
    Private Sub 描画Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawButton.Click

        ' Erase mode reads CheckSakujyoData's result: " 0" means all four inputs are filled and
        ' form a real segment, " 4" means all are empty and is ignored without a message, and any
        ' other text is a message shown as it is.
        Dim Kekka As String
        If ModeComboBox.Text = "　画像を消す" Then
            Kekka = CheckSakujyoData()
            Select Case Kekka
                Case " 0" ' 画像の有無のチェック( 読込があったか チェック)
                    ' SenbunSakujyo2 changes FigureData only when a segment was found, so the
                    ' screen is cleared and redrawn only after an actual removal.
                    If SenbunSakujyo2(x1.Text, y1.Text, x2.Text, y2.Text) Then ' 消去すべき線分データがあれば消去
                        OpenCheck = True               ' 描画操作があったので データ有りとする
                        ClearScreen()                   ' 画面のクリア
                        DrawFigure(FigureData)          ' 画面に描画
                        x1.Focus()                      ' カーソルを x1 テキストボックスへ
                    End If
                Case " 1", " 2", " 3"
                    MsgBox("線分の座標設定が足りません。", , "線分座標の不足")
                Case " 4"

                Case Else
                    MsgBox(Kekka)
            End Select
        End If

        ' Unlike NextLine, this leaves the typed coordinates in place after storing the segment,
        ' and DrawFigure runs even when validation fails, redrawing the current data.
        If ModeComboBox.Text = "　画像を作る" Then
            If CheckInputValueSenbun() Then
                SenbunTsugiMakeData()    ' 次の線分のデータ整理
                x1.Focus()
            End If

            DrawFigure(FigureData)          ' 画面に描画
        End If

    End Sub

    ' -----------------------------------------------------------------------------------------
    ' 線分の消去 ( 実際の消去処理 )
    Private Function SenbunSakujyo2(ByVal x1 As String, ByVal y1 As String, ByVal x2 As String, ByVal y2 As String) As Boolean
        ' 消去する線分の表現を作る
        Dim TargetLineSyntax As String = "[](" & x1 & "," & y1 & ")(" & x2 & "," & y2 & ")"

        '　FigureData の中の線分の表現を整理して並べる
        Dim FigureDataLine As String = LineExpresion(FigureData)
        ' The target is written with an empty color "[]" and goes through the same LineExpresion
        ' step as FigureData, so both are in one form before RemoveLine compares them; whether
        ' anything was removed is judged only by comparing the integrated data before and after
        ' RemoveLine.
        Dim SortFigureData As String = LineIntegration(FigureDataLine)

        ' 消去する線分表現の座標値を数値変換し、色は除く
        Dim TargetLine As String = LineExpresion(TargetLineSyntax)

        ' 消去する線分を除去する
        Dim LineKill As String = RemoveLine(SortFigureData, TargetLine)

        ' 消去対象線分がなかった場合
        If SortFigureData = LineKill Then
            ' The message quotes the coordinates exactly as typed, not their converted values.
            MsgBox("線分 (" & x1 & "," & y1 & ")-(" & x2 & "," & y2 & ") はありません。")
        End If

        ' 全線分の表現の再構築
        Dim OutData As String = MakeOutData(LineKill)

        ' FigureData の書換えと 戻り値の準備
        If SortFigureData = LineKill Then
            SenbunSakujyo2 = False
        Else
            SenbunSakujyo2 = True
            ' FigureData is replaced only here, by the MakeOutData result; when nothing matched it
            ' is left untouched.
            FigureData = OutData
        End If
    End Function

    ' 線分の消去 ( 実際の消去処理 )
    Private Function SenbunSakujyo(ByVal x1 As String, ByVal y1 As String, ByVal x2 As String, ByVal y2 As String) As Boolean

        ' Builds the segment in both directions because a stored segment may have its end points
        ' swapped. Both strings use ShisyaGonyu, so a typed "1.04" matches a stored "1"
        ' (Int(10.45)/10 = 1).
        Dim SakujyoData As String
        Dim HanteiData As String
        SenbunSakujyo = True

        ' 始点終点を入れ替えた場合を考慮した条件式を作る。
        SakujyoData = "(" & ShisyaGonyu(x1) & "," & ShisyaGonyu(y1) & ")" & "(" & ShisyaGonyu(x2) & "," & ShisyaGonyu(y2) & ")"
        HanteiData = "(" & ShisyaGonyu(x2) & "," & ShisyaGonyu(y2) & ")" & "(" & ShisyaGonyu(x1) & "," & ShisyaGonyu(y1) & ")"

        ' 比較対象がなければ、何もせず、終わる
        If Not (CutLine(SakujyoData) Or CutLine(HanteiData)) Then
            ' Or does not short-circuit, so both CutLine calls always run: a segment stored once
            ' in each direction loses one copy of each. The message appears only when neither call
            ' found a match.
            MsgBox("線分 (" & x1 & "," & y1 & ") - (" & x2 & "," & y2 & ") はありません。")
            SenbunSakujyo = False
            ' Me. is required because the parameter x1 hides the form's x1 control inside this
            ' function.
            Me.x1.Focus()          ' x1 にカーソル
        End If

    End Function

    ' 線分の切出し
    Private Function CutLine(ByVal LineData As String) As Boolean
        ' Removes the last occurrence of LineData together with the "[color]" tag before it by
        ' joining the text on either side. Example: FigureData "[r](0,0)(1,1)[g](1,1)(2,2)" (26
        ' chars) and LineData "(1,1)(2,2)" give LenRight = 17, KanaStart = 14, LenDataLeft = 26 -
        ' 17 - 10 + 1 = 0, leaving "[r](0,0)(1,1)".
        Dim LenRight As Integer         ' 線分座標の文字列の位置
        Dim KanaStart As Integer        ' 線分座標の前後の文字列の位置
        Dim LenDataLeft As Integer      ' 操作対象の文字列の切出し（後半部）の文字数

        ' 返り値の設定
        CutLine = False
        ' 線分座標の文字列の位置をサーチ
        LenRight = InStrRev(FigureData, LineData)

        ' 見つかった場合の処理
        If LenRight > 0 Then
            ' 線分座標の前後の文字列の位置
            KanaStart = InStrRev(FigureData, "[", LenRight)

            ' 操作対象の文字列の切出し（後半部）の文字数
            LenDataLeft = Len(FigureData) - LenRight - Len(LineData) + 1
            ' 操作対象の文字列の切出し（並合計）
            FigureData = Strings.Left(FigureData, KanaStart - 1) & Strings.Right(FigureData, LenDataLeft)
            ' 返り値の設定
            CutLine = True
            ' Every successful cut marks the figure as changed, so ENDButton will offer to save.
            SaveCheck = False
        End If

    End Function

    ' -----------------------------------------------------------------------------------------
    ' 消去時の入力チェック(後処理へ持込)

    Public Function CheckSakujyoData() As String
        ' Counts the empty inputs and collects their labels. The count is forced to 5 for a
        ' zero-length segment so the caller can show that message without the request suffix.
        Dim ErrorStringcount As Integer = 0
        Dim OutStr As String = ""

        If x1.Text = "" Then
            ErrorStringcount += 1
            OutStr += " " & "[始点の x 座標]"
        End If
        If y1.Text = "" Then
            ErrorStringcount += 1
            OutStr += " " & "[始点の y 座標]"
        End If
        If x2.Text = "" Then
            ErrorStringcount += 1
            OutStr += " " & "[終点の x 座標]"
        End If
        If y2.Text = "" Then
            ErrorStringcount += 1
            OutStr += " " & "[終点の y 座標]"
        End If
        ' The point test compares the typed strings and applies only when no field is empty, so
        ' "1" and "1.0" count as different points.
        If x1.Text = x2.Text And y1.Text = y2.Text And OutStr = "" Then
            ErrorStringcount = 5
            OutStr = " 一点(" & " " & x1.Text & " , " & y1.Text & " )" & "は、線分として扱いません。"
        End If

        Select Case ErrorStringcount
            Case 0, 4
                ' Str keeps a leading space for non-negative numbers, so 0 and 4 come back as " 0"
                ' and " 4", the exact strings the callers' Case labels test.
                CheckSakujyoData = Str(ErrorStringcount)
            Case 5
                CheckSakujyoData = OutStr
            Case Else
                ' With one to three fields empty, the joined labels are returned with a request;
                ' for example, empty x1 and y2 give " [始点の x 座標] [終点の y 座標]" followed by the
                ' request.
                CheckSakujyoData = OutStr & vbCrLf & vbCrLf & "を設定してください。"
        End Select
    End Function

    ' -----------------------------------------------------------------------------------------
    ' 作画時の入力チェック( 作画のみ : 消去時は 無し)
    Public Function CheckInputValueSenbun() As Boolean

        ' Unlike CheckSakujyoData, this also requires a color, shows its own message and returns
        ' only True or False; it does not reject a start point equal to the end point.
        Dim OutStr As String = ""
        CheckInputValueSenbun = True

        If x1.Text = "" Then
            OutStr += " " & "[始点の x 座標]"
        End If

        If y1.Text = "" Then
            OutStr += " " & "[始点の y 座標]"
        End If

        If x2.Text = "" Then
            OutStr += " " & "[終点の x 座標]"
        End If

        If y2.Text = "" Then
            OutStr += " " & "[終点の y 座標]"
        End If

        If ColorBox.Text = "" Then
            OutStr += " " & "[線分の色]"
        End If

        If OutStr <> "" Then
            OutStr += vbCrLf & vbCrLf & " を" & "設定してください。"
        End If
        If OutStr <> "" Then
            CheckInputValueSenbun = False
            MsgBox(OutStr, , " 次の線分" & " 依頼")

        End If
    End Function

    ' ----------------------------------------
    ' 次の線分のデータ整理

    Private Sub SenbunTsugiMakeData()

        ' Both callers in this form validate first, so this check sees empty end fields only if
        ' they are cleared in between.
        If x2.Text = "" Or y2.Text = "" Then
            MsgBox("[終点座標] の指定が有りません。", , " 次の線分" & " 依頼")
            Exit Sub
        End If

        Dim NewAdd As String    ' 線分の記述
        Dim LineSuchStart As Object  ' 線分の始まりの検索
        Dim LastSenbunLast As Object ' 最後の線分の終わりの検索

        ' 完成したデータの整理
        NewAdd = "(" & ShisyaGonyu(x1.Text) & "," & ShisyaGonyu(y1.Text) & ")" & "(" & ShisyaGonyu(x2.Text) & "," & ShisyaGonyu(y2.Text) & ")"

        ' 始点と終点の決定チェック
        If FigureData <> "" Then
            ' If the last stored segment has exactly the new coordinates, it is removed so the
            ' append replaces it, which changes only its color. InStrRev finds the last "[" and
            ' InStr finds the first "(" after it; for "...[b](1,1)(2,2)" the tail "(1,1)(2,2)" is
            ' compared with NewAdd. Only the last segment is checked.
            LineSuchStart = InStrRev(FigureData, "[")
            LastSenbunLast = InStr(LineSuchStart, FigureData, "(")
            If Strings.Right(FigureData, Len(FigureData) - LastSenbunLast + 1) = NewAdd Then
                FigureData = Strings.Left(FigureData, InStrRev(FigureData, "[") - 1)
            End If
        End If

        ' 完成したデータの追加
        FigureData = FigureData & "[" & TransColorOUT(ColorBox.Text) & "]" & NewAdd
        ' Every append marks the figure as unsaved.
        SaveCheck = False
    End Sub

    ' 線分データの整理
    Public Function MakeSenbunData(ByVal Col As String, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single) As String
        ' Builds the same "[color](x1,y1)(x2,y2)" form from numbers without ShisyaGonyu; the
        ' Single values become text through concatenation.
        MakeSenbunData = "[" & Col & "]" & "(" & x1 & "," & y1 & ")" & "(" & x2 & "," & y2 & ")"
    End Function

    ''' <summary>
    ''' Copying the end into the start is what chains segments: after (0,0)-(3,4), x1 = 3, y1 = 4
    ''' and the end fields are empty.
    ''' </summary>
    Private Sub SenbunTsugiMakeNext()
        ' 次の線分を描くための準備
        x1.Text = x2.Text : y1.Text = y2.Text : x2.Text = "" : y2.Text = ""
    End Sub

    ' -----------------------------------------------------------------------------------------
    ' 座標値の整数処理

    Public Function ShisyaGonyu(ByVal Atai As String) As Single
        ' Scales by 10, adds 0.05 and applies Int, keeping one decimal: "3.14" → 31.45 → 31 → 3.1,
        ' and "3.16" → 31.65 → 31 → 3.1. Negative values are mirrored, so "-2.36" → -Int(23.65) →
        ' -2.3. Val reads only a leading number, so text without one gives 0.
        Dim Shousu As Single        ' 小数点を許して変換する中間データ

        Shousu = 10 * Val(Atai)         ' 四捨五入の下処理
        If Shousu < 0.0 Then
            ShisyaGonyu = -Int(-Shousu + 0.05) / 10
        Else
            ShisyaGonyu = Int(Shousu + 0.05) / 10
        End If
    End Function

    ' ----------------------------------------
    ' 各 座標入力窓 の 前処理をしたい

    ' x1 座標の前処理
    Private Sub x1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles x1.Click
        x1.SelectAll()                                    ' x1 テキストの既存値を選択状態に
    End Sub
    ''' <summary>
    ''' Handling Enter as well as Click covers focus that arrives by Tab or by this form's Focus
    ''' calls, so typing replaces the old value in each of the four fields.
    ''' </summary>
    Private Sub x1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles x1.Enter
        x1.SelectAll()                                    ' x1 テキストの既存値を選択状態に
    End Sub
    ' y1 座標の前処理
    Private Sub y1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles y1.Click
        y1.SelectAll()                                    ' y1 テキストの既存値を選択状態に
    End Sub
    Private Sub y1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles y1.Enter
        y1.SelectAll()                                    ' y1 テキストの既存値を選択状態に
    End Sub

    ' x2 座標の前処理
    Private Sub x2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles x2.Click
        x2.SelectAll()                                    ' x2 テキストの既存値を選択状態に
    End Sub
    Private Sub x2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles x2.Enter
        x2.SelectAll()                                    ' x2 テキストの既存値を選択状態に
    End Sub

    ' y2 座標の前処理
    Private Sub y2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles y2.Click
        y2.SelectAll()                                    ' y2 テキストの既存値を選択状態に
    End Sub
    Private Sub y2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles y2.Enter
        y2.SelectAll()                                    ' y2 テキストの既存値を選択状態に
    End Sub

    ' ----------------------------------------
    Private Sub x1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles x1.TextChanged
    End Sub
    Private Sub y1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles y1.TextChanged
    End Sub
    Private Sub x2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles x2.TextChanged
    End Sub
    Private Sub y2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles y2.TextChanged
    End Sub

    Private Sub 線分の色指定_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorBox.SelectedIndexChanged
        Dim ColorTransferString As String
        Dim ColorFore As System.Drawing.Color
        Dim ColorBack As System.Drawing.Color

        ' StrConv lowercases the text and narrows full-width letters, so "Red" and full-width
        ' "ＲＥＤ" both match "red", while the kanji names pass through unchanged. Unmatched text,
        ' including 黒色, falls to black with white letters.
        ColorTransferString = StrConv(ColorBox.Text, VbStrConv.Lowercase + VbStrConv.Narrow)

        Select Case ColorTransferString
            Case "red", "赤色"
                ColorBack = Color.Red : ColorFore = Color.White
            Case "yellow", "黄色"
                ColorBack = Color.Yellow : ColorFore = Color.Black
            Case "green", "緑色"
                ColorBack = Color.Green : ColorFore = Color.White
            Case "blue", "青色"
                ColorBack = Color.Blue : ColorFore = Color.White
            Case "cyan", "水色"
                ColorBack = Color.Cyan : ColorFore = Color.Black
            Case "brown", "茶色"
                ColorBack = Color.Brown : ColorFore = Color.White
            Case "purple", "紫色"
                ColorBack = Color.Purple : ColorFore = Color.White
            Case "orange", "橙色"
                ColorBack = Color.Orange : ColorFore = Color.Black
            Case Else
                ColorBack = Color.Black : ColorFore = Color.White
        End Select

        ColorBox.ForeColor = ColorFore
        ColorBox.BackColor = ColorBack
        ' Returns the cursor to x1 once a color is picked, ready for the next segment.
        x1.Select()
    End Sub

    Private Sub 読込ボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ReadButton.Click
        ' Show opens Dialog1 without blocking, so the panel stays usable while it is open.
        Dialog1.Show()
    End Sub

    Private Sub 保存Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click
        ' Dialog2 systemform2 の内部データの有無を確認

        If FigureData = "" Then
            ' Dialog2 opens only when there is a figure to save.
            MsgBox("保存する画像はありません。", , " 保 存")
        Else
            ' 次の外部ファイル名を入力して「保存」ボタンを押下してください。
            Dialog2.Show()

        End If
    End Sub

    Private Sub HelpButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpWebButton.Click
        Call Open_Help()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub 画像の初期化Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FormatButton.Click
        ' Asks before discarding, then resets the inputs, the screen and both flags to an empty,
        ' saved state (OpenCheck False, SaveCheck True).
        If FigureData = "" Then
            MsgBox("消去する画像はありません。", , " 画像の消去")
            OpenCheck = False
        Else
            Dim DD As Microsoft.VisualBasic.MsgBoxResult = MsgBox("現在の画像を廃棄していいですか ？", MsgBoxStyle.YesNo, " 画像の初期化")
            If DD = MsgBoxResult.Yes Then
                FigureData = ""
                x1.Text = "" : y1.Text = "" : x2.Text = "" : y2.Text = ""
                ClearScreen()
                OpenCheck = False
                SaveCheck = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deleting a line works only in create mode and uses the CutLine path, which matches rounded
    ''' coordinates in either direction. On success the start point stays and the end fields are
    ''' cleared, so drawing continues from the same start.
    ''' </summary>
    Private Sub DeleteButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteButton.Click
        If ModeComboBox.Text <> "　画像を作る" Then Exit Sub
        Dim Kekka As String
        Kekka = CheckSakujyoData()
        Select Case Kekka
            Case " 0"
                If SenbunSakujyo(x1.Text, y1.Text, x2.Text, y2.Text) Then ' 消去すべき線分データがあれば消去
                    ClearScreen()                                       ' 画面のクリア
                    DrawFigure(FigureData)                              ' 画面に描画
                    x2.Text = ""
                    y2.Text = ""                                        ' x2,y2 テキストボックスのクリア
                    x2.Focus()                                          ' カーソルを x2 テキストボックスへ
                End If
            Case " 4"
                MsgBox("削除する線分を指定してください。")
                x1.Focus()
            Case Else
                MsgBox(Kekka, , "線分の消去")
                x1.Focus()
        End Select
    End Sub

    Private Sub ENDButton_Click(ByVal sender As Object, _
                    ByVal e As EventArgs) Handles ENDButton.Click
        Dim answer As MsgBoxResult
        ' SaveCheck False means unsaved changes. Yes sets EndCheck and opens Dialog2, returning
        ' without closing; No falls through to the close; Cancel leaves the panel open.
        If Not SaveCheck Then
            answer = MsgBox(" 現在の図形を保存しますか ?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.DefaultButton1, "データの保存")
            Select Case answer
                Case MsgBoxResult.Yes
                    EndCheck = True
                    Dialog2.Show()
                    Exit Sub
                Case MsgBoxResult.No
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' For a user-initiated close, this clears any Cancel set earlier in the closing chain.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Ignores WM_SYSCOMMAND with SC_CLOSE, which the system-menu Close, the title-bar X and Alt+F4
    ''' send; the low four bits of WParam are masked off, as Windows requires, before comparing.
    ''' Me.Close in ENDButton_Click does not use this message, so it still closes the form.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' 閉じる無効
        Const WM_SYSCOMMAND As Integer = &H112
        Const SC_CLOSE As Long = &HF060&
        If (m.Msg = WM_SYSCOMMAND) Then
            If (m.WParam.ToInt64() And &HFFF0) = SC_CLOSE Then
                Return
            End If
        End If
        MyBase.WndProc(m)
    End Sub


End Class
