using System;
using System.Drawing;
using System.IO;
using System.Security.Cryptography;
using System.Text;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.Win32;
using static Microsoft.VisualBasic.FileSystem;

namespace WP3メモ帳;

public partial class WP3メモ帳
{
	private int MemoGroupIndex;

	private bool FirstLoad;

	private bool TmpMode;

	private string MouseLR;

	private string DTPickerWeekName;

	private int 初期設定グループ数 = 5;

	private int[] LastRowIndex;

	private int[] LastTopRowIndex;

	private string PrimaryWP3MemoDataFile;

	private int keysize = 256;

	private int blocksize = 128;

	private byte[] key;

	private byte[] iv;

	[STAThread]
	private static void Main()
	{
		Application.EnableVisualStyles();
		Application.Run(new WP3メモ帳());
	}

	// Settings key of the program's folder, the same name the other programs use (a leading "/"
	// cannot start a key name under Mono).
	internal static string RegistryKeyName()
	{
		return Application.StartupPath.TrimStart('/');
	}

	private void WP3メモ帳_Load(object sender, EventArgs e)
	{
		FirstLoad = true;
		// The main program writes these values before it starts the memo pad.
		RegistryKey registryKey = Registry.CurrentUser.OpenSubKey(RegistryKeyName());
		if (registryKey != null)
		{
			// A path given as "dir\file" is written with this system's separator, so the file
			// dialog's name of the same file compares equal (メモファイル切り替え).
			MemotyoBas.WP3MemoDataFile = Conversions.ToString(registryKey.GetValue("WP3MemotyoFile"))?.Replace('\\', Path.DirectorySeparatorChar);
			MemotyoBas.メモ帳PassWord = Conversions.ToString(registryKey.GetValue("メモ帳PassWord", "NOPassWord"));
			MemotyoBas.RecognizedUser = Operators.CompareString(Conversions.ToString(registryKey.GetValue("RegularUser")), "<REGULAR_USER_KEY>", TextCompare: false) == 0;
			registryKey.Close();
		}
		PrimaryWP3MemoDataFile = MemotyoBas.WP3MemoDataFile;
		MemotyoBas.PassWordUsing = Operators.CompareString(Strings.Right(MemotyoBas.WP3MemoDataFile, 3), "psw", TextCompare: false) == 0;
		MemotyoBas.暗号化Password = MemotyoBas.メモ帳PassWord;
		if (File.Exists(MemotyoBas.WP3MemoDataFile))
		{
			使用データの設定();
		}
		else
		{
			DataFile指定と作成();
		}
		FirstLoad = false;
	}

	private void 使用データの設定()
	{
		if (File.Exists(MemotyoBas.WP3MemoDataFile))
		{
			MemoDataHyozi();
			return;
		}
		// A name typed in the dialog that does not exist yet starts an empty memo file of that name.
		MemotyoBas.kakutyosinuki = Path.ChangeExtension(MemotyoBas.WP3MemoDataFile, null);
		Text = Application.ProductName + "V." + Application.ProductVersion + "    表示メモ帳ファイル : " + MemotyoBas.WP3MemoDataFile;
		MemotyoBas.MemogroupSu = 0;
		MemoGroupIndex = 0;
		MemotyoBas.MemogroupTitle = null;
		MemotyoBas.MemoRowsu = null;
		MemotyoBas.MemoCellData = null;
		MemotyoBas.MaxRowsu = 0;
		FirstLoad = true;
		ToolStripComboBox1.Items.Clear();
		DataGridView1.Rows.Clear();
	}

