Imports System.IO
Imports System.Reflection
Imports Xunit
Imports WorkPlan3
Imports WorkPlan3.WP3bas

''' <summary>WorkCheck's column widths and display-mode fonts, through its own handlers on a copy of the sample.</summary>
<Collection("WorkCheck")>
Public Class ColumnWidthFontTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "wp3colwidth" & Guid.NewGuid().ToString("N"))
    ''' <summary>Exceptions thrown in WorkCheck's event handlers (Mono would show them in its error dialog).</summary>
    Private ReadOnly Errors As New List(Of String)
    Private ReadOnly Record As Threading.ThreadExceptionEventHandler = Sub(s, e) Errors.Add(e.Exception.Message)

    Public Sub New()
        Directory.CreateDirectory(Dir)
        AddHandler Application.ThreadException, Record
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Application.ThreadException, Record
        ColWidthAutoAdjust = False
        Global.WorkPlan3.My.MyProject.Forms.WorkCheck = Nothing
        Directory.Delete(Dir, True)
    End Sub

    Private Shared Sub Click(name As String)
        GetType(WorkCheck).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(W, {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>Shows WorkCheck as its Load and first activation do; the splash of a later start is passed with Enter.</summary>
    Private Shared Sub Show()
        Dim t As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler t.Tick, Sub()
                               For Each s In Application.OpenForms.OfType(Of StartSplash)().Where(Function(f) f.Visible).ToList()
                                   GetType(StartSplash).GetMethod("PictureBox1_KeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(s, {Nothing, New KeyEventArgs(Keys.Return)})
                               Next
                           End Sub
        W.Show()
        t.Dispose()
        Application.DoEvents()
        GetType(WorkCheck).GetMethod("WorkCheck_Activated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(W, {W, EventArgs.Empty})
    End Sub

    ''' <summary>A first start on the sample (Yes to the question), then on a copy of it.</summary>
    Private Sub StartOnCopy()
        FirstStartState()
        Using New MsgBoxes("Yes")
            Show()
        End Using
        WP3DataPF = Path.Combine(Dir, "plan.wp3p")
        File.Copy(Application.StartupPath & "\SampleWP3Data.wp3p", WP3DataPF)
    End Sub

    ''' <summary>Quits saving (Yes), and starts again with nothing kept in memory from before.</summary>
    Private Shared Sub SaveQuitAndStart()
        Using New MsgBoxes("Yes", "OK")
            GetType(WorkCheck).GetMethod("WorkCheck_FormClosing", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(W, {W, New FormClosingEventArgs(CloseReason.UserClosing, False)})
        End Using
        Global.WorkPlan3.My.MyProject.Forms.WorkCheck = Nothing
        ReDim HyozimodeColwidth(5, 4) : ColWidthAutoAdjust = False : Hyozimode = 1
        Using New MsgBoxes()
            Show()
        End Using
    End Sub

    ''' <summary>Widths dragged in mode 1 (column 0 among them) survive a mode switch, a save and a new start.</summary>
    <Fact>
    Public Sub 変えた列幅が次の起動まで残る()
        StartOnCopy()
        W.DataGridView1.Columns(0).Width = 140
        W.DataGridView1.Columns(3).Width = 300
        Click("Button2_Click")
        Click("Button1_Click")
        SaveQuitAndStart()
        Assert.Empty(Errors)
        Assert.Equal(10, W.DataGridView1.Rows.Count)
        Assert.Equal({140, 300}, {W.DataGridView1.Columns(0).Width, W.DataGridView1.Columns(3).Width})
    End Sub

    ''' <summary>Auto adjust on with a column not fully on screen, then every mode, a save and a new start with it on.</summary>
    <Fact>
    Public Sub 列幅自動調整で全モードを表示する()
        StartOnCopy()
        W.Height = 420 ' the rows no longer fit: a scroll bar covers part of the last column
        Application.DoEvents()
        Click("Label17_Click")
        Assert.True(ColWidthAutoAdjust)
        Assert.Equal(10, W.DataGridView1.Rows.Count)
        For Each b In {"Button2_Click", "Button3_Click", "Button4_Click", "Button5_Click", "Button1_Click"}
            Click(b)
        Next
        SaveQuitAndStart()
        Assert.Empty(Errors)
        Assert.True(ColWidthAutoAdjust)
        Assert.Equal(10, W.DataGridView1.Rows.Count)
    End Sub

    ''' <summary>The least row height in which Mono draws a line of the font: five pixels over its height.</summary>
    Private Shared Sub Fits(row As DataGridViewRow, font As Font)
        Assert.True(row.Height >= font.Height + 5, $"row {row.Height} px, font {font.Height} px")
    End Sub

    ''' <summary>Mode 1 set to IPAゴシック 14 pt Bold shows its rows tall enough for that font.</summary>
    <Fact>
    Public Sub 大きいフォントの行に文字が入る()
        StartOnCopy()
        HyoziModeFontName(1) = "IPAゴシック" : HyoziModeFontSize(1) = 14 : HyozimodeFontStyle(1) = FontStyle.Bold
        Click("Button2_Click")
        Click("Button1_Click")
        Assert.Equal(14.0F, W.DataGridView1.RowsDefaultCellStyle.Font.Size)
        Fits(W.DataGridView1.Rows(0), W.DataGridView1.RowsDefaultCellStyle.Font)
    End Sub

    ''' <summary>The settings' font grids show a 14 pt mode font and a 14 pt project font in rows tall enough for them.</summary>
    <Fact>
    Public Sub 設定のフォント表に文字が入る()
        StartOnCopy()
        HyoziModeFontName(1) = "IPAゴシック" : HyoziModeFontSize(1) = 14 : HyozimodeFontStyle(1) = FontStyle.Bold
        Dim pj As Integer = W.DataGridView1.Item("PJIndex", 0).Value
        PJFontArry1(pj) = "IPAゴシック" : PJFontArry2(pj) = 14
        Using f As New WP3各種設定()
            f.Show()
            Fits(f.DataGridView2.Rows(0), f.DataGridView2.Item(0, 0).Style.Font)
            Fits(f.DataGridView1.Rows(pj - 1), f.DataGridView1.Item(0, pj - 1).Style.Font)
            f.FontDialog1.Font = New Font("IPAゴシック", 14) ' as the font dialog of a double-clicked row leaves it
            GetType(WP3各種設定).GetMethod("Dgv1fonthanei", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {pj})
            Fits(f.DataGridView1.Rows(pj), f.FontDialog1.Font)
        End Using
    End Sub
End Class
