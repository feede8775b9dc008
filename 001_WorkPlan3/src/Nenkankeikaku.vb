Imports Microsoft.Win32

''' <summary>
''' 年間計画: the projects of one year by month (rows) and group (columns), for the groups chosen
''' in WorkCheck's group filter. Column widths are kept in NenkanColwidth (data file), the window
''' geometry in the registry.
''' </summary>
Public Class Nenkankeikaku

    Dim firstload As Boolean = True
    Dim 列のグループ() As Integer   '列番号 → groupSyurui のインデックス（0列目は月）

    Private Sub Nenkankeikaku_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        firstload = True
        Dim regkey As RegistryKey = Registry.CurrentUser.OpenSubKey(RegistryKeyName())
        On Error Resume Next
        Me.Width = regkey.GetValue("年間計画Width")
        Me.Height = regkey.GetValue("年間計画Height")
        Me.Top = regkey.GetValue("年間計画Top")
        Me.Left = regkey.GetValue("年間計画Left")
        regkey.Close()
        On Error GoTo 0
        If Me.Width <= 100 Or Me.Height <= 100 Then
            Me.Width = 1000 : Me.Height = 700 : Me.Top = 0 : Me.Left = 0
        End If
        NumericUpDown1.Value = Today.Year
        Label2.Text = "表示グループ： " & WorkCheck.Label18.Text
        年間計画表示()
        firstload = False
    End Sub

    Public Sub 年間計画表示()
        Dim 年 As Integer = NumericUpDown1.Value
        Dim hyozi As Boolean = firstload
        firstload = True
        DataGridView1.Rows.Clear()
        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add("月", "月")
        DataGridView1.Columns(0).Width = 50
        DataGridView1.Columns(0).Frozen = True
        ReDim 列のグループ(0)
        For g As Integer = 1 To Groupsu
            If GListIndexSelected(0) Or GListIndexSelected(g) Then
                DataGridView1.Columns.Add("G" & g, groupSyurui(g))
                ReDim Preserve 列のグループ(DataGridView1.Columns.Count - 1)
                列のグループ(DataGridView1.Columns.Count - 1) = g
                If g <= UBound(NenkanColwidth) AndAlso NenkanColwidth(g) > 0 Then
                    DataGridView1.Columns(DataGridView1.Columns.Count - 1).Width = NenkanColwidth(g)
                Else
                    DataGridView1.Columns(DataGridView1.Columns.Count - 1).Width = 150
                End If
            End If
        Next
        For i As Integer = 0 To DataGridView1.Columns.Count - 1
            DataGridView1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        月の行を作る(DataGridView1, 年間複数行表示)

        For k As Integer = 1 To PJsu
            If Strings.Left(PjZissibi(k), 4) <> CStr(年) Then Continue For
            Dim rec As Integer = 表示レコード(k)
            If rec = 0 Then Continue For
            Dim col As Integer = Array.IndexOf(列のグループ, Array.IndexOf(groupSyurui, wp3group(rec)))
            If col < 1 Then Continue For
            プロジェクトを置く(DataGridView1, col, k, 年間複数行表示)
        Next
        firstload = hyozi
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        If firstload Then Exit Sub
        年間計画表示()
    End Sub

    Private Sub DataGridView1_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged
        If firstload Or e.Column.Index = 0 Then Exit Sub
        Dim g As Integer = 列のグループ(e.Column.Index)
        If UBound(NenkanColwidth) < g Then ReDim Preserve NenkanColwidth(g)
        NenkanColwidth(g) = e.Column.Width
        wp3datachange = True
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Close()
    End Sub

    Private Sub Nenkankeikaku_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        Dim regkey As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryKeyName())
        regkey.SetValue("年間計画Width", Me.Width)
        regkey.SetValue("年間計画Height", Me.Height)
        regkey.SetValue("年間計画Top", Me.Top)
        regkey.SetValue("年間計画Left", Me.Left)
        regkey.Close()
    End Sub
End Class

''' <summary>The month-by-column tables shared by 年間計画 and 過去年参照.</summary>
Friend Module 月別プロジェクト表

    ''' <summary>
    ''' The first record of project k that is shown: a project whose rows are all kept on delete
    ''' (Del) or have an unfixed date (*) is not shown, and gives 0.
    ''' </summary>
    Friend Function 表示レコード(k As Integer) As Integer
        For n As Integer = 1 To PjSiwakeDatasu(k)
            If WP3DelKill(PjSiwakeData(k, n)) = "" And InStr(wp3Sagyoyoteibi(PjSiwakeData(k, n)), "*") = 0 Then
                Return PjSiwakeData(k, n)
            End If
        Next
        Return 0
    End Function

    ''' <summary>The 12 month rows; several projects of a month go on lines of their own when 複数行.</summary>
    Friend Sub 月の行を作る(grid As DataGridView, 複数行 As Boolean)
        For m As Integer = 1 To 12
            grid.Rows.Add(m & "月")
        Next
        If 複数行 Then
            grid.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            grid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        Else
            grid.DefaultCellStyle.WrapMode = DataGridViewTriState.False
            grid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        End If
    End Sub

    ''' <summary>Adds "dd日 name" of project k to the cell of its month in column col.</summary>
    Friend Sub プロジェクトを置く(grid As DataGridView, col As Integer, k As Integer, 複数行 As Boolean)
        Dim cell As DataGridViewCell = grid(col, CInt(Mid(PjZissibi(k), 6, 2)) - 1)
        Dim pj As String = Mid(PjZissibi(k), 9, 2) & "日 " & PjSyurui(k)
        If cell.Value = "" Then
            cell.Value = pj
        ElseIf 複数行 Then
            cell.Value = cell.Value & vbCrLf & pj
        Else
            cell.Value = cell.Value & "　" & pj
        End If
    End Sub
End Module
