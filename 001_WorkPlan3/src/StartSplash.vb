' A splash window that restores its size and position from the current user's registry key, draws
' title text over a background image, and then hands control to the WorkCheck form. Load reads the
' stored values and calls Title描画. FormClosing writes the size and position back, so the next Load
' starts where the user left the window. A plain left click, Enter, or a click on the label
' enables WorkCheck and closes the splash; Shift+drag moves it, F3 makes it resizable, and End or
' Escape ends the application.
Option Explicit On
Option Strict On

Imports System.IO                'FileStream,StreamReader/Writerのため
Imports System.Text              'UTF-8のテキスト入出力用 文字列操作のため
Imports System.Drawing.Printing '印刷
Imports System.Drawing
Imports Microsoft.Win32          'レジストリー操作用
Imports System.Runtime.InteropServices  '外部プロセス呼び出し＆文字コード変換用

Partial Public Class StartSplash

    'スタートスプラッシュ
    '
    Dim StImgWidth As Integer
    Dim StImgHeight As Integer
    '
    Dim Mxp As Integer
    ''' <summary>
    ''' Together with Mxp, this holds the pointer offset inside the picture, captured on
    ''' Shift+left-button down and subtracted in MouseMove so the window follows the cursor without
    ''' jumping.
    ''' </summary>
    Dim Myp As Integer
    '
    Dim tmpimg As String

    Private Sub StartSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim retValue As String = Nothing

        'レジストリーキーを開く
        Dim regkey2 As RegistryKey = Registry.CurrentUser

        'スタートアップ設定
        Visible = False
        ' OpenSubKey returns Nothing when the key does not exist yet, which leaves the designer
        ' size and ltop/lleft at 0.
        regkey2 = regkey2.OpenSubKey(RegistryKeyName())
        Dim ltop As Integer
        Dim lleft As Integer
        If regkey2 IsNot Nothing Then
            ' A missing value comes back as Nothing and CInt turns it into 0, which the checks
            ' below catch.
            Width = CInt(regkey2.GetValue("StImgWidth")) '人それステータスバー対応
            Height = CInt(regkey2.GetValue("StImgHeight"))
            ltop = CInt(regkey2.GetValue("StImgTop"))
            lleft = CInt(regkey2.GetValue("StImgLeft"))
            retValue = CStr(regkey2.GetValue("RegularUser"))
            regkey2.Close()
        End If
        '
        If Width < 5 Then Width = 381
        ' Sizes under 5 pixels, including the 0 read when nothing was stored, fall back to 381 by
        ' 285.
        If Height < 5 Then Height = 285
        ' Top and left both 0 are taken to mean nothing was saved, so a window really saved at 0,0
        ' also reopens at 200,200.
        If ltop = 0 And lleft = 0 Then
            SetDesktopLocation(200, 200)            '後でResize処理を行う
        Else
            SetDesktopLocation(lleft, ltop)
        End If
        With PictureBox1
            .Top = 0
            .Left = 0
            .Width = Width
            .Height = Height
        End With

        'Overview画像セット
        On Error Resume Next
        ' The built-in image is set first, so if FromFile fails under Resume Next the default
        ' stays.
        PictureBox1.BackgroundImage = My.Resources._01_08    '最終的にHC用に変更
        If WP3StartImageFile = Nothing Or WP3StartImageFile = "指定なし" Then
        Else
            PictureBox1.BackgroundImage = Image.FromFile(WP3StartImageFile)
        End If
        On Error GoTo 0

        '認証の確認及び期間評価
        If retValue = "<REGULAR_USER_KEY>" Then
            RecognizedUser = True
        Else
            ' Any other stored value means trial mode, and Title描画 then adds the trial notice.
            RecognizedUser = False
            DataFilePassWordOK = False
            retValue = "123456789"
        End If
        Title描画()


        Visible = True
        Label1.BringToFront() 'MCM ラベルを最前面に
        PictureBox1.Select()  'MCM コントロールのアクティベート

    End Sub
    Public Sub Title描画()

        'タイトル情報
        Dim TmpBitmap As New Bitmap(Width, Height)
        Dim TmpGraphics As Graphics = Graphics.FromImage(TmpBitmap)
        Dim TitleText As String = "WorkPlan3+Img"
        Dim AnnounceText As String = "(for Win8,Win10,Win11)"
        Dim VerText As String = "ver." & Application.ProductVersion
        Dim MovePermissionNot As String = "試用中…！"
        Dim Copyright As String = "制作：zenmenia"

        'タイトルフォント
        Dim FontMyanmar As New Font("Myanmar Text", 28, FontStyle.Italic Or FontStyle.Bold)
        Dim FontAnnounce As New Font("ＭＳ 明朝", 10, FontStyle.Bold)
        Dim FontVer As New Font("ＭＳ ゴシック", 10, FontStyle.Bold)
        Dim FontNot As New Font("ＭＳ ゴシック", 24, FontStyle.Bold)
        Dim FontCopyright As New Font("ＭＳ 明朝", 10, FontStyle.Italic)

        'タイトル描画
        TmpGraphics.DrawString(TitleText, FontMyanmar, Brushes.Gold, 0, 2)
        TmpGraphics.DrawString(AnnounceText, FontAnnounce, Brushes.Gold, 40, 50)
        TmpGraphics.DrawString(VerText, FontVer, Brushes.DodgerBlue, PictureBox1.Width - 100, 100)
        If RecognizedUser = False Then
            ' The notice sits at half the picture height, for example y=142.5 at 285 high.
            TmpGraphics.DrawString(MovePermissionNot, FontNot, Brushes.Aqua, 10, CSng(PictureBox1.Height / 2))
        End If
        TmpGraphics.DrawString(Copyright, FontCopyright, Brushes.LawnGreen, PictureBox1.Width - 150, PictureBox1.Height - 20)

        'タイトルフォント破棄
        FontMyanmar.Dispose()
        FontAnnounce.Dispose()
        FontVer.Dispose()
        FontNot.Dispose()
        FontCopyright.Dispose()
        'タイトルグラフィック破棄
        TmpGraphics.Dispose()
        ' Only the Graphics is disposed; the bitmap must stay alive because the PictureBox keeps
        ' displaying it.
        PictureBox1.Image = TmpBitmap
        PictureBox1.BringToFront()
    End Sub


    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove

        ' ModifierKeys is compared for equality, so Shift must be the only modifier held.
        If e.Button = MouseButtons.Left And Control.ModifierKeys = Keys.Shift Then
            SetDesktopLocation(MousePosition.X - Mxp, MousePosition.Y - Myp)
        End If

    End Sub

    Private Sub StartSplash_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim regkey As RegistryKey
        ' The current size is saved, including any size set after F3 made the border sizable.
        StImgWidth = Width  'Imgを大きめにした大きさをデフォルトとする
        StImgHeight = Height
        regkey = Registry.CurrentUser.CreateSubKey(RegistryKeyName())
        regkey.SetValue("StImgWidth", StImgWidth)
        regkey.SetValue("StImgHeight", StImgHeight)
        '規定位置保存
        regkey.SetValue("StImgTop", DesktopLocation.Y)
        regkey.SetValue("StImgLeft", DesktopLocation.X)
        regkey.Close()
    End Sub

    Private Sub Wp3Start()

        WorkCheck.Enabled = True
        Close()

    End Sub

    Private Sub StartSplash_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Dispose()
    End Sub

    Dim n As Integer
    Dim q As Integer
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' The first tick uses the designer interval; every later tick runs at 500 ms.
        Timer1.Interval = 500

        n = n + 1
        q = q + 1

        ' n alternates between 1 and 0, so the label switches between yellow and black on each
        ' tick.
        If n = 1 Then
            Label1.ForeColor = System.Drawing.Color.Yellow
        Else
            Label1.ForeColor = System.Drawing.Color.Black
            n = 0 '初期化
        End If

    End Sub

    Private Sub StartSplash_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        With PictureBox1
            .Top = 0
            .Left = 0
            .Width = Width
            .Height = Height
        End With

    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown

        If e.Button = MouseButtons.Left Then

            ' With no modifier a click starts the program; with Shift it only records the drag
            ' offset.
            If Control.ModifierKeys = 0 Then
                WorkCheck.Enabled = True
                Close()
            ElseIf Control.ModifierKeys = Keys.Shift Then
                Mxp = e.X
                Myp = e.Y
            End If

        End If

    End Sub

    Private Sub PictureBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PictureBox1.KeyDown

        If e.KeyCode = Keys.Return Then
            WorkCheck.Enabled = True
            Close()
        ElseIf e.KeyCode = Keys.F3 Then
            ' The Resize handler keeps the picture filling the form while it is resized.
            FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            SizeGripStyle = Windows.Forms.SizeGripStyle.Show
        ElseIf e.KeyCode = Keys.End Or e.KeyCode = Keys.Escape Then
            ' End terminates the whole application after Close has run FormClosing, so the size
            ' and position are still saved.
            Me.Close()
            End
        End If

    End Sub

    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown

        WorkCheck.Enabled = True
        Close()

    End Sub

End Class
