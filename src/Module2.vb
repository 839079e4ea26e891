''' <summary>
''' Closer picks one of twelve white line animations at random and runs it with a fixed step. The
''' ellipse and rectangle routines draw straight onto Form2.PictureBox1 through CreateGraphics, so
''' their frames are not kept in the control's painted image. They dispose their pen and Graphics
''' when the loop ends. The Rader and Shed routines instead pass endpoints in a ±20 by ±15 space to
''' DrawLineInt. In every routine the step argument sets the loop increment.
''' </summary>
Module Module2
    Public Sub Closer()
        Dim R As Integer
        ' Rnd returns a value in [0, 1), so R runs from 0 to 11. The argument passed below is the
        ' loop step, and a larger step draws fewer frames.
        R = Int(12 * Rnd())
        Select Case R
            Case 0
                Call Shed1(1)
            Case 1
                Call Shed2(1)
            Case 2
                Call Shed3(1)
            Case 3
                Call DrawEllipse1(3)
            Case 4
                Call DrawCircle1(3)
            Case 5
                Call DrawCircle2(3)
            Case 6
                Call RectAngle1(2)
            Case 7
                Call RectAngle2(2)
            Case 8
                Call Rader1(3)
            Case 9
                Call Rader2(3)
            Case 10
                Call Nami1(2)
            Case Else
                Call Nami2(3)
        End Select
    End Sub

    ''' <summary>
    ''' Each circle is centred on (400, 300) with radius 400 - i, so i = 0 gives bounds (0, -100,
    ''' 800, 800). From i = 560 down to 400 the width and height are negative, starting at -320.
    ''' </summary>
    Public Sub Nami1(ByVal s As Integer)
        Dim P As New Pen(Color.White)
        Dim g As Graphics
        g = Form2.PictureBox1.CreateGraphics()
        For i = 560 To 0 Step -s
            g.DrawEllipse(P, New Rectangle(i, i - 100, 2 * (400 - i), 2 * (400 - i)))
        Next
        P.Dispose()
        g.Dispose()
    End Sub
    ''' <summary>
    ''' Both ellipses keep a 4:3 shape, the first centred on (0, 0) and the second on (800, 600),
    ''' and both grow as i falls. At i = -800 each has half-axes 800 and 600.
    ''' </summary>
    Public Sub Nami2(ByVal s As Integer)
        Dim P As New Pen(Color.White)
        Dim g As Graphics
        g = Form2.PictureBox1.CreateGraphics()
        For i = 0 To -800 Step -s
            g.DrawEllipse(P, New Rectangle(i, 3 * i / 4, -2 * i, -3 * i / 2))
            g.DrawEllipse(P, New Rectangle(i + 800, 3 * i / 4 + 600, -2 * i, -3 * i / 2))
        Next
        P.Dispose()
        g.Dispose()
    End Sub
    ''' <summary>
    ''' The endpoint walks the box x = ±20, y = ±15: from (0, 15) to the x = 20 side, down it,
    ''' across y = -15, up x = -20 and back to (0, 15). With s = 3 the step is 0.2, so the first leg
    ''' draws 101 lines.
    ''' </summary>
    Public Sub Rader1(ByVal s As Single)
        Dim lineColor As Color = Color.White

        Dim x As Single
        Dim y As Single

        For x = 0 To 20 Step s / 15
            Call DrawLineInt(0, 0, x, 15, lineColor, 0)
        Next

        For y = 15 To -15 Step -s / 15
            Call DrawLineInt(0, 0, 20, y, lineColor, 0)
        Next

        For x = 20 To -20 Step -s / 15
            Call DrawLineInt(0, 0, x, -15, lineColor, 0)
        Next

        For y = -15 To 15 Step s / 15
            Call DrawLineInt(0, 0, -20, y, lineColor, 0)
        Next

        For x = -20 To 0 Step s / 15
            Call DrawLineInt(0, 0, x, 15, lineColor, 0)
        Next
    End Sub

    ''' <summary>
    ''' This sweeps like Rader1 but in the opposite edge order. The / operator yields floating
    ''' point, so s / 15 is still 0.2 for s = 3 even though s is an Integer.
    ''' </summary>
    Public Sub Rader2(ByVal s As Integer)
        Dim lineColor As Color = Color.White

        Dim x As Single
        Dim y As Single

        For x = 0 To -20 Step -s / 15
            Call DrawLineInt(0, 0, x, 15, lineColor, 0)
        Next

        For y = 15 To -15 Step -s / 15
            Call DrawLineInt(0, 0, -20, y, lineColor, 0)
        Next

        For x = -20 To 20 Step s / 15
            Call DrawLineInt(0, 0, x, -15, lineColor, 0)
        Next

        For y = -15 To 15 Step s / 15
            Call DrawLineInt(0, 0, 20, y, lineColor, 0)
        Next

        For x = 20 To 0 Step -s / 15
            Call DrawLineInt(0, 0, x, 15, lineColor, 0)
        Next
    End Sub

    ''' <summary>
    ''' Rectangles are centred on (400, 300) with half-sizes 400 - i and 300 - 3i/4. At i = 400 the
    ''' box has zero size, and at i = 0 it is the full 800 by 600 box at the origin, so counting
    ''' down makes them grow.
    ''' </summary>
    Public Sub RectAngle1(ByVal s As Integer)
        Dim P As New Pen(Color.White, 1)
        Dim i As Single = 0
        Dim g As Graphics
        g = Form2.PictureBox1.CreateGraphics()
        For i = 400 To 0 Step -s
            g.DrawRectangle(P, i, 3 * i / 4, 2 * (400 - i), 2 * (300 - 3 * i / 4))
        Next
        P.Dispose()
        g.Dispose()
    End Sub
    Public Sub RectAngle2(ByVal s As Integer)
        Dim P As New Pen(Color.White, 1)
        Dim i As Single = 0
        Dim g As Graphics
        g = Form2.PictureBox1.CreateGraphics()
        For i = 0 To 400 Step s
            g.DrawRectangle(P, i, 3 * i / 4, 2 * (400 - i), 2 * (300 - 3 * i / 4))
        Next
        P.Dispose()
        g.Dispose()
    End Sub

    Public Sub DrawCircle1(ByVal s As Integer)
        Dim P As New Pen(Color.White)
        Dim g As Graphics
        g = Form2.PictureBox1.CreateGraphics()
        For i = 560 To 0 Step -s
            g.DrawEllipse(P, New Rectangle(i, i - 100, 2 * (400 - i), 2 * (400 - i)))
        Next
        P.Dispose()
        g.Dispose()
    End Sub
    Public Sub DrawCircle2(ByVal s As Integer)
        Dim P As New Pen(Color.White)
        Dim g As Graphics
        g = Form2.PictureBox1.CreateGraphics()
        ' Counting up shrinks the radius from 400 at i = 0 to zero at i = 400, after which the
        ' size turns negative.
        For i = 0 To 560 Step s
            g.DrawEllipse(P, New Rectangle(i, i - 100, 2 * (400 - i), 2 * (400 - i)))
        Next
        P.Dispose()
        g.Dispose()
    End Sub

    Public Sub DrawEllipse1(ByVal s As Integer)
        Dim P As New Pen(Color.White)
        Dim g As Graphics
        g = Form2.PictureBox1.CreateGraphics()
        ' Half-axes 400 - i and 300 - 3i/4 keep a 4:3 ratio around (400, 300). At i = -165 they
        ' reach 565 and about 424, past the 800 by 600 area.
        For i = 400 To -165 Step -s
            g.DrawEllipse(P, New Rectangle(i, 3 * i / 4, 2 * (400 - i), 2 * (300 - 3 * i / 4)))
        Next
        P.Dispose()
        g.Dispose()
    End Sub
    ''' <summary>
    ''' Each pass draws from corner (-20, 15) to (-i, -15), moving along y = -15, and to (20, 3i/4),
    ''' moving up x = 20. With s = 1 the step is 0.25, giving 161 passes.
    ''' </summary>
    Public Sub Shed1(ByVal s As Single)
        Dim i As Single
        For i = -20 To 20 Step s / 4
            Call DrawLineInt(-20, 15, -i, -15, Color.White, 1)
            Dim j As Single = 3 * i / 4
            Call DrawLineInt(-20, 15, 20, j, Color.White, 1)
        Next
    End Sub

    Public Sub Shed2(ByVal s As Integer)
        Dim i As Single
        For i = -20 To 20 Step s / 4
            Call DrawLineInt(20, -15, i, 15, Color.White, 1)
            Dim j As Single = 3 * i / 4
            Call DrawLineInt(20, -15, -20, -j, Color.White, 1)
        Next
    End Sub
    Public Sub Shed3(ByVal s As Integer)
        Dim i As Single
        ' Each pass draws four lines, two from (-20, -15) and two from (20, 15), mirrored through
        ' the centre.
        For i = -20 To 20 Step s / 2
            Call DrawLineInt(-20, -15, -i, 15, Color.White, 1)
            Call DrawLineInt(20, 15, i, -15, Color.White, 1)
            Dim j As Single = 3 * i / 4
            Call DrawLineInt(-20, -15, 20, -j, Color.White, 1)
            Call DrawLineInt(20, 15, -20, j, Color.White, 1)
        Next
    End Sub
End Module
