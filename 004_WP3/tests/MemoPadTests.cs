/*
 * xUnit tests that drive the memo pad form through reflection on its private handlers, fields and
 * file reader and writer, and check both the grids and the static MemotyoBas arrays the form
 * shares with its file code. Most tests write a sample file with WriteSample, open it with Start
 * through the per-user settings key, act on a control or handler, then assert. Because MemotyoBas
 * is static and the settings key is per user, state passes between form instances and between
 * tests, so Start and Dispose reset the parts the tests rely on. The last test runs a second
 * process to observe a close that exits the program.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.Win32;
using WP3メモ帳;
using Xunit;

namespace WP3memo.Tests;

// The jobs of the memo pad through the form's own handlers, reader and writer.
public class MemoPadTests : IDisposable
{
	/// <summary>
	/// xUnit makes a new instance for each test, so each test gets its own empty folder, removed in
	/// Dispose.
	/// </summary>
	private readonly string dir = Path.Combine(Path.GetTempPath(), "wp3memo-tests-" + Guid.NewGuid().ToString("N"));

	/// <summary>
	/// Kept in a field so Dispose and the next Start can dispose of whichever form the test last
	/// made.
	/// </summary>
	private WP3メモ帳.WP3メモ帳 form;

	public MemoPadTests()
	{
		Directory.CreateDirectory(dir);
	}

	public void Dispose()
	{
		// The static change flag outlives this instance, so it is cleared to keep it from carrying
		// into the next test.
		MemotyoBas.Memodatachange = false;
		form?.Dispose();
		Directory.Delete(dir, recursive: true);
	}

	private static object Call(object o, string name, params object[] args)
	{
		try
		{
			// Finds an instance method by name, public or not. An unknown name leaves GetMethod
			// null, so Invoke fails with a NullReferenceException rather than a reflection error.
			return o.GetType().GetMethod(name, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).Invoke(o, args);
		}
		catch (TargetInvocationException ex)
		{
			// Rethrows the handler's own exception so a failing test reports it instead of the
			// reflection wrapper.
			throw ex.InnerException;
		}
	}

	/// <summary>
	/// Reads only non-public instance fields, and the cast must match the field's type exactly.
	/// </summary>
	private static T Get<T>(object o, string name) => (T)o.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(o);

	private static void Set(object o, string name, object value) => o.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).SetValue(o, value);

	// Two groups with Japanese titles, formats and rows; row 0 of 仕事 and row 1 of 買い物 are marked.
	private static void FillSample(WP3メモ帳.WP3メモ帳 f)
	{
		// Group slots run from index 1 and slot 0 stays unused. Dimension 11 holds the ten format
		// columns 0 to 9 plus column 10, which carries the row mark.
		MemotyoBas.MemogroupSu = 2;
		MemotyoBas.MemogroupTitle = new[] { null, "仕事", "買い物", null, null, null };
		MemotyoBas.MemoColumntitle = new string[6, 11];
		MemotyoBas.MemoRetuhaba = new int[6, 11];
		MemotyoBas.MemoDataAlignment = new string[6, 11];
		MemotyoBas.MemoRetuvisible = new bool[6, 11];
		MemotyoBas.MemoRetuSort = new bool[6, 11];
		MemotyoBas.MemoRetuIME = new bool[6, 11];
		for (int g = 1; g <= 2; g++)
		{
			for (int j = 0; j <= 9; j++)
			{
				MemotyoBas.MemoColumntitle[g, j] = "項目" + (j + 1);
				// Widths differ per group and column so a mix-up shows, e.g. group 1 column 0 is
				// 81 and group 2 column 9 is 91.
				MemotyoBas.MemoRetuhaba[g, j] = 80 + j + g;
				MemotyoBas.MemoDataAlignment[g, j] = (j == 0) ? "MiddleRight" : "MiddleLeft";
				// Only columns 0 to 4 are visible; the Start test checks that column 5 is hidden.
				MemotyoBas.MemoRetuvisible[g, j] = j < 5;
				// The sort flag is set on just one column per group: column 1 in group 1 and
				// column 2 in group 2.
				MemotyoBas.MemoRetuSort[g, j] = j == g;
				MemotyoBas.MemoRetuIME[g, j] = j % 2 == 0;
			}
		}
		MemotyoBas.MemoRowsu = new[] { 0, 3, 2, 0, 0, 0 };
		MemotyoBas.MaxRowsu = 3;
		// The third dimension is MaxRowsu + 1 = 4 row slots, enough for the three rows of group 1.
		MemotyoBas.MemoCellData = new string[6, 11, 4];
		string[,] g1 = { { "打ち合わせ 10時", "会議室A", "On" }, { "見積書を送る", "", "Off" }, { "電話：田中さん", "", "Off" } };
		string[,] g2 = { { "牛乳", "2本", "Off" }, { "パン", "", "On" } };
		for (int r = 0; r < 3; r++)
		{
			MemotyoBas.MemoCellData[1, 0, r] = g1[r, 0];
			MemotyoBas.MemoCellData[1, 1, r] = g1[r, 1];
			// Column 10 stores "On" or "Off", the mark that the tests expect to show as a yellow
			// or white row.
			MemotyoBas.MemoCellData[1, 10, r] = g1[r, 2];
		}
		for (int r = 0; r < 2; r++)
		{
			MemotyoBas.MemoCellData[2, 0, r] = g2[r, 0];
			MemotyoBas.MemoCellData[2, 1, r] = g2[r, 1];
			MemotyoBas.MemoCellData[2, 10, r] = g2[r, 2];
		}
		// The remembered row per group: row 2 in group 1 and row 1 in group 2. The Start test
		// expects the cursor on row 2, and the round trip expects this array back.
		Set(f, "LastRowIndex", new[] { 0, 2, 1, 0, 0, 0 });
		Set(f, "LastTopRowIndex", new int[6]);
		// FirstLoad stays set while the combo box is refilled and its selection set, and is
		// cleared once group 1 is selected.
		Set(f, "FirstLoad", true);
		f.ToolStripComboBox1.Items.Clear();
		f.ToolStripComboBox1.Items.AddRange(new object[] { "仕事", "買い物" });
		f.ToolStripComboBox1.SelectedIndex = 0;
		Set(f, "FirstLoad", false);
	}

	private string WriteSample(string name = "memo")
	{
		using WP3メモ帳.WP3メモ帳 f = new WP3メモ帳.WP3メモ帳();
		FillSample(f);
		// The path is set without an extension; the writer's file is then expected at this path
		// plus ".wp3m".
		MemotyoBas.kakutyosinuki = Path.Combine(dir, name);
		Call(f, "メモデータ記録");
		return MemotyoBas.kakutyosinuki + ".wp3m";
	}

	// Starts the memo pad as the main program does: the file is handed over in the settings key.
	private WP3メモ帳.WP3メモ帳 Start(string file)
	{
		// The key path is the startup path with its leading '/' removed, since a Unix absolute
		// path cannot name a subkey of HKCU.
		using (RegistryKey key = Registry.CurrentUser.CreateSubKey(Application.StartupPath.TrimStart('/')))
		{
			key.SetValue("WP3MemotyoFile", file);
			key.SetValue("メモ帳PassWord", "NOPassWord");
			key.SetValue("RegularUser", "unregistered");
		}
		MemotyoBas.Memodatachange = false;
		// Set to true so a test can see that starting with the "unregistered" value turns it off.
		MemotyoBas.RecognizedUser = true;
		form?.Dispose();
		form = new WP3メモ帳.WP3メモ帳();
		form.Show();
		// Lets queued window messages run, so the form's start-up handling is finished before the
		// test asserts.
		Application.DoEvents();
		return form;
	}

	[Fact]
	public void Start_ShowsTheFileHandedOverInTheSettingsKey()
	{
		string file = WriteSample();
		Start(file);
		Assert.Equal(file, Get<string>(form, "PrimaryWP3MemoDataFile"));
		Assert.False(MemotyoBas.RecognizedUser);
		Assert.Equal(new object[] { "仕事", "買い物" }, new[] { form.ToolStripComboBox1.Items[0], form.ToolStripComboBox1.Items[1] });
		Assert.Equal(3, form.DataGridView1.RowCount);
		Assert.Equal("電話：田中さん", form.DataGridView1[0, 2].Value);
		// Row 2 comes from LastRowIndex[1] = 2 written into the file.
		Assert.Equal(2, form.DataGridView1.CurrentCell.RowIndex);
		Assert.Equal("項目1", form.DataGridView1.Columns[0].HeaderText);
		Assert.False(form.DataGridView1.Columns[5].Visible);
		// Row 0 of 仕事 is marked "On" and shows yellow; row 1 is "Off" and stays white.
		Assert.Equal(Color.Yellow, form.DataGridView1[0, 0].Style.BackColor);
		Assert.Equal(Color.White, form.DataGridView1[0, 1].Style.BackColor);
	}

	[Fact]
	public void FileRoundTrip_GivesBackGroupsFormatsRowsAndMarks()
	{
		string file = WriteSample();
		using WP3メモ帳.WP3メモ帳 expected = new WP3メモ帳.WP3メモ帳();
		// Filling a second form sets the static arrays to the sample values, and the lines below
		// keep references to them before the file is read back.
		FillSample(expected);
		string[] titles = MemotyoBas.MemogroupTitle;
		string[,] columntitle = MemotyoBas.MemoColumntitle;
		int[,] haba = MemotyoBas.MemoRetuhaba;
		string[,] alignment = MemotyoBas.MemoDataAlignment;
		bool[,] visible = MemotyoBas.MemoRetuvisible, sort = MemotyoBas.MemoRetuSort, ime = MemotyoBas.MemoRetuIME;
		string[,,] cells = MemotyoBas.MemoCellData;
		form = new WP3メモ帳.WP3メモ帳();
		MemotyoBas.WP3MemoDataFile = file;
		Call(form, "MemoDataHyozi");
		Assert.Equal(2, MemotyoBas.MemogroupSu);
		// The first group is index 1, matching the 1-based group slots.
		Assert.Equal(1, Get<int>(form, "MemoGroupIndex"));
		Assert.Equal(new[] { 0, 2, 1, 0, 0, 0 }, Get<int[]>(form, "LastRowIndex"));
		for (int g = 1; g <= 2; g++)
		{
			Assert.Equal(titles[g], MemotyoBas.MemogroupTitle[g]);
			Assert.Equal(g == 1 ? 3 : 2, MemotyoBas.MemoRowsu[g]);
			for (int j = 0; j <= 9; j++)
			{
				Assert.Equal(columntitle[g, j], MemotyoBas.MemoColumntitle[g, j]);
				Assert.Equal(haba[g, j], MemotyoBas.MemoRetuhaba[g, j]);
				Assert.Equal(alignment[g, j], MemotyoBas.MemoDataAlignment[g, j]);
				Assert.Equal(visible[g, j], MemotyoBas.MemoRetuvisible[g, j]);
				Assert.Equal(sort[g, j], MemotyoBas.MemoRetuSort[g, j]);
				Assert.Equal(ime[g, j], MemotyoBas.MemoRetuIME[g, j]);
			}
			for (int r = 0; r < MemotyoBas.MemoRowsu[g]; r++)
			{
				for (int j = 0; j <= 10; j++)
				{
					// An empty cell may come back as null or as "", so both sides map null to ""
					// before comparing.
					Assert.Equal(cells[g, j, r] ?? "", MemotyoBas.MemoCellData[g, j, r] ?? "");
				}
			}
		}
	}

	[Fact]
	public void EditedCell_IsSavedAndBackAtTheNextStart()
	{
		string file = WriteSample();
		Start(file);
		form.DataGridView1[1, 1].Value = "至急";
		// Editing a cell must raise the change flag, and saving with データ記録 must clear it.
		Assert.True(MemotyoBas.Memodatachange);
		Call(form, "データ記録");
		Assert.False(MemotyoBas.Memodatachange);
		Start(file);
		Assert.Equal("至急", form.DataGridView1[1, 1].Value);
	}

	[Fact]
	public void CtrlSpace_InsertsAnUnmarkedRowAboveTheCurrentOne()
	{
		Start(WriteSample());
		form.DataGridView1.CurrentCell = form.DataGridView1[0, 0];
		// Cleared first so the assertion at the end proves that the insertion itself set the flag.
		MemotyoBas.Memodatachange = false;
		// An empty Message is enough here; the handler is expected to act on the keys and return
		// true. The new row takes index 0 and the old first row moves to 1 with its "On" mark.
		Assert.True((bool)Call(form, "ProcessCmdKey", new Message(), Keys.Control | Keys.Space));
		Assert.Equal(4, form.DataGridView1.RowCount);
		Assert.Equal(0, form.DataGridView1.CurrentCell.RowIndex);
		Assert.Equal("Off", form.DataGridView1[10, 0].Value);
		Assert.Equal("打ち合わせ 10時", form.DataGridView1[0, 1].Value);
		Assert.Equal("On", form.DataGridView1[10, 1].Value);
		Assert.True(MemotyoBas.Memodatachange);
	}

	[Fact]
	public void Button2_MarksAndUnmarksTheCurrentRow()
	{
		Start(WriteSample());
		form.DataGridView1.CurrentCell = form.DataGridView1[0, 1];
		Call(form, "Button2_Click", null, EventArgs.Empty);
		Assert.Equal("On", form.DataGridView1[10, 1].Value);
		// Column 3 is checked so the colour is shown to cover the row, not only the first cell.
		Assert.Equal(Color.Yellow, form.DataGridView1[3, 1].Style.BackColor);
		Call(form, "Button2_Click", null, EventArgs.Empty);
		Assert.Equal("Off", form.DataGridView1[10, 1].Value);
		Assert.Equal(Color.White, form.DataGridView1[3, 1].Style.BackColor);
	}

	[Fact]
	public void DateDrop_LeftGivesLongDateRightShortDate_OnlyFromThePicker()
	{
		Start(WriteSample());
		DateTime day = new DateTime(2026, 12, 15);
		form.DateTimePicker1.Value = day;
		form.DataGridView1.CurrentCell = form.DataGridView1[1, 2];
		// No drag data is passed, so the outcome depends only on the grid's Tag and MouseLR.
		// Without Tag "fromDTP1" the first drop must leave the cell empty.
		DragEventArgs drop = new DragEventArgs(null, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy);
		Call(form, "DataGridView1_DragDrop", null, drop);
		Assert.Equal("", form.DataGridView1[1, 2].Value ?? "");
		form.DataGridView1.Tag = "fromDTP1";
		Set(form, "MouseLR", "L");
		Call(form, "DataGridView1_DragDrop", null, drop);
		// EndEdit commits the dropped text so it reaches MemoCellData[1, 1, 2], which is group 1,
		// column 1, row 2.
		form.DataGridView1.EndEdit();
		Assert.Equal(day.ToLongDateString(), form.DataGridView1[1, 2].Value);
		Assert.Equal(day.ToLongDateString(), MemotyoBas.MemoCellData[1, 1, 2]);
		Set(form, "MouseLR", "R");
		Call(form, "DataGridView1_DragDrop", null, drop);
		form.DataGridView1.EndEdit();
		// "R" gives the short date. Both formats come from the current culture, as in the expected
		// values.
		Assert.Equal(day.ToShortDateString(), MemotyoBas.MemoCellData[1, 1, 2]);
		Assert.True(MemotyoBas.Memodatachange);
	}

	[Fact]
	public void SwitchGroup_ShowsTheOtherGroupAndKeepsEdits()
	{
		Start(WriteSample());
		form.DataGridView1[2, 0].Value = "資料";
		// Switching to index 1 shows 買い物 and must first store the pending edit at MemoCellData[1,
		// 2, 0].
		form.ToolStripComboBox1.SelectedIndex = 1;
		Assert.Equal(2, form.DataGridView1.RowCount);
		Assert.Equal("牛乳", form.DataGridView1[0, 0].Value);
		Assert.Equal("資料", MemotyoBas.MemoCellData[1, 2, 0]);
		form.ToolStripComboBox1.SelectedIndex = 0;
		Assert.Equal("資料", form.DataGridView1[2, 0].Value);
	}

	[Fact]
	public void FormatEditor_WritesTheArraysAndTheSheetShowsThem()
	{
		Start(WriteSample());
		// The default instance from My.MyProject.Forms is used, so the editor works on the same
		// static arrays. Each editor row is one sheet column: cell column 0 is the title, 1 the
		// width and 3 the visibility.
		WP3MemoFileEdit editor = WP3メモ帳.My.MyProject.Forms.WP3MemoFileEdit;
		editor.Show();
		Assert.Equal("項目1", editor.DataGridView1[0, 0].Value);
		editor.DataGridView1[0, 0].Value = "件名";
		editor.DataGridView1[1, 0].Value = "150";
		editor.DataGridView1[3, 1].Value = false;
		editor.Button1.PerformClick();
		Assert.Equal("件名", MemotyoBas.MemoColumntitle[1, 0]);
		Assert.Equal(150, MemotyoBas.MemoRetuhaba[1, 0]);
		Assert.False(MemotyoBas.MemoRetuvisible[1, 1]);
		form.Visible = false;
		// Hiding and showing the form again is the step after which the sheet is expected to show
		// the edited formats.
		form.Visible = true;
		Assert.Equal("件名", form.DataGridView1.Columns[0].HeaderText);
		Assert.Equal(150, form.DataGridView1.Columns[0].Width);
		Assert.False(form.DataGridView1.Columns[1].Visible);
	}

	[Fact]
	public void Button3_ShowsTheGroupPanelAndLocksTheSheet()
	{
		Start(WriteSample());
		Call(form, "Button3_Click", null, EventArgs.Empty);
		Assert.True(form.Panel2.Visible);
		Assert.False(form.DataGridView1.Enabled);
		Assert.False(form.Button5.Enabled);
		// In the group grid each row is one group: column 1 holds its title and column 2 its row
		// count as an int.
		Assert.Equal("買い物", form.DataGridView2[1, 1].Value);
		Assert.Equal(2, form.DataGridView2[2, 1].Value);
		Call(form, "Button7_Click", null, EventArgs.Empty);
		Assert.False(form.Panel2.Visible);
		Assert.True(form.DataGridView1.Enabled);
	}

	[Fact]
	public void MissingFile_BrowsingCancelled_KeepsTheFileName()
	{
		string missing = Path.Combine(dir, "gone.wp3m");
		// A WinForms timer ticks on the UI thread even inside a modal dialog. It clicks "Yes" on
		// the first modal that has that button, then closes the next modal with Cancel and stops.
		Timer t = new Timer { Interval = 100, Enabled = true };
		t.Tick += (s, e) =>
		{
			foreach (Form m in Application.OpenForms)
			{
				if (!m.Visible || !m.Modal) continue;
				foreach (Control b in m.Controls)
				{
					if (b is Button && b.Text == "Yes") { ((Button)b).PerformClick(); return; }
				}
				t.Stop();
				m.DialogResult = DialogResult.Cancel;
				return;
			}
		};
		Start(missing);
		t.Dispose();
		// After the browse is cancelled, the missing path must remain the data file.
		Assert.Equal(missing, MemotyoBas.WP3MemoDataFile);
	}

	[Fact]
	public void NewFile_GroupPanelMakesTheFirstGroupsAndTheyAreSaved()
	{
		form = new WP3メモ帳.WP3メモ帳();
		// The state DataFile指定と作成 leaves for a new file.
		MemotyoBas.WP3MemoDataFile = Path.Combine(dir, "WP3MemoData.wp3m");
		MemotyoBas.MemogroupSu = 0;
		// Row counts and titles start with two slots and there are no cells, as for a file that
		// has no groups yet.
		MemotyoBas.MemoRowsu = new int[2];
		MemotyoBas.MemoColumntitle = new string[6, 11];
		MemotyoBas.MemoRetuhaba = new int[6, 11];
		MemotyoBas.MemoDataAlignment = new string[6, 11];
		MemotyoBas.MemoRetuvisible = new bool[6, 11];
		MemotyoBas.MemoRetuSort = new bool[6, 11];
		MemotyoBas.MemoRetuIME = new bool[6, 11];
		MemotyoBas.MemogroupTitle = new string[2];
		MemotyoBas.MemoCellData = null;
		MemotyoBas.MaxRowsu = 0;
		Call(form, "データ配列変換表示");
		// The group grid offers five rows, one for each group slot 1 to 5.
		Assert.Equal(5, form.DataGridView2.RowCount);
		form.DataGridView2[1, 0].Value = "仕事";
		// 趣味 is given no row count; after saving and restarting, the test expects it to hold one
		// row.
		form.DataGridView2[2, 0].Value = "3";
		form.DataGridView2[1, 1].Value = "趣味";
		Call(form, "Button7_Click", null, EventArgs.Empty);
		Assert.Equal(2, MemotyoBas.MemogroupSu);
		Assert.Equal(2, form.ToolStripComboBox1.Items.Count);
		Assert.Equal(3, form.DataGridView1.RowCount);
		// A new group's first column is expected to be headed "メモ1".
		Assert.Equal("メモ1", form.DataGridView1.Columns[0].HeaderText);
		form.DataGridView1[0, 0].Value = "最初のメモ";
		Call(form, "データ記録");
		Start(MemotyoBas.WP3MemoDataFile);
		Assert.Equal("趣味", form.ToolStripComboBox1.Items[1]);
		Assert.Equal("最初のメモ", form.DataGridView1[0, 0].Value);
		Assert.Equal(1, MemotyoBas.MemoRowsu[2]);
	}

	[Fact]
	public void Search_GoesToTheNextCellWithTheText()
	{
		Start(WriteSample());
		form.検索ToolStripMenuItem.PerformClick();
		Assert.True(form.Panel1.Visible);
		form.TextBox1.Text = "田中";
		form.DataGridView1.CurrentCell = form.DataGridView1[0, 0];
		form.Button6.PerformClick();
		// The search starts from row 0 and must land on row 2, the only cell containing 田中.
		Assert.Equal(2, form.DataGridView1.CurrentCell.RowIndex);
		form.検索ToolStripMenuItem.PerformClick();
		Assert.False(form.Panel1.Visible);
		Assert.Equal("文字列検索", form.検索ToolStripMenuItem.Text);
	}

	[Fact]
	public void Closing_Unregistered_RemembersTheWp3mFileAndDropsPswFiles()
	{
		string file = WriteSample();
		Start(file);
		// The .psw file goes into the program's own folder, where closing is expected to delete it
		// because PassWordUsing is set and the user is unregistered.
		string psw = Path.Combine(Application.StartupPath, "old.psw");
		File.WriteAllText(psw, "x");
		MemotyoBas.PassWordUsing = true;
		form.Close();
		using RegistryKey key = Registry.CurrentUser.OpenSubKey(Application.StartupPath.TrimStart('/'));
		Assert.Equal(file, key.GetValue("WP3MemotyoFile"));
		Assert.Equal("NOPassWord", key.GetValue("メモ帳PassWord"));
		Assert.False(File.Exists(psw));
	}

	[Fact]
	public void PswFile_IsReadBackThroughTheDecryption()
	{
		string file = WriteSample();
		form = new WP3メモ帳.WP3メモ帳();
		string psw = Path.ChangeExtension(file, ".psw");
		// The encrypted copy must differ from the plain file. The plain file is then deleted, so
		// the read can only succeed by decrypting with 暗号化Password.
		form.EncryptFile(file, psw, "合言葉");
		Assert.NotEqual(File.ReadAllBytes(file), File.ReadAllBytes(psw));
		File.Delete(file);
		MemotyoBas.WP3MemoDataFile = psw;
		MemotyoBas.暗号化Password = "合言葉";
		Call(form, "MemoDataHyozi");
		Assert.Equal("買い物", MemotyoBas.MemogroupTitle[2]);
		// Group 2, column 0, row 1 holds パン in the sample.
		Assert.Equal("パン", MemotyoBas.MemoCellData[2, 0, 1]);
	}

	// Closing without saving ends the program through EndApp (Environment.Exit), so the form is closed in a
	// process of its own: a small program beside a copy of the memo pad, answering the question with No. The
	// memo pad started with no memo file in the settings key; a file was chosen during the session.
	[Fact]
	public void CloseWithoutSaving_WithNoMemoFileAtStart_EndsTheProgramAndForgetsTheChosenFile()
	{
		string exe = typeof(WP3メモ帳.WP3メモ帳).Assembly.Location;
		// The copy lets the small program reference the assembly by file name. It also makes dir
		// the startup folder, so the settings key checked at the end is dir without its leading
		// '/'.
		File.Copy(exe, Path.Combine(dir, Path.GetFileName(exe)));
		// The program exits with 2 if the handler throws and with 3 if it returns, so only the
		// handler's own exit can give exit code 0.
		File.WriteAllText(Path.Combine(dir, "close.cs"), @"
using System; using System.Reflection; using System.Windows.Forms; using Microsoft.Win32;
static class Close { [STAThread] static void Main() {
	WP3メモ帳.WP3メモ帳 f = new WP3メモ帳.WP3メモ帳();
	Registry.CurrentUser.CreateSubKey(Application.StartupPath.TrimStart('/')).SetValue(""WP3MemotyoFile"", ""chosen.wp3m"");
	WP3メモ帳.MemotyoBas.Memodatachange = true;
	Timer t = new Timer { Interval = 50, Enabled = true };
	t.Tick += (s, e) => { foreach (Form m in Application.OpenForms) foreach (Control b in m.Controls) if (b is Button && b.Text == ""No"") { ((Button)b).PerformClick(); return; } };
	try { typeof(WP3メモ帳.WP3メモ帳).GetMethod(""WP3メモ帳_FormClosing"", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(f, new object[] { f, new FormClosingEventArgs(CloseReason.UserClosing, false) }); }
	catch (Exception ex) { Console.Error.WriteLine(ex); Environment.Exit(2); }
	Environment.Exit(3);
} }");
		// Compiled with mcs against Windows Forms and the copied assembly; a nonzero exit code
		// means the source did not compile.
		Process mcs = Process.Start(new ProcessStartInfo("mcs", "-r:System.Windows.Forms.dll -r:\"" + Path.GetFileName(exe) + "\" close.cs") { WorkingDirectory = dir, UseShellExecute = false });
		mcs.WaitForExit();
		Assert.Equal(0, mcs.ExitCode);
		Process run = Process.Start(new ProcessStartInfo("mono", "close.exe") { WorkingDirectory = dir, UseShellExecute = false });
		// Waits up to 60 seconds so a dialog left open fails the test instead of blocking it.
		Assert.True(run.WaitForExit(60000));
		Assert.Equal(0, run.ExitCode);
		using RegistryKey key = Registry.CurrentUser.OpenSubKey(dir.TrimStart('/'));
		// The chosen file name must be gone from the key, leaving no memo file to open at the next
		// start.
		Assert.Null(key.GetValue("WP3MemotyoFile"));
	}
}
