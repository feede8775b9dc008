' Lets the user load two project files, A and B, list the projects in each, and edit record rows
' in DataGridView1 with insert, delete, move, paste and find-and-replace commands. Loading runs
' through Button1 or Button2: each sets a load flag, sourcelist and ReadFileMode, reads the chosen
' file, then calls プロジェクト種類, which groups the loaded records by project and date into arrays for
' that file. Those arrays fill ListBox1 or ListBox2. ReadFileMode is shared form state, so it must
' be set before プロジェクト種類 runs because it picks whether the A or B arrays are built. The list last
' used is marked by an orange frame drawn straight onto the form.
Imports System.IO
Imports Microsoft.Win32
Imports System.Text.Encoding

Partial Public Class WP3PJFileEdit
    Inherits System.Windows.Forms.Form

    Private Sub WP3DataFileEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Any failure below, such as a missing registry key leaving tmpkey as Nothing, jumps to
        ' err_Load. There the load flags, lists, labels and grid are reset and the default 1028 x
        ' 700 size is applied.
        On Error GoTo err_Load

        Dim regkey As RegistryKey = Registry.CurrentUser
        Dim tmpkey As RegistryKey
        tmpkey = regkey.OpenSubKey(RegistryKeyName())
        WP3DataPF = tmpkey.GetValue("WP3ProjectData")
        WP3MemotyoFile = tmpkey.GetValue("WP3MemotyoFile")
        WP3dataBackUpFolder = tmpkey.GetValue("WP3BackupFolder")
        WP3StartImage = tmpkey.GetValue("StartImage")
        Dim fX As Integer
        Dim fY As Integer
        Dim Fw As Integer
        Dim Fh As Integer
        ' A missing value comes back as Nothing and converts to 0, so an unsaved position puts the
        ' form at 0,0.
        fX = tmpkey.GetValue("FEditX")
        fY = tmpkey.GetValue("FEditY")
        Fw = tmpkey.GetValue("FEditWidth")
        ' A zero width or height means no size was stored, so the defaults of 1028 and 700 are
        ' used.
        If Fw = 0 Then Fw = 1028
        Fh = tmpkey.GetValue("FEditHeight")
        If Fh = 0 Then Fh = 700

        ' Every value is read before the key is closed; the form is placed and sized only after
        ' that.
        tmpkey.Close()

        SetDesktopLocation(fX, fY)
        Me.Width = Fw
        Me.Height = Fh
        Exit Sub

