''' <summary>
''' Day-memo dialog of both calendars: lists the memos of TargetYMDserial and adds, edits or
''' deletes them in the Tukigotomemo* arrays of WP3bas. The caller redraws after ShowDialog.
''' </summary>
Public Class メモ追加編集

    ''' <summary>Memo index (1-based, into the Tukigotomemo* arrays) of each ListBox1 row.</summary>
    Private 行メモIndex As New List(Of Integer)

    ' The default instance is shown again for each day, so the list is filled each time it becomes
    ' visible rather than only on the first Load.
    Private Sub メモ追加編集_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Not Me.Visible Then Exit Sub
        Label1.Text = Format(TargetYMDserial, "yyyy/MM/dd") & " (" & WeekdayName(Weekday(TargetYMDserial, vbSunday), True, FirstDayOfWeek.Sunday) & ")  のメモ"
        TextBox1.Text = ""
        メモ一覧表示()
        TextBox1.Select()
    End Sub

    Private Sub メモ一覧表示()
        ListBox1.Items.Clear()
        行メモIndex.Clear()
        For i As Integer = 1 To Tukigotomemolabelsu
            ' Deleted memos keep their slot with an empty text (as in the calendars) and are not listed.
            If Trim(TukigotoMemoText(i)) = "" Then Continue For
            If TukigotoMemoYear(i) = TargetYMDserial.Year And TukigotoMemoMonth(i) = TargetYMDserial.Month And TukigotoMemoDay(i) = TargetYMDserial.Day Then
                ListBox1.Items.Add(TukigotoMemoText(i))
                行メモIndex.Add(i)
            End If
        Next
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        TextBox1.Text = TukigotoMemoText(行メモIndex(ListBox1.SelectedIndex))
    End Sub

    '追加
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Trim(TextBox1.Text) = "" Then Exit Sub
        Tukigotomemolabelsu += 1
        ReDim Preserve TukigotoMemoYear(Tukigotomemolabelsu)
        ReDim Preserve TukigotoMemoMonth(Tukigotomemolabelsu)
        ReDim Preserve TukigotoMemoDay(Tukigotomemolabelsu)
        ReDim Preserve TukigotoMemoText(Tukigotomemolabelsu)
        ReDim Preserve TukigotoMemoTextFontName(Tukigotomemolabelsu)
        ReDim Preserve TukigotoMemoTextFontSize(Tukigotomemolabelsu)
        ReDim Preserve TukigotoMemoTextFontStyle(Tukigotomemolabelsu)
        ReDim Preserve TukigotoMemoTextFontColor(Tukigotomemolabelsu)

        TukigotoMemoYear(Tukigotomemolabelsu) = TargetYMDserial.Year
        TukigotoMemoMonth(Tukigotomemolabelsu) = TargetYMDserial.Month
        TukigotoMemoDay(Tukigotomemolabelsu) = TargetYMDserial.Day
        TukigotoMemoText(Tukigotomemolabelsu) = TextBox1.Text
        TukigotoMemoTextFontName(Tukigotomemolabelsu) = TukigotoMemoFontName
        TukigotoMemoTextFontSize(Tukigotomemolabelsu) = TukigotoMemoFontSize
        TukigotoMemoTextFontStyle(Tukigotomemolabelsu) = TukigotoMemoFontStyle
        TukigotoMemoTextFontColor(Tukigotomemolabelsu) = TukigotoMemoFontColor

        wp3datachange = True
        TextBox1.Text = ""
        メモ一覧表示()
    End Sub

    '修正
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If ListBox1.SelectedIndex < 0 Or Trim(TextBox1.Text) = "" Then Exit Sub
        TukigotoMemoText(行メモIndex(ListBox1.SelectedIndex)) = TextBox1.Text
        wp3datachange = True
        TextBox1.Text = ""
        メモ一覧表示()
    End Sub

    '削除
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        TukigotoMemoText(行メモIndex(ListBox1.SelectedIndex)) = ""
        wp3datachange = True
        TextBox1.Text = ""
        メモ一覧表示()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

End Class
