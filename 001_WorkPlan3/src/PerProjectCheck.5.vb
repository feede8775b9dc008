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

End Class