	// Reads the memo file in the order メモデータ記録 writes it and shows the selected group.
	private void MemoDataHyozi()
	{
		FirstLoad = true;
		MemotyoBas.kakutyosinuki = Path.ChangeExtension(MemotyoBas.WP3MemoDataFile, null);
		Text = Application.ProductName + "V." + Application.ProductVersion + "    表示メモ帳ファイル : " + MemotyoBas.WP3MemoDataFile;
		if (Operators.CompareString(Strings.Right(MemotyoBas.WP3MemoDataFile, 3), "psw", TextCompare: false) == 0)
		{
			DecryptFile(MemotyoBas.WP3MemoDataFile, MemotyoBas.kakutyosinuki + ".wp3m", MemotyoBas.暗号化Password);
		}
		int x = 0;
		int y = 0;
		int width = 0;
		int height = 0;
		FileOpen(3, MemotyoBas.kakutyosinuki + ".wp3m", OpenMode.Binary, OpenAccess.Read, OpenShare.Default);
		FileGet(3, ref MemotyoBas.MemogroupSu);
		FileGet(3, ref MemoGroupIndex);
		FileGet(3, ref x);
		FileGet(3, ref y);
		FileGet(3, ref width);
		FileGet(3, ref height);
		int n = 初期設定グループ数 + 1;
		MemotyoBas.MemogroupTitle = new string[n];
		MemotyoBas.MemoColumntitle = new string[n, 11];
		MemotyoBas.MemoRetuhaba = new int[n, 11];
		MemotyoBas.MemoDataAlignment = new string[n, 11];
		MemotyoBas.MemoRetuvisible = new bool[n, 11];
		MemotyoBas.MemoRetuSort = new bool[n, 11];
		MemotyoBas.MemoRetuIME = new bool[n, 11];
		MemotyoBas.MemoRowsu = new int[n];
		LastRowIndex = new int[n];
		LastTopRowIndex = new int[n];
		for (int i = 1; i <= MemotyoBas.MemogroupSu; i++)
		{
			int num = 0;
			FileGet(3, ref num);
			string title = Strings.Space(num);
			FileGet(3, ref title);
			MemotyoBas.MemogroupTitle[i] = title;
		}
		for (int i = 1; i <= MemotyoBas.MemogroupSu; i++)
		{
			for (int j = 0; j <= 9; j++)
			{
				ValueType record = MemotyoBas.MemosyosikiData;
				FileGet(3, ref record);
				MemotyoBas.MemosyosikiData = (MemotyoBas.Memosyosiki0)record;
				MemotyoBas.MemoColumntitle[i, j] = MemotyoBas.MemosyosikiData.MemoColumntitle0;
				MemotyoBas.MemoRetuhaba[i, j] = MemotyoBas.MemosyosikiData.MemoRetuhaba0;
				MemotyoBas.MemoDataAlignment[i, j] = MemotyoBas.MemosyosikiData.MemoDataAlignment0;
				MemotyoBas.MemoRetuvisible[i, j] = MemotyoBas.MemosyosikiData.MemoRetuvisible0;
				MemotyoBas.MemoRetuSort[i, j] = MemotyoBas.MemosyosikiData.MemoRetuSort0;
				MemotyoBas.MemoRetuIME[i, j] = MemotyoBas.MemosyosikiData.MemoRetuIME0;
			}
		}
		MemotyoBas.MaxRowsu = 0;
		for (int i = 1; i <= MemotyoBas.MemogroupSu; i++)
		{
			FileGet(3, ref MemotyoBas.MemoRowsu[i]);
			MemotyoBas.MaxRowsu = Math.Max(MemotyoBas.MaxRowsu, MemotyoBas.MemoRowsu[i]);
		}
		MemotyoBas.MemoCellData = new string[n, 11, MemotyoBas.MaxRowsu + 1];
		for (int i = 1; i <= MemotyoBas.MemogroupSu; i++)
		{
			for (int j = 0; j < MemotyoBas.MemoRowsu[i]; j++)
			{
				ValueType record = MemotyoBas.MemoRecord;
				FileGet(3, ref record);
				MemotyoBas.MemoRecord = (MemotyoBas.MemoData0)record;
				ref MemotyoBas.MemoData0 memoRecord = ref MemotyoBas.MemoRecord;
				MemotyoBas.MemoCellData[i, 0, j] = memoRecord.MC0;
				MemotyoBas.MemoCellData[i, 1, j] = memoRecord.MC1;
				MemotyoBas.MemoCellData[i, 2, j] = memoRecord.MC2;
				MemotyoBas.MemoCellData[i, 3, j] = memoRecord.MC3;
				MemotyoBas.MemoCellData[i, 4, j] = memoRecord.MC4;
				MemotyoBas.MemoCellData[i, 5, j] = memoRecord.MC5;
				MemotyoBas.MemoCellData[i, 6, j] = memoRecord.MC6;
				MemotyoBas.MemoCellData[i, 7, j] = memoRecord.MC7;
				MemotyoBas.MemoCellData[i, 8, j] = memoRecord.MC8;
				MemotyoBas.MemoCellData[i, 9, j] = memoRecord.MC9;
				MemotyoBas.MemoCellData[i, 10, j] = memoRecord.MC10;
			}
		}
		for (int i = 1; i <= MemotyoBas.MemogroupSu; i++)
		{
			FileGet(3, ref LastRowIndex[i]);
			FileGet(3, ref LastTopRowIndex[i]);
		}
		FileClose(3);
		SetDesktopLocation(x, y);
		Width = width;
		Height = height;
		ToolStripComboBox1.Items.Clear();
		for (int i = 1; i <= MemotyoBas.MemogroupSu; i++)
		{
			ToolStripComboBox1.Items.Add(MemotyoBas.MemogroupTitle[i]);
		}
		if (MemoGroupIndex > 0)
		{
			ToolStripComboBox1.SelectedIndex = MemoGroupIndex - 1;
		}
		グループ表示();
	}

