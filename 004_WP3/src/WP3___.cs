/*
 * Lets the memo pad's main form pick, switch and save its data files and edit memos in the grid:
 * it finds or creates a data file when the set one is missing, copies grid cells into the shared
 * arrays in MemotyoBas, and writes those arrays to a binary .wp3m file. The arrays are indexed by
 * group (from 1), column and row, and Memodatachange marks data as unsaved for the save prompts.
 * Button handlers call MemoCellDataToArray before switching files or opening other dialogs, so
 * grid edits reach the arrays first. On close the form may encrypt the .wp3m into a .psw, update
 * the registry and delete the other kind of file from the startup folder.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Text;
using System.Windows.Forms;
using Microsoft.Win32;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using static Microsoft.VisualBasic.FileSystem;
using System.IO;

#pragma warning disable CS0219

namespace WP3メモ帳;

public partial class WP3メモ帳 : Form
{
	private void DataFile指定と作成()
	{
		// OkCancel (1) combined with AbortRetryIgnore (2) gives the Yes/No/Cancel button set, so
		// the branches below test for Yes and No, and Cancel falls through to the final flag.
		MsgBoxResult msgBoxResult = Interaction.MsgBox("指定されたメモ帳データファイルがありません。\r\n\r\n他のメモ帳データファイルを探しますか。", MsgBoxStyle.OkCancel | MsgBoxStyle.AbortRetryIgnore | MsgBoxStyle.Question);
		if (msgBoxResult == MsgBoxResult.Yes)
		{
			OpenFileDialog openFileDialog = OpenFileDialog1;
			openFileDialog.FileName = null;
			openFileDialog.CheckFileExists = false;
			openFileDialog.AddExtension = true;
			openFileDialog.Multiselect = false;
			if (MemotyoBas.PassWordUsing && MemotyoBas.RecognizedUser)
			{
				OpenFileDialog1.Filter = "WP3メモファイル|*.psw;*.wp3m";
			}
			else
			{
				OpenFileDialog1.Filter = "WP3メモファイル|*.wp3m";
			}
			if (OpenFileDialog1.ShowDialog() == DialogResult.Cancel)
			{
				return;
			}
			MemotyoBas.WP3MemoDataFile = OpenFileDialog1.FileName;
			// The extension test is case-sensitive, so a file ending in ".PSW" is treated as an
			// unprotected .wp3m file and its password is reset.
			if (Operators.CompareString(Strings.Right(MemotyoBas.WP3MemoDataFile, 3), "psw", TextCompare: false) == 0)
			{
				MemotyoBas.PassWordUsing = true;
			}
			else
			{
				MemotyoBas.PassWordUsing = false;
				MemotyoBas.メモ帳PassWord = "NOPassWord";
			}
			使用データの設定();
		}
		else if (msgBoxResult == MsgBoxResult.No)
		{
			MsgBoxResult msgBoxResult2 = Interaction.MsgBox("指定されたメモ帳データファイルがありませんので，\r\nパスワードの設定を解除し新規データを作成しますか。", MsgBoxStyle.YesNo | MsgBoxStyle.Question);
			if (msgBoxResult2 == MsgBoxResult.Yes)
			{
				TmpMode = true;
				MemotyoBas.Memodatachange = false;
				MemotyoBas.PassWordUsing = false;
				MemotyoBas.メモ帳PassWord = "NOPassWord";
				MemotyoBas.WP3MemoDataFile = Path.Combine(Application.StartupPath, "WP3MemoData.wp3m");
				Text = Application.ProductName + "V." + Application.ProductVersion + "    表示メモ帳ファイル : " + MemotyoBas.WP3MemoDataFile;
				// Arrays are sized for group index 1 only in MemoRowsu and MemogroupTitle, and for
				// groups 1 to 5 and columns 0 to 10 in the layout arrays; index 0 of the group
				// dimension stays unused.
				MemotyoBas.MemoRowsu = new int[2];
				MemotyoBas.MemoColumntitle = new string[6, 11];
				MemotyoBas.MemoRetuhaba = new int[6, 11];
				MemotyoBas.MemoDataAlignment = new string[6, 11];
				MemotyoBas.MemoRetuvisible = new bool[6, 11];
				MemotyoBas.MemoRetuSort = new bool[6, 11];
				MemotyoBas.MemoRetuIME = new bool[6, 11];
				MemotyoBas.MemogroupTitle = new string[2];
			}
			else if (msgBoxResult2 == MsgBoxResult.No)
			{
				メモファイル切り替え();
			}
		}
		// Set on every path but a cancelled file dialog, so the new or switched data is treated as
		// unsaved.
		MemotyoBas.Memodatachange = true;
	}

	private void Button4_Click(object sender, EventArgs e)
	{
		Close();
	}

	[MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
	private void メモデータ記録()
	{
		// Writes the whole memo set to "<kakutyosinuki>.wp3m" in this order: group count, current
		// group (combo index plus one), window X, Y, width and height. Then come each group's
		// title, ten column-format records per group, each group's row count, every row as one
		// 11-cell record, and finally each group's last row and top row indexes. A reader must
		// follow the same order.
		MemoGroupIndex = ToolStripComboBox1.SelectedIndex + 1;
		MemotyoBas.MemogroupSu = ToolStripComboBox1.Items.Count;
		FileOpen(3, MemotyoBas.kakutyosinuki + ".wp3m", OpenMode.Binary, OpenAccess.Write, OpenShare.Default);
		FilePut(3, MemotyoBas.MemogroupSu);
		FilePut(3, MemoGroupIndex);
		FilePut(3, DesktopLocation.X);
		FilePut(3, DesktopLocation.Y);
		FilePut(3, Width);
		FilePut(3, Height);
		int num = MemotyoBas.MemogroupSu;
		for (int i = 1; i <= num; i++)
		{
			// The title's byte count under code page 932 is written ahead of the title so a reader
			// can tell where the title ends (for example "メモ" counts as 4 bytes).
			int num2 = LenB(MemotyoBas.MemogroupTitle[i]);
			FilePut(3, num2);
			FilePut(3, MemotyoBas.MemogroupTitle[i]);
		}
		int num3 = MemotyoBas.MemogroupSu;
		for (int i = 1; i <= num3; i++)
		{
			int num4 = 0;
			// Only columns 0 to 9 carry layout data; column 10 holds the row mark and has no
			// format record.
			do
			{
				ref MemotyoBas.Memosyosiki0 memosyosikiData = ref MemotyoBas.MemosyosikiData;
				memosyosikiData.MemoColumntitle0 = MemotyoBas.MemoColumntitle[i, num4];
				memosyosikiData.MemoRetuhaba0 = MemotyoBas.MemoRetuhaba[i, num4];
				memosyosikiData.MemoDataAlignment0 = MemotyoBas.MemoDataAlignment[i, num4];
				memosyosikiData.MemoRetuvisible0 = MemotyoBas.MemoRetuvisible[i, num4];
				memosyosikiData.MemoRetuSort0 = MemotyoBas.MemoRetuSort[i, num4];
				memosyosikiData.MemoRetuIME0 = MemotyoBas.MemoRetuIME[i, num4];
				FilePut(3, MemotyoBas.MemosyosikiData);
				num4++;
			}
			while (num4 <= 9);
		}
		int num5 = MemotyoBas.MemogroupSu;
		for (int i = 1; i <= num5; i++)
		{
			FilePut(3, MemotyoBas.MemoRowsu[i]);
		}
		int num6 = MemotyoBas.MemogroupSu;
		for (int i = 1; i <= num6; i++)
		{
			// A group with zero rows writes no row records, yet its zero count is still written in
			// the preceding loop.
			int num7 = MemotyoBas.MemoRowsu[i] - 1;
			int num8 = 0;
			while (num8 <= num7)
			{
				ref MemotyoBas.MemoData0 memoRecord = ref MemotyoBas.MemoRecord;
				memoRecord.MC0 = MemotyoBas.MemoCellData[i, 0, num8];
				memoRecord.MC1 = MemotyoBas.MemoCellData[i, 1, num8];
				memoRecord.MC2 = MemotyoBas.MemoCellData[i, 2, num8];
				memoRecord.MC3 = MemotyoBas.MemoCellData[i, 3, num8];
				memoRecord.MC4 = MemotyoBas.MemoCellData[i, 4, num8];
				memoRecord.MC5 = MemotyoBas.MemoCellData[i, 5, num8];
				memoRecord.MC6 = MemotyoBas.MemoCellData[i, 6, num8];
				memoRecord.MC7 = MemotyoBas.MemoCellData[i, 7, num8];
				memoRecord.MC8 = MemotyoBas.MemoCellData[i, 8, num8];
				memoRecord.MC9 = MemotyoBas.MemoCellData[i, 9, num8];
				memoRecord.MC10 = MemotyoBas.MemoCellData[i, 10, num8];
				FilePut(3, MemotyoBas.MemoRecord);
				num8++;
			}
		}
		int num9 = MemotyoBas.MemogroupSu;
		for (int i = 1; i <= num9; i++)
		{
			FilePut(3, LastRowIndex[i]);
			FilePut(3, LastTopRowIndex[i]);
		}
		FileClose(3);
		TmpMode = false;
	}

	private void Button3_Click(object sender, EventArgs e)
	{
		// Panel2 takes over the screen while the main controls are disabled. FirstLoad stays true
		// while the grid is refilled so that DataGridView1_ColumnWidthChanged ignores the width
		// changes this causes.
		Panel2.Visible = true;
		MenuStrip1.Enabled = false;
		DataGridView1.Enabled = false;
		Button1.Enabled = false;
		Button2.Enabled = false;
		Button3.Enabled = false;
		Button4.Enabled = false;
		Button5.Enabled = false;
		Button9.Enabled = false;
		DateTimePicker1.Enabled = false;
		FirstLoad = true;
		データ配列変換表示();
		DataGridView2.Select();
		FirstLoad = false;
		Panel1.Visible = false;
		検索ToolStripMenuItem.Text = "文字列検索";
		// CompareString treats null as an empty string, so an empty combo text also triggers this
		// warning.
		if (Operators.CompareString(ToolStripComboBox1.Text, null, TextCompare: false) == 0)
		{
			Interaction.MsgBox("タイトルが指定されていません", MsgBoxStyle.OkOnly);
			ToolStripComboBox1.Focus();
		}
	}

	private void Button5_Click(object sender, EventArgs e)
	{
		// Copies pending grid edits into the arrays before the switch, so the save prompt in
		// メモファイル切り替え has current data.
		MemoCellDataToArray();
		メモファイル切り替え();
		RegistrySave();
		ToolStripComboBox1.SelectedIndex = 0;
		ToolStripComboBox1.Select();
	}

	/// <summary>
	/// Asks for another data file and, if it differs from the current one, offers to save unsaved
	/// changes, then loads and shows the chosen file. Cancelling the dialog or choosing the same
	/// file leaves everything as it was.
	/// </summary>
	private void メモファイル切り替え()
	{
		Panel1.Visible = false;
		検索ToolStripMenuItem.Text = "文字列検索";
		OpenFileDialog openFileDialog = OpenFileDialog1;
		openFileDialog.FileName = null;
		openFileDialog.CheckFileExists = false;
		openFileDialog.AddExtension = true;
		openFileDialog.Multiselect = false;
		if (MemotyoBas.PassWordUsing && MemotyoBas.RecognizedUser)
		{
			OpenFileDialog1.Filter = "WP3メモファイル|*.psw;*.wp3m";
		}
		else
		{
			OpenFileDialog1.Filter = "WP3メモファイル|*.wp3m";
		}
		if (OpenFileDialog1.ShowDialog() == DialogResult.Cancel)
		{
			return;
		}
		// The comparison is exact and case-sensitive, so the same file reached through a
		// differently cased path is treated as a different file.
		if (Operators.CompareString(OpenFileDialog1.FileName, MemotyoBas.WP3MemoDataFile, TextCompare: false) == 0)
		{
			Interaction.MsgBox("現在使用中のデータファイルと切り替えようとしているデータファイルが同じです。\r\n切り替えの必要なし !");
		}
		else
		{
			if (MemotyoBas.Memodatachange && Interaction.MsgBox("メモデータが変更されています。　記録しますか ?　", MsgBoxStyle.YesNo | MsgBoxStyle.Question) == MsgBoxResult.Yes)
			{
				データ記録();
			}
			string name = My.MyProject.Computer.FileSystem.GetFileInfo(OpenFileDialog1.FileName).Name;
			MemotyoBas.WP3MemoDataFile = OpenFileDialog1.FileName;
			MemotyoBas.Memodatachange = true;
			MemoDataHyozi();
			FirstLoad = false;
			Visible = true;
		}
	}

	private void Button2_Click(object sender, EventArgs e)
	{
		Panel1.Visible = false;
		検索ToolStripMenuItem.Text = "文字列検索";
		// Column 10 holds the row mark. A value of "Off", or an empty or null value, becomes "On",
		// and anything else becomes "Off"; Mark表示 then recolours the rows.
		if (Conversions.ToBoolean(Operators.OrObject(Operators.CompareObjectEqual(RuntimeHelpers.GetObjectValue(DataGridView1[10, DataGridView1.CurrentRow.Index].Value), "Off", TextCompare: false), Operators.CompareObjectEqual(RuntimeHelpers.GetObjectValue(DataGridView1[10, DataGridView1.CurrentRow.Index].Value), null, TextCompare: false))))
		{
			DataGridView1[10, DataGridView1.CurrentRow.Index].Value = "On";
		}
		else
		{
			DataGridView1[10, DataGridView1.CurrentRow.Index].Value = "Off";
		}
		Mark表示();
	}

	/// <summary>
	/// Colours columns 0 to 9 of each row yellow when its mark is "On" and white when it is "Off".
	/// Rows with any other mark value, such as a new row that was never marked, keep their current
	/// colours.
	/// </summary>
	private void Mark表示()
	{
		DataGridView1.Focus();
		int num = DataGridView1.RowCount - 1;
		for (int i = 0; i <= num; i++)
		{
			if (Operators.ConditionalCompareObjectEqual(RuntimeHelpers.GetObjectValue(DataGridView1[10, i].Value), "On", TextCompare: false))
			{
				int num2 = 0;
				do
				{
					DataGridView1[num2, i].Style.BackColor = Color.Yellow;
					num2++;
				}
				while (num2 <= 9);
			}
			else
			{
				if (!Operators.ConditionalCompareObjectEqual(RuntimeHelpers.GetObjectValue(DataGridView1[10, i].Value), "Off", TextCompare: false))
				{
					continue;
				}
				int num2 = 0;
				do
				{
					DataGridView1[num2, i].Style.BackColor = Color.White;
					num2++;
				}
				while (num2 <= 9);
			}
		}
		// Mono does not repaint a cell whose style colour is changed: the marks show at once only
		// through a redraw.
		DataGridView1.Invalidate();
	}

	private void DataGridView1_CellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
	{
		セルの編集ToolStripMenuItem.Text = "セル編集中";
		セルの編集ToolStripMenuItem.BackColor = Color.Yellow;
		セルの編集ToolStripMenuItem.ForeColor = Color.Black;
		// A Right key press is sent to the edit control only when the cell already holds text.
		if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(DataGridView1.CurrentCell.Value), "", TextCompare: false))
		{
			SendKeys.Send("{right}");
		}
		DataGridView1.ImeMode = ImeMode.Hiragana;
		DataGridView1.CurrentCell.Style.BackColor = Color.Yellow;
		DataGridView1.CurrentCell.Style.SelectionBackColor = Color.Yellow;
		int columnIndex = DataGridView1.CurrentCell.ColumnIndex;
		// The column's IME flag in the current group decides the final IME mode for the edit.
		if (MemotyoBas.MemoRetuIME[MemoGroupIndex, columnIndex])
		{
			DataGridView1.ImeMode = ImeMode.On;
		}
		else
		{
			DataGridView1.ImeMode = ImeMode.Off;
		}
	}

	private void DataGridView1_ColumnWidthChanged(object sender, DataGridViewColumnEventArgs e)
	{
		// Skipped while FirstLoad is set, so layout changes made by the code itself are not stored
		// or treated as user edits.
		if (!FirstLoad)
		{
			int num = 0;
			do
			{
				// The width stored for column num is read from the column whose index equals num's
				// display position.
				MemotyoBas.MemoRetuhaba[MemoGroupIndex, num] = DataGridView1.Columns[DataGridView1.Columns[num].DisplayIndex].Width;
				num++;
			}
			while (num <= 9);
			MemotyoBas.Memodatachange = true;
		}
	}

	private void DataGridView1_DragDrop(object sender, DragEventArgs e)
	{
		// Only drops started from DateTimePicker1_MouseDown are handled, because that handler sets
		// the Tag checked here. The mouse button recorded in MouseLR picks the long or short date
		// format, and Shift adds the first character of the weekday name in parentheses.
		if (Operators.ConditionalCompareObjectEqual(RuntimeHelpers.GetObjectValue(DataGridView1.Tag), "fromDTP1", TextCompare: false))
		{
			if (Operators.CompareString(MouseLR, "L", TextCompare: false) == 0)
			{
				if (ModifierKeys == Keys.Shift)
				{
					DataGridView1.CurrentCell.Value = DateTimePicker1.Value.ToLongDateString() + " (" + Strings.Left(DateAndTime.WeekdayName(DateAndTime.Weekday(DateTimePicker1.Value)), 1) + ")";
					DTPickerWeekName = "";
				}
				else
				{
					DataGridView1.CurrentCell.Value = DateTimePicker1.Value.ToLongDateString();
				}
			}
			else if (Operators.CompareString(MouseLR, "R", TextCompare: false) == 0)
			{
				if (ModifierKeys == Keys.Shift)
				{
					DataGridView1.CurrentCell.Value = DateTimePicker1.Value.ToShortDateString() + " (" + Strings.Left(DateAndTime.WeekdayName(DateAndTime.Weekday(DateTimePicker1.Value)), 1) + ")";
					DTPickerWeekName = "";
				}
				else
				{
					DataGridView1.CurrentCell.Value = DateTimePicker1.Value.ToShortDateString();
				}
			}
			// The dropped value is copied straight into the arrays, so it is kept even if no later
			// MemoCellDataToArray call runs.
			MemotyoBas.MemoCellData[MemoGroupIndex, DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentCell.RowIndex] = Conversions.ToString(DataGridView1.CurrentCell.Value);
			DataGridView1.BeginEdit(selectAll: true);
			MemotyoBas.Memodatachange = true;
		}
	}

	private void DataGridView1_DragEnter(object sender, DragEventArgs e)
	{
		// Any string data is accepted as a copy, but DataGridView1_DragDrop then acts only on
		// drags tagged as coming from the date picker.
		if (e.Data!.GetDataPresent(typeof(string)))
		{
			e.Effect = DragDropEffects.Copy;
		}
		else
		{
			e.Effect = DragDropEffects.None;
		}
	}

	/// <summary>
	/// Copies the grid into MemoCellData for the current group and updates its row count. Nothing
	/// is copied when there are no groups or when the current group's stored row count is 0. Any
	/// exception is caught and cleared, so a failed copy does nothing visible.
	/// </summary>
	private void MemoCellDataToArray()
	{
		ProjectData.ClearProjectError();
		try
		{
			if (MemotyoBas.MemogroupSu != 0 && MemotyoBas.MemoRowsu[MemoGroupIndex] != 0)
			{
				MemotyoBas.MemoRowsu[MemoGroupIndex] = DataGridView1.RowCount;
				if (MemotyoBas.MaxRowsu < DataGridView1.RowCount)
				{
					MemotyoBas.MaxRowsu = DataGridView1.RowCount;
					// CopyArray keeps the existing cell contents while the row dimension grows to
					// MaxRowsu + 1.
					MemotyoBas.MemoCellData = (string[,,])Utils.CopyArray(MemotyoBas.MemoCellData, new string[初期設定グループ数 + 1, 11, MemotyoBas.MaxRowsu + 1]);
				}
				int num = 0;
				do
				{
					// Storage column num takes the grid column at num's display position. For
					// example, if column 2 was dragged to the front, its DisplayIndex is 0, so
					// storage column 2 receives grid column 0's values.
					int displayIndex = DataGridView1.Columns[num].DisplayIndex;
					int num2 = DataGridView1.RowCount - 1;
					for (int i = 0; i <= num2; i++)
					{
						MemotyoBas.MemoCellData[MemoGroupIndex, num, i] = Conversions.ToString(DataGridView1[displayIndex, i].Value);
					}
					num++;
				}
				while (num <= 10);
			}
		}
		catch (Exception ex2)
		{
			ProjectData.SetProjectError(ex2);
			ProjectData.ClearProjectError();
		}
	}

	public static int LenB(string str)
	{
		// Counts bytes under code page 932, so a double-byte character counts 2 and an ASCII
		// letter counts 1; メモデータ記録 writes this count ahead of each group title.
		return Encoding.GetEncoding(932).GetByteCount(str);
	}

	/// <summary>
	/// Maps a stored alignment name onto column ColIndex. A name not listed below leaves the
	/// column's alignment unchanged.
	/// </summary>
	private void ColAlignmentToAligmentPropaty(string StrAligment, int ColIndex)
	{
		string text = StrAligment;
		switch (text)
		{
		case "MiddleCenter":
			DataGridView1.Columns[ColIndex].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
			break;
		case "MiddleLeft":
			DataGridView1.Columns[ColIndex].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
			break;
		case "MiddleRight":
			DataGridView1.Columns[ColIndex].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
			break;
		case "BottomCenter":
			DataGridView1.Columns[ColIndex].DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomCenter;
			break;
		case "BottomLeft":
			DataGridView1.Columns[ColIndex].DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomLeft;
			break;
		case "BottomRight":
			DataGridView1.Columns[ColIndex].DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight;
			break;
		case "TopCenter":
			DataGridView1.Columns[ColIndex].DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter;
			break;
		case "TopLeft":
			DataGridView1.Columns[ColIndex].DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft;
			break;
		case "TopRight":
			DataGridView1.Columns[ColIndex].DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight;
			break;
		case "NotSet":
			DataGridView1.Columns[ColIndex].DefaultCellStyle.Alignment = DataGridViewContentAlignment.NotSet;
			break;
		}
	}

	/// <summary>
	/// Applies the current group's stored header text, width, alignment and visibility to grid
	/// columns 0 to 9; the mark column 10 is not changed.
	/// </summary>
	private void メモ表示環境反映()
	{
		int num = 0;
		do
		{
			DataGridView1.Columns[num].HeaderText = MemotyoBas.MemoColumntitle[MemoGroupIndex, num];
			DataGridView1.Columns[num].Width = MemotyoBas.MemoRetuhaba[MemoGroupIndex, num];
			string strAligment = MemotyoBas.MemoDataAlignment[MemoGroupIndex, num];
			ColAlignmentToAligmentPropaty(strAligment, num);
			if (MemotyoBas.MemoRetuvisible[MemoGroupIndex, num])
			{
				DataGridView1.Columns[num].Visible = true;
			}
			else
			{
				DataGridView1.Columns[num].Visible = false;
			}
			num++;
		}
		while (num <= 9);
	}

	private void DateTimePicker1_MouseDown(object sender, MouseEventArgs e)
	{
		// The Tag lets DataGridView1_DragDrop tell a date drag from other drops. A left drag
		// carries the long date and a right drag the short date; other buttons set the Tag but
		// start no drag.
		DataGridView1.Tag = "fromDTP1";
		if (e.Button == MouseButtons.Left)
		{
			MouseLR = "L";
			DoDragDrop(DateTimePicker1.Value.ToLongDateString(), DragDropEffects.Copy);
		}
		else if (e.Button == MouseButtons.Right)
		{
			MouseLR = "R";
			DoDragDrop(DateTimePicker1.Value.ToShortDateString(), DragDropEffects.Copy);
		}
	}

	private void GyoSonyu()
	{
		// The new blank row goes in above the current row, which then moves down one place, so the
		// index minus one selects the inserted row. Its mark starts as "Off".
		DataGridView1.Rows.Insert(DataGridView1.CurrentRow.Index, 1);
		DataGridView1.CurrentCell = DataGridView1[0, DataGridView1.CurrentRow.Index - 1];
		DataGridView1[10, DataGridView1.CurrentRow.Index].Value = "Off";
		MemotyoBas.Memodatachange = true;
	}

	private void Button1_Click(object sender, EventArgs e)
	{
		// The grid is copied into the arrays and the main form hidden while the file-edit dialog
		// is open modally, then shown again.
		MemoCellDataToArray();
		Visible = false;
		My.MyProject.Forms.WP3MemoFileEdit.ShowDialog();
		Visible = true;
	}

	[MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
	private void WP3メモ帳_FormClosing(object sender, FormClosingEventArgs e)
	{
		// Commits any cell still being edited so its value counts before the unsaved-data check.
		DataGridView1.EndEdit(DataGridViewDataErrorContexts.Formatting | DataGridViewDataErrorContexts.Display | DataGridViewDataErrorContexts.PreferredSize | DataGridViewDataErrorContexts.RowDeletion | DataGridViewDataErrorContexts.Parsing | DataGridViewDataErrorContexts.Commit | DataGridViewDataErrorContexts.InitialValueRestoration | DataGridViewDataErrorContexts.LeaveControl | DataGridViewDataErrorContexts.CurrentCellChange | DataGridViewDataErrorContexts.Scroll | DataGridViewDataErrorContexts.ClipboardContent);
		if (MemotyoBas.Memodatachange)
		{
			MsgBoxResult msgBoxResult = Interaction.MsgBox("メモデータが変更されています。　記録して終了しますか ?　", MsgBoxStyle.YesNoCancel | MsgBoxStyle.Question);
			if (msgBoxResult == MsgBoxResult.Yes)
			{
				データ記録();
			}
			else
			{
				if (msgBoxResult == MsgBoxResult.Cancel)
				{
					e.Cancel = true;
					return;
				}
				if (msgBoxResult == MsgBoxResult.No)
				{
					// Declining to save restores the registry entry to the primary data file (none
					// when the memo pad started without one) and ends the application immediately,
					// so the cleanup below does not run.
					RegistryKey registryKey = Registry.CurrentUser.CreateSubKey(RegistryKeyName());
					if (PrimaryWP3MemoDataFile != null)
					{
						registryKey.SetValue("WP3MemotyoFile", PrimaryWP3MemoDataFile);
					}
					else
					{
						registryKey.DeleteValue("WP3MemotyoFile", throwOnMissingValue: false);
					}
					registryKey.Close();
					// Mono finalizes the live forms at the exit and a message box's owner then throws: dispose first.
					Dispose();
					ProjectData.EndApp();
				}
			}
		}
		if (MemotyoBas.RecognizedUser && MemotyoBas.PassWordUsing)
		{
			// For a recognized user with a password, the key and IV are derived from the password,
			// the plain .wp3m file is encrypted into a .psw beside it, and the registry is then
			// saved pointing at the .psw.
			GenerateKeyFromPassword(MemotyoBas.暗号化Password, keysize, ref key, blocksize, ref iv);
			EncryptFile(MemotyoBas.kakutyosinuki + ".wp3m", MemotyoBas.kakutyosinuki + ".psw", MemotyoBas.暗号化Password);
			MemotyoBas.WP3MemoDataFile = MemotyoBas.kakutyosinuki + ".psw";
		}
		else
		{
			MemotyoBas.WP3MemoDataFile = MemotyoBas.kakutyosinuki + ".wp3m";
			MemotyoBas.PassWordUsing = false;
			MemotyoBas.メモ帳PassWord = "NOPassWord";
		}
		RegistrySave();
		if (MemotyoBas.RecognizedUser && MemotyoBas.PassWordUsing)
		{
			// Deletes every file in the startup folder whose path contains ".wp3m" anywhere,
			// including names like "a.wp3m.bak", so that only the encrypted copy remains.
			string[] files = Directory.GetFiles(Application.StartupPath);
			for (int i = 0; i < files.Length; i++)
			{
				string text = files[i];
				if (text.Contains(".wp3m"))
				{
					My.MyProject.Computer.FileSystem.DeleteFile(text);
				}
			}
			return;
		}
		// Without a password, every file in the startup folder whose path contains ".psw" is
		// deleted instead.
		string[] files2 = Directory.GetFiles(Application.StartupPath);
		for (int j = 0; j < files2.Length; j++)
		{
			string text2 = files2[j];
			if (text2.Contains(".psw"))
			{
				My.MyProject.Computer.FileSystem.DeleteFile(text2);
			}
		}
	}

	private void DataGridView1_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
	{
		DataGridView1.BeginEdit(selectAll: true);
		// Shows the editing key help: Shift+Enter adds a line break, Enter confirms, Esc cancels
		// and Ctrl+Space adds a row.
		Label1.Text = "改行するときは、Shift+Enterキー　　セルの内容を確定するときは、Enterキー　　編集のキャンセルは,Escキー\r\n行追加 ： Ctrl+Spaceキー　　長文の入力で入力が一時止まるときは、内容を一度確定（Enterキー）させてから入力を再開する";
	}

	private void Button9_Click(object sender, EventArgs e)
	{
		ProcessStartInfo startInfo = Process1.StartInfo;
		// The help file in the startup folder is opened through the shell, so the system's handler
		// for .chm files shows it.
		startInfo.UseShellExecute = true;
		startInfo.FileName = Application.StartupPath + "\\WorkPlan3Help.chm";
		startInfo.WindowStyle = ProcessWindowStyle.Normal;
		Process1.Start();
	}
}
