' The rules that the jobs of 操作卓 rest on: rounding, the line expressions and their joining and cutting.
Public Class RuleTests
    Inherits UiTest

    <Fact>
    Public Sub ShisyaGonyuKeepsTenthsTowardZero()
        Dim f = New Form1()
        ' Keeps one decimal toward zero: "3.47" gives 3.4, "-3.47" gives -3.4, and text that is
        ' not a number gives 0.
        Assert.Equal(3.4!, f.ShisyaGonyu("3.47"))
        Assert.Equal(-3.4!, f.ShisyaGonyu("-3.47"))
        Assert.Equal(0!, f.ShisyaGonyu("abc"))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub LineExpresionGivesOneTextForOneLine()
        Assert.Equal("[Red](2,1,1,1)(0,20)", LineExpresion("[Red](0,1)(2,5)"))
        Assert.Equal("[Red](-2,1,4,1)(0,20)", LineExpresion("[Red](0,4)(2,0)"))
        ' Either point order gives the same text, so one line has one expression.
        Assert.Equal("[Red](-2,1,4,1)(0,20)", LineExpresion("[Red](2,0)(0,4)"))
        Assert.Equal("[Red](0,1,3,2)(-10,30)", LineExpresion("[Red](3,1.5)(-1,1.5)"))
        ' A figure of two segments gives two entries in the same order.
        Assert.Equal("[Blue](0,0,40,0)(10,10)[Red](1,1,0,1)(0,10)", LineExpresion("[Blue](1,0)(1,4)[Red](0,0)(1,1)"))
    End Sub

    <Fact>
    Public Sub LineIntegrationJoinsPiecesOfOneColourOnOneLine()
        ' Red pieces on one line that touch, overlap or contain one another become one; a
        ' different colour or a gap keeps them apart.
        Assert.Equal("[Red](1,1,0,1)(0,40)", LineIntegration("[Red](1,1,0,1)(0,20)[Red](1,1,0,1)(20,40)"))
        Assert.Equal("[Red](1,1,0,1)(0,40)", LineIntegration("[Red](1,1,0,1)(0,30)[Red](1,1,0,1)(10,40)"))
        Assert.Equal("[Red](1,1,0,1)(0,40)", LineIntegration("[Red](1,1,0,1)(0,40)[Red](1,1,0,1)(10,20)"))
        Assert.Equal("[Red](0,0,40,0)(10,10)", LineIntegration("[Red](0,0,20,0)(10,10)[Red](20,0,40,0)(10,10)"))
        Assert.Equal("[Red](1,1,0,1)(0,20)[Blue](1,1,0,1)(20,40)", LineIntegration("[Red](1,1,0,1)(0,20)[Blue](1,1,0,1)(20,40)"))
        Assert.Equal("[Red](1,1,0,1)(0,10)[Red](1,1,0,1)(20,40)", LineIntegration("[Red](1,1,0,1)(0,10)[Red](1,1,0,1)(20,40)"))
    End Sub

    <Fact>
    Public Sub RemoveLineCutsWholeEndOrMiddle()
        Dim line = "[Red](1,1,0,1)(0,40)"
        ' Cutting the whole range leaves nothing, an end piece shortens it and a middle piece
        ' splits it in two; another line or a range outside leaves it as it was.
        Assert.Equal("", RemoveLine(line, "[](1,1,0,1)(0,40)"))
        Assert.Equal("[Red](1,1,0,1)(10,40)", RemoveLine(line, "[](1,1,0,1)(10,0)"))
        Assert.Equal("[Red](1,1,0,1)(0,10)[Red](1,1,0,1)(20,40)", RemoveLine(line, "[](1,1,0,1)(10,20)"))
        Assert.Equal(line, RemoveLine(line, "[](1,1,1,1)(10,20)"))
        Assert.Equal(line, RemoveLine(line, "[](1,1,0,1)(30,50)"))
        Assert.Equal("[Red](0,0,10,0)(10,10)", RemoveLine("[Red](0,0,40,0)(10,10)", "[](10,0,40,0)(10,10)"))
        Assert.Equal("(0,10)(30,40)", DomainCut("(40,0)", "(10,30)"))
    End Sub

    <Fact>
    Public Sub MakeOutDataGivesThePointsBack()
        ' The points come back, here written with a space after the comma, as the expected texts
        ' show.
        Assert.Equal("[Red](0, 1)(2, 5)", MakeOutData("[Red](2,1,1,1)(0,20)"))
        Assert.Equal("[Red](-1, 2)(1,-1)", MakeOutData(LineExpresion("[Red](-1,2)(1,-1)")))
        Assert.Equal("[Blue](1,0)(1,4)", MakeOutData("[Blue](0,0,40,0)(10,10)"))
    End Sub

    <Fact>
    Public Sub CutDuplicationsKeepsTheLastCopy()
        ' Of two entries for one segment, in either point order, the later one is kept.
        Assert.Equal("[L(3,4)(1,2)", CutDuplications("[L(1,2)(3,4)[L(3,4)(1,2)"))
        Assert.Equal("[Red](1,2)(1,2)", CutDuplications("[Red](1,2)(1,2)[Red](1,2)(1,2)"))
    End Sub

    <Fact>
    Public Sub GcmOfSignedValues()
        Assert.Equal(20, GCM(40, 20))
        Assert.Equal(6, GCM(-12, 18))
        ' A zero argument gives 1, and a negative one still gives a positive result.
        Assert.Equal(1, GCM(0, 5))
    End Sub
End Class
