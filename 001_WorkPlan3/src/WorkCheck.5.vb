' Event handlers and helpers for the WorkCheck form, which moves through the work rows in
' DataGridView1 and edits them. Each grid row's "dataserialnumber" cell indexes the parallel
' arrays wp3Project, wp3Zissibi, wp3Sagyoyoteibi, wp3Syoribi, wp3MarkOnOff and WP3DelKill. The
' navigation routines keep the shared CDSN (serial), RR (1-based row), CurrentPJindex and Label3
' in step with the current cell. Hyozimode chooses the date array and grid column to use, and mode
' 2 uses the Sagyoyoteibi side. Edits to the shared arrays or the group lists set wp3datachange.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports WorkPlan3.WorkCheck

Partial Public Class WorkCheck
    Inherits System.Windows.Forms.Form

	Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
		Cursor = Cursors.WaitCursor
		' Both calendar views are detached from this form before one is shown again, with
		' TargetYMDserial reset to today.
		RemoveOwnedForm(月別表示カレンダー)
		RemoveOwnedForm(一覧表形式Calendar)
		TargetYMDserial = Today
		If 表示形式 = "Calendar" Then
			月別表示カレンダー.Show()
		Else
			一覧表形式Calendar.Show()
		End If
		Cursor = Cursors.Default
	End Sub

	Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
		GroupBox1.Visible = False
		' The cell's old value is kept in its Tag before the completion date below overwrites it.
		DataGridView1.CurrentCell.Tag = DataGridView1.CurrentCell.Value
		If Hyozimode <> 2 Then
			CurrentColumn = 4
		Else
			CurrentColumn = 2
		End If
		' CurrentRowEntry runs before the write, and the write goes to row RR - 1.
		CurrentRowEntry()
		DataGridView1.Item(CurrentColumn, RR - 1).Value = Date.Today.ToShortDateString + "済"
		' The shared array and the change flag are updated only when the stored value really
		' differs, so pressing the button again on a finished row does not mark the data as
		' changed.
		If wp3Syoribi(CDSN) <> DataGridView1.Item(CurrentColumn, DataGridView1.CurrentRow.Index).Value Then
			wp3Syoribi(CDSN) = DataGridView1.Item(CurrentColumn, DataGridView1.CurrentRow.Index).Value
			wp3datachange = True
		End If
	End Sub

	Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
		GroupBox1.Visible = False
		DataGridView1.CurrentCell.Tag = DataGridView1.CurrentCell.Value
		If Hyozimode <> 2 Then
			CurrentColumn = 4
		Else
			CurrentColumn = 2
		End If
		DataGridView1.CurrentCell = DataGridView1.Item(CurrentColumn, RR - 1)
		' Only the first 10 characters are parsed, which drops the "済" suffix that Button8 appends
		' after a 10-character short date. An empty cell leaves the picker's value as it was.
		If DataGridView1.CurrentCell.Value <> Nothing Then DateTimePicker1.Value = CDate(Mid(DataGridView1.Item(CurrentColumn, RR - 1).Value, 1, 10))
		DateTimePicker1.Tag = 5
		DateTimePicker1.Select()
	End Sub

	Private Sub データ編集ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles データ編集ToolStripMenuItem.Click
		Wp3QuickInput.Text = "Data 編集"
		再表示必要 = False
		Wp3QuickInput.ShowDialog()
	End Sub

	Private Sub データ数等表示()
		' An empty grid gets a single placeholder row holding a message in column 3, and every
		' counter is shown as zero.
		If NewWP3DataPF Then Exit Sub 'データ取込収録時 2017.10.7追加
		If DataGridView1.Rows.Count = 0 Then
			TextBox1.Text = Nothing
			TextBox2.Text = Nothing
			ListBox1.Items.Clear()
			Label10.Visible = False
			Panel2.Visible = False
			DataGridView1.Rows.Add(1)
			DataGridView1.Item(3, 0).Value = "該当する表示データがありません!"
			Label2.Text = "Projects= 0"
			Label3.Text = "Row= 0"
			Label4.Text = "Total= 0"
			Label5.Text = "Marks= 0"
			Marksu = 0
			Exit Sub
		End If

		If DataGridView1.Rows.Count > 0 Then
			Dim DGVi As Integer
			Dim Cursewp3index As Integer
			HyoziDataSu = 0
			Workinglist.Items.Clear()
			' Workinglist is a sorted ListBox used as a set. Rows that share the same Zissibi plus
			' project text count as one project, so HyoziDataSu is the number of distinct
			' date-project pairs, not the number of rows.
			Workinglist.Sorted = True
			For DGVi = 0 To DataGridView1.Rows.Count - 1
				Cursewp3index = DataGridView1.Item("dataserialnumber", DGVi).Value
				If Workinglist.Items.IndexOf(wp3Zissibi(Cursewp3index) & wp3Project(Cursewp3index)) = -1 Then
					Workinglist.Items.Add(wp3Zissibi(Cursewp3index) & wp3Project(Cursewp3index))
				End If
			Next
			HyoziDataSu = Workinglist.Items.Count
			Marksu = 0
			For DGVi = 0 To DataGridView1.Rows.Count - 1
				Cursewp3index = DataGridView1.Item("dataserialnumber", DGVi).Value
				If wp3MarkOnOff(Cursewp3index) = True Then Marksu = Marksu + 1
			Next
			' From mode 5 upward the Projects and Marks labels are hidden, although their text is
			' still refreshed.
			If Hyozimode < 5 Then
				Label2.Visible = True
				Label5.Visible = True
				Label2.Text = "Projects= " & HyoziDataSu
			Else
				Label2.Visible = False
				Label5.Visible = False
			End If
			Label3.Text = "Row= " & DataGridView1.CurrentCell.RowIndex + 1
			Label4.Text = "Total= " & DataGridView1.Rows.Count
			Label5.Text = "Marks= " & Marksu
		End If
	End Sub


	Private Sub NearTodayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NearTodayToolStripMenuItem.Click
		NearToday()
	End Sub

	Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
		GroupBox1.Visible = False
		CurrentRowEntry()
	End Sub

	Private Sub NearToday()
		Dim NearDGVi As Integer, NextDate As Date, BaseDate As Date, FutureDate As Date
		BaseDate = DateValue(DateString)
		' Any error, such as an empty grid or a date that DateValue cannot parse, jumps to the end
		' and exits silently. Whatever was assigned before the error stays assigned.
		On Error GoTo ErrAria
		Dim Sujuti As Long
		' Row 0 is the first candidate, and NearDGVi starts at 0 to match.
		Dim CurrentSerialNo As Integer = DataGridView1.Item("dataserialnumber", 0).Value
		If Hyozimode = 2 Then
			NextDate = DateValue(wp3Sagyoyoteibi(CurrentSerialNo))
		Else
			NextDate = DateValue(wp3Zissibi(CurrentSerialNo))
		End If
		Dim DGVi As Integer
		For DGVi = 1 To DataGridView1.Rows.Count - 1
			' Rows whose column 0 is empty are skipped.
			If DataGridView1.Item(0, DGVi).Value <> Nothing Then
				CurrentSerialNo = DataGridView1.Item("dataserialnumber", DGVi).Value
				If Hyozimode = 2 Then
					FutureDate = DateValue(wp3Sagyoyoteibi(CurrentSerialNo))
				Else
					FutureDate = DateValue(wp3Zissibi(CurrentSerialNo))
				End If
				Sujuti = DateDiff(DateInterval.Day, NextDate, BaseDate)
				' The comparison uses absolute day distance from today, so past and future count
				' alike. For example, a row 3 days ago loses to one 2 days ahead. The strict <
				' keeps the earlier row on a tie.
				If Math.Abs(DateDiff(DateInterval.Day, FutureDate, BaseDate)) < Math.Abs(Sujuti) Then
					NextDate = FutureDate
					NearDGVi = DGVi
				End If
			End If
		Next
		CDSN = DataGridView1.Item("dataserialnumber", NearDGVi).Value
		RR = RowFromCDSN(CDSN)
		CurrentPJindex = DataGridView1.Item("PJIndex", NearDGVi).Value
		DataGridView1.CurrentCell = DataGridView1.Item(0, RR - 1)
		' For rows past the tenth, the grid scrolls so the chosen row sits ten rows below the top,
		' and HyoziTop records that offset.
		If RR > 10 Then
			DataGridView1.FirstDisplayedScrollingRowIndex = RR - 10
			HyoziTop = RR - 10
		End If
		Label3.Text = "Row= " & RR
		CurrentRowEntry()
		Exit Sub
