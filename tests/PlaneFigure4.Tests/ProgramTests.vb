''' <summary>
''' Drives the whole program against a fresh folder: the start-up windows, reading a figure through
''' Dialog1, and saving through Dialog2 with its overwrite question and the end button's
''' save-then-close path. The constructor creates a random folder under the temp path and makes it
''' MyFolder_Val. Dispose closes the windows through the base class, then deletes the folder with
''' its files.
''' </summary>
Public Class ProgramTests
    Inherits UiTest

    ''' <summary>
    ''' A new random name for each test instance keeps one test's files out of another's lists.
    ''' </summary>
    Private ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())

    Public Sub New()
        IO.Directory.CreateDirectory(Folder)
        MyFolder_Val = Folder
    End Sub

    <Fact>
    Public Sub StartShowsConsoleAndPlane()
        Dim f = ShowConsole()
        Dim plane = Global.PlaneFigure4.My.Forms.Form2
        Assert.True(f.Visible)
        Assert.True(plane.Visible)
        Assert.Equal(New Drawing.Size(810, 610), plane.PictureBox1.BackgroundImage.Size)
    End Sub

    <Fact>
    Public Sub ReadListsFigureFilesAndLoadsTheChosenOne()
        IO.File.WriteAllText(IO.Path.Combine(Folder, "Z-one.txt"), "[Red](0,0)(3,3)[Blue](1,0)(1,4)[Green](0,0)(2,1.1619)")
        IO.File.WriteAllText(IO.Path.Combine(Folder, "one.txt"), "[Red](0,0)(1,1)")
        SaveCheck = False
        ShowConsole().ReadButton.PerformClick()
        Dim d = Global.PlaneFigure4.My.Forms.Dialog1
        ' The list is filled only once the dialog is active, so the test waits for items instead
        ' of reading them at once.
        Pump(Function() d.ListBox1.Items.Count > 0)
        ' Of the two files written, only Z-one.txt is offered.
        Assert.Equal({"Z-one.txt"}, d.ListBox1.Items.Cast(Of String))
        Assert.Equal("下のファイルの中から 問題を選んでください", d.Text)
        ' With nothing selected, OK does nothing and the dialog stays open.
        d.OK_Button.PerformClick()
        Assert.True(d.Visible)
        d.ListBox1.SelectedIndex = 0
        d.OK_Button.PerformClick()
        ' The file's text becomes FigureData unchanged, down to the decimal 1.1619.
        Assert.Equal("[Red](0,0)(3,3)[Blue](1,0)(1,4)[Green](0,0)(2,1.1619)", FigureData)
        Assert.True(SaveCheck)
        Assert.False(d.Visible)
    End Sub

    ' 保存 with a figure of two segments writes it under a new name, and 読込's reader gives it back.
    <Fact>
    Public Sub SaveWritesTheFigure()
        FigureData = "[Red](0,0)(3,3)[Blue](1,0)(1,4)" : SaveCheck = False
        ShowConsole().SaveButton.PerformClick()
        Dim d = Global.PlaneFigure4.My.Forms.Dialog2
        Assert.Equal(".txt", d.TextBox1.Text)
        ' The name ".txt" alone is refused, so the dialog stays open.
        d.OK_Button.PerformClick()
        Assert.True(d.Visible)
        d.TextBox1.Text = "Z-two.txt"
        d.OK_Button.PerformClick()
        Assert.Equal(FigureData, IO.File.ReadAllText(IO.Path.Combine(Folder, "Z-two.txt")))
        ' Reading the saved file back with ReadFigureData gives the same figure text.
        Assert.Equal(FigureData, ReadFigureData(IO.Path.Combine(Folder, "Z-two.txt")))
        Assert.True(SaveCheck)
        Assert.False(d.Visible)
    End Sub

    ' A name already in the folder is written only when the user agrees to overwrite it.
    <Fact>
    Public Sub SaveOverwritesOnlyWhenAgreed()
        Dim path = IO.Path.Combine(Folder, "Z-old.txt")
        IO.File.WriteAllText(path, "[Red](0,0)(1,1)")
        FigureData = "[Blue](1,0)(1,4)" : SaveCheck = False
        ShowConsole().SaveButton.PerformClick()
        Dim d = Global.PlaneFigure4.My.Forms.Dialog2
        ' The save dialog lists the names already in the folder.
        Assert.Equal({"Z-old.txt"}, d.ListBox1.Items.Cast(Of String))
        d.TextBox1.Text = "Z-old.txt"
        Answers.Enqueue(DialogResult.No)
        ' No to the overwrite question leaves the old file and keeps the dialog open; Yes then
        ' replaces it, two questions in all.
        d.OK_Button.PerformClick()
        Assert.Equal("[Red](0,0)(1,1)", IO.File.ReadAllText(path))
        Assert.True(d.Visible)
        Answers.Enqueue(DialogResult.Yes)
        d.OK_Button.PerformClick()
        Assert.Equal(FigureData, IO.File.ReadAllText(path))
        Assert.Equal(2, Said.Count)
    End Sub

    ' 終了 with unsaved changes, Yes: the save closes 操作卓; Cancel or the close box in the save dialog keeps it open.
    <Fact>
    Public Sub EndSavesThenCloses()
        FigureData = "[Red](0,0)(3,3)" : SaveCheck = False
        Dim f = ShowConsole()
        Answers.Enqueue(DialogResult.Yes)
        f.ENDButton.PerformClick()
        Dim d = Global.PlaneFigure4.My.Forms.Dialog2
        Assert.True(EndCheck)
        ' Cancelling the save started by the end button clears EndCheck, and the console stays.
        d.Cancel_Button.PerformClick()
        Assert.False(EndCheck)
        Assert.True(f.Visible)
        Answers.Enqueue(DialogResult.Yes)
        f.ENDButton.PerformClick()
        ' Closing the dialog without OK also clears EndCheck, so the later plain save leaves the
        ' console open.
        Global.PlaneFigure4.My.Forms.Dialog2.Close()
        f.SaveButton.PerformClick()
        d = Global.PlaneFigure4.My.Forms.Dialog2
        d.TextBox1.Text = "Z-after.txt"
        d.OK_Button.PerformClick()
        Assert.True(IO.File.Exists(IO.Path.Combine(Folder, "Z-after.txt")))
        Assert.True(f.Visible)
        SaveCheck = False
        Answers.Enqueue(DialogResult.Yes)
        f.ENDButton.PerformClick()
        d = Global.PlaneFigure4.My.Forms.Dialog2
        d.TextBox1.Text = "Z-end.txt"
        ' A save started by the end button closes the console once it has written the file.
        d.OK_Button.PerformClick()
        Assert.True(IO.File.Exists(IO.Path.Combine(Folder, "Z-end.txt")))
        Assert.False(f.Visible)
    End Sub

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        ' The base Dispose closes every window first; then the folder is deleted with everything
        ' in it.
        IO.Directory.Delete(Folder, True)
    End Sub
End Class
