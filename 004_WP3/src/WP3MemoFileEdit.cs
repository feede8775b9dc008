using System;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace WP3メモ帳;

// The memo format editor (Button1 of the memo pad): per group, the title, width, alignment,
// visible, sort and IME flag of columns 0..9, written back to the MemotyoBas arrays.
public class WP3MemoFileEdit : Form
{
	internal ComboBox ComboBox1;

	internal DataGridView DataGridView1;

	internal Button Button1;

	internal Button Button2;

	internal Label Label1;

	private int GroupIndex;

	public WP3MemoFileEdit()
	{
		Label1 = new Label();
		ComboBox1 = new ComboBox();
		DataGridView1 = new DataGridView();
		Button1 = new Button();
		Button2 = new Button();
		((System.ComponentModel.ISupportInitialize)DataGridView1).BeginInit();
		SuspendLayout();
		Label1.AutoSize = true;
		Label1.Location = new Point(12, 15);
		Label1.Text = "メモグループ";
		ComboBox1.DropDownStyle = ComboBoxStyle.DropDownList;
		ComboBox1.Location = new Point(100, 12);
		ComboBox1.Size = new Size(260, 23);
		ComboBox1.SelectedIndexChanged += ComboBox1_SelectedIndexChanged;
		DataGridView1.AllowUserToAddRows = false;
		DataGridView1.AllowUserToDeleteRows = false;
		DataGridView1.Location = new Point(12, 44);
		DataGridView1.Size = new Size(660, 290);
		DataGridView1.Columns.Add("Title", "列タイトル");
		DataGridView1.Columns.Add("Haba", "列幅");
		DataGridViewComboBoxColumn alignment = new DataGridViewComboBoxColumn();
		alignment.Name = "Alignment";
		alignment.HeaderText = "配置";
		alignment.Items.AddRange("MiddleLeft", "MiddleCenter", "MiddleRight", "TopLeft", "TopCenter", "TopRight", "BottomLeft", "BottomCenter", "BottomRight", "NotSet");
		DataGridView1.Columns.Add(alignment);
		DataGridView1.Columns.Add(new DataGridViewCheckBoxColumn { Name = "Visible", HeaderText = "表示" });
		DataGridView1.Columns.Add(new DataGridViewCheckBoxColumn { Name = "Sort", HeaderText = "ソート" });
		DataGridView1.Columns.Add(new DataGridViewCheckBoxColumn { Name = "IME", HeaderText = "日本語入力" });
		DataGridView1.Columns[0].Width = 200;
		DataGridView1.Columns[1].Width = 70;
		DataGridView1.Columns[2].Width = 120;
		DataGridView1.Columns[3].Width = 60;
		DataGridView1.Columns[4].Width = 60;
		DataGridView1.Columns[5].Width = 80;
		DataGridView1.RowHeadersWidth = 60;
		Button1.Location = new Point(452, 344);
		Button1.Size = new Size(110, 30);
		Button1.Text = "設定";
		Button1.Click += Button1_Click;
		Button2.Location = new Point(568, 344);
		Button2.Size = new Size(104, 30);
		Button2.Text = "キャンセル";
		Button2.Click += Button2_Click;
		ClientSize = new Size(684, 386);
		Controls.Add(Label1);
		Controls.Add(ComboBox1);
		Controls.Add(DataGridView1);
		Controls.Add(Button1);
		Controls.Add(Button2);
		FormBorderStyle = FormBorderStyle.FixedDialog;
		MaximizeBox = false;
		MinimizeBox = false;
		Name = "WP3MemoFileEdit";
		StartPosition = FormStartPosition.CenterScreen;
		Text = "メモ書式設定";
		VisibleChanged += WP3MemoFileEdit_VisibleChanged;
		((System.ComponentModel.ISupportInitialize)DataGridView1).EndInit();
		ResumeLayout(false);
		PerformLayout();
	}

	private void WP3MemoFileEdit_VisibleChanged(object sender, EventArgs e)
	{
		if (!Visible)
		{
			return;
		}
		GroupIndex = 0;
		ComboBox1.Items.Clear();
		DataGridView1.Rows.Clear();
		for (int i = 1; i <= MemotyoBas.MemogroupSu; i++)
		{
			ComboBox1.Items.Add(MemotyoBas.MemogroupTitle[i]);
		}
		if (ComboBox1.Items.Count > 0)
		{
			ComboBox1.SelectedIndex = 0;
		}
	}

	private void ComboBox1_SelectedIndexChanged(object sender, EventArgs e)
	{
		書式記録();
		GroupIndex = ComboBox1.SelectedIndex + 1;
		DataGridView1.Rows.Clear();
		if (GroupIndex < 1)
		{
			return;
		}
		DataGridView1.Rows.Add(10);
		for (int j = 0; j <= 9; j++)
		{
			DataGridView1.Rows[j].HeaderCell.Value = "列" + (j + 1);
			DataGridView1[0, j].Value = MemotyoBas.MemoColumntitle[GroupIndex, j];
			DataGridView1[1, j].Value = MemotyoBas.MemoRetuhaba[GroupIndex, j];
			DataGridView1[2, j].Value = MemotyoBas.MemoDataAlignment[GroupIndex, j];
			DataGridView1[3, j].Value = MemotyoBas.MemoRetuvisible[GroupIndex, j];
			DataGridView1[4, j].Value = MemotyoBas.MemoRetuSort[GroupIndex, j];
			DataGridView1[5, j].Value = MemotyoBas.MemoRetuIME[GroupIndex, j];
		}
	}

	// The shown group's lines back into the arrays.
	private void 書式記録()
	{
		if (GroupIndex < 1 || DataGridView1.RowCount < 10)
		{
			return;
		}
		DataGridView1.EndEdit();
		for (int j = 0; j <= 9; j++)
		{
			MemotyoBas.MemoColumntitle[GroupIndex, j] = Conversions.ToString(DataGridView1[0, j].Value);
			MemotyoBas.MemoRetuhaba[GroupIndex, j] = Math.Max(5, (int)Conversion.Val(DataGridView1[1, j].Value));
			MemotyoBas.MemoDataAlignment[GroupIndex, j] = Conversions.ToString(DataGridView1[2, j].Value);
			MemotyoBas.MemoRetuvisible[GroupIndex, j] = Conversions.ToBoolean(DataGridView1[3, j].Value);
			MemotyoBas.MemoRetuSort[GroupIndex, j] = Conversions.ToBoolean(DataGridView1[4, j].Value);
			MemotyoBas.MemoRetuIME[GroupIndex, j] = Conversions.ToBoolean(DataGridView1[5, j].Value);
		}
		MemotyoBas.Memodatachange = true;
	}

	private void Button1_Click(object sender, EventArgs e)
	{
		書式記録();
		Close();
	}

	private void Button2_Click(object sender, EventArgs e)
	{
		GroupIndex = 0;
		Close();
	}
}
