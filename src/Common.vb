''' <summary>
''' FormMain の計算部とボタン処理が共有する型、表、フラグと文字列の補助関数。
''' </summary>
Module Common
    '' 関数の表 Func() と TransFunc() の要素、CheckFunction の戻り値
    Public Structure FunctionType
        Public Name As String                                   '' 関数名
        Public Args As String                                   '' 引数の文字列
        Public ArgsNo As Integer                                '' 引数の数
        Public ExtEq As String                                  '' 拡張関数の式 X が引数
        Public Help As String                                   '' 説明文
    End Structure
    '' Push と Pop で保存する式
    Public Structure StackForm
        Public Eq As String
        Public Args As String
        Public Block As String
        Public fName As String
        Public Ext As String
    End Structure
    '' 表示設定
    Public Structure RoundType
        Public Name As String
        Public RoundSize As Integer                             '' 小数点以下の桁数 -1 は丸めない
    End Structure

    ''' <summary>
    ''' The upper bounds give 19 basic and 20 extended entries. The extended table matches the 20
    ''' items the tests expect in TransFunctionCombo.
    ''' </summary>
    Public Func(18) As FunctionType                             '' 基本関数
    Public TransFunc(19) As FunctionType                        '' 超越関数（拡張関数）
    ''' <summary>
    ''' Holds 11 entries, which match the 11 RoundCombo items Float and Round0 to Round9 that the
    ''' tests expect.
    ''' </summary>
    Public RoundStyle(10) As RoundType
    Public UseFunction As FunctionType

    Public ErrorFlag, EqualFlag, HelpFlag, Suspend As Boolean
    Public ErrorMsg, GivenEq As String

    Public Version As String
    Public MajorVersion, MinorVersion, EditionNo, RevisionNo As Integer

    '' 円周率とネイピア数の文字列 ReversePolish で数の文字列に連結する
    Public Const Pi As String = "3.14159265358979"
    Public Const e As String = "2.71828182845905"

    '' 最初の c より前の文字列 c がなければ全体
    Public Function GetBefore(ByVal s As String, ByVal c As Char) As String
        ' Only the first c counts, so GetBefore("1.5E+3", "E"c) gives "1.5", and a string without
        ' c comes back whole.
        Dim i As Integer = s.IndexOf(c)
        If i < 0 Then Return s
        Return s.Substring(0, i)
    End Function
    '' 最初の c より後の文字列 c がなければ ""
    Public Function GetFollow(ByVal s As String, ByVal c As Char) As String
        ' Only the first c counts, so GetFollow("1.5E+3", "E"c) gives "+3".
        Dim i As Integer = s.IndexOf(c)
        If i < 0 Then Return ""
        Return s.Substring(i + 1)
    End Function
    '' 空白を取り除く
    Public Function DelSpace(ByVal s As String) As String
        ' Only the ASCII space is removed; tabs and full-width spaces stay in the string.
        Return s.Replace(" ", "")
    End Function
    '' 表示桁数 n にする 指数表示は指数部を残して仮数部の桁を減らす
    Public Function Trim(ByVal s As String, ByVal n As Integer) As String
        Dim Exponent As String
        If s.Length <= n Then Return s
        If s.IndexOf("E"c) < 0 Then Return s.Substring(0, n)
        Exponent = "E" + GetFollow(s, "E"c)
        Return GetBefore(s, "E"c).Substring(0, n - Exponent.Length) + Exponent
    End Function
End Module
