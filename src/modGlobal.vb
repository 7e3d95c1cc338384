' The program's shared state, its settings and the text and date helpers frmMain calls.
Module modGlobal

    ' パスワード関連 (frmKaniPass)
    Public intFreeDay As Integer
    ''' <summary>
    ''' The two ID halves go hyphen-joined to the licence dialog's label and concatenated to
    ''' Check_Password.
    ''' </summary>
    Public strProductID1 As String = ""
    Public strProductID2 As String = ""
    Public intPassHoushiki As Integer
    Public strMemberHP As String = ""
    ' -1: 終了, 0: 試用, 1: 登録済み
    Public intUserComplet As Integer = -1

    ' 帳票プレビューの表題
    Public strViewCaption As String = ""

    ' ORCAの接続設定
    Public strORCAIPAddress As String = ""
    ''' <summary>
    ''' These five fields are read by Create_Connection_Npgsql and written by frmORCASetting2.
    ''' Get_Sys_ORCA2 and Put_Sys_ORCA2 keep them in the file in the order address, port, database,
    ''' user, password, and both rely on that same order.
    ''' </summary>
    Public strORCAPort As String = ""
    Public strORCADBName As String = ""
    Public strORCAUser As String = ""
    Public strORCAPassword As String = ""

    ' 設定ファイル（プログラムと同じフォルダ、1行1項目のテキスト）
    Public Const ORCA_SETTING_FILE As String = "ORCASetting.txt"
    ' 試用開始日のファイル
    Public Const TRIAL_FILE As String = "KaniPass.txt"

    ' プログラムのフォルダ（最後の区切り文字なし）
    Public Function Get_AppPath2() As String
        ' GetDirectoryName drops the trailing separator, so callers build paths with Path.Combine.
        Return IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    ' コマンドラインのプログラム名より後ろ
    Public Function Get_CommandLine() As String
        ' The arguments are joined again with single spaces, so quotes that grouped an argument
        ' containing spaces are not restored.
        Return String.Join(" ", Environment.GetCommandLineArgs().Skip(1))
    End Function

    ' 保存されたORCAの接続設定を取り込む。保存がなければ空文字
    Public Function Get_Sys_ORCA2() As Integer
        Dim strFile As String = IO.Path.Combine(Get_AppPath2(), ORCA_SETTING_FILE)
        ' Five empty defaults mean a missing or short file leaves the absent fields as "" rather
        ' than Nothing. Take(5) ignores extra lines; a three-line file leaves user and password
        ' empty.
        Dim strLines() As String = {"", "", "", "", ""}

        If IO.File.Exists(strFile) Then
            IO.File.ReadAllLines(strFile).Take(5).ToArray().CopyTo(strLines, 0)
        End If
        strORCAIPAddress = strLines(0)
        strORCAPort = strLines(1)
        strORCADBName = strLines(2)
        strORCAUser = strLines(3)
        strORCAPassword = strLines(4)

        ' Only the address decides the result: 0 when it is present, -1 when it is not, whatever
        ' the other fields hold.
        Return If(strORCAIPAddress.Length > 0, 0, -1)
    End Function

    ' ORCAの接続設定を保存する
    Public Sub Put_Sys_ORCA2()
        ' WriteAllLines replaces the whole file, one field per line, in the order Get_Sys_ORCA2
        ' reads.
        IO.File.WriteAllLines(IO.Path.Combine(Get_AppPath2(), ORCA_SETTING_FILE),
                              {strORCAIPAddress, strORCAPort, strORCADBName, strORCAUser, strORCAPassword})
    End Sub

    ' 全角文字（ひらがな・カタカナ・漢字）を含めば3、それ以外は1
    Public Function Check_CharacterSet(ByVal strText As String) As Integer
        ' Shift_JIS uses one byte for ASCII and half-width katakana and two for full-width
        ' characters. So a byte count above the length means at least one full-width character:
        ' "山田" is 2 characters and 4 bytes, giving 3, while "ﾔﾏﾀﾞ" is 4 characters and 4 bytes,
        ' giving 1.
        If System.Text.Encoding.GetEncoding("shift_jis").GetByteCount(strText) > strText.Length Then Return 3
        Return 1
    End Function

    ' 入力された日付を指定の書式に変換する（"1965/4/2", "yyyyMMdd" → "19650402"）
    Public Function CovertData_YYYYMMDD2(ByVal strDate As String, ByVal strFormat As String) As String
        ' CDate parses with the current culture and throws on text it cannot read, so callers must
        ' pass a valid date.
        Return CDate(strDate).ToString(strFormat)
    End Function

    ' その月の末日 "yyyy/MM/dd"
    Public Function Get_GetumatuDay(ByVal strDate As String) As String
        Dim dtDate As Date = CDate(strDate)
        ' DaysInMonth accounts for leap years: any day in February 2024 gives 2024/02/29.
        Return New Date(dtDate.Year, dtDate.Month, Date.DaysInMonth(dtDate.Year, dtDate.Month)).ToString("yyyy/MM/dd")
    End Function

    ' nか月後の日付 "yyyy/MM/dd"（月末を越える日はその月の末日）
    Public Function Add_Month_lastday(ByVal strDate As String, ByVal intMonth As Integer) As String
        ' AddMonths clamps the day to the target month's length: 2026/04/30 with -2 gives
        ' 2026/02/28.
        Return CDate(strDate).AddMonths(intMonth).ToString("yyyy/MM/dd")
    End Function

    ' ORCAの日付 "yyyyMMdd" → "yyyy/MM/dd"
    Public Function Convert_ORCADate(ByVal strDate As String) As String
        ' Shorter input gives ""; for longer input only the first eight characters are used.
        If strDate.Length < 8 Then Return ""
        Return strDate.Substring(0, 4) & "/" & strDate.Substring(4, 2) & "/" & strDate.Substring(6, 2)
    End Function

    ' ORCAの日付 "yyyyMMdd" → 和暦 "S40.04.02"
    Public Function Convert_ORCADate_Wareki2(ByVal strDate As String) As String
        Dim strEra As String
        Dim intBase As Integer

        If strDate.Length < 8 Then Return ""
        ' Comparing yyyyMMdd strings follows date order, and each test catches the first day of
        ' its era. The base is the year before the era's year 1: 19890108 gives 1989 - 1988 = 1,
        ' so H01.01.08, while 19890107 falls to S with 64.
        If strDate >= "20190501" Then
            strEra = "R" : intBase = 2018
        ElseIf strDate >= "19890108" Then
            strEra = "H" : intBase = 1988
        ElseIf strDate >= "19261225" Then
            strEra = "S" : intBase = 1925
        ElseIf strDate >= "19120730" Then
            strEra = "T" : intBase = 1911
        Else
            strEra = "M" : intBase = 1867
        End If
        ' The era year is padded to two digits, so 1 becomes 01.
        Return strEra & (CInt(strDate.Substring(0, 4)) - intBase).ToString("00") & "." & strDate.Substring(4, 2) & "." & strDate.Substring(6, 2)
    End Function

End Module
