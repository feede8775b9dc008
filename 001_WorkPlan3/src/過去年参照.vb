Imports Microsoft.Win32

''' <summary>
''' 過去年参照: the projects of this year and the nine years before it side by side, one column
''' per year and one row per month, for the groups chosen in WorkCheck's group filter. The 11
''' column widths (月 + 10 years) are kept in KakonenColwidth (data file), the window geometry in
''' the registry.
''' </summary>
Public Class 過去年参照

    ''' <summary>
    ''' While True, width changes are not written back, so the widths applied while the grid is
    ''' built during load are not recorded as user edits.
    ''' </summary>
    Dim firstload As Boolean = True

    Private Sub 過去年参照_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        firstload = True
        Dim regkey As RegistryKey = Registry.CurrentUser.OpenSubKey(RegistryKeyName())
        ' If the key or any value is missing, each failing assignment is skipped and the size
        ' check below restores a usable window.
        On Error Resume Next
        Me.Width = regkey.GetValue("過去年参照Width")
        Me.Height = regkey.GetValue("過去年参照Height")
        Me.Top = regkey.GetValue("過去年参照画面Top")
        Me.Left = regkey.GetValue("過去年参照画面Left")
        regkey.Close()
        On Error GoTo 0
        ' A width or height of 100 or less falls back to 1000 by 700 at the top-left corner.
        If Me.Width <= 100 Or Me.Height <= 100 Then
            Me.Width = 1000 : Me.Height = 700 : Me.Top = 0 : Me.Left = 0
        End If
        Label2.Text = "表示グループ： " & WorkCheck.Label18.Text
        過去年表示()
        firstload = False
    End Sub

    Public Sub 過去年表示()
        DataGridView1.Rows.Clear()
        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add("月", "月")
        For y As Integer = 0 To 9
            DataGridView1.Columns.Add("Y" & y, (Today.Year - y) & "年")
        Next
        ' KakonenColwidth is 1-based: slot i + 1 holds column i, and a slot of 0 or less takes the
        ' default of 50 for 月 or 150 for a year.
        For i As Integer = 0 To 10
            If KakonenColwidth(i + 1) > 0 Then
                DataGridView1.Columns(i).Width = KakonenColwidth(i + 1)
            ElseIf i = 0 Then
                DataGridView1.Columns(i).Width = 50
            Else
                DataGridView1.Columns(i).Width = 150
            End If
            DataGridView1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        DataGridView1.Columns(0).Frozen = True
        月の行を作る(DataGridView1, 過去年複数行表示)

        For k As Integer = 1 To PJsu
            ' For example, in 2026 a PjZissibi starting with 2024 gives column 3, headed 2024年;
            ' years outside columns 1 to 10 are skipped.
            Dim col As Integer = Today.Year - Val(Strings.Left(PjZissibi(k), 4)) + 1
            If col < 1 Or col > 10 Then Continue For
            Dim rec As Integer = 表示レコード(k)
            If rec = 0 Then Continue For
            ' A project passes when All Group is selected, or when its group sits above index 0 in
            ' groupSyurui with its flag set.
            If Not (GListIndexSelected(0) OrElse (Array.IndexOf(groupSyurui, wp3group(rec)) > 0 AndAlso GListIndexSelected(Array.IndexOf(groupSyurui, wp3group(rec))))) Then Continue For
            プロジェクトを置く(DataGridView1, col, k, 過去年複数行表示)
        Next
    End Sub

    Private Sub DataGridView1_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged
        If firstload Then Exit Sub
        ' Column index + 1 matches the 1-based slots read back in 過去年表示.
        KakonenColwidth(e.Column.Index + 1) = e.Column.Width
        wp3datachange = True
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Close()
    End Sub

    Private Sub 過去年参照_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Geometry is saved only in the Normal state, so a maximized or minimized size is never
        ' stored.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        Dim regkey As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryKeyName())
        regkey.SetValue("過去年参照Width", Me.Width)
        regkey.SetValue("過去年参照Height", Me.Height)
        regkey.SetValue("過去年参照画面Top", Me.Top)
        regkey.SetValue("過去年参照画面Left", Me.Left)
        regkey.Close()
    End Sub
End Class