	// Shows group MemoGroupIndex from the arrays: formats, rows, marks and the last position.
	private void グループ表示()
	{
		bool firstLoad = FirstLoad;
		FirstLoad = true;
		DataGridView1.Rows.Clear();
		if (MemoGroupIndex > 0)
		{
			メモ表示環境反映();
			int rows = MemotyoBas.MemoRowsu[MemoGroupIndex];
			if (rows > 0)
			{
				DataGridView1.Rows.Add(rows);
				for (int i = 0; i < rows; i++)
				{
					for (int j = 0; j <= 10; j++)
					{
						DataGridView1[j, i].Value = MemotyoBas.MemoCellData[MemoGroupIndex, j, i];
					}
				}
				Mark表示();
				int column = 0;
				while (column <= 9 && !DataGridView1.Columns[column].Visible)
				{
					column++;
				}
				if (column <= 9 && LastRowIndex[MemoGroupIndex] < rows && LastTopRowIndex[MemoGroupIndex] < rows)
				{
					DataGridView1.CurrentCell = DataGridView1[column, LastRowIndex[MemoGroupIndex]];
					DataGridView1.FirstDisplayedScrollingRowIndex = LastTopRowIndex[MemoGroupIndex];
				}
			}
		}
		FirstLoad = firstLoad;
	}

	private void 表示位置記録()
	{
		if (MemoGroupIndex > 0 && DataGridView1.CurrentRow != null)
		{
			LastRowIndex[MemoGroupIndex] = DataGridView1.CurrentRow.Index;
			LastTopRowIndex[MemoGroupIndex] = Math.Max(0, DataGridView1.FirstDisplayedScrollingRowIndex);
		}
	}

	private void データ記録()
	{
		DataGridView1.EndEdit();
		MemotyoBas.kakutyosinuki = Path.ChangeExtension(MemotyoBas.WP3MemoDataFile, null);
		MemoCellDataToArray();
		表示位置記録();
		メモデータ記録();
		MemotyoBas.Memodatachange = false;
	}

	private void RegistrySave()
	{
		RegistryKey registryKey = Registry.CurrentUser.CreateSubKey(RegistryKeyName());
		registryKey.SetValue("WP3MemotyoFile", MemotyoBas.WP3MemoDataFile);
		registryKey.SetValue("メモ帳PassWord", MemotyoBas.メモ帳PassWord);
		registryKey.Close();
	}

	// The group panel (Panel2): one line per possible group with its title and row count.
	private void データ配列変換表示()
	{
		MemoCellDataToArray();
		DataGridView2.Rows.Clear();
		DataGridView2.Rows.Add(初期設定グループ数);
		for (int i = 1; i <= 初期設定グループ数; i++)
		{
			DataGridView2[0, i - 1].Value = i;
			if (i <= MemotyoBas.MemogroupSu)
			{
				DataGridView2[1, i - 1].Value = MemotyoBas.MemogroupTitle[i];
				DataGridView2[2, i - 1].Value = MemotyoBas.MemoRowsu[i];
			}
		}
	}