ErrAria:
	End Sub

	Private Sub 進捗状況ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 進捗状況ToolStripMenuItem.Click
		ShintyokuDoki()
	End Sub



	Private Sub グループ名表示順編集ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles グループ名表示順編集ToolStripMenuItem.Click
		If ListBox5.Visible = True Then
			ListBox5.Visible = False
			Label7.Visible = False
			Exit Sub
		End If
		Panel2.Visible = False
		ListBox5.Items.Clear()
		Dim ii As Integer
		' Errors are ignored for the rest of the routine. The inner check grows GroupsiteiTitlemei
		' when it is missing or too short, so that "実施予定日" can be stored as the default title.
		On Error Resume Next
		' Index 0 of GroupSelectList is "All Group", so it is skipped. Each line is written as
		' name, padding, comma, then title, which is the layout ListBox5_KeyDown splits.
		For ii = 1 To GroupSelectList.Items.Count - 1
			If GroupsiteiTitlemei(ii) = "" Then
				If GroupsiteiTitlemei Is Nothing OrElse ii > UBound(GroupsiteiTitlemei) Then ReDim Preserve GroupsiteiTitlemei(ii)
				GroupsiteiTitlemei(ii) = "実施予定日"
			End If
			ListBox5.Items.Add(GroupSelectList.Items(ii) & "                          ," & GroupsiteiTitlemei(ii))
		Next
		ListBox5.Top = 50
		ListBox5.Left = 350
		ListBox5.Height = 150
		ListBox5.Width = 150
		Label7.Visible = True
		ListBox5.Visible = True
		ListBox5.Select()
		ListBox5.BringToFront()
		' The group selector stays disabled until Enter in ListBox5 rebuilds it.
		GroupSelectList.Enabled = False
	End Sub

	Private Sub ListBox3_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox3.DoubleClick
		If ListBox3.SelectedIndex < 0 Then Exit Sub
		On Error GoTo FileRead
		Dim ItemLen As Integer
		ItemLen = Len(ListBox3.SelectedItem)
		' The last five characters are the serial number that プロジェクト一覧 appended after 50 spaces,
		' and the padding spaces fall away in the numeric conversion. For example, serial 123
		' reads as "  123".
		CDSN = Mid(ListBox3.SelectedItem, ItemLen - 4)
		RR = RowFromCDSN(CDSN)
		CurrentPJindex = DataGridView1.Item("PJIndex", RR - 1).Value
		RR = RowFromCDSN(CDSN)
		CurrentPJindex = DataGridView1.Item("PJIndex", RR - 1).Value
		GroupBox2.Visible = False
		GroupSelectList.Enabled = True
