Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection
Imports Xunit
Imports WorkPlan3
Imports WorkPlan3.WP3bas

''' <summary>PerProjectCheck and Imagehyozi through their own handlers, on a copy of the shipped sample.</summary>
<Collection("WorkCheck")>
Public Class PerProjectImageTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "wp3pp" & Guid.NewGuid().ToString("N"))
    Private ReadOnly OldDir As String = Environment.CurrentDirectory

    Public Sub New()
        Directory.CreateDirectory(Dir)
        ' Get縮小サイズ writes its trial copy into the current folder.
        Environment.CurrentDirectory = Dir
        FirstStartState()
        PerProjectFirstLoad = False : 登録Imgデータの変更 = False : ImgPJgotoTorokusu = Nothing
        Using New MsgBoxes("Yes")
            W.Show()
            Application.DoEvents()
            RunOn(W, "WorkCheck_Activated", W, EventArgs.Empty)
        End Using
        ' From here on the data file is a copy in the test folder, with its image folder beside it.
        WP3DataPF = Path.Combine(Dir, "plan.wp3p")
        File.Copy(Application.StartupPath & "\SampleWP3Data.wp3p", WP3DataPF)
        Wp3ImgFolder = Dir & "\planImgFolder"
        WP3ImageDataPF = Dir & "\planImage.dat"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Global.WorkPlan3.My.MyProject.Forms.Imagehyozi = Nothing
        Global.WorkPlan3.My.MyProject.Forms.PerProjectCheck = Nothing
        Global.WorkPlan3.My.MyProject.Forms.WorkCheck = Nothing
        登録Imgデータの変更 = False : ImgPJgotoTorokusu = Nothing : サムネイル表示段数 = 3 : PerProjectFirstLoad = False
        Environment.CurrentDirectory = OldDir
        Directory.Delete(Dir, True)
    End Sub

    Private Shared ReadOnly Property I As Imagehyozi
        Get
            Return Global.WorkPlan3.My.MyProject.Forms.Imagehyozi
        End Get
    End Property

    ''' <summary>Calls a handler or routine of a form by name.</summary>
    Private Shared Sub Picture(file As String, w As Integer, h As Integer)
        Using b As New Bitmap(w, h)
            Graphics.FromImage(b).Clear(Color.SteelBlue)
            b.Save(file, ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>The image data of the sample's projects: pictures as {project, file name in the image folder, memo}.</summary>
    Private Sub Registered(ParamArray pictures()() As Object)
        ReDim ImgPJgotoTorokusu(PJsu) : ReDim ImgMarkCheck(PJsu) : ReDim ImgFolder(0)
        Maxtorokusu = Math.Max(2, pictures.Length)
        ReDim Img登録DataName(PJsu, Maxtorokusu) : ReDim Img撮影日時(PJsu, Maxtorokusu) : ReDim ImgEntryMemo(PJsu, Maxtorokusu)
        Directory.CreateDirectory(Path.Combine(Dir, "planImgFolder"))
        For Each p In pictures
            ImgPJgotoTorokusu(p(0)) += 1
            Img登録DataName(p(0), ImgPJgotoTorokusu(p(0))) = p(1)
            Img撮影日時(p(0), ImgPJgotoTorokusu(p(0))) = "2026/12/01 10:00:00"
            ImgEntryMemo(p(0), ImgPJgotoTorokusu(p(0))) = p(2)
            Picture(Path.Combine(Dir, "planImgFolder", p(1)), 64, 48)
        Next
    End Sub

    ''' <summary>Opens the image screen from WorkCheck's menu (WorkCheck hides; Load lists the projects and the data folder).</summary>
    Private Shared Function OpenImages(ParamArray answers() As String) As MsgBoxes
        Dim m As New MsgBoxes(answers)
        RunOn(W, "プロジェクト関連画像表示ToolStripMenuItem_Click", W, EventArgs.Empty)
        Application.DoEvents()
        Return m
    End Function

    Private Shared Function Thumbnails() As PictureBox()
        Return Fld(I, "Picturethumbnail")
    End Function

    ''' <summary>The per-project screen from the menu PJごとWorkCheck: projects, tasks, remarks, links, image, mark key.</summary>
    <Fact>
    Public Sub PJごとの画面で作業と登録画像を見る()
        Registered({EntryPJIndex(2), "Wp3S-a.png", "ホームページ"})
        W.Wp3ImageDataPF書込()
        ImgPJgotoTorokusu = Nothing
        RunOn(W, "PJごとWorkCheckToolStripMenuItem_Click", W, EventArgs.Empty)
        Dim P As PerProjectCheck = Global.WorkPlan3.My.MyProject.Forms.PerProjectCheck
        Assert.Equal(4, P.DataGridView1.Rows.Count)
        Assert.Equal(Dir & "\planImage.dat", WP3ImageDataPF)
        P.DataGridView1.CurrentCell = P.DataGridView1(0, 1)
        Assert.Equal("A社ホームページ改修", P.DataGridView1("Projects", 1).Value)
        Assert.Equal({"要件ヒアリング", "デザイン案提出", "公開作業"}, P.DataGridView2.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("作業内容").Value).ToArray())
        Assert.Equal("担当：佐藤　連絡先 03-0000-0000", P.TextBox1.Text)
        Assert.Equal({"C:\Work\A社\要件メモ.txt", "https://www.example.com/"}, P.ListBox1.Items.Cast(Of String).ToArray())
        Assert.Equal("1", P.Label11.Text)
        ' the registered picture read back from Image.dat, with its memo and real size
        RunOn(P, "EntryPicture1_click", CType(Fld(P, "EntryPicture1"), PictureBox())(0), EventArgs.Empty)
        Assert.Equal("ホームページ", P.TextBox3.Text)
        Assert.Equal("縮小モード： S", P.Label6.Text)
        Assert.Equal("FileSize : " & Format(New FileInfo(Path.Combine(Dir, "planImgFolder", "Wp3S-a.png")).Length, "#,0") & " Byte", P.Label7.Text)
        ' Shift+M marks the task as in WorkCheck
        P.DataGridView2.CurrentCell = P.DataGridView2(0, 1)
        Dim serial As Integer = P.DataGridView2("SerialNumber", 1).Value
        RunOn(P, "DataGridView2_KeyDown", P.DataGridView2, New KeyEventArgs(Keys.M Or Keys.Shift))
        Assert.True(wp3MarkOnOff(serial))
        Assert.True(wp3datachange)
        ' with no row in WorkCheck's table the menu item does nothing
        W.DataGridView1.Rows.Clear()
        RunOn(W, "PJごとWorkCheckToolStripMenuItem_Click", W, EventArgs.Empty)
    End Sub

    ''' <summary>Twelve pictures: the thumbnails paged on keep the chosen picture for its memo; a resize then rebuilds all ten slots.</summary>
    <Fact>
    Public Sub PJごとの画面でサムネイルを送ってメモを書く()
        Registered(Enumerable.Range(1, 12).Select(Function(n) New Object() {EntryPJIndex(2), "Wp3S-" & n.ToString("00") & ".png", "m" & n}).ToArray())
        W.Wp3ImageDataPF書込()
        ImgPJgotoTorokusu = Nothing
        RunOn(W, "PJごとWorkCheckToolStripMenuItem_Click", W, EventArgs.Empty)
        Dim P As PerProjectCheck = Global.WorkPlan3.My.MyProject.Forms.PerProjectCheck
        P.DataGridView1.CurrentCell = P.DataGridView1(0, 1)
        RunOn(P, "EntryPicture1_click", CType(Fld(P, "EntryPicture1"), PictureBox())(2), EventArgs.Empty)
        RunOn(P, "Button2_Click", P.Button2, EventArgs.Empty)
        P.TextBox3.Text = "新しいメモ"
        RunOn(P, "TextBox3_Lostfocus", P.TextBox3, EventArgs.Empty)
        Assert.Equal({"新しいメモ", "m2"}, {ImgEntryMemo(EntryPJIndex(2), 3), ImgEntryMemo(EntryPJIndex(2), 2)})
        RunOn(P, "ReSizeSosa")
        Dim slots = CType(Fld(P, "EntryPicture1"), PictureBox())
        Assert.Equal(Enumerable.Range(1, 10).Select(Function(n) n.ToString()), slots.Take(10).Select(Function(s) CStr(s.Tag)))
        RunOn(P, "EntryPicture1_click", slots(0), EventArgs.Empty)
        Assert.Equal("Wp3S-02.png", P.Label5.Text)
    End Sub

    ''' <summary>The progress chart from the per-project screen, closed by a right-click on an empty row below the last
    ''' project: the screen keeps its project and is enabled again; on a project's row it shows that project.</summary>
    <Fact>
    Public Sub PJごとの画面で進捗状況を右クリックで閉じる()
        RunOn(W, "PJごとWorkCheckToolStripMenuItem_Click", W, EventArgs.Empty)
        Dim P As PerProjectCheck = Global.WorkPlan3.My.MyProject.Forms.PerProjectCheck
        RunOn(P, "PerProjectCheck_Activated", P, EventArgs.Empty)    ' its first activation after Load, as the window manager gives
        Dim failure As Exception = Nothing
        ' thrown by the screen below as the chart closes (Mono would print it and leave the chart's dialog open)
        Dim record As Threading.ThreadExceptionEventHandler = Sub(s, e)
                                                                   failure = e.Exception : CurrentHyoziPJIndex = 1
                                                                   Global.WorkPlan3.My.MyProject.Forms.進捗状況表示.Close()
                                                               End Sub
        For Each clicked In {7, 3}                                   ' chart rows: empty, then 引越し準備
            AddHandler Application.ThreadException, record
            P.DataGridView1.CurrentCell = P.DataGridView1(0, 1)
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick, Sub()
                                       t.Stop()
                                       Dim c As 進捗状況表示 = Global.WorkPlan3.My.MyProject.Forms.進捗状況表示
                                       Dim e As New MouseEventArgs(MouseButtons.Right, 1, 50, 20 * (clicked - 1 - c.VScrollBar1.Value) + 5, 0)
                                       RunOn(c.PictureBox2, "OnMouseDown", e)
                                       RunOn(c.PictureBox2, "OnMouseUp", e)
                                   End Sub
                t.Start()
                RunOn(P, "進捗状況表示ToolStripMenuItem_Click", P, EventArgs.Empty)
            End Using
            RemoveHandler Application.ThreadException, record
            Assert.Null(failure)
            Assert.True(P.Enabled)
            Assert.Equal(If(clicked = 7, 1, 2), P.DataGridView1.CurrentRow.Index)
        Next
        Assert.Equal("引越し準備", P.DataGridView1("Projects", 2).Value)
    End Sub

    ''' <summary>The per-project start screen's 終了 with a change, answered Cancel: the screen stays open, and WorkCheck shown
    ''' later (as by the data input's 入力編集作業終了) hands over to it again. Without the mend End ends the test run.</summary>
    <Fact>
    Public Sub PJごとの開始画面で終了をキャンセルする()
        PerProjectFirstLoad = True
        RunOn(W, "PJごとWorkCheckToolStripMenuItem_Click", W, EventArgs.Empty)
        Dim P As PerProjectCheck = Global.WorkPlan3.My.MyProject.Forms.PerProjectCheck
        wp3datachange = True
        Using m As New MsgBoxes("Cancel")
            RunOn(P, "Button4_Click", P.Button4, EventArgs.Empty)
            Assert.Equal(1, m.Texts.Count)
        End Using
        Assert.True(P.Visible)
        W.Show()
        RunOn(W, "WorkCheck_Activated", W, EventArgs.Empty)
        Assert.False(W.Visible)
        Assert.True(P.Visible)
    End Sub

    ''' <summary>A picture of the data folder registered to a project as a reduced (S) JPEG copy with a memo.</summary>
    <Fact>
    Public Sub 画像を縮小してプロジェクトに登録する()
        For Each n In {"b.png", "a.png", "c.png"}
            Picture(Path.Combine(Dir, n), 320, 240)
        Next
        Using m = OpenImages("OK")
            ' no image data yet: the image folder is made with a message
            Assert.StartsWith("プロジェクトデータファイルと同じ場所に", m.Texts.Single())
        End Using
        Assert.Equal(Replace(Dir, "/", "\"), I.TreeView1.SelectedNode.FullPath)
        Assert.Equal("1 ～ 3     　総数:3", I.Label7.Text)
        I.DataGridView1.CurrentCell = I.DataGridView1(0, 1)
        RunOn(I, "Picturethumbnail_Click", Thumbnails()(0), EventArgs.Empty)
        Assert.Equal("Wp3M-a.png", I.Label2.Text)
        Assert.StartsWith("撮影日時：", I.Label1.Text)
        I.RadioButton3.Checked = True
        RunOn(I, "RadioButton3_Click", I.RadioButton3, EventArgs.Empty)
        Assert.Equal("Wp3S-a.png", I.Label2.Text)
        Dim shown As String = I.Label9.Text
        I.TextBox1.Text = "外観"
        RunOn(I, "Button1_Click", I.Button1, EventArgs.Empty)
        Dim pj As Integer = EntryPJIndex(2)
        Assert.Equal(1, ImgPJgotoTorokusu(pj))
        Assert.Equal({"Wp3S-a.png", "外観"}, {Img登録DataName(pj, 1), ImgEntryMemo(pj, 1)})
        Assert.True(登録Imgデータの変更)
        Dim copy As New FileInfo(Path.Combine(Dir, "planImgFolder", "Wp3S-a.png"))
        Assert.Equal("FileSize : " & Format(copy.Length, "#,0") & "Byte", shown)
        Using img = Image.FromStream(copy.OpenRead())
            Assert.Equal(ImageFormat.Jpeg.Guid, img.RawFormat.Guid)
            Assert.Equal(I.PictureBox1.Size, img.Size)
        End Using
        Assert.Equal(1, I.DataGridView1("登録画数", 1).Value)
        Assert.Equal(Color.Orange, Thumbnails()(0).BackColor)
        Assert.Equal({"a.png"}, I.SagyoLst.Items.Cast(Of String).ToArray())
    End Sub

    ''' <summary>The registered pictures of a project shown with memo and size, and one registration deleted.</summary>
    <Fact>
    Public Sub 登録画像を表示して削除する()
        Registered({EntryPJIndex(1), "Wp3M-x.png", "一枚目"}, {EntryPJIndex(1), "Wp3L-y.png", "二枚目"})
        OpenImages().Dispose()
        I.RadioButton2.Checked = True
        RunOn(I, "RadioButton2_Click", I.RadioButton2, EventArgs.Empty)
        Dim entries = CType(Fld(I, "EntryPicture1"), PictureBox())
        Assert.True(entries(1).Visible)
        RunOn(I, "EntryPicture1_click", entries(1), EventArgs.Empty)
        Assert.Equal("画像削除", I.Button1.Text)
        Assert.Equal("二枚目", I.TextBox1.Text)
        Assert.Equal("FileSize : " & Format(New FileInfo(Path.Combine(Dir, "planImgFolder", "Wp3L-y.png")).Length, "#,0") & " Byte", I.Label9.Text)
        RunOn(I, "Button1_Click", I.Button1, EventArgs.Empty)
        Assert.Equal(1, ImgPJgotoTorokusu(EntryPJIndex(1)))
        Assert.Equal("Wp3M-x.png", Img登録DataName(EntryPJIndex(1), 1))
        Assert.Equal(1, I.DataGridView1("登録画数", 0).Value)
    End Sub

    ''' <summary>A registered picture whose file is gone: a message, its entry is taken out and the project's count goes down, once.</summary>
    <Fact>
    Public Sub 登録画像のファイルが無い()
        Registered({EntryPJIndex(1), "Wp3M-x.png", "m"}, {EntryPJIndex(1), "Wp3N-y.png", "n"})
        File.Delete(Path.Combine(Dir, "planImgFolder", "Wp3M-x.png"))
        OpenImages().Dispose()
        I.RadioButton2.Checked = True
        Using m As New MsgBoxes()
            RunOn(I, "RadioButton2_Click", I.RadioButton2, EventArgs.Empty)
            Assert.Equal("フォルダ" & Dir & "\planImgFolderに該当するファイルがありません", m.Texts.Single())
            RunOn(I, "RadioButton2_Click", I.RadioButton2, EventArgs.Empty)
            Assert.Single(m.Texts)
        End Using
        Assert.Equal(1, ImgPJgotoTorokusu(EntryPJIndex(1)))
        Assert.Equal({"Wp3N-y.png", "n"}, {Img登録DataName(EntryPJIndex(1), 1), ImgEntryMemo(EntryPJIndex(1), 1)})
        Assert.Equal(1, I.DataGridView1("登録画数", 0).Value)
        Assert.True(登録Imgデータの変更)
    End Sub

    ''' <summary>20 thumbnails a row; Button13 and Button12 page through a folder of 25.</summary>
    <Fact>
    Public Sub サムネイルをページ送りする()
        Registered()
        Directory.CreateDirectory(Path.Combine(Dir, "many"))
        For n = 1 To 25
            Picture(Path.Combine(Dir, "many", "p" & n.ToString("00") & ".png"), 8, 6)
        Next
        サムネイル表示段数 = 1
        OpenImages().Dispose()
        RunOn(I, "指定フォルダへの移行", Replace(Path.Combine(Dir, "many"), "/", "\"))
        Assert.Equal("1 ～ 20     　総数:25", I.Label7.Text)
        Assert.True(I.Button13.Visible)
        RunOn(I, "Button13_Click", I.Button13, EventArgs.Empty)
        Assert.Equal("21 ～ 25     　総数:25", I.Label7.Text)
        Assert.Equal("p21.png", Thumbnails()(0).Name)
        Assert.False(I.Button13.Visible)
        RunOn(I, "Button12_Click", I.Button12, EventArgs.Empty)
        Assert.Equal("1 ～ 20     　総数:25", I.Label7.Text)
        Assert.False(I.Button12.Visible)
    End Sub

    ''' <summary>Recorded folders: none recorded; a recorded folder opened from the list; a vanished one dropped.</summary>
    <Fact>
    Public Sub 記録フォルダを開く()
        Registered()
        OpenImages().Dispose()
        Using m As New MsgBoxes()
            RunOn(I, "Button2_Click_1", I.Button2, EventArgs.Empty)
            Application.DoEvents()
            Assert.Equal("登録されたフォルダがありません！", m.Texts.Single())
        End Using
        Global.WorkPlan3.My.MyProject.Forms.Imagehyozi = Nothing
        Directory.CreateDirectory(Path.Combine(Dir, "pics"))
        Picture(Path.Combine(Dir, "pics", "z.png"), 8, 6)
        ImgFolder = {Nothing, Replace(Path.Combine(Dir, "gone"), "/", "\"), Replace(Path.Combine(Dir, "pics"), "/", "\")}
        OpenImages().Dispose()
        Assert.Equal(2, I.ListBox2.Items.Count)
        Dim gone As String = ImgFolder(1)
        I.ListBox2.SelectedIndex = 0
        Using m As New MsgBoxes()
            RunOn(I, "ListBox2_DoubleClick", I.ListBox2, EventArgs.Empty)
            Assert.StartsWith("検索フォルダ:「" & gone & "」が見つかりません", m.Texts.Single())
        End Using
        Assert.Equal(New String() {Nothing, Replace(Path.Combine(Dir, "pics"), "/", "\")}, ImgFolder)
        I.ListBox2.SelectedIndex = 0
        RunOn(I, "ListBox2_DoubleClick", I.ListBox2, EventArgs.Empty)
        Assert.Equal({"z.png"}, I.ListBox1.Items.Cast(Of String).ToArray())
    End Sub

    ''' <summary>Image.dat: WorkCheck's writer, then PerProjectCheck's reader gives the same image data back.</summary>
    <Fact>
    Public Sub ImageDatを書いて読み戻す()
        Registered({EntryPJIndex(1), "Wp3M-x.png", "メモ, 一"}, {EntryPJIndex(1), "Wp3N-y.png", ""}, {EntryPJIndex(3), "Wp3S-z.png", "三"})
        ImgMarkCheck(EntryPJIndex(3)) = True
        ImgFolder = {Nothing, "C:\写真", "D:\img"}
        W.Wp3ImageDataPF書込()
        ImgPJgotoTorokusu = Nothing : ImgFolder = Nothing : ImgEntryMemo = Nothing
        PerProjectCheck.WP3ImageDataPF読込()
        Assert.Equal({"C:\写真", "D:\img"}, {ImgFolder(1), ImgFolder(2)})
        Assert.Equal(2, Maxtorokusu)
        Assert.Equal({2, 1}, {ImgPJgotoTorokusu(EntryPJIndex(1)), ImgPJgotoTorokusu(EntryPJIndex(3))})
        Assert.Equal({"Wp3M-x.png", "Wp3N-y.png", "Wp3S-z.png"}, {Img登録DataName(EntryPJIndex(1), 1), Img登録DataName(EntryPJIndex(1), 2), Img登録DataName(EntryPJIndex(3), 1)})
        Assert.Equal({"メモ, 一", "", "三"}, {ImgEntryMemo(EntryPJIndex(1), 1), ImgEntryMemo(EntryPJIndex(1), 2), ImgEntryMemo(EntryPJIndex(3), 1)})
        Assert.Equal("2026/12/01 10:00:00", Img撮影日時(EntryPJIndex(3), 1))
        Assert.True(ImgMarkCheck(EntryPJIndex(3)))
        Assert.Equal(PJsu, UBound(ImgPJgotoTorokusu))
        ' a file that cannot be written is reported
        WP3ImageDataPF = Path.Combine(Dir, "none", "planImage.dat")
        Using m As New MsgBoxes("OK")
            W.Wp3ImageDataPF書込()
            Assert.StartsWith("画像登録データを記録できませんでした。", m.Texts.Single())
        End Using
    End Sub

    ''' <summary>The reader: no file means no images; image data not yet written is kept; a file for more projects stops at PJsu.</summary>
    <Fact>
    Public Sub ImageDatの読込の場合分け()
        Registered({1, "Wp3M-x.png", "m"})
        PerProjectCheck.WP3ImageDataPF読込()
        Assert.Equal(0, ImgPJgotoTorokusu.Sum())
        Registered({1, "Wp3M-x.png", "m"})
        W.Wp3ImageDataPF書込()
        ImgPJgotoTorokusu(1) = 0
        登録Imgデータの変更 = True
        PerProjectCheck.WP3ImageDataPF読込()
        Assert.Equal(0, ImgPJgotoTorokusu(1))
        登録Imgデータの変更 = False
        Dim realPJsu As Integer = PJsu
        PJsu = realPJsu - 1
        Try
            PerProjectCheck.WP3ImageDataPF読込()
        Finally
            PJsu = realPJsu
        End Try
        Assert.Equal(realPJsu - 1, UBound(ImgPJgotoTorokusu))
        Assert.Equal(1, ImgPJgotoTorokusu(1))
    End Sub
End Class
