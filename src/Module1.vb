' Parses, transforms and draws a text format of coloured line segments, "[color](x1,y1)(x2,y2)"
' repeated with no separators. The segments are drawn on Form2.PictureBox1 at 20 pixels per unit
' around a fixed centre. LineExpresion with MakeInnerData turns point pairs into line equations
' "[color](slope num,slope den,intercept num,intercept den)(x from,x to)" with x kept as integer
' tenths. LineIntegration, Togo and DomainTogo merge pieces of one line, RemoveLine with DomainCut
' subtracts a range, and MakeOutData with MakeZahyoData turns equations back into points. GCM
' reduces the fractions, and Option Strict Off lets parsed strings flow straight into Integer
' variables.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Math
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Module Module1

#Region "ALL window Postion Managing"

    ''' <summary>
    ''' A relative file name that Open_Help hands to Process as it is, without combining it with any
    ''' folder, so it resolves against the current working directory.
    ''' </summary>
    Public HelpHtmlFile As String = "平面座標の図形 Help.mht"
    Public PosForm1Left As Integer = 770
    Public PosForm1Top As Integer = 350
    'ミニバージョン
    Public PosForm2Left As Integer = 0
    Public PosForm2Top As Integer = 0

#End Region
#Region "表示フォーム位置調節"
    Public DlogLeft As Integer = 80
    Public DlogTop As Integer = 430
    Public Dlog3Left As Integer = 80
    Public Dlog3Top As Integer = 650

#End Region
#Region "図形データ"
    Public FigureData As String = ""

#End Region

    '画面上の座標データに於ける各点の相互関係
    'x,y = +, +  ：   Top,Left = +, +
    'x,y = +, -  ：   Top,Left = +, -
    'x,y = -, -  ：   Top,Left = -, +
    'x,y = -, +  ：   Top,Left = -, -
    '
    '表示面積は基本的に画面の中央を(0,0)としている
    '

#Region "描画終了の制御変数"
    Public EndCheck As Boolean = False

#End Region
    Public ConnectSelectionValue As Boolean
    Public OpenCheck As Boolean

    Public MyFolder_Val As String = "."
    '    グローバルに使われる変数