' The grid is refocused on row RR - 1 whether or not the lookup failed.
FileRead:
		DataGridView1.Select()
		DataGridView1.CurrentCell = DataGridView1.Item(0, RR - 1)
		DataGridView1.Item(0, RR - 1).Selected = True
	End Sub

	Private Sub ListBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox5.KeyDown
		If e.KeyCode = Keys.Return Then
			GroupSelectList.Items.Clear()
			GroupSelectList.Items.Add("All Group")
			' Both arrays are sized so that indices 1 through Count line up with GroupSelectList,
			' and index 0 stays unused behind "All Group".
			ReDim groupsyurui(ListBox5.Items.Count)
			ReDim GroupsiteiTitlemei(ListBox5.Items.Count)
			Dim i As Integer 'power4-7
			For i = 0 To ListBox5.Items.Count - 1 Step 1
				' Each line is split at its first comma: the part before becomes the group name
				' and the part after becomes the title, both trimmed.
				groupsyurui(i + 1) = Trim(Strings.Left(ListBox5.Items(i), InStr(ListBox5.Items(i), ",") - 1))
				GroupsiteiTitlemei(i + 1) = Trim(Mid(ListBox5.Items(i), InStr(ListBox5.Items(i), ",") + 1))
				GroupSelectList.Items.Add(groupsyurui(i + 1))
			Next
			ListBox5.Visible = False
			GroupSelectList.Enabled = True
			wp3datachange = True 'power4-7
			Exit Sub
		End If
		If (e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up) And e.Shift = True Then
			Dim cursorlinei As Integer
			Dim ReplasableItem As String
			cursorlinei = ListBox5.SelectedIndex
			If cursorlinei < 0 Then Exit Sub
			ReplasableItem = ListBox5.Items(cursorlinei)
			If e.KeyCode = Keys.Down And e.Shift = True Then

				If cursorlinei <> ListBox5.Items.Count - 1 Then
					' A move inserts a copy first and then removes the original. For example,
					' moving A down in [A,B,C] inserts at index 2 and removes index 0, giving
					' [B,A,C]. The selection is then set back to the same position.
					ListBox5.Items.Insert(cursorlinei + 2, ReplasableItem)
					ListBox5.Items.RemoveAt(cursorlinei)
					ListBox5.SelectedIndex = cursorlinei
				End If
			ElseIf e.KeyCode = Keys.Up And e.Shift = True Then
				If cursorlinei <> 0 Then
					ListBox5.Items.Insert(cursorlinei - 1, ReplasableItem)
					ListBox5.Items.RemoveAt(cursorlinei + 1)
					ListBox5.SelectedIndex = cursorlinei
				End If
			End If
		End If

	End Sub


	Private Sub プロジェクト一覧ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles プロジェクト一覧ToolStripMenuItem.Click
		If GroupBox2.Visible Then
			GroupBox2.Visible = False
			Exit Sub
		End If
		ListBox3.Items.Clear()
		ListBox3.BackColor = Color.BlanchedAlmond
		Workinglist.Items.Clear()
		Workinglist.Sorted = True
		Dim DGVi As Integer, Cursewp3index As Integer
		For DGVi = 0 To DataGridView1.Rows.Count - 1
			Cursewp3index = DataGridView1.Item("dataserialnumber", DGVi).Value
			' Rows marked "Del" or "Kill" are left out of the project list.
			If WP3DelKill(Cursewp3index) = "Del" Or WP3DelKill(Cursewp3index) = "Kill" Then GoTo 次へ
			If Workinglist.Items.IndexOf(wp3Zissibi(Cursewp3index) & wp3Project(Cursewp3index)) = -1 Then
				Workinglist.Items.Add(wp3Zissibi(Cursewp3index) & wp3Project(Cursewp3index))
				' The serial index sits at the end of each line after 50 spaces, where
				' ListBox3_DoubleClick reads it back.
				ListBox3.Items.Add(wp3Zissibi(Cursewp3index) & " " & wp3Project(Cursewp3index) & Space(50) & Cursewp3index)
			End If
