' Builds the task lists in ListBox3 and ListBox4 from the projects selected in ListBox1 and
' ListBox2, using the A- and B-side arrays that map each project code to the positions of its
' tasks. Each builder also records which side is active in the form fields sourcelist and
' ReadFileMode, frames the source list and places Button4 beside it. Two helpers use ListBox5 as
' scratch space over DataGridView1. One collapses runs of equal date and project name, and the
' other counts distinct group names. Releasing a key in a source list triggers its rebuild.
Partial Public Class WP3PJFileEdit
    Inherits System.Windows.Forms.Form

    Private Sub SagyoToListBox3()


        ListBox3.Items.Clear()
        sourcelist = "List1"
        ReadFileMode = "Aread"

        Dim sansyousyori_pjcord As Integer = 0 '参照処理時のプロジェクトコード退避用

        For aa As Integer = 0 To ListBox1.Items.Count - 1
            ' Each ListBox1 item must end in a four-digit project code, which is converted
            ' implicitly to Integer.
            Dim pjcordorg As Integer = Microsoft.VisualBasic.Right(ListBox1.Items(aa), 4)   '番号を取り出し
            ' And, not AndAlso, so APjZissibi is indexed even for unselected items.
            If ListBox1.GetSelected(aa) = True And APjZissibi(pjcordorg) <> Nothing Then     '＊＊＊コード番号実施日空白なら処理を飛ばす！
                For bb As Integer = 1 To APjSiwakeDatasu(pjcordorg) '対象プロジェクトの全作業の数だけ繰り返す
                    sansyousyori_pjcord = APjSiwakeData(pjcordorg, bb)
                    ' Tasks with an empty date or one containing "*" are left out.
                    If Awp3Zissibi(sansyousyori_pjcord) <> Nothing And InStr(Awp3Zissibi(sansyousyori_pjcord), "*") = 0 Then
                        ' The task's index is padded with 100 spaces and appended, so it stays in
                        ' the item text but far to the right.
                        ListBox3.Items.Add(Awp3Sagyoyoteibi(sansyousyori_pjcord) + "  " + Awp3Sagyo(sansyousyori_pjcord) +
                                           Space(100) + CStr(sansyousyori_pjcord))
                    End If
                Next
                ' A separator follows every selected project, even one that added no tasks.
                ListBox3.Items.Add("------------------------------------------------------")  '区分線
            End If
        Next

        ' Drops the trailing separator; on an empty list RemoveAt(-1) throws, and the error is
        ' ignored.
        On Error Resume Next
        ListBox3.Items.RemoveAt(ListBox3.Items.Count - 1)
        On Error GoTo 0

        'ListBox3の枠に色を付ける
        Dim g As Graphics = Me.CreateGraphics()
        Dim myPen As New Pen(Color.DarkOrange)
        myPen.Width = 5
        ' Clearing the form surface erases any frame drawn earlier around the other list. The
        ' drawing is not kept, so a repaint removes it.
        g.Clear(Me.BackColor)
        g.DrawRectangle(myPen, ListBox1.Left - 2, ListBox1.Top - 2, ListBox1.Width + 2, ListBox1.Height + 2)
        g.Dispose()
        myPen.Dispose()

        'その他作業区分更新ボタンを配置
        Button4.Left = ListBox1.Left + ListBox1.Width - Button4.Width
        Button4.Top = ListBox1.Top
        If ListBox3.Items.Count > 0 Then Button4.Visible = True
    End Sub
    Private Sub SagyoToListBox4()
        'Bリストに作業明細をセット
        ListBox4.Items.Clear()
        sourcelist = "List2"
        ReadFileMode = "Bread"
        Dim sansyousyori_pjcord As Integer = 0                               '参照処理時のプロジェクトコード退避用
        For aa As Integer = 0 To ListBox2.Items.Count - 1                       'リストボックスにセットされている数だけ繰り返し
            ' Mirrors SagyoToListBox3 with the B-side arrays.
            Dim pjcordorg As Integer = Microsoft.VisualBasic.Right(ListBox2.Items(aa), 4)
            If ListBox2.GetSelected(aa) = True And BPjZissibi(pjcordorg) <> Nothing Then        '＊＊＊選択されていて、かつコード番号実施日空白なら処理を飛ばす！
                For bb As Integer = 1 To BPjSiwakeDatasu(pjcordorg)
                    sansyousyori_pjcord = BPjSiwakeData(pjcordorg, bb)  '仕分け済み作業情報読み込み位置を取得
                    If Bwp3Zissibi(sansyousyori_pjcord) <> Nothing And InStr(Bwp3Zissibi(sansyousyori_pjcord), "*") = 0 Then
                        ListBox4.Items.Add(Bwp3Sagyoyoteibi(sansyousyori_pjcord) + "  " + Bwp3Sagyo(sansyousyori_pjcord) +
                                           Space(100) + CStr(sansyousyori_pjcord))
                    End If
                Next
                ListBox4.Items.Add("------------------------------------------------------")  '区分線
            End If
        Next

        On Error Resume Next
        ListBox4.Items.RemoveAt(ListBox4.Items.Count - 1)
        On Error GoTo 0
        'ListBox4の枠に色を付ける
        Dim g As Graphics = Me.CreateGraphics()
        Dim myPen As New Pen(Color.DarkOrange)
        myPen.Width = 5
        g.Clear(Me.BackColor)
        g.DrawRectangle(myPen, ListBox2.Left - 2, ListBox2.Top - 2, ListBox2.Width + 2, ListBox2.Height + 2)
        g.Dispose()
        myPen.Dispose()

        'その他作業区分更新ボタンを配置
        Button4.Left = ListBox2.Left + ListBox2.Width - Button4.Width
        Button4.Top = ListBox2.Top
        If ListBox4.Items.Count > 0 Then Button4.Visible = True
    End Sub
    ''' <summary>
    ''' Fills the 1-based arrays ABPjZissibi and ABPjSyurui, counted by ABPjsu. Only adjacent equal
    ''' rows merge, so rows (D1,X),(D1,X),(D2,X),(D1,X) give 3 entries. An empty grid leaves ABPjsu
    ''' at 0.
    ''' </summary>
    Private Sub 最終PJ種類選別()

        ListBox5.Items.Clear()
        For aa As Integer = 0 To DataGridView1.Rows.Count - 1       'まず、リストボックス５にデータグリッドの項目を貼り付け
            ListBox5.Items.Add(DataGridView1.Item("実施日", aa).Value & DataGridView1.Item("プロジェクト名", aa).Value)
        Next

        ABPjsu = 0
        ReDim ABPjSyurui(1)                             '件数分配列準備
        ReDim ABPjZissibi(1)                             '件数分配列準備
        For aa As Integer = 0 To ListBox5.Items.Count - 1                 '見積もりリストボックスにセットされている数だけ繰り返し
            If aa = 0 Then
                ' The first 10 characters are taken as the date and the rest, from character 11,
                ' as the project name.
                ABPjZissibi(1) = Microsoft.VisualBasic.Left(ListBox5.Items(aa), 10)       '実施日
                ABPjSyurui(1) = Microsoft.VisualBasic.Mid(ListBox5.Items(aa), 11)     'プロジェクト種類
                ABPjsu = 1
            Else
                If ABPjZissibi(ABPjsu) <> (Microsoft.VisualBasic.Left(ListBox5.Items(aa), 10)) Or ABPjSyurui(ABPjsu) <> Microsoft.VisualBasic.Mid(ListBox5.Items(aa), 11) Then
                    ABPjsu += 1 '件数カウントアップ
                    ReDim Preserve ABPjZissibi(ABPjsu)       '実施日
                    ReDim Preserve ABPjSyurui(ABPjsu)     'プロジェクト種類
                    ABPjZissibi(ABPjsu) = (Microsoft.VisualBasic.Left(ListBox5.Items(aa), 10))       '実施日
                    ABPjSyurui(ABPjsu) = Microsoft.VisualBasic.Mid(ListBox5.Items(aa), 11)     'プロジェクト種類
                End If
            End If
        Next
        ' ListBox5 is only scratch, so it is emptied again.
        ListBox5.Items.Clear()
    End Sub
    ''' <summary>
    ''' Lists distinct group names in first-seen order and stores the count in TmpGroupsu. Groups A,
    ''' B, A, C give 3. ListBox5 is left filled.
    ''' </summary>
    Public Function GetGroupsu()
        'ListBox5にプロジェクトグループを展開
        ListBox5.Items.Clear()
        ' Row 0 is read unconditionally, so the grid needs at least one row. An added row's empty
        ' group cell (Nothing, which a list refuses) counts as the group "".
        ListBox5.Items.Add(DataGridView1.Item("グループ名", 0).Value & "")
        For aa As Integer = 1 To DataGridView1.Rows.Count - 1
            If ListBox5.Items.IndexOf(DataGridView1.Item("グループ名", aa).Value & "") = -1 Then
                ListBox5.Items.Add(DataGridView1.Item("グループ名", aa).Value & "")
            End If
        Next
        TmpGroupsu = ListBox5.Items.Count
        GetGroupsu = TmpGroupsu
    End Function

    ''' <summary>
    ''' Rebuilding on key release makes keyboard selection changes refresh ListBox3.
    ''' </summary>
    Private Sub ListBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles ListBox1.KeyUp
        SagyoToListBox3()
    End Sub

    Private Sub ListBox2_KeyUp(sender As Object, e As KeyEventArgs) Handles ListBox2.KeyUp
        SagyoToListBox4()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        データ置換設定()
    End Sub
End Class
