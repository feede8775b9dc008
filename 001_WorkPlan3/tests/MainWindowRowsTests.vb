Imports System.Reflection
Imports Xunit
Imports WorkPlan3
Imports WorkPlan3.WP3bas

''' <summary>
''' WorkCheck's rows after 処理日削除 and 「マーク行を上に表示」 and in a display mode's text colour, and the focus after a date is picked in
''' the input forms' calendar; on the shipped sample, started as at a first start (Yes).
''' </summary>
<Collection("WorkCheck")>
Public Class MainWindowRowsTests
    Implements IDisposable

    Public Sub New()
        FirstStartState()
        Using New MsgBoxes("Yes")
            W.Show()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Global.WorkPlan3.My.MyProject.Forms.Wp3QuickInput = Nothing : Global.WorkPlan3.My.MyProject.Forms.WorkCheck = Nothing
    End Sub

    Private Shared Function Column(name As String) As String()
        Return Enumerable.Range(0, W.DataGridView1.Rows.Count).Select(Function(r) CStr(W.DataGridView1(name, r).Value) & "").ToArray()
    End Function

    ''' <summary>Two clicks on a 処理日 cell, then 処理日削除, clear that cell and leave 実施日 shown.</summary>
    <Fact>
    Public Sub 処理日削除はその処理日を消す()
        Dim click As New DataGridViewCellMouseEventArgs(4, 3, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        RunOn(W, "DataGridView1_CellMouseDown", Nothing, click)
        RunOn(W, "DataGridView1_CellMouseDown", Nothing, click)
        Assert.True(W.GroupBox1.Visible)
        RunOn(W, "Button18_Click", Nothing, EventArgs.Empty)
        Assert.Equal({"2027/01/31", "A社ホームページ改修", "", ""}, {W.DataGridView1(0, 3).Value, W.DataGridView1(1, 3).Value, "" & W.DataGridView1(4, 3).Value, "" & wp3Syoribi(5)})
    End Sub

    ''' <summary>Below the pinned marked row each project shows its date and name once and keeps its project index.</summary>
    <Fact>
    Public Sub マーク行を上にしても下の行はプロジェクトごと()
        RunOn(W, "マーク行を上に表示ToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.Equal({"3", "2", "4", "5", "6", "7", "8", "9", "10", "11"}, Column("dataserialnumber"))
        Assert.Equal({"年末棚卸し", "年末棚卸し", "", "A社ホームページ改修", "", "", "引越し準備", "", "新人研修", ""}, Column("Column2"))
        Assert.Equal({"1", "1", "1", "2", "2", "2", "3", "3", "4", "4"}, Column("PJIndex"))
    End Sub

    ''' <summary>The rows of display mode 2 show that mode's text colour; marked rows keep their black.</summary>
    <Fact>
    Public Sub 表示モードの文字色が行に出る()
        HyoziModeFontColor(2) = Color.Red
        Hyozimode = 2
        W.各HyoziMode毎に表示()
        For Each r As DataGridViewRow In W.DataGridView1.Rows
            Dim marked As Boolean = wp3MarkOnOff(CInt(r.Cells("dataserialnumber").Value))
            Assert.Equal(If(marked, Color.Black, Color.Red), r.Cells(3).InheritedStyle.ForeColor)
        Next
    End Sub

    ''' <summary>A date picked for an empty 作業予定日 lands there and the box keeps the keyboard focus.</summary>
    <Fact>
    Public Sub 日付を選ぶと入力欄にフォーカスが戻る()
        Dim f = Global.WorkPlan3.My.MyProject.Forms.Wp3QuickInput
        f.Text = "Quick Data Input"
        f.Show()
        RunOn(f, "TextBox3_MouseClick", Nothing, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Application.DoEvents()
        ' the calendar dropped down by its arrow, a day clicked, the calendar closed
        Dim t = GetType(DateTimePicker), toggle = t.GetMethod("DropDownButtonClicked", BindingFlags.NonPublic Or BindingFlags.Instance)
        toggle.Invoke(f.DateTimePicker1, Nothing)
        CType(t.GetField("month_calendar", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f.DateTimePicker1), MonthCalendar).SetDate(#3/25/2027#)
        toggle.Invoke(f.DateTimePicker1, Nothing)
        Application.DoEvents()
        Assert.Equal("2027/03/25", f.TextBox3.Text)
        Assert.True(f.TextBox3.Focused)
        Assert.False(f.DateTimePicker1.Visible)
        f.Close()
    End Sub
End Class
