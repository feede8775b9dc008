Option Explicit On

Imports System.IO                'FileStream,StreamReader/Writerのため
Imports System.Text              'UTF-8のテキスト入出力用 文字列操作のため
Imports System.Drawing.Printing '印刷
Imports Microsoft.Win32          'レジストリー操作用
Imports System.Runtime.InteropServices  '外部プロセス呼び出し＆文字コード変換用
Imports Microsoft

Partial Public Class PerProjectCheck
    Inherits System.Windows.Forms.Form

    'GroupSelectList選択切替処理
    Private Sub GroupListSelect(ByVal SelectListIndex As Object)

        ' Index 0 is the ALL entry, so it is cleared first to keep a single pick from staying
        ' combined with ALL.
        If GroupSelectList.GetSelected(0) = True Then 'LISTBOX ALL選択状態から解除
            GroupSelectList.SetSelected(0, False)
        End If

        If SelectListIndex = 0 Then  'LISTBOX ALL選択であれば全てを選択状態に
            GroupSelectList.SelectedIndex = 0
            GroupSelectList.SetSelected(0, True)
            For I As Integer = 1 To GroupSelectList.Items.Count - 1
                GroupSelectList.SetSelected(I, False)
            Next
        Else
            '単一の場合
            'ALL(INDEX 0)未選択にしカーソル選択
            GroupSelectList.SetSelected(0, False)
            ' SelectListIndex arrives as Object and must convert to a valid item index.
            GroupSelectList.SetSelected(CType(SelectListIndex, Integer), True)
        End If

        '単一でもマルチでも何も選択していない状態にすれば「全て」を該当として扱うようにする
        If GroupSelectList.SelectedItems.Count = 0 Then
            ' An empty selection falls back to ALL, so no selection counts as everything.
            GListIndexSelected(0) = True
            GroupSelectList.SetSelected(0, True)
        End If

    End Sub

    ''' <summary>
    ''' Reads &lt;name&gt;Image.dat in the order WorkCheck.Wp3ImageDataPF書込 writes it: PJsu, the
    ''' number of recorded folders and the folders, then per project the mark, the count and each
    ''' {file name, date taken, memo}. Without the file every project has no images. Image data
    ''' changed and not yet written is kept.
    ''' </summary>
    Friend Shared Sub WP3ImageDataPF読込()
        If 登録Imgデータの変更 = True Then Exit Sub
        Dim FilePJsu, FolderSu As Integer
        Maxtorokusu = 0
        ReDim ImgPJgotoTorokusu(PJsu)
        ReDim ImgMarkCheck(PJsu)
        ReDim Img登録DataName(PJsu, Maxtorokusu)
        ReDim Img撮影日時(PJsu, Maxtorokusu)
        ReDim ImgEntryMemo(PJsu, Maxtorokusu)
        ReDim ImgFolder(0)
        If Not My.Computer.FileSystem.FileExists(WP3ImageDataPF) Then Exit Sub
        ' A file written for more projects than there are now stops at the first one past PJsu.
        On Error GoTo errtn
        FileOpen(3, WP3ImageDataPF, OpenMode.Input)
        Input(3, FilePJsu)
        Input(3, FolderSu)
        ReDim ImgFolder(FolderSu)
        For i = 1 To FolderSu
            Input(3, ImgFolder(i))
        Next
        For ii = 1 To FilePJsu
            Input(3, ImgMarkCheck(ii))
            Input(3, ImgPJgotoTorokusu(ii))
            If ImgPJgotoTorokusu(ii) > Maxtorokusu Then
                Maxtorokusu = ImgPJgotoTorokusu(ii)
                ReDim Preserve Img登録DataName(PJsu, Maxtorokusu)
                ReDim Preserve Img撮影日時(PJsu, Maxtorokusu)
                ReDim Preserve ImgEntryMemo(PJsu, Maxtorokusu)
            End If
            For jj = 1 To ImgPJgotoTorokusu(ii)
                Input(3, Img登録DataName(ii, jj))
                Input(3, Img撮影日時(ii, jj))
                Input(3, ImgEntryMemo(ii, jj))
            Next
        Next
errtn:
        FileClose(3)
    End Sub

End Class