	// 設定終了 on Panel2: the titled lines from the top become the groups, then back to the sheet.
	private void Button7_Click(object sender, EventArgs e)
	{
		DataGridView2.EndEdit();
		int n = 初期設定グループ数 + 1;
		if (MemotyoBas.MemoColumntitle == null)
		{
			MemotyoBas.MemoColumntitle = new string[n, 11];
			MemotyoBas.MemoRetuhaba = new int[n, 11];
			MemotyoBas.MemoDataAlignment = new string[n, 11];
			MemotyoBas.MemoRetuvisible = new bool[n, 11];
			MemotyoBas.MemoRetuSort = new bool[n, 11];
			MemotyoBas.MemoRetuIME = new bool[n, 11];
		}
		if (MemotyoBas.MemoRowsu == null || MemotyoBas.MemoRowsu.Length < n)
		{
			Array.Resize(ref MemotyoBas.MemoRowsu, n);
			Array.Resize(ref MemotyoBas.MemogroupTitle, n);
			Array.Resize(ref LastRowIndex, n);
			Array.Resize(ref LastTopRowIndex, n);
		}
		if (MemotyoBas.MemoCellData == null)
		{
			MemotyoBas.MemoCellData = new string[n, 11, MemotyoBas.MaxRowsu + 1];
		}
		int su = 0;
		for (int i = 1; i <= 初期設定グループ数; i++)
		{
			string title = Conversions.ToString(DataGridView2[1, i - 1].Value);
			if (su < i - 1 || Operators.CompareString(title, "", TextCompare: false) == 0)
			{
				MemotyoBas.MemogroupTitle[i] = null;
				MemotyoBas.MemoRowsu[i] = 0;
				continue;
			}
			su = i;
			if (MemotyoBas.MemogroupTitle[i] == null)
			{
				// A new group starts with ten visible columns.
				for (int j = 0; j <= 9; j++)
				{
					MemotyoBas.MemoColumntitle[i, j] = "メモ" + (j + 1);
					MemotyoBas.MemoRetuhaba[i, j] = 90;
					MemotyoBas.MemoDataAlignment[i, j] = "MiddleLeft";
					MemotyoBas.MemoRetuvisible[i, j] = true;
					MemotyoBas.MemoRetuSort[i, j] = false;
					MemotyoBas.MemoRetuIME[i, j] = true;
				}
				LastRowIndex[i] = 0;
				LastTopRowIndex[i] = 0;
			}
			MemotyoBas.MemogroupTitle[i] = title;
			int rows = Math.Max(1, (int)Conversion.Val(DataGridView2[2, i - 1].Value));
			if (MemotyoBas.MaxRowsu < rows)
			{
				MemotyoBas.MaxRowsu = rows;
				MemotyoBas.MemoCellData = (string[,,])Utils.CopyArray(MemotyoBas.MemoCellData, new string[n, 11, MemotyoBas.MaxRowsu + 1]);
			}
			for (int r = MemotyoBas.MemoRowsu[i]; r < rows; r++)
			{
				for (int j = 0; j <= 9; j++)
				{
					MemotyoBas.MemoCellData[i, j, r] = null;
				}
				MemotyoBas.MemoCellData[i, 10, r] = "Off";
			}
			MemotyoBas.MemoRowsu[i] = rows;
			if (LastRowIndex[i] >= rows)
			{
				LastRowIndex[i] = 0;
				LastTopRowIndex[i] = 0;
			}
		}
		MemotyoBas.MemogroupSu = su;
		MemotyoBas.Memodatachange = true;
		FirstLoad = true;
		ToolStripComboBox1.Items.Clear();
		for (int i = 1; i <= su; i++)
		{
			ToolStripComboBox1.Items.Add(MemotyoBas.MemogroupTitle[i]);
		}
		if (MemoGroupIndex < 1 || MemoGroupIndex > su)
		{
			MemoGroupIndex = Math.Min(1, su);
		}
		if (MemoGroupIndex > 0)
		{
			ToolStripComboBox1.SelectedIndex = MemoGroupIndex - 1;
		}
		グループ表示();
		FirstLoad = false;
		Panel2.Visible = false;
		MenuStrip1.Enabled = true;
		DataGridView1.Enabled = true;
		Button1.Enabled = true;
		Button2.Enabled = true;
		Button3.Enabled = true;
		Button4.Enabled = true;
		Button5.Enabled = true;
		Button9.Enabled = true;
		DateTimePicker1.Enabled = true;
		DataGridView1.Select();
	}

	private void ToolStripComboBox1_SelectedIndexChanged(object sender, EventArgs e)
	{
		if (FirstLoad)
		{
			return;
		}
		DataGridView1.EndEdit();
		MemoCellDataToArray();
		表示位置記録();
		MemoGroupIndex = ToolStripComboBox1.SelectedIndex + 1;
		グループ表示();
	}

	private void DataGridView1_CellValueChanged(object sender, DataGridViewCellEventArgs e)
	{
		if (!FirstLoad)
		{
			MemotyoBas.Memodatachange = true;
		}
	}