err_Load:
        読込fromA = False
        読込fromB = False
        ' Clearing every list, label and the grid leaves the form as if no file had been loaded.
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        ListBox3.Items.Clear()
        ListBox4.Items.Clear()
        Label5.Text = ""
        Label6.Text = ""
        Label11.Text = ""

        DataGridView1.Rows.Clear()

        Me.Width = 1028
        Me.Height = 700

    End Sub

    Private Sub 既存データファイルの読込ToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles 既存データファイルの読込ToolStripMenuItem.Click
        ' Shows the panel that holds the A and B load buttons; Button1, Button2 and Button3 each
        ' hide it again.
        Panel1.Visible = True

    End Sub


    Private Sub データ置換ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles データ置換ToolStripMenuItem1.Click
        データ置換設定()
    End Sub


    Private Sub 行追加_Click(sender As Object, e As EventArgs) Handles 行追加.Click
        ' Runs only in whole-row selection. It inserts EndRow - StartRow + 1 blank rows at the
        ' current row's index, so they stack above it. For example, StartRow 2 and EndRow 4 insert
        ' three rows.
        If DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect Then
            Dim i As Integer
            For i = StartRow To EndRow
                DataGridView1.Rows.Insert(DataGridView1.CurrentRow.Index)
            Next
        End If
    End Sub
    Private Sub 行削除_Click(sender As Object, e As EventArgs) Handles 行削除.Click
        If DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect Then
            Dim i As Integer
            ' Rows are removed from the bottom up so that removing one does not shift the indices
            ' of the rows still to be removed.
            For i = EndRow To StartRow Step -1
                DataGridView1.Rows.RemoveAt(i)
            Next
        End If
    End Sub

    Private Sub 範囲移動_Click(sender As Object, e As EventArgs) Handles 範囲移動.Click
        If DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect Then
            ' The selected rows go to the clipboard as 範囲コピー puts them there, then are removed.
            範囲コピー_Click(sender, e)

            Dim i As Integer
            ' The bottom-up order keeps StartRow..EndRow pointing at the same rows while they are
            ' being removed.
            For i = EndRow To StartRow Step -1
                DataGridView1.Rows.RemoveAt(i)
            Next
            'Dataデリート処理

        End If

    End Sub

    Private Sub 範囲貼付_Click(sender As Object, e As EventArgs) Handles 範囲貼付.Click
        If DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect Then
            Dim RowCount As Integer
            '現在選択されているセルの位置を返す
            RowCount = DataGridView1.CurrentCell.RowIndex

            'クリップボードのデータを取得する
            Dim dataStr As String = Clipboard.GetText()
            'データがない時は、終了
            If dataStr = Nothing OrElse dataStr.Length = 0 Then
                Exit Sub

            End If

            ' RowCnt counts the CRLF breaks plus one. The loop trims the text just past each CR
            ' until no CRLF is left, so text with no line break is one row.
            Dim RowCnt As Integer
            RowCnt = 1
            Dim MoziData As String

            MoziData = dataStr

            Do Until InStr(MoziData, vbCrLf) = 0

                If InStr(MoziData, vbCrLf) > 0 Then
                    RowCnt = RowCnt + 1
                    MoziData = Mid(MoziData, InStr(MoziData, vbCr) + 1)
                End If
            Loop

            '行ごとに取り出す
            Dim arrStr() = Split(dataStr, vbCrLf)

            ' Missing rows are appended so the pasted block fits. For example,
            ' "a<TAB>b<CRLF>c<TAB>d" pasted at row 5 of a 6-row grid gives RowCnt 2, adds one row,
            ' and fills cells (0,5)=a, (1,5)=b, (0,6)=c, (1,6)=d.
            If RowCount + RowCnt > DataGridView1.Rows.Count Then
                DataGridView1.Rows.Add(RowCount + RowCnt - DataGridView1.Rows.Count)
            End If

            Dim i As Integer
            For i = 0 To RowCnt - 1

                Dim j As Integer
                ' Each line is split on tabs and written from column 0 of the target row, whatever
                ' column the current cell is in.
                Dim arrData() = arrStr(i).Split(CChar(vbTab))
                Dim tmpStrData As String
                For j = 0 To UBound(arrData)
                    tmpStrData = arrData(j)

                    DataGridView1.Item(j, RowCount + i).Value = tmpStrData
                Next

            Next

        End If

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' Opens WorkPlan3Help.chm from the program folder through the shell, so the system's
        ' handler for .chm files displays it.
        Dim pInfo As ProcessStartInfo
        pInfo = Process1.StartInfo
        pInfo.UseShellExecute = True
        pInfo.FileName = Application.StartupPath & "\WorkPlan3Help.chm"
        pInfo.WindowStyle = ProcessWindowStyle.Normal
        'クラッシュ検出を利用
        Process1.EnableRaisingEvents = True
        'プロセス開始
        Process1.Start()


    End Sub

    Private Sub 既存データファイルの読込ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 既存データファイルの読込ToolStripMenuItem.Click
        Panel1.Visible = True
    End Sub

    Private Sub GoWorkCheckToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GoWorkCheckToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub 新規作成データファイル登録ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 新規作成データファイル登録ToolStripMenuItem.Click
        '**********************************************
        'WPデータ　各プロジェクトファイルデータにプロジェクトデータを記録する
        '**********************************************

        If DataGridView1.Rows.Count = 0 Then
            Exit Sub
        End If

        ' The Yes/No answer is stored in TukigotoMemoHikitugi before 作成データ記録 runs.
        Dim mResult As MsgBoxResult = MsgBox("月ごとメモデータを引継ぎますか", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        If mResult = vbYes Then
            TukigotoMemoHikitugi = True
        Else
            TukigotoMemoHikitugi = False
        End If

        FileCreateCansel = False
        ' Panel3 is shown, with focus on RadioButton1, only when both an A and a B file have been
        ' loaded.
        If 読込fromA = True AndAlso 読込fromB = True Then
            Panel3.Visible = True
            RadioButton1.Focus()

        End If
        作成データ記録()

        If TmpCurrentDataPF <> Nothing Then

        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        読込fromA = True
        Panel1.Visible = False

        'ダイアログボックスのタイトル
        OpenFileDialog1.Title = "A-プロジェクトファイルの読込 　 読み込むプロジェクトファイルを指定してください。"
        '初期表示するフォルダを指定
        OpenFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(WP3DataPF)
        'ファイルフィルタの指定
        OpenFileDialog1.Filter = "WP3プロジェクトファイル|*.wp3p"
        '初期表示するファイル名の指定（必要に応じて）
        OpenFileDialog1.FileName = ""

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        'ListBox1 選択プロジェクトリスト化
        sourcelist = "List1"
        ' ReadFileMode must be "Aread" before プロジェクト種類 is called, or that routine would build the
        ' B arrays instead.
        ReadFileMode = "Aread"
        AWP3DataPF = OpenFileDialog1.FileName

        'WP3ファイル　レコードデータ読込
        DataInputToA()
        ' If the reader flagged the file as empty, the label is cleared and the flag is reset so
        ' the next load starts fresh.
        If AFileDatanasi = True Then
            Label5.Text = ""
            AFileDatanasi = False
            Exit Sub
        End If
        プロジェクト種類()

        Dim i As Integer
        ' Entries are 1-based up to APjsu. Each entry shows date and type, with the group index
        ' added after 100 spaces so it sits far to the right of the visible text.
        For i = 1 To APjsu
            ListBox1.Items.Add(APjZissibi(i) & "  " & APjSyurui(i) & Space(100) & CStr(i))

        Next

        Dim AgraphicsObj As Graphics = Me.CreateGraphics()
        Dim AmyPen As New Pen(Color.DarkOrange)
        AmyPen.Width = 5.0F
        'Graphicsオブジェクトを描画する
        AgraphicsObj.Clear(Me.BackColor)

        AgraphicsObj.DrawRectangle(AmyPen, ListBox1.Left - 2, ListBox1.Top - 2, ListBox1.Width + 2, ListBox1.Height + 2)

        'リソースを解放する
        AgraphicsObj.Dispose()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        読込fromB = True
        Panel1.Visible = False
        '<< プロジェクトファイルを開く  Bファイル >>
        OpenFileDialog1.Title = "B-プロジェクトファイルの読込 　 読み込むプロジェクトファイルを指定してください。"
        '初期表示するフォルダを指定
        OpenFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(WP3DataPF)
        'ファイルフィルタの指定
        OpenFileDialog1.Filter = "WP3プロジェクトファイル|*.wp3p"
        '初期表示するファイル名の指定（必要に応じて）
        OpenFileDialog1.FileName = ""

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        'ListBox2 選択プロジェクトリスト化
        sourcelist = "List2"
        ReadFileMode = "Bread"
        BWP3DataPF = OpenFileDialog1.FileName
        'WP3ファイル　レコードデータ読込

        DataInputToB()
        If BFileDatanasi = True Then
            Label6.Text = ""
            BFileDatanasi = False
            Exit Sub
        End If

        'プロジェクト種別配列　データ読込後
        プロジェクト種類()

        Dim i As Integer
        For i = 1 To BPjsu
            ListBox2.Items.Add(BPjZissibi(i) & "  " & BPjSyurui(i) & Space(100) & CStr(i))
        Next

        Dim BgraphicsObj As Graphics = Me.CreateGraphics()

        Dim BmyPen As New Pen(Color.DarkOrange)
        BmyPen.Width = 5.0F
        'Graphicsオブジェクトを描画する
        '背景色で消してしまう
        BgraphicsObj.Clear(Me.BackColor)

        BgraphicsObj.DrawRectangle(BmyPen, ListBox2.Left - 2, ListBox2.Top - 2, ListBox2.Width + 2, ListBox2.Height + 2)

        'リソースを解放する
        BgraphicsObj.Dispose()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Panel1.Visible = False

        Dim graphicsObj As Graphics = Me.CreateGraphics()
        Dim myPen As New Pen(Color.DarkOrange)
        myPen.Width = 5.0F
        'Graphicsオブジェクトを描画する
        '背景色で消してしまう
        graphicsObj.Clear(Me.BackColor)

        ' Redraws the frame around the list named in sourcelist; any other value leaves only the
        ' cleared surface.
        If sourcelist = "List1" Then
            graphicsObj.DrawRectangle(myPen, ListBox1.Left - 2, ListBox1.Top - 2, ListBox1.Width + 1, ListBox1.Height + 1)
        ElseIf sourcelist = "List2" Then
            graphicsObj.DrawRectangle(myPen, ListBox2.Left - 2, ListBox2.Top - 2, ListBox2.Width + 2, ListBox2.Height + 2)
        ElseIf sourcelist = "List3" Then
            graphicsObj.DrawRectangle(myPen, ListBox3.Left - 2, ListBox3.Top - 2, ListBox3.Width + 2, ListBox3.Height + 2)
        ElseIf sourcelist = "List4" Then
            graphicsObj.DrawRectangle(myPen, ListBox4.Left - 2, ListBox4.Top - 2, ListBox4.Width + 2, ListBox4.Height + 2)
        End If

        'リソースを解放する
        graphicsObj.Dispose()


    End Sub

    ''' <summary>
    ''' Replaces ComboBox1.Text with ComboBox2.Text in every cell of the selected block. For
    ''' example, corners at row 5 column 3 and row 2 column 1 cover rows 2 to 5 and columns 1 to 3.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' StartRow and EndRow come from the last and first entries of SelectedCells (the corners of
        ' the selection, in either order: Mono lists the cells in the order they were selected).
        ' They are kept in fields that the row insert, delete and move commands also use.
        StartRow = Math.Min(DataGridView1.SelectedCells.Item(DataGridView1.SelectedCells.Count - 1).RowIndex, DataGridView1.SelectedCells.Item(0).RowIndex)
        EndRow = Math.Max(DataGridView1.SelectedCells.Item(DataGridView1.SelectedCells.Count - 1).RowIndex, DataGridView1.SelectedCells.Item(0).RowIndex)
        Dim StartCol As Integer
        Dim EndCol As Integer
        '範囲内文字検索置換
        StartCol = Math.Min(DataGridView1.SelectedCells.Item(DataGridView1.SelectedCells.Count - 1).ColumnIndex, DataGridView1.SelectedCells.Item(0).ColumnIndex)
        EndCol = Math.Max(DataGridView1.SelectedCells.Item(DataGridView1.SelectedCells.Count - 1).ColumnIndex, DataGridView1.SelectedCells.Item(0).ColumnIndex)

        ' In whole-row selection the column range is fixed at 0 to 6 instead of using the selected
        ' cells' columns.
        If DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect Then
            StartCol = 0
            EndCol = 6
        End If

        Dim i As Integer
        Dim j As Integer
        For i = StartRow To EndRow
            For j = StartCol To EndCol
                ' Only cells containing the search text are rewritten; Replace changes every
                ' occurrence in that cell.
                If InStr(DataGridView1.Item(j, i).Value, ComboBox1.Text) > 0 Then
                    DataGridView1.Item(j, i).Value = Replace(DataGridView1.Item(j, i).Value, ComboBox1.Text, ComboBox2.Text)
                End If
            Next
        Next

        Panel2.Visible = False

    End Sub


    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        'データ置換パネル消去
        Panel2.Visible = False

    End Sub

    Private Sub プロジェクト種類()

        Dim iKari As Integer
        Dim iZensu As Integer = 0
        ListBox5.Items.Clear()


        If ReadFileMode = "Aread" Then
            iZensu = Azenwpdatasu

        Else
            iZensu = Bzenwpdatasu
        End If

        If ReadFileMode = "Aread" Then
            Dim i As Integer
            For i = 1 To iZensu
                ' ListBox5 is a scratch list. Each item is date & project & index, with the index
                ' formatted to four digits, such as 7 becoming "0007", so Right(...,4) can read it
                ' back. Indices above 9999 would not read back whole.
                ListBox5.Items.Add(Awp3Zissibi(i) & Awp3Project(i) & i.ToString("000#"))
            Next

            '種類
            APjsu = 0
            ' With no records, the loop does nothing, APjsu stays 0, and the arrays keep only
            ' slots 0 and 1.
            ReDim APjSyurui(1)
            ReDim APjZissibi(1)
            Dim i2 As Integer

            For i2 = 0 To ListBox5.Items.Count - 1
                iKari = Microsoft.VisualBasic.Right(ListBox5.Items(i2), 4)

                ' A new group starts when an item's project or date differs from the previous
                ' group. So only neighbouring items in ListBox5 order are merged, and groups are
                ' numbered from 1, with slot 0 unused.
                If i2 = 0 Then
                    APjsu = 1
                    APjSyurui(1) = Awp3Project(iKari)
                    APjZissibi(1) = Awp3Zissibi(iKari)

                ElseIf Awp3Project(iKari) <> APjSyurui(APjsu) Or Awp3Zissibi(iKari) <> APjZissibi(APjsu) Then
                    APjsu = APjsu + 1
                    ReDim Preserve APjSyurui(APjsu)
                    ReDim Preserve APjZissibi(APjsu)

                    APjSyurui(APjsu) = Awp3Project(iKari)
                    APjZissibi(APjsu) = Awp3Zissibi(iKari)
                End If
            Next

        Else

            Dim i As Integer
            For i = 1 To iZensu
                ListBox5.Items.Add(Bwp3Zissibi(i) & Bwp3Project(i) & i.ToString("000#"))
            Next

            '種類
            BPjsu = 0
            ReDim BPjSyurui(1)
            ReDim BPjZissibi(1)
            Dim i2 As Integer
            For i2 = 0 To ListBox5.Items.Count - 1
                iKari = Microsoft.VisualBasic.Right(ListBox5.Items(i2), 4)

                If i2 = 0 Then
                    BPjsu = 1
                    BPjSyurui(1) = Bwp3Project(iKari)
                    BPjZissibi(1) = Bwp3Zissibi(iKari)
                ElseIf Bwp3Project(iKari) <> BPjSyurui(BPjsu) Or Bwp3Zissibi(iKari) <> BPjZissibi(BPjsu) Then
                    BPjsu = BPjsu + 1
                    ReDim Preserve BPjSyurui(BPjsu)
                    ReDim Preserve BPjZissibi(BPjsu)

                    BPjSyurui(BPjsu) = Bwp3Project(iKari)
                    BPjZissibi(BPjsu) = Bwp3Zissibi(iKari)
                End If
            Next

        End If

        '仕分けデータ
        Dim bMaxRec As Integer = 0
        Dim bdcount As Integer = 0
        ListBox5.Items.Clear()

        If ReadFileMode = "Aread" Then
            ' The record count goes in the last dimension because ReDim Preserve can only grow the
            ' last dimension of an array. It grows to the largest group seen so far.
            ReDim APjSiwakeData(APjsu, bMaxRec)
            ReDim APjSiwakeDatasu(APjsu)

            Dim iCount As Integer
            Dim i As Integer
            For i = 1 To APjsu
                bdcount = 0
                For iCount = 1 To iZensu

                    ' Every record matching the group's project and date is collected, even ones
                    ' that were not next to each other in ListBox5. For example, records 1 and 2
                    ' as (d1,P) and 3 as (d2,Q) give APjSiwakeData(1,1)=1, (1,2)=2,
                    ' APjSiwakeDatasu(1)=2, APjSiwakeData(2,1)=3.
                    If APjSyurui(i) = Awp3Project(iCount) And APjZissibi(i) = Awp3Zissibi(iCount) Then

                        bdcount = bdcount + 1
                        If bdcount > bMaxRec Then
                            bMaxRec = bdcount
                            ReDim Preserve APjSiwakeData(APjsu, bdcount)
                        End If
                        APjSiwakeData(i, bdcount) = iCount
                        ListBox5.Items.Add(Awp3Sagyoyoteibi(iCount) & iCount.ToString("000#"))
                    End If
                Next

                ' APjSiwakeDatasu(i) holds how many slots of row i in APjSiwakeData are filled;
                ' the columns beyond that are unused.
                APjSiwakeDatasu(i) = bdcount
                ListBox5.Items.Clear()
            Next


        Else
            ' This is the B-file version of the same grouping, writing BPjSiwakeData and
            ' BPjSiwakeDatasu.
            ReDim BPjSiwakeData(BPjsu, bMaxRec)
            ReDim BPjSiwakeDatasu(BPjsu)

            Dim iCount As Integer
            Dim i As Integer
            For i = 1 To BPjsu
                bdcount = 0
                For iCount = 1 To iZensu

                    If BPjSyurui(i) = Bwp3Project(iCount) And BPjZissibi(i) = Bwp3Zissibi(iCount) Then
                        bdcount = bdcount + 1
                        If bdcount > bMaxRec Then
                            bMaxRec = bdcount
                            ReDim Preserve BPjSiwakeData(BPjsu, bdcount)
                        End If
                        BPjSiwakeData(i, bdcount) = iCount
                        ListBox5.Items.Add(Bwp3Sagyoyoteibi(iCount) & iCount.ToString("000#"))
                    End If
                Next
                BPjSiwakeDatasu(i) = bdcount
                ListBox5.Items.Clear()
            Next

        End If


    End Sub

    Private Sub ListBox1_MouseUp(sender As Object, e As MouseEventArgs) Handles ListBox1.MouseUp
        SagyoToListBox3()
    End Sub

    Private Sub ListBox2_MouseUp(sender As Object, e As MouseEventArgs) Handles ListBox2.MouseUp
        SagyoToListBox4()
    End Sub

    Private Sub ListBox3_MouseUp(sender As Object, e As MouseEventArgs) Handles ListBox3.MouseUp
        ' Choosing in ListBox3 sets ReadFileMode to "Aread", so later steps that read ReadFileMode
        ' treat this list as A-file data.
        sourcelist = "List3"
        ReadFileMode = "Aread"
        Dim graphicsObj3 As Graphics = Me.CreateGraphics()
        Dim myPen As New Pen(Color.DarkOrange)
        myPen.Width = 5.0F
        'Graphicsオブジェクトを描画する
        '背景色で消してしまう
        graphicsObj3.Clear(Me.BackColor)

        graphicsObj3.DrawRectangle(myPen, ListBox3.Left - 2, ListBox3.Top - 2, ListBox3.Width + 2, ListBox3.Height + 2)

        'リソースを解放する
        graphicsObj3.Dispose()

        On Error Resume Next
        ' Items starting with "----" hide Button4. Any other item shows Button4 at the list's
        ' top-right corner.
        If Microsoft.VisualBasic.Left(ListBox3.Items(ListBox3.SelectedIndex), 4) = "----" Then
            Button4.Visible = False

        Else
            Button4.Left = ListBox3.Left + ListBox3.Width - Button4.Width
            Button4.Top = ListBox3.Top
            Button4.Visible = True
        End If


    End Sub
    Private Sub ListBox4_MouseUp(sender As Object, e As MouseEventArgs) Handles ListBox4.MouseUp
        ' Choosing in ListBox4 sets ReadFileMode to "Bread", tying later steps to the B file.
        sourcelist = "List4"
        ReadFileMode = "Bread"
        Dim graphicsObj4 As Graphics = Me.CreateGraphics()
        Dim myPen As New Pen(Color.DarkOrange)
        myPen.Width = 5.0F
        'Graphicsオブジェクトを描画する
        '背景色で消してしまう
        graphicsObj4.Clear(Me.BackColor)

        graphicsObj4.DrawRectangle(myPen, ListBox4.Left - 2, ListBox4.Top - 2, ListBox4.Width + 2, ListBox4.Height + 2)

        'リソースを解放する
        graphicsObj4.Dispose()

        On Error Resume Next
        ' As with ListBox3, "----" items hide Button4 and any other item places it at this list's
        ' top-right corner.
        If Microsoft.VisualBasic.Left(ListBox4.Items(ListBox4.SelectedIndex), 4) = "----" Then
            Button4.Visible = False

        Else
            Button4.Left = ListBox4.Left + ListBox4.Width - Button4.Width
            Button4.Top = ListBox4.Top
            Button4.Visible = True
        End If


    End Sub


End Class
