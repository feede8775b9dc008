Imports System.IO
Imports System.Reflection
Imports Xunit
Imports WorkPlan3
Imports WorkPlan3.WP3bas

''' <summary>WorkCheck's column widths (J12) and display-mode fonts (J38), through its own handlers on a copy of the sample.</summary>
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

    Private Shared ReadOnly Property W As WorkCheck
        Get
            Return Global.WorkPlan3.My.MyProject.Forms.WorkCheck
        End Get
    End Property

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
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(RegistryKeyName(), False)
        WP3DataPF = Nothing : WP3MemoDataFile = Nothing : WP3dataBackUpFolder = Nothing : WP3DFChanged = False
        wp3datachange = False : 設定データ変更有り = False : GroupSetteiChange = False : Hyozimode = 1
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

    ''' <summary>J12: widths dragged in mode 1 (column 0 among them) survive a mode switch, a save and a new start.</summary>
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

    ''' <summary>J12: auto adjust on with a column not fully on screen, then every mode, a save and a new start with it on.</summary>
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
End Class