	private void DataGridView1_CellEndEdit(object sender, DataGridViewCellEventArgs e)
	{
		セルの編集ToolStripMenuItem.Text = "セルの編集";
		セルの編集ToolStripMenuItem.ResetBackColor();
		セルの編集ToolStripMenuItem.ResetForeColor();
		DataGridView1[e.ColumnIndex, e.RowIndex].Style.SelectionBackColor = Color.Empty;
		Mark表示();
	}

	// Ctrl+Space adds a row (Label1 tells of it while a cell is edited).
	protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
	{
		if (keyData == (Keys.Control | Keys.Space) && DataGridView1.CurrentRow != null)
		{
			DataGridView1.EndEdit();
			GyoSonyu();
			return true;
		}
		return base.ProcessCmdKey(ref msg, keyData);
	}

	// Back from the format editor (Button1 hides this form while it is open): show the new formats.
	private void WP3メモ帳_VisibleChanged(object sender, EventArgs e)
	{
		if (Visible && !FirstLoad && MemoGroupIndex > 0)
		{
			FirstLoad = true;
			メモ表示環境反映();
			FirstLoad = false;
		}
	}

	private void 検索ToolStripMenuItem_Click(object sender, EventArgs e)
	{
		if (Panel1.Visible)
		{
			Panel1.Visible = false;
			検索ToolStripMenuItem.Text = "文字列検索";
		}
		else
		{
			Panel1.Visible = true;
			検索ToolStripMenuItem.Text = "検索終了";
			TextBox1.Select();
		}
	}

	// 次を検索: the next visible cell after the current one that contains the text, from the top
	// again after the last row.
	private void Button6_Click(object sender, EventArgs e)
	{
		if (Operators.CompareString(TextBox1.Text, "", TextCompare: false) == 0 || DataGridView1.RowCount == 0)
		{
			return;
		}
		int count = DataGridView1.RowCount * 10;
		int start = (DataGridView1.CurrentCell == null) ? -1 : (DataGridView1.CurrentCell.RowIndex * 10 + DataGridView1.CurrentCell.ColumnIndex);
		for (int k = 1; k <= count; k++)
		{
			int cell = (start + k) % count;
			int row = cell / 10;
			int column = cell % 10;
			if (DataGridView1.Columns[column].Visible && Strings.InStr(Conversions.ToString(DataGridView1[column, row].Value), TextBox1.Text) > 0)
			{
				DataGridView1.CurrentCell = DataGridView1[column, row];
				return;
			}
		}
		Interaction.MsgBox(TextBox1.Text + " が含まれたメモは，ありません！");
	}

	// .psw files: the .wp3m file encrypted with AES (RijndaelManaged, 256-bit key, 128-bit block,
	// CBC, PKCS7); key and IV come from the password by PBKDF2 (Rfc2898DeriveBytes, HMAC-SHA1,
	// 1000 iterations, the fixed salt below).
	private static readonly byte[] PasswordSalt = Encoding.UTF8.GetBytes("WP3メモ帳 .psw salt");

	internal static void GenerateKeyFromPassword(string password, int keySize, ref byte[] key, int blockSize, ref byte[] iv)
	{
		using Rfc2898DeriveBytes deriveBytes = new Rfc2898DeriveBytes(password, PasswordSalt, 1000);
		key = deriveBytes.GetBytes(keySize / 8);
		iv = deriveBytes.GetBytes(blockSize / 8);
	}

	internal void EncryptFile(string inFile, string outFile, string password)
	{
		CryptFile(inFile, outFile, password, encrypt: true);
	}

	internal void DecryptFile(string inFile, string outFile, string password)
	{
		CryptFile(inFile, outFile, password, encrypt: false);
	}

	private void CryptFile(string inFile, string outFile, string password, bool encrypt)
	{
		using RijndaelManaged rijndael = new RijndaelManaged();
		rijndael.KeySize = keysize;
		rijndael.BlockSize = blocksize;
		rijndael.Mode = CipherMode.CBC;
		rijndael.Padding = PaddingMode.PKCS7;
		GenerateKeyFromPassword(password, keysize, ref key, blocksize, ref iv);
		rijndael.Key = key;
		rijndael.IV = iv;
		using FileStream inStream = new FileStream(inFile, FileMode.Open, FileAccess.Read);
		using FileStream outStream = new FileStream(outFile, FileMode.Create, FileAccess.Write);
		using CryptoStream cryptoStream = new CryptoStream(outStream, encrypt ? rijndael.CreateEncryptor() : rijndael.CreateDecryptor(), CryptoStreamMode.Write);
		inStream.CopyTo(cryptoStream);
	}
}