次へ:
		Next
		TextBox5.Text = ""
		' The TextBox5 search text and its starting position are reset for the new list.
		Lst3SerchStart = 0
		GroupBox2.Visible = True
		ListBox3.Select()
	End Sub

	Private Sub NextPJ()
		Dim startDGV As Integer = DataGridView1.CurrentRow.Index
		Dim CurrentPJSerial As String
		Dim taisyosyoruigou As Integer
		' The emptiness test uses column 1, or column 3 in mode 2.
		If Hyozimode <> 2 Then taisyosyoruigou = 1 Else taisyosyoruigou = 3
		CDSN = DataGridView1.Item("dataserialnumber", startDGV).Value
		CurrentPJindex = DataGridView1.Item("PJIndex", startDGV).Value
		CurrentPJSerial = wp3Project(CDSN)
		' The loop stops at Count - 2 because each step looks at the following row. The next row
		' qualifies when its test column is filled and either its project or its Zissibi differs
		' from the starting row's.
		For DGVi As Integer = startDGV To DataGridView1.Rows.Count - 2
			If DataGridView1.Item(taisyosyoruigou, DGVi + 1).Value <> "" And (CurrentPJSerial <> wp3Project(DataGridView1.Item("dataserialnumber", DGVi + 1).Value) Or wp3Zissibi(CDSN) <> wp3Zissibi(DataGridView1.Item("dataserialnumber", DGVi + 1).Value)) Then
				startDGV = DGVi + 1
				GoTo ID検索あり
			End If
		Next
		' When no later project is found, the search wraps to row 0.
		startDGV = 0
	ID検索あり:
		CDSN = DataGridView1.Item("dataserialnumber", startDGV).Value
		RR = startDGV + 1
		CurrentPJindex = DataGridView1.Item("PJIndex", startDGV).Value
		DataGridView1.CurrentCell = DataGridView1.Item(0, startDGV)
		Label3.Text = "Row= " & DataGridView1.CurrentRow.Index + 1
	End Sub


	Private Sub 表の最初にHomeキーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 表の最初にHomeキーToolStripMenuItem.Click
		RR = 1
		CurrentPJindex = DataGridView1.Item("PJIndex", 0).Value
		DataGridView1.CurrentCell = DataGridView1.Item(0, 0)
		CDSN = DataGridView1.Item("dataserialnumber", 0).Value
	End Sub

	Private Sub ToMarkRow()
		If Marksu = 0 Then Exit Sub
		Dim startDGV As Integer = DataGridView1.CurrentRow.Index
		Dim cursewp3dex As Integer, ji As Integer