#Region "平面座標の描画関数群など"

    '形体の描画をすべてクリアする
    Public Sub ClearScreen()

        ' Lines drawn here go through CreateGraphics and are never stored in the image. Repainting
        ' the 810 by 610 pixel area with the background image is therefore what erases them, and
        ' BackgroundImage must be set.
        Dim gr As Graphics
        Dim bmpatr As New ImageAttributes()
        gr = Form2.PictureBox1.CreateGraphics

        'Graphicオブジェクトをクリア
        gr.DrawImage(Form2.PictureBox1.BackgroundImage, _
              New Rectangle(0, 0, 810, 610), _
             0, 0, 810, 610, GraphicsUnit.Pixel, bmpatr)
        gr.Dispose()
    End Sub
    ''' <summary>
    ''' The parameter shadows the module-level FigureData field, so this draws whatever string is
    ''' passed in, not the stored field.
    ''' </summary>
    Public Sub DrawFigure(ByVal FigureData As String)
        Call DrawLines(FigureData)


    End Sub

    ''' <summary>
    ''' Consumes the data one segment at a time: the colour name between the brackets, then two
    ''' "(x,y)" points, then cuts everything through the second ")". The colour is read from
    ''' position 2, so each segment must start at the first character. Example:
    ''' "[red](0,0)(1,2)[blue](1,2)(3,0)" draws red (0,0)-(1,2), leaves "[blue](1,2)(3,0)", draws
    ''' that and ends on the empty string.
    ''' </summary>
    Public Sub DrawLines(ByVal Data As String)

        Dim Col As Color, Piki, Piki2 As Integer

        Dim P1, P2 As PointF
        P1 = New System.Drawing.PointF(0.0!, 0.0!)
        P2 = New System.Drawing.PointF(0.0!, 0.0!)

        Col = Color.Black
        Do While (Data <> "")
            Piki = InStr(Data, "[")
            Piki2 = InStr(Data, "]")
            Col = TransColorIN(Mid(Data, 2, Piki2 - Piki - 1))

            Piki = InStr(Piki2, Data, "(")
            Piki2 = InStr(Piki, Data, ")")
            Call PicupCoodinate(Mid(Data, Piki + 1, Piki2 - Piki - 1), P1.X, P1.Y)
            ' Searching after the first ")" finds the second point's "(" rather than the first one
            ' again.
            Piki = InStr(Piki2 + 1, Data, "(")
            Piki2 = InStr(Piki, Data, ")")
            Call PicupCoodinate(Mid(Data, Piki + 1, Piki2 - Piki - 1), P2.X, P2.Y)

            Data = Right(Data, Len(Data) - Piki2)
            Call DrawLineInt(P1.X, P1.Y, P2.X, P2.Y, Col, 3)
        Loop


    End Sub

    ''' <summary>
    ''' Splits "x,y" at the first comma and reads each side with Val, which takes the leading number
    ''' and gives 0 when there is none; "1.5,-2" yields x = 1.5, y = -2. The text must contain a
    ''' comma, because Left is given Piki - 1.
    ''' </summary>
    Public Sub PicupCoodinate(ByVal Zahyo As String, ByRef x As Single, ByRef y As Single)

        Dim Piki As Integer

        Piki = InStr(Zahyo, ",")

        x = Val(Left(Zahyo, Piki - 1))
        y = Val(Right(Zahyo, Len(Zahyo) - Piki))
    End Sub

    ''' <summary>
    ''' Narrow turns full-width letters into half-width ones and Lowercase folds case, so "Red" and
    ''' a full-width RED both match "red". Any name not listed, including an empty one, falls back
    ''' to black.
    ''' </summary>
    Public Function TransColorIN(ByVal Col As String) As Color

        Col = StrConv(Col, VbStrConv.Narrow Or VbStrConv.Lowercase)
        Select Case Col
            Case "red" : TransColorIN = Color.Red
            Case "yellow" : TransColorIN = Color.Yellow
            Case "green" : TransColorIN = Color.Green
            Case "blue" : TransColorIN = Color.Blue
            Case "cyan" : TransColorIN = Color.Cyan
            Case "brown" : TransColorIN = Color.Brown
            Case "purple" : TransColorIN = Color.Purple
            Case "orange" : TransColorIN = Color.Orange
            Case "white" : TransColorIN = Color.White
            Case Else : TransColorIN = Color.Black
        End Select

    End Function
    ''' <summary>
    ''' Maps Japanese colour words, in kanji or kana, to the English names that TransColorIN
    ''' accepts. Matching is exact, with no width or case folding, and any other text gives "Black".
    ''' </summary>
    Public Function TransColorOUT(ByVal Col As String) As String
        Select Case Col
            Case "赤色", "あか" : TransColorOUT = "Red"
            Case "黄色", "きいろ" : TransColorOUT = "Yellow"
            Case "緑色", "みどり" : TransColorOUT = "Green"
            Case "青色", "あお" : TransColorOUT = "Blue"
            Case "水色", "みずいろ" : TransColorOUT = "Cyan"
            Case "茶色", "ちゃいろ" : TransColorOUT = "Brown"
            Case "紫色", "むらさき" : TransColorOUT = "Purple"
            Case "橙色", "だいだい", "オレンジ" : TransColorOUT = "Orange"
            Case "白色", "しろ" : TransColorOUT = "White"
            Case Else : TransColorOUT = "Black"
        End Select
    End Function

    ''' <summary>
    ''' Converts figure units to pixels around the pixel origin (405, 306), with y negated because
    ''' screen y grows downward; the point (1, 2) lands at pixel (425, 266). Thick is the pen width
    ''' in pixels, and the Graphics and pen are created and disposed on every call.
    ''' </summary>
    Public Sub DrawLineInt(ByVal x1 As Single, _
                            ByVal y1 As Single, _
                            ByVal x2 As Single, _
                            ByVal y2 As Single, _
                            ByVal Iro As Color, _
                            ByVal Thick As Integer)
        '  座標1につき20ピクセルで描画する
        Dim XLeave As Integer = 405
        Dim YLeave As Integer = 306

        Dim Pn1 As Pen = New Pen(Iro, Thick)

        Dim gr As Graphics = Form2.PictureBox1.CreateGraphics()
        gr.DrawLine(Pn1, _
                                        XLeave + 20 * x1, _
                                        YLeave - 20 * y1, _
                                        XLeave + 20 * x2, _
                                        YLeave - 20 * y2)
        gr.Dispose() : Pn1.Dispose()

    End Sub

    ''' <summary>
    ''' Unlike DrawLineInt, this applies no unit conversion. The label is painted straight onto the
    ''' picture box like the lines, so ClearScreen removes it as well.
    ''' </summary>
    Public Sub DrawCoordinateVale(ByVal x As Single, ByVal y As Single, ByVal drawString As String)

        Dim drawFont As New System.Drawing.Font("Arial", 16)
        Dim drawBrush As New System.Drawing.SolidBrush(System.Drawing.Color.DimGray)
        ' x and y are the pixel position of the text's top-left corner.
        Dim drawPoint As New System.Drawing.PointF(x, y)
        Dim gr As Graphics = Form2.PictureBox1.CreateGraphics
        gr.DrawString(drawString, drawFont, drawBrush, drawPoint)
        gr.Dispose() : drawBrush.Dispose() : drawFont.Dispose()
    End Sub


#End Region
#Region "Help Menu Manage"

    Public Sub Open_Help()

        Dim p As New System.Diagnostics.Process
        'MHTMLの起動
        p.StartInfo.FileName = HelpHtmlFile
        ' Disposing p afterwards releases only the Process component; it does not close the help
        ' viewer that was opened.
        p.Start()
        p.Dispose()
    End Sub
