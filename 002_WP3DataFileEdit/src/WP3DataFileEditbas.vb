''' <summary>
''' Holds the program's shared state as public module fields, so every part of the program that
''' reads or writes them uses the same single copy. It contains a settings-key helper, structures
''' for monthly memos, a data record, font and display data for templates and yearly templates, and
''' integer flags. The parallel arrays TukigotoMemoYear, Month, Day and Text store one memo's fields
''' side by side, so a given index must refer to the same memo in all four.
''' </summary>
Module WP3DataFileEditbas
    ''' <summary>The settings key under HKCU for this program's folder (Mono refuses a name that begins with "/").</summary>
    Public Function RegistryKeyName() As String
        ' TrimStart removes every leading "/", so a startup path of "/home/app" gives "home/app",
        ' while a path starting with a drive letter comes back unchanged.
        Return Application.StartupPath.TrimStart("/"c)
    End Function

    Structure ABtukigotomemo0
        Dim ABTukigotoMemoYear0 As Integer
        Dim ABTukigotoMemoMonth0 As Integer
        Dim ABTukigotoMemoDay0 As Integer
        Dim ABTukigotoMemoText0 As String
    End Structure
    Public ABtukigotomemoarry As ABtukigotomemo0

    Structure TukigotoMemo0
        Dim TukigotoMemoYear0 As Integer
        Dim TukigotoMemoMonth0 As Integer
        Dim TukigotoMemoDay0 As Integer
        Dim TukigotoMemoText0 As String
    End Structure
    Public tukigotomemoArry As TukigotoMemo0
    Public Tukigotomemolabelsu As Integer       '月毎メモの個数
    ''' <summary>
    ''' These arrays are Nothing until sized with ReDim, and no code here links their length to
    ''' Tukigotomemolabelsu.
    ''' </summary>
    Public TukigotoMemoYear() As Integer
    Public TukigotoMemoMonth() As Integer
    Public TukigotoMemoDay() As Integer
    Public TukigotoMemoText() As String
    Public TukigotoMemoFontName As String
    Public TukigotoMemoFontSize As Integer
    Public TukigotoMemoFontStyle As System.Drawing.FontStyle
    ''' <summary>
    ''' No code here builds this Font from the name, size and style fields above, so changing one
    ''' does not update the other.
    ''' </summary>
    Public TukigotoMemoFont As Font
    Public TukigotoMemoFontColor As Color

    Public FromWCheckStock As String           'データ入力フォームで日付抽出がＯＮの時にこの変数に「ON」が入る。
    Public AFirstLoadScreen As Integer             'データ入力フォームで新規追加ボタン使用時、実行権限管理
    Public ABeforeNowYear As Integer               'データ入力フォームで新規追加ボタン使用時、実行権限管理 

    Public BFirstLoadScreen As Integer             'データを編集フォームで定型設定、年定型への変更ボタン使用時、実行権限管理
    Public BBeforeNowYear As Integer               'データを編集フォームで定型設定、年定型への変更ボタン使用時、実行権限管理

    Structure WP3Data0
        Dim group As String
        Dim Zissibi As String
        Dim Project As String
        Dim Sagyo As String
        Dim Sagyoyoteibi As String
        Dim Bikoran As String
        Dim Yobi1 As String
        Dim Yobi2 As String
        Dim FileData As String    'データ入力フォームへの転送用に使用する。
        Dim Syoribi As String        '14Access_listigotomemoを更新した処理日を入れる   2017/12/01
        Dim MarkOnOff As Boolean   'データ入力フォームでMarkOnOffチェックボックスがONのとき、Trueとなる。
    End Structure

    ''' <summary>
    ''' WP3Data0 is a structure, so assigning WP3Data to another variable copies it, and edits to
    ''' that copy do not reach this shared record.
    ''' </summary>
    Public WP3Data As WP3Data0

    Structure 定型font
        Dim 定型FntName As String
        Dim 定型FntSize As Integer
        Dim 定型FntStyle As System.Drawing.FontStyle   'Font_Bold等など。
    End Structure

    Public 定型Fnt As 定型font

    Structure 定型データ0
        Dim hyozisyu As String
        Dim hyozitext As String
        Dim hyoziyobi As String
        Dim hyozibi As String
        Dim hyoziyobinumber As String
        Dim hyozituki As String
    End Structure

    Public 定型データ As 定型データ0

    Structure 年定型Font
        Dim 年定型FntName As String
        Dim 年定型FntSize As Integer
        Dim 年定型FntStyle As System.Drawing.FontStyle   'Font_Bold等など。
    End Structure

    Public 年定型Fnt As 年定型Font

    Public 年定型データ As 年定型データ0
    Structure 年定型データ0
        Dim 年表示DataType As String
        Dim 年表示テキスト As String
        ''' <summary>
        ''' As a Date, this field holds Date's default value rather than Nothing until it is
        ''' assigned.
        ''' </summary>
        Dim 年表示起点日 As Date
        Dim 付加表示文字列 As String
    End Structure



End Module