' The search starts at the row after the current one, or at row 0 from the last row. If it finds
' nothing it sets startDGV to -1 and rescans from row 0, which can select the current row again.
' The loop ends only when some grid row is marked, which the Marksu count from データ数等表示 is taken to
' guarantee.
U2D:    If startDGV < DataGridView1.Rows.Count - 1 Then
			ji = startDGV + 1
		ElseIf startDGV = DataGridView1.Rows.Count - 1 Then
			ji = 0
		End If
		For DGVi As Integer = ji To DataGridView1.Rows.Count - 1
			cursewp3dex = DataGridView1.Item("dataserialnumber", DGVi).Value
			If wp3MarkOnOff(cursewp3dex) = True Then
				DataGridView1.CurrentCell = DataGridView1.Item(0, DGVi)
				CurrentPJindex = DataGridView1.Item("PJIndex", DGVi).Value
				CDSN = cursewp3dex
				RR = DGVi + 1
				Label3.Text = "Row= " & RR
				Exit Sub
			End If
		Next
		startDGV = -1
		GoTo U2D
	End Sub


	Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
		If Hyozimode = 5 Then
			削除データ復活()
		Else
			NearToday()
		End If
		DataGridView1.Select()
	End Sub

	Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
		ShintyokuDoki()
	End Sub

	Private Sub ShintyokuDoki()
		' The current row's project indices are saved before the modal progress dialog opens.
		CurrentPJindex = DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value
		CurrentHyoziPJIndex = DataGridView1.Item("HyoziPJNum", DataGridView1.CurrentRow.Index).Value

		進捗状況表示.ShowDialog()

		Dim dgi As Integer
		For dgi = 0 To DataGridView1.Rows.Count - 1
			' After the dialog closes, the first row whose HyoziPJNum matches CurrentHyoziPJIndex
			' becomes current. If no row matches, the selection is left unchanged.
			If DataGridView1.Item("HyoziPJNum", dgi).Value = CurrentHyoziPJIndex Then
				DataGridView1.CurrentCell = DataGridView1.Item(0, dgi)
				Exit Sub
			End If
		Next
	End Sub

	Private Sub TextBox2_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.DoubleClick
		If TextBox2.Text = Nothing Then Exit Sub
		Button19.Visible = False
		' If the text is not in ListBox1, IndexOf returns -1 and this clears the list's selection.
		ListBox1.SelectedIndex = ListBox1.Items.IndexOf(TextBox2.Text)
		関連プログラム起動(TextBox2.Text, "PJFile")
		DataGridView1.Select()
		Exit Sub
	End Sub


End Class
