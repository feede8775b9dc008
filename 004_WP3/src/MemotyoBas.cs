namespace WP3メモ帳;

// Shared memo data of the memo pad (a module in VB terms): public static fields, since the form
// takes "ref" to the two working records.
public static class MemotyoBas
{
	public static string WP3MemoDataFile;

	// The memo file path without its extension; saving always writes kakutyosinuki + ".wp3m".
	public static string kakutyosinuki;

	public static bool PassWordUsing;

	public static bool RecognizedUser;

	public static string メモ帳PassWord = "NOPassWord";

	public static string 暗号化Password;

	public static bool Memodatachange;

	public static int MemogroupSu;

	public static int MaxRowsu;

	// Per-group arrays are numbered from 1 (index 0 unused).
	public static int[] MemoRowsu;

	public static string[] MemogroupTitle;

	// [group, column 0..10]
	public static string[,] MemoColumntitle;

	public static int[,] MemoRetuhaba;

	public static string[,] MemoDataAlignment;

	public static bool[,] MemoRetuvisible;

	public static bool[,] MemoRetuSort;

	public static bool[,] MemoRetuIME;

	// [group, column 0..10, row]; column 10 holds the mark "On"/"Off".
	public static string[,,] MemoCellData;

	// One column format record; the field order is the file layout.
	public struct Memosyosiki0
	{
		public string MemoColumntitle0;

		public int MemoRetuhaba0;

		public string MemoDataAlignment0;

		public bool MemoRetuvisible0;

		public bool MemoRetuSort0;

		public bool MemoRetuIME0;
	}

	public static Memosyosiki0 MemosyosikiData;

	// One row record: cells MC0..MC9 and the mark MC10.
	public struct MemoData0
	{
		public string MC0;

		public string MC1;

		public string MC2;

		public string MC3;

		public string MC4;

		public string MC5;

		public string MC6;

		public string MC7;

		public string MC8;

		public string MC9;

		public string MC10;
	}

	public static MemoData0 MemoRecord;
}