#End Region
#Region "Exp Manage"
    ''' <summary>
    ''' Walks the data by "[" positions, so unlike DrawLines it tolerates text between segments.
    ''' Each "[color]" prefix is kept and the "(x1,y1)(x2,y2)" part, ending at the ")" found as
    ''' Piki3, goes to MakeInnerData. Example: "[red](0,1)(2,5)" becomes "[red](2,1,1,1)(0,20)".
    ''' Input without "[" returns "".
    ''' </summary>
    Public Function LineExpresion(ByVal FData As String) As String
        'Make PolyData to Logical Expression from figuredata of file
        Dim Piki, Piki2, Piki3 As Integer
        Dim LineData As String

        Piki = InStr(FData, "[")
        LineExpresion = ""
        Do While Piki <> 0
            Piki2 = InStr(Piki, FData, "(")
            LineData = Mid(FData, Piki, Piki2 - Piki)
            Piki3 = InStr(InStr(Piki2 + 1, FData, "("), FData, ")")
            LineExpresion = LineExpresion + LineData + MakeInnerData(Mid(FData, Piki2, Piki3 - Piki2 + 1))
            Piki = InStr(Piki3 + 1, FData, "[")
        Loop
    End Function

    ''' <summary>
    ''' Each coordinate is multiplied by 10 and truncated toward zero (Int alone would round
    ''' negatives down), so -1.25 becomes -12 and anything past one decimal place is lost. The
    ''' truncated values, divided back by 10, are written to Form1's x1, y1, x2, y2 text boxes as a
    ''' side effect.
    ''' </summary>
    Public Function MakeInnerData(ByVal PointData As String) As String
        ' (x1,y1)(x2,y2) ---> (slope child,slope mother,intercept child,intercept mother)(x range)
        ' a vertical line gives (y1,0,y2,0)(x1,x2)

        Dim Piki, Piki2 As Integer
        Dim OuterData As Integer

        Dim BuffB, BuffM, BuffG, InnerChild, InnerMother As Integer

        Dim FXa, FYa, FXb, FYb As Single

        Piki = InStr(PointData, "(")
        Piki2 = InStr(Piki, PointData, ",")

        FXa = 10 * Val(Mid(PointData, Piki + 1, Piki2 - Piki - 1))

        If FXa < 0 Then
            OuterData = -Int(-FXa)
        Else
            OuterData = Int(FXa)
        End If
        FXa = OuterData
        Form1.x1.Text = FXa / 10
        Piki = Piki2 + 1
        Piki2 = InStr(Piki, PointData, ")(")

        FYa = 10 * Val(Mid(PointData, Piki, Piki2 - Piki))

        If FYa < 0 Then
            OuterData = -Int(-FYa)
        Else
            OuterData = Int(FYa)
        End If
        FYa = OuterData
        Form1.y1.Text = FYa / 10
        Piki = Piki2 + 2
        Piki2 = InStr(Piki, PointData, ",")
        FXb = 10 * Val(Mid(PointData, Piki, Piki2 - Piki))

        If FXb < 0 Then
            OuterData = -Int(-FXb)
        Else
            OuterData = Int(FXb)
        End If
        FXb = OuterData
        Form1.x2.Text = FXb / 10

        Piki = Piki2 + 1
        Piki2 = InStr(Piki, PointData, ")")
        FYb = 10 * Val(Mid(PointData, Piki, Piki2 - Piki))

        If FYb < 0 Then
            OuterData = -Int(-FYb)
        Else
            OuterData = Int(FYb)
        End If
        FYb = OuterData
        Form1.y2.Text = FYb / 10

        ' Equal x is a vertical line, with y values in tenths. The 0 in both denominator slots is
        ' what CheckTate and Togo later detect through ",0)".
        If FXa = FXb Then
            MakeInnerData = "(" & FYa & ",0," & FYb & ",0)" & "(" & FXa & "," & FXb & ")"
            Exit Function
        End If
        InnerChild = FYb - FYa
        InnerMother = FXb - FXa
        ' Dividing the Integers gives a Double that converts back exactly, because GCM divides
        ' both.
        BuffB = GCM(InnerChild, InnerMother)
        InnerChild = InnerChild / BuffB
        InnerMother = InnerMother / BuffB
        '+1,+0 , +1,-0 
        If (InnerChild * InnerMother > 0) Then
            InnerChild = Abs(InnerChild) : InnerMother = Abs(InnerMother)
        ElseIf (InnerChild * InnerMother < 0) Then
            InnerChild = -1 * Abs(InnerChild) : InnerMother = Abs(InnerMother)
        End If
        If InnerChild = 0 Then InnerMother = 1

        ' Intercept b = (y1*x2 - y2*x1)/(x2 - x1). With both coordinates in tenths the numerator
        ' carries a factor of 100, so the extra 10 in the denominator leaves BuffM/BuffB in plain
        ' units. For (0,1)-(2,5) this is (10*20 - 50*0) over (10*20) = 200/200, which reduces to
        ' 1/1.
        BuffM = FYa * (FXb) - (FYb) * FXa : BuffB = 10 * (FXb - FXa)
        BuffG = GCM(BuffM, BuffB)

        BuffM = BuffM / BuffG

        BuffB = BuffB / BuffG
        ' +1,+0  +1, -0
        If (BuffM * BuffB > 0) Then
            BuffM = Abs(BuffM) : BuffB = Abs(BuffB)
        ElseIf (BuffM * BuffB < 0) Then
            BuffM = -1 * Abs(BuffM) : BuffB = Abs(BuffB)
        End If
        If BuffM = 0 Then BuffB = 1

        ' The x range is written smallest first, so the output no longer records which end was the
        ' first point.
        If FXa < FXb Then
            MakeInnerData = "(" & InnerChild & "," & InnerMother & "," & BuffM & _
            "," & BuffB & ")(" & FXa & "," & FXb & ")"
        Else
            MakeInnerData = "(" & InnerChild & "," & InnerMother & "," & BuffM & _
                "," & BuffB & ")(" & FXb & "," & FXa & ")"
        End If

    End Function

    ''' <summary>
    ''' Takes the first remaining segment as BuffA and offers it to each later segment through Togo.
    ''' On a merge, that later segment is overwritten with the union and BuffA is dropped, so the
    ''' union is tested again once it becomes first. If nothing merges, BuffA goes to the result,
    ''' leaving overlapping or touching same-colour pieces of one line joined.
    ''' </summary>
    Public Function LineIntegration(ByVal ExpZahyoData As String) As String

        ' Make Coordinate EXP_Data to RegionData
        Dim Piki As Integer

        ' Integration Thinking 
        '
        '  1. abut in same Line
        '   2. abut in Different Line
        '   3. contact in same Line
        '   4. contact in Different Line
        '   5. Inner Line
        '   6. In same Line, cross lyneLines

        Dim NextTop, TopEnd As Integer
        Dim BuffA, buffB, BuffFB As String

        Dim NextEnd, I2 As Integer

        BuffA = "" : buffB = ""

        Piki = InStr(1, ExpZahyoData, "[")
        Do While Piki <> 0

            ' TopEnd is the second ")" after the "[", the end of the range part, so BuffA is one
            ' whole "[color](eq)(range)" segment.
            TopEnd = InStr(InStr(Piki, ExpZahyoData, ")") + 1, ExpZahyoData, ")")
            '
            BuffA = Left(ExpZahyoData, TopEnd)
            ExpZahyoData = Right(ExpZahyoData, Len(ExpZahyoData) - TopEnd)

            NextTop = InStr(1, ExpZahyoData, "[")
            '  最終行　が　二種類に限るケースがあり
            If NextTop = 0 Then
                buffB = buffB + BuffA
                Exit Do
            End If
            Do While NextTop <> 0

                I2 = InStr(NextTop, ExpZahyoData, ")")
                NextEnd = InStr(I2 + 1, ExpZahyoData, ")")

                If NextEnd <> 0 Then

                    BuffFB = Mid(ExpZahyoData, NextTop, NextEnd - NextTop + 1)


                    Dim Btemp As String
                    Btemp = Togo(BuffA, BuffFB)
                    ' No merge with this candidate, so the search moves to the next "[". Running
                    ' out of candidates means BuffA overlaps nothing and is kept.
                    If Btemp = "" Then
                        NextTop = InStr(NextTop + 1, ExpZahyoData, "[")
                        If NextTop = 0 Then
                            buffB = buffB + BuffA
                            Exit Do
                        End If
                    Else

                        ExpZahyoData = Left(ExpZahyoData, NextTop - 1) & _
                                        Btemp & _
                                         Right(ExpZahyoData, Len(ExpZahyoData) - NextEnd)

                        Exit Do

                    End If

                Else
                    If NextTop <> 0 Then
                        Exit Do

                    End If
                End If
            Loop
            ' Find Next Top Piki
            If NextEnd = 0 Then Exit Do
            Piki = InStr(ExpZahyoData, "[")

        Loop
        LineIntegration = buffB
    End Function

    ''' <summary>
    ''' Splits each segment after its first ")" into the head "[color](eq)" and the range
    ''' "(from,to)", assuming "[" is the first character. Identical heads (same colour and line)
    ''' merge their x ranges through DomainTogo. Two vertical lines of one colour at the same x
    ''' merge the y ranges held inside the head. Anything else returns "", which LineIntegration
    ''' treats as no merge.
    ''' </summary>
    Public Function Togo(ByVal MaeLine As String, ByVal AtoLine As String) As String
        Dim BuffPiki, BuffPiki2 As Integer
        Dim BuffXmae, BuffXato As String

        Dim BuffYmae, BuffYato As String
        Dim BuffMae1 As String
        Dim BuffAto1 As String
        BuffXmae = "" : BuffYmae = ""
        BuffXato = "" : BuffYato = ""

        BuffPiki = InStr(MaeLine, "[") : BuffPiki2 = InStr(MaeLine, ")")

        BuffXmae = Left(MaeLine, BuffPiki2 - BuffPiki + 1)
        BuffYmae = Right(MaeLine, Len(MaeLine) - BuffPiki2)

        BuffPiki = InStr(AtoLine, "[") : BuffPiki2 = InStr(AtoLine, ")")

        BuffXato = Left(AtoLine, BuffPiki2 - BuffPiki + 1)
        BuffYato = Right(AtoLine, Len(AtoLine) - BuffPiki2)

        If BuffXmae = BuffXato Then
            BuffMae1 = DomainTogo(BuffYmae, BuffYato)
            If BuffMae1 = "" Then
                Togo = "" : Exit Function
            Else
                Togo = BuffXmae & DomainTogo(BuffYmae, BuffYato)
                Exit Function
            End If
        ElseIf Right(BuffXmae, 3) = ",0)" And Right(BuffXmae, 3) = Right(BuffXato, 3) Then
            If BuffYmae = BuffYato Then
                ' ここで階段状の分布がカットされています。
                If Left(BuffXmae, InStr(BuffXmae, "]")) = Left(BuffXato, InStr(BuffXato, "]")) Then
                    ' Rebuilds "(y1,y2)" from the vertical head by taking its first and third
                    ' numbers and skipping the 0 slots, so "[red](10,0,30,0)" gives "(10,30)".
                    BuffPiki = InStr(BuffXmae, "(")
                    BuffPiki2 = InStr(BuffPiki + 1, BuffXmae, ",")
                    BuffMae1 = Mid(BuffXmae, BuffPiki, BuffPiki2 - BuffPiki)
                    BuffPiki = InStr(BuffPiki2 + 1, BuffXmae, ",")
                    BuffPiki2 = InStr(BuffPiki + 1, BuffXmae, ",")
                    BuffMae1 = BuffMae1 & Mid(BuffXmae, BuffPiki, BuffPiki2 - BuffPiki) & ")"

                    BuffPiki = InStr(BuffXato, "(")
                    BuffPiki2 = InStr(BuffPiki + 1, BuffXato, ",")
                    BuffAto1 = Mid(BuffXato, BuffPiki, BuffPiki2 - BuffPiki)
                    BuffPiki = InStr(BuffPiki2 + 1, BuffXato, ",")
                    BuffPiki2 = InStr(BuffPiki + 1, BuffXato, ",")
                    BuffAto1 = BuffAto1 & Mid(BuffXato, BuffPiki, BuffPiki2 - BuffPiki) & ")"
                    BuffMae1 = DomainTogo(BuffMae1, BuffAto1)
                    If BuffMae1 = "" Then
                        Togo = "" : Exit Function
                    Else
                        ' Puts the joined y range back in vertical form, so "(10,50)" becomes
                        ' "(10,0,50,0)", between the colour and the unchanged x range.
                        BuffPiki = InStr(BuffMae1, ",")
                        BuffAto1 = Left(BuffMae1, BuffPiki) & "0,"
                        BuffPiki2 = InStr(BuffPiki + 1, BuffMae1, ")")
                        BuffAto1 = BuffAto1 & Mid(BuffMae1, BuffPiki + 1, BuffPiki2 - BuffPiki - 1) & ",0)"
                        BuffPiki = InStr(BuffXmae, "]")
                        Togo = Left(BuffXmae, BuffPiki) & BuffAto1 & BuffYato
                    End If
                Else
                    Togo = "" : Exit Function
                End If
            Else
                Togo = "" : Exit Function
            End If
        Else
            Togo = "" : Exit Function
        End If
    End Function

    Public Function DomainTogo(ByVal IxPart As String, ByVal JxPart As String) As String

        Dim Ii, ii2, Jj, Jj2, BuffPiki, BuffPiki2 As Integer

        BuffPiki = InStr(IxPart, "(") : BuffPiki2 = InStr(BuffPiki + 1, IxPart, ",")
        DomainTogo = ""
        Ii = Val(Mid(IxPart, BuffPiki + 1, BuffPiki2 - BuffPiki - 1))
        BuffPiki = InStr(BuffPiki2 + 1, IxPart, ")")
        ii2 = Val(Mid(IxPart, BuffPiki2 + 1, BuffPiki - BuffPiki2 - 1))

        If Ii > ii2 Then BuffPiki = Ii : Ii = ii2 : ii2 = BuffPiki

        BuffPiki = InStr(JxPart, "(") : BuffPiki2 = InStr(BuffPiki + 1, JxPart, ",")
        Jj = Val(Mid(JxPart, BuffPiki + 1, BuffPiki2 - BuffPiki - 1))
        BuffPiki = InStr(BuffPiki2 + 1, JxPart, ")")
        Jj2 = Val(Mid(JxPart, BuffPiki2 + 1, BuffPiki - BuffPiki2 - 1))

        If Jj > Jj2 Then BuffPiki = Jj : Jj = Jj2 : Jj2 = BuffPiki

        If Ii <= Jj And Jj <= ii2 And ii2 <= Jj2 Then DomainTogo = "(" & Ii & "," & Jj2 & ")"
        If Ii <= Jj And Jj2 < ii2 Then DomainTogo = "(" & Ii & "," & ii2 & ")"

        If Jj < Ii And Ii <= Jj2 And Jj2 <= ii2 Then DomainTogo = "(" & Jj & "," & ii2 & ")"
        If Jj < Ii And ii2 < Jj2 Then DomainTogo = "(" & Jj & "," & Jj2 & ")"

    End Function

    ''' <summary>
    ''' Subtracts RMLine's range from each segment on the same line, ignoring colours, since only
    ''' equation parts are compared. Vertical removals use Part1, which matches on equal x range and
    ''' cuts the y range inside the head. All others use Part2, which matches on equal equation and
    ''' cuts the x range; other segments are copied unchanged.
    ''' </summary>
    Public Function RemoveLine(ByVal ExpData As String, ByVal RMLine As String) As String
        'Remove Data of ExpData  equivalent to Value of RMLINE
        Dim Buff, Buffb As String
        Dim BuffLine As String
        Dim Piki, Piki2 As Integer
        Dim BuffFA, BuffFAB As String
        Dim BufferBAB, Buffba As String
        Dim BuffEX, BuffED As String
        Dim MakeData As String = ""
        Dim xikey, x1, x2, tato As Integer
        Dim BufLine, XX, KeyX As String

        Piki = InStr(RMLine, "]")

        BuffLine = Right(RMLine, Len(RMLine) - Piki)
        Piki = InStr(BuffLine, ")")
        BuffEX = Left(BuffLine, Piki)
        BuffED = Right(BuffLine, Len(BuffLine) - Piki)

        ' Piki stays at the first "[" of the original data. Each pass removes its segment from the
        ' front, so this remains the start of the next segment while segments are concatenated
        ' without separators.
        Piki = InStr(ExpData, "[")
        If Right(BuffEX, 3) <> ",0)" Then GoTo Part2
Part1:
        Do While ExpData <> ""
            Piki2 = InStr(Piki, ExpData, ")")
            BufLine = Mid(ExpData, Piki, Piki2 - Piki + 1)

            tato = InStr(Piki, ExpData, "]")
            Buffb = Mid(ExpData, Piki, tato - Piki + 1)

            x1 = InStr(Piki2 + 1, ExpData, ")")
            XX = Mid(ExpData, Piki2 + 1, x1 - Piki2)
            ExpData = Right(ExpData, Len(ExpData) - x1)
            If CheckTate(BufLine) Then
                If XX = BuffED Then ' Get Y Results
                    ' With start -1, InStrRev searches from the end. The first number after "]("
                    ' is y1 and the third is y2, skipping the 0 slot.
                    x1 = InStrRev(BufLine, "](", -1)
                    x2 = InStr(x1, BufLine, ",")
                    BuffFA = Mid(BufLine, x1 + 2, x2 - x1 - 2)
                    x1 = InStr(x2 + 1, BufLine, ",")
                    x2 = InStr(x1 + 1, BufLine, ",")

                    BuffFAB = Mid(BufLine, x1 + 1, x2 - x1 - 1)
                    If Int(BuffFA) > Int(BuffFAB) Then Buff = BuffFA : BuffFA = BuffFAB : BuffFAB = Buff
                    x1 = InStr(1, BuffEX, "(")
                    x2 = InStr(x1 + 1, BuffEX, ",")
                    BufferBAB = Mid(BuffEX, x1 + 1, x2 - x1 - 1)
                    x1 = InStr(x2 + 1, BuffEX, ",")
                    x2 = InStr(x1 + 1, BuffEX, ",")
                    Buffba = Mid(BuffEX, x1 + 1, x2 - x1 - 1)
                    If Int(BufferBAB) > Int(Buffba) Then Buff = BufferBAB : BufferBAB = Buffba : Buffba = Buff

                    '------------
                    '  Judgement : DomainCut
                    '-----------
                    KeyX = DomainCut("(" & BuffFA & "," & BuffFAB & ")", "(" & BufferBAB & "," & Buffba & ")")
                    ' "Cut" drops the segment, because ExpData is already shortened and Continue
                    ' Do skips appending. An empty result keeps the segment whole. Leftover ranges
                    ' become vertical heads via MakePart with the segment's colour and x range, so
                    ' y range (0,40) minus (10,20) leaves "(0,0,10,0)" and "(20,0,40,0)".
                    Select Case KeyX

                        Case "Cut"
                            Continue Do

                        Case ""
                            MakeData = MakeData & BufLine & XX

                        Case Else
                            x1 = InStr(KeyX, ")(")
                            If x1 > 0 Then
                                MakeData = MakeData & _
                                Buffb & MakePart(Left(KeyX, x1)) & XX
                                MakeData = MakeData & Buffb & _
                                MakePart(Right(KeyX, Len(KeyX) - x1)) & XX
                            Else
                                MakeData = MakeData & Buffb & MakePart(KeyX) & XX
                            End If
                    End Select

                Else

                    MakeData = MakeData & BufLine & XX
                End If
            Else

                MakeData = MakeData & BufLine & XX
            End If

        Loop

        RemoveLine = MakeData
        Exit Function
Part2:
        Do While ExpData <> ""
            xikey = InStr(ExpData, "]")
            BufferBAB = Mid(ExpData, Piki, xikey - Piki + 1)
            Piki2 = InStr(ExpData, ")")
            BufLine = Mid(ExpData, Piki, Piki2 - Piki + 1)
            x1 = InStr(Piki2 + 1, ExpData, ")")
            XX = Mid(ExpData, Piki2 + 1, x1 - Piki2)
            Buffb = Left(ExpData, x1)

            ExpData = Right(ExpData, Len(ExpData) - x1)
            ' Only non-vertical segments with exactly RMLine's equation lose part of their x
            ' range; vertical ones pass through untouched.
            If CheckTate(BufLine) = False Then
                If BufLine = BufferBAB & BuffEX Then

                    KeyX = DomainCut(XX, BuffED)
                    Select Case KeyX

                        Case "Cut"
                            Continue Do

                        Case ""
                            MakeData = MakeData & BufLine & XX

                        Case Else

                            ' Each leftover x range is written after its own copy of the head, so
                            ' a cut in the middle splits one segment into two.
                            x2 = InStr(KeyX, ")(")

                            If x2 > 0 Then
                                MakeData = MakeData & BufLine & Left(KeyX, x2) & _
                                BufLine & Right(KeyX, Len(KeyX) - x2)
                            Else
                                MakeData = MakeData & BufLine & KeyX
                            End If
                    End Select

                Else

                    MakeData = MakeData & BufLine & XX

                End If

            Else
                MakeData = MakeData & BufLine & XX

            End If
        Loop

        RemoveLine = MakeData
    End Function

    ''' <summary>
    ''' Looks for ",0)" anywhere in the text. Callers pass only "[color](eq)", because a full
    ''' segment whose x range ends at 0, such as "(-20,0)", would also match.
    ''' </summary>
    Public Function CheckTate(ByVal Shiki As String) As Boolean
        ' True : Figure of TATEN
        Dim xikey As Integer

        xikey = InStrRev(Shiki, ",0)")
        If xikey > 0 Then
            CheckTate = True
        Else
            CheckTate = False
        End If
    End Function

    ''' <summary>
    ''' Turns "(a,b)" into "(a,0,b,0)", the vertical-line head that MakeInnerData produces.
    ''' </summary>
    Public Function MakePart(ByVal SubPart As String) As String
        '            Fraction = (Mother,0,Child,0)
        Dim x1 As Integer
        Dim Mother, Child As String
        Dim Buffbo, Buffoo As Integer

        x1 = InStr(SubPart, "(") : Buffoo = InStr(x1, SubPart, ",")
        Mother = Mid(SubPart, x1 + 1, Buffoo - x1 - 1)
        Buffbo = InStr(Buffoo + 1, SubPart, ")")
        Child = Mid(SubPart, Buffoo + 1, Buffbo - Buffoo - 1)
        MakePart = "(" & Mother & ",0," & Child & ",0)"
    End Function
    ''' <summary>
    ''' Orders both ranges ascending and removes R from E only when R lies within E. A shared start
    ''' leaves the tail, identical ranges give "Cut", a shared end leaves the head, and a strictly
    ''' inner R leaves two pieces keeping the shared endpoints. Partial or no overlap returns "",
    ''' meaning nothing is removed. Example: "(0,40)" minus "(10,20)" gives "(0,10)(20,40)".
    ''' </summary>
    Public Function DomainCut(ByVal ExPart As String, ByVal RxPart As String) As String
        'MakeData EXPart - RxPart
        Dim Ii, ii2, Jj, Jj2, BuffPiki, BuffPiki2 As Integer

        BuffPiki = InStr(ExPart, "(") : BuffPiki2 = InStr(BuffPiki + 1, ExPart, ",")
        DomainCut = ""
        Ii = Val(Mid(ExPart, BuffPiki + 1, BuffPiki2 - BuffPiki - 1))
        BuffPiki = InStr(BuffPiki2 + 1, ExPart, ")")
        ii2 = Val(Mid(ExPart, BuffPiki2 + 1, BuffPiki - BuffPiki2 - 1))

        If Ii > ii2 Then BuffPiki = Ii : Ii = ii2 : ii2 = BuffPiki

        BuffPiki = InStr(RxPart, "(") : BuffPiki2 = InStr(BuffPiki + 1, RxPart, ",")
        Jj = Val(Mid(RxPart, BuffPiki + 1, BuffPiki2 - BuffPiki - 1))
        BuffPiki = InStr(BuffPiki2 + 1, RxPart, ")")
        Jj2 = Val(Mid(RxPart, BuffPiki2 + 1, BuffPiki - BuffPiki2 - 1))

        If Jj > Jj2 Then BuffPiki = Jj : Jj = Jj2 : Jj2 = BuffPiki

        If Ii = Jj And Jj2 < ii2 Then DomainCut = "(" & Jj2 & "," & ii2 & ")"
        If Ii = Jj And Jj2 = ii2 Then DomainCut = "Cut"

        If Ii < Jj And Jj2 = ii2 Then DomainCut = "(" & Ii & "," & Jj & ")"
        If Ii < Jj And Jj2 < ii2 Then DomainCut = "(" & Ii & "," & Jj & ")" & "(" & Jj2 & "," & ii2 & ")"
    End Function


#End Region
#Region "最短捜査等の為の細分化情報の注入"

    ''' <summary>
    ''' Keeps each "[color]" and replaces its "(eq)(range)" with two points from MakeZahyoData,
    ''' reversing LineExpresion except for the tenth-place truncation.
    ''' </summary>
    Public Function MakeOutData(ByVal Expdata As String) As String
        Dim II As Integer
        Dim BuffNum As String
        Dim XX As String
        Dim Buffback As Integer
        MakeOutData = ""
        II = InStr(Expdata, "[")
        Do While II <> 0
            Buffback = InStr(InStr(II, Expdata, ")") + 1, Expdata, ")")
            XX = Mid(Expdata, II, Buffback - II + 1)
            BuffNum = Left(XX, InStr(XX, "]"))
            XX = Right(XX, Len(XX) - Len(BuffNum))
            MakeOutData = MakeOutData & BuffNum & MakeZahyoData(XX)
            II = InStr(Buffback + 1, Expdata, "[")

        Loop
    End Function

    ''' <summary>
    ''' Reads the head as (Fx1, Fa, Fc, Fb), meaning slope numerator, slope denominator, intercept
    ''' numerator and intercept denominator. The range runs from Fx2 to Fy2 in tenths.
    ''' </summary>
    Public Function MakeZahyoData(ByVal ExpData As String) As String
        Dim Fa, Fb, Fc, Fx1, Fx2, Fy2 As Integer
        Dim youA, youB As Integer


        Dim Piki, Piki2 As Integer
        Dim Buff As Integer
        Dim Fy1 As Single
        Dim Rx As Single

        Piki = InStr(ExpData, "(")
        Piki2 = InStr(Piki, ExpData, ",")
        Fx1 = Mid(ExpData, Piki + 1, Piki2 - Piki - 1)
        Piki = Piki2 + 1 : Piki2 = InStr(Piki, ExpData, ",")
        Fa = Mid(ExpData, Piki, Piki2 - Piki)
        Piki = Piki2 + 1 : Piki2 = InStr(Piki, ExpData, ",")
        Fc = Mid(ExpData, Piki, Piki2 - Piki)

        Piki = Piki2 + 1 : Piki2 = InStr(Piki, ExpData, ")(")
        Fb = Mid(ExpData, Piki, Piki2 - Piki)
        Piki = Piki2 + 2 : Piki2 = InStr(Piki, ExpData, ",")
        Fx2 = Mid(ExpData, Piki, Piki2 - Piki)
        Piki = Piki2 + 1 : Piki2 = InStr(Piki, ExpData, ")")
        Fy2 = Val(Mid(ExpData, Piki, Piki2 - Piki))

        '  fxは直線の指定で、必ず一意的に定まる。
        If Fa = 0 Then
            MakeZahyoData = "(" & Fx2 / 10 & "," _
            & Fx1 / 10 & ")(" & Fy2 / 10 & "," & Fc / 10 & ")"
            Exit Function
        End If

        ' The y value at the left end is (Fx1/Fa)*(Fx2/10) + Fc/Fb over one denominator. For
        ' "(2,1,1,1)(0,20)" this gives 10/10 = 1 at x = 0, and the same formula at Fy2 gives 50/10
        ' = 5 at x = 2.
        youA = Fx1 * Fb * Fx2 + Fa * Fc * 10
        youB = 10 * Fa * Fb

        Buff = GCM(Abs(youA), Abs(youB))
        youA = youA / Buff : youB = youB / Buff
        Fy1 = youA / youB
        youA = Fx1 * Fb * Fy2 + Fa * Fc * 10
        youB = 10 * Fa * Fb
        Rx = youA / youB

        ' Str puts a leading space before non-negative numbers, so the text holds " 1" rather than
        ' "1"; EraseSpacePlus strips such spaces.
        MakeZahyoData = "(" & Fx2 / 10 & "," & Str(Fy1) & ")" & _
        "(" & Fy2 / 10 & "," & Str(Rx) & ")"


    End Function

    ''' <summary>
    ''' Computes the greatest common divisor by repeated subtraction. Each pass keeps the larger
    ''' value in p2, the smaller in p0 and their difference in p1, until the two are equal. Signs
    ''' are ignored, and a zero argument returns 1 so that callers' divisions leave values
    ''' unchanged. Example (12,18): 18-12 = 6, then 12-6 = 6, then 6 = 6 gives 6.
    ''' </summary>
    Public Function GCM(ByVal d As Integer, ByVal e As Integer) As Integer
        Dim p0, p1, p2 As Long
        p0 = Abs(d) : p1 = Abs(e)
        If p0 = 0 Or p1 = 0 Then GCM = 1 : Exit Function
        Do
            p2 = p0 : p0 = p1
            If p2 < p0 Then p1 = p2 : p2 = p0 : p0 = p1
            p1 = p2 - p0
            If p2 = p0 Then Exit Do
        Loop
        GCM = p2
    End Function

    ''' <summary>
    ''' Deletes every space and "+" character, scanning from the end so that each deletion shifts
    ''' only characters already checked; "+1, 2" becomes "1,2".
    ''' </summary>
    Public Function EraseSpacePlus(ByVal Data As String) As String

        Dim II As Integer
        For II = Len(Data) To 1 Step -1
            If Mid(Data, II, 1) = " " Or Mid(Data, II, 1) = "+" Then
                Data = Left(Data, II - 1) & Right(Data, Len(Data) - II)
            End If
        Next
        EraseSpacePlus = Data
    End Function
#End Region

End Module
