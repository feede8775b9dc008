Imports System.Reflection
Imports Xunit
Imports WorkPlan3
Imports WorkPlan3.WP3bas

''' <summary>WorkCheck (main window) under Mono: rows, keys and starts that went wrong, through its own handlers on the shipped sample (nothing is saved).</summary>
<Collection("WorkCheck")>
Public Class MainWindowFaultsTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Global.WorkPlan3.My.MyProject.Forms.WorkCheck = Nothing
    End Sub

    Private Shared Function Run(name As String, ParamArray args() As Object) As Object
        Return RunOn(W, name, args)
    End Function

    Private Shared Function Protect(c As Control, name As String, arg As Object) As Object
        Return c.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {arg.GetType()}, Nothing).Invoke(c, {arg})
    End Function

    ''' <summary>A key pressed on the control as Mono passes it on: KeyDown (and the control's own handling) unless
    ''' neither PreviewKeyDown nor the control takes it as an input key and Mono uses it as a dialog key (focus).
    ''' Gives the KeyDown's arguments: Mono's list handles the key itself unless they are Handled.</summary>
    Private Shared Function Press(c As Control, k As Keys) As KeyEventArgs
        Dim p As New PreviewKeyDownEventArgs(k)
        Protect(c, "OnPreviewKeyDown", p)
        If p.IsInputKey OrElse Protect(c, "IsInputKey", k) OrElse Not Protect(c, "ProcessDialogKey", k) Then
            Press = New KeyEventArgs(k)
            Protect(c, "OnKeyDown", Press)
        End If
    End Function

    ''' <summary>A first start with no settings key, its questions answered as given, then shown.</summary>
    Private Shared Sub Start(ParamArray answers() As String)
        FirstStartState()
        Using New MsgBoxes(answers)
            W.Show()
            Application.DoEvents()
            Run("WorkCheck_Activated", W, EventArgs.Empty)
        End Using
    End Sub

    ''' <summary>With unsaved changes, the redraw run as the question's box closes (the window enabled again) leaves
    ''' the row chosen for Data復活 selected for 削除データ復活, which reads it after the box. (A box answered by MsgBoxes
    ''' closes from a timer inside Mono's own message fetch, which also runs what is posted before the box returns.)</summary>
    <Fact>
    Public Sub 未保存の変更があっても選んだ行を復活する()
        Start("Yes")
        W.DataGridView1.CurrentCell = W.DataGridView1(0, 9)
        Using New MsgBoxes("OK", "Yes")
            Press(W.DataGridView1, Keys.Delete Or Keys.Shift)
        End Using
        Application.DoEvents()
        Run("Button5_Click", Nothing, EventArgs.Empty)
        W.DataGridView1.CurrentCell = W.DataGridView1(0, 1)
        Run("DataGridView1_Click", Nothing, EventArgs.Empty)
        W.Enabled = False : W.Enabled = True
        Assert.Equal(1, W.DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected))
    End Sub

    ''' <summary>Ctrl+Up in the link box, Shift+Down in the group order list and Tab in the grid reach their handlers
    ''' (Ctrl+Up no further: Mono's list would select the neighbour too, and Shift+Delete then remove both).</summary>
    <Fact>
    Public Sub Monoが取るキーも届く()
        Start("Yes")
        W.DataGridView1.CurrentCell = W.DataGridView1(0, 3)
        W.ListBox1.SelectedIndex = 1
        Assert.True(Press(W.ListBox1, Keys.Up Or Keys.Control).Handled)
        Assert.Equal("https://www.example.com/,C:\Work\A社\要件メモ.txt", wp3FileData(5))
        Assert.Equal({0}, W.ListBox1.SelectedIndices.Cast(Of Integer)()) ' the moved link alone, so the next key moves it on
        Press(W.ListBox1, Keys.Down Or Keys.Control)
        Assert.Equal("C:\Work\A社\要件メモ.txt,https://www.example.com/", wp3FileData(5))
        Run("グループ名表示順編集ToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        W.ListBox5.SelectedIndex = 0
        Press(W.ListBox5, Keys.Down Or Keys.Shift)
        Press(W.ListBox5, Keys.Return)
        Assert.Equal({"顧客", "社内", "個人"}, {groupSyurui(1), groupSyurui(2), groupSyurui(3)})
        W.DataGridView1.CurrentCell = W.DataGridView1(0, 0)
        Press(W.DataGridView1, Keys.Tab)
        Assert.Equal(3, W.DataGridView1.CurrentRow.Index)
    End Sub

    ''' <summary>End goes to the last row and Up on from there; Home to the first and Down on from there.</summary>
    <Fact>
    Public Sub 最終行から矢印で移動する()
        Start("Yes")
        Press(W.DataGridView1, Keys.End)
        Application.DoEvents()
        Assert.Equal(9, W.DataGridView1.CurrentRow.Index)
        Press(W.DataGridView1, Keys.Up)
        Assert.Equal(8, W.DataGridView1.CurrentRow.Index)
        Press(W.DataGridView1, Keys.Home)
        Application.DoEvents()
        Press(W.DataGridView1, Keys.Down)
        Assert.Equal(1, W.DataGridView1.CurrentRow.Index)
    End Sub

    ''' <summary>In mode 5, deleting the last row listed leaves an empty list.</summary>
    <Fact>
    Public Sub 削除時保存データの最後の行を削除する()
        Start("Yes")
        Run("Button5_Click", Nothing, EventArgs.Empty)
        W.DataGridView1.CurrentCell = W.DataGridView1(0, 0)
        Using New MsgBoxes("OK")
            Press(W.DataGridView1, Keys.Delete Or Keys.Shift)
        End Using
        Assert.Equal("Kill", WP3DelKill(1))
        Assert.Equal({"Row= 0", "Total= 0"}, {W.Label3.Text, W.Label4.Text})
    End Sub

    ''' <summary>First start, No, then Cancel in the settings: the empty window is enabled again after a message box
    ''' (as after the exit question, which closing it asks since its remarks check finds no data) without an error.</summary>
    <Fact>
    Public Sub データなしの画面でメッセージを閉じる()
        Dim t As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler t.Tick, Sub() If Global.WorkPlan3.My.MyProject.Forms.WP3各種設定.Visible Then Global.WorkPlan3.My.MyProject.Forms.WP3各種設定.Button2.PerformClick()
        GListIndexSelected = Nothing ' no data read yet, as in a new process
        Start("No")
        t.Dispose()
        Assert.Null(WP3DataPF)
        wp3datachange = True
        W.Enabled = False : W.Enabled = True
        Application.DoEvents()
    End Sub

    ''' <summary>A start whose settings key holds no window geometry opens the window at 1035 x 700.</summary>
    <Fact>
    Public Sub 位置の記録がなければ既定の大きさで開く()
        Start("Yes")
        Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegistryKeyName())
            For Each v In {"Check画面Width", "Check画面Height", "Check画面Top", "Check画面Left"} : k.DeleteValue(v) : Next
        End Using
        Run("OpenFirstScreen")
        Assert.Equal(New Size(1035, 700), W.Size)
    End Sub
End Class
