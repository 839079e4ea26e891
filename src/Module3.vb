''' <summary>
''' Loads, lists, checks and tidies figure data held as .txt files in the folder named by
''' MyFolder_Val. ReadFigureData plays a Closer animation, joins every parsed field of a file into
''' one string and strips spaces with EraseSpace. GetFileNames and SetSaveDialog scan the folder
''' through Devide_FileName, which rewrites MyFolder_Val. SetSaveDialog returns a ':'-joined name
''' list for SameNameIn to search. The shared SaveCheck flag links loading to SaveData: a non-empty
''' load sets it, and SaveData prompts only while it is False.
''' </summary>
Module Module3
    '************************************************************************************
    '名称；ReadFigureData
    '機能；図形データを読み込む
    '** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** **
    '引数；図形データファイル名
    '関数値；読み込んだ図形データ
    '************************************************************************************
    Public Function ReadFigureData(ByVal FileName As String) As String
        ' The animation runs to completion before the file is opened, because the drawing loops
        ' are synchronous.
        Call Closer()
        Dim strLine As String = ""
        Using dataFile As New Microsoft.VisualBasic.FileIO.TextFieldParser(FileName)
            With dataFile
                ' The delimiter is a single two-character string. Fields are appended with nothing
                ' between them, so both the delimiter and the line breaks disappear from the
                ' result.
                .TextFieldType = FileIO.FieldType.Delimited
                .SetDelimiters(Chr(16) & Chr(19))
                Do Until .EndOfData
                    Try
                        Dim line() As String = .ReadFields()
                        For Each field As String In line
                            strLine &= field
                        Next
                    Catch e As Microsoft.VisualBasic.FileIO.MalformedLineException
                        MsgBox("Line " & e.Message & "is not valid and will be skipped.")
                    End Try
                Loop
            End With
        End Using
        strLine = EraseSpace(strLine)
        ' Only a non-empty result sets SaveCheck, so an empty file leaves the flag unchanged.
        If strLine <> "" Then
            SaveCheck = True
        End If
        ReadFigureData = strLine
    End Function


    '************************************************************************************
    '名称；GetFileNames
    '機能；図形データを保存するフォルダーから　図形データファイル名を読み込む
    '** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** **
    '引数；なし
    '関数値；なし
    '************************************************************************************
    Public Sub GetFileNames()
        Dim strLine As String = ""
        Dialog1.ListBox1.Items.Clear()
        Form.ActiveForm.Text = "下のファイルの中から 問題を選んでください"
        For Each strLine In My.Computer.FileSystem.GetFiles(MyFolder_Val)
            ' The test is on the exact text ".txt", so other spellings of the extension are
            ' skipped. Of the rest, only names starting "Z-" or "z-" are listed.
            If Right(strLine, 4) = ".txt" Then
                ' FolderName is ByRef, so each call rewrites MyFolder_Val with the folder part,
                ' trailing separator included. GetFiles has already been evaluated, so the loop is
                ' unaffected.
                Dim fname As String = Devide_FileName(strLine, MyFolder_Val)
                If Left(fname, 2) = "Z-" Or Left(fname, 2) = "z-" Then
                    Dialog1.ListBox1.Items.Add(fname)
                End If
            End If
        Next
    End Sub

    '************************************************************************************
    '名称；Devide_FileName
    '機能；ファイル名とフォルダ名に分離する
    '** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** **
    '引数；FileName　ファイル名
    '　　；FolderName　フォルダ名
    '関数値；ファイル名
    '************************************************************************************
    Public Function Devide_FileName(ByVal FileName As String, ByRef FolderName As String) As String
        Dim i As Integer = 0
        Dim k As Integer
        ' This finds the last directory separator ("\" on Windows, "/" elsewhere). For "C:\a\b.txt",
        ' k ends at 5, the folder is "C:\a\" and the result is "b.txt". With no separator k stays 0,
        ' the folder becomes "" and the whole name is returned.
        Do
            k = i
            i += 1
            i = InStr(i, FileName, IO.Path.DirectorySeparatorChar)
            If i = 0 Then Exit Do
        Loop
        FolderName = Left(FileName, k)
        Devide_FileName = Right(FileName, Len(FileName) - k)
    End Function


    '************************************************************************************
    '名称；SaveData
    '機能；図形データの保存
    '** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** **
    '引数；なし
    '関数値；保存を行ったかどうか
    '************************************************************************************
    Public SaveCheck As Boolean = True
    ''' <summary>
    ''' This returns True only on Yes, and Dialog2.Show is modeless, so it returns before any saving
    ''' happens. With SaveCheck True, or on Cancel, it returns False and does nothing. On No it
    ''' closes Form1 with DialogResult.OK.
    ''' </summary>
    Public Function SaveData() As Boolean
        Dim Ans As MsgBoxResult
        SaveData = False

        If SaveCheck = True Then
        Else
            Ans = MsgBox(" 現在の図形を保存しますか ?", MsgBoxStyle.YesNoCancel, "データの保存")
            If Ans = MsgBoxResult.Yes Then
                Dialog2.Show()
                SaveData = True
                Exit Function

            ElseIf Ans = MsgBoxResult.No Then
                Form1.DialogResult = DialogResult.OK
                Form1.Close()
            End If
        End If
    End Function

    '************************************************************************************
    '名称；SetSaveDialog
    '機能；保存ダイアログを設定し、図形データを保存するフォルダーのファイル名を一覧にする
    '** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** **
    '引数；なし
    '関数値；「:」で区切られたファイル名（SameNameIn に渡す形）
    '************************************************************************************
    Public Function SetSaveDialog() As String
        Dim strFileName As String = ""
        Dialog2.Left = DlogLeft
        Dialog2.Top = DlogTop
        Dim strlines As String = ""
        Dialog2.ListBox1.Items.Clear()
        Dialog2.Text = " [保存]　保存するファイル名を設定してください。"
        ' Every .txt name goes into the returned list, each preceded by ':', as in
        ' ":a.txt:Z-b.txt". Only Z-/z- names are shown in ListBox1.
        For Each strlines In My.Computer.FileSystem.GetFiles(MyFolder_Val)
            If Right(strlines, 4) = ".txt" Then
                Dim fname As String = Devide_FileName(strlines, MyFolder_Val)
                strFileName &= ":" & fname
                If Left(fname, 2) = "Z-" Or Left(fname, 2) = "z-" Then
                    Dialog2.ListBox1.Items.Add(fname)
                End If
            End If
        Next
        Dialog2.TextBox1.Text = ".txt"
        SetSaveDialog = strFileName
    End Function

    '************************************************************************************
    '名称；MakeDataName
    '機能；モデル図形データファイル名から ベースアンドデータファイル名を作成
    '** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** **
    '引数；モデル図形データファイル名
    '関数値；ベースアンドデータファイル名
    '************************************************************************************
    Public Function MakeDataName(ByVal DataFileName As String) As String
        'モデル図形データファイル名から ベースアンドデータファイル名を作成
        MakeDataName = Right(DataFileName, Len(DataFileName) - 2)
    End Function

    '************************************************************************************
    '名称；SameNameIn
    '機能；「:」で区切られた文字列中に　一致する文字列があるか
    '** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** **
    '引数；「:」で区切られた文字列　比較する文字列
    '関数値；あるなし
    '************************************************************************************
    Public Function SameNameIn(ByVal FileNames As String, ByVal FileName As String) As Boolean
        Dim i As Integer
        SameNameIn = False
        ' Entries are compared from the right. For ":a.txt:b.txt" and "a.txt", i = 7 gives "b.txt"
        ' and the string is cut to ":a.txt", then i = 1 matches. Text before the first ':' is
        ' never compared, and an empty list returns False.
        i = InStrRev(FileNames, ":")

        Do Until i = 0
            If Right(FileNames, Len(FileNames) - i) = FileName Then
                SameNameIn = True
                Exit Do
            End If
            FileNames = Left(FileNames, i - 1)
            i = InStrRev(FileNames, ":")
        Loop
    End Function


    '************************************************************************************
    '名称；CutDuplications
    '機能；図形データファイル中の　同一図形命令を取り除く
    '** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** **
    '引数；厘図形データファイル中の　図形データ
    '関数値；後処理されたファイル中の　図形データ
    '************************************************************************************
    Public Function CutDuplications(ByVal Data As String) As String
        Dim strData1 As String
        Dim strData2 As String
        Dim strdata3 As String
        Dim i As Integer
        Dim strKIO As String
        Dim l As Integer
        Dim k As Integer
        Dim m As Integer
        Dim j As Integer
        Dim n As Integer
        Dim dataLine As String = ""
        Do Until Data = ""

            ' Records are taken from the end. Each is a '[' code followed by its '(' groups,
            ' running up to the next record.
            i = InStrRev(Data, "[")             ';KIO 図形を表す符号
            If i = 0 Then Exit Do
            l = InStr(i, Data, "(")
            strKIO = Mid(Data, i, l - i)        ';KIO
            strData1 = Right(Data, Len(Data) - l + 1)  ';行の残り部分
            ' j marks the end of the first group: for "(1)(2)", j = 3 and strdata3 becomes
            ' "(2)(1)". A record with fewer than two '(' makes j negative, and Left then raises an
            ' error.
            j = InStr(2, strData1, "(") - 1
            strdata3 = Right(strData1, Len(strData1) - j) + Left(strData1, j)

            Data = Left(Data, i - 1)
            n = Len(Data)

            ' Earlier records are scanned right to left, with n as the last character of the
            ' current candidate. A candidate whose groups match in either order is cut out
            ' whatever its code. For "[A(1)(2)[B(2)(1)[A(1)(2)", only the final "[A(1)(2)"
            ' survives.
            k = InStrRev(Data, "[")
            Do Until k = 0
                m = InStr(k, Data, "(")
                strData2 = Mid(Data, m, n - m + 1)
                If strData1 = strData2 Then
                    Data = Left(Data, k - 1) + Right(Data, Len(Data) - n)
                ElseIf strdata3 = strData2 Then
                    Data = Left(Data, k - 1) + Right(Data, Len(Data) - n)
                End If
                If k = 1 Then Exit Do
                n = k - 1
                k = InStrRev(Data, "[", n)
            Loop

            ' Prepending keeps the surviving records in their original order. Text before the
            ' first '[' is dropped when the outer loop exits.
            dataLine = strKIO + strData1 + dataLine
        Loop
        CutDuplications = dataLine
    End Function

    '************************************************************************************
    '名称；EraseSpace
    '機能；図形データから　スペースを取り去る
    '** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** ** **
    '引数；外部に公開する　図形データ（スペースを含む）
    '関数値；プログラムが使用する図形データ（スペースを含まない）
    '************************************************************************************
    Public Function EraseSpace(ByVal Data As String) As String
        Dim c As Integer

        ' Walking backward keeps the positions still to be checked valid after each deletion. Only
        ' the plain space character is removed.
        For c = Len(Data) To 1 Step -1
            If Mid(Data, c, 1) = " " Then
                Data = Left(Data, c - 1) & Right(Data, Len(Data) - c)
            End If
        Next
        EraseSpace = Data
    End Function

End Module
