''' <summary>
''' Evaluates formulas typed on a keypad form: arithmetic, built-in math functions, and template
''' functions that expand into other functions. The = handler checks that the parentheses balance
''' and calls Evaluation. Evaluation repeatedly uses CheckFunction to find a function call or a
''' parenthesized group, and computes it through CalcFunction, CalcArgument or a template expansion.
''' Push and Pop then paste each value back into the text, until only plain arithmetic remains for
''' ReversePolish. Form-level flags drive the keys: ErrorFlag blocks input until Clear, EqualFlag
''' makes the next key start a new entry, HelpFlag marks a help text in the entry, and Suspend lets
''' Clear stop a run through the DoEvents calls. SetFunction, SetTransFunction and SetRound fill the
''' tables at load, before the combos are filled or any formula is evaluated.
''' </summary>
Public Class FormMain
    ''' <summary>
    ''' Fills the three tables first because the combo loops below read TransFunc and RoundStyle,
    ''' then resets the flags and status label and seeds the entry with a sample formula; the
    ''' version text only feeds the window title.
    ''' </summary>
    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        '' バージョンNoの確認
        Version = My.Application.Info.Version.ToString()
        ' Version.ToString() on the assembly version has four dot-separated parts. Each
        ' GetBefore/GetFollow pair is given '.', and Version is reassigned from GetFollow, so the
        ' next pair works on what GetFollow returned.
        MajorVersion = GetBefore(Version, "."c)                                     '' メジャーNo
        Version = GetFollow(Version, "."c)
        MinorVersion = GetBefore(Version, "."c)                                     '' マイナーNo
        Version = GetFollow(Version, "."c)
        EditionNo = GetBefore(Version, "."c)                                        '' リビジョンNo
        Version = GetFollow(Version, "."c)
        RevisionNo = GetBefore(Version, "."c)                                       '' ビルドNo
        Me.Text = My.Application.Info.Title + " " + Format(MajorVersion, "") + "." _
            + Format(MinorVersion, "") + "." + Format(EditionNo, "0000") + "." + Format(RevisionNo, "")
        '' 説明文
        Call SetFunction()
        Call SetTransFunction()
        Call SetRound()
        TransFunctionCombo.Items.Clear()
        ' The combo order is the table order of SetTransFunction.
        For i = 0 To TransFunc.Length - 1
            TransFunctionCombo.Items.Add(TransFunc(i).Name)                  '' 超越関数名
        Next
        ' Index 0 is selected at once, so SetButton_Click finds a selected template name from the
        ' start.
        TransFunctionCombo.SelectedIndex = 0
        RoundCombo.Items.Clear()
        ' The combo order is the table order of SetRound; ButtonEqual_Click relies on this index
        ' order.
        For i = 0 To RoundStyle.Length - 1
            RoundCombo.Items.Add(RoundStyle(i).Name)
        Next
        ' Index 0 is Float, which no Case in ButtonEqual_Click handles, so results start out
        ' unrounded.
        RoundCombo.SelectedIndex = 0
        EntryTextBox.Text = ""                                              '' 入力欄
        AnswerTextBox.Text = ""
        ' The status label shows '?' on white when idle. ButtonEqual_Click turns it green-yellow
        ' while evaluating and red with 'E' on error, and ButtonClear_Click reads that color to
        ' decide what a click means.
        LabelError.Text = "?"
        LabelError.BackColor = Color.White
        LabelError.ForeColor = Color.Black
        ' Both flags start False, so the first key press appends to the entry instead of being
        ' ignored or clearing it.
        ErrorFlag = False                                                   ''   エラーなし
        EqualFlag = False
        ' The sample hsec(1.5) names a template function, so pressing = at once runs the template
        ' path of Evaluation.
        EntryTextBox.Text = "hsec(1.5)"
    End Sub
    ''' <summary>
    ''' Runs one evaluation of the entry and shows the result or an error in AnswerTextBox. Every
    ''' exit except the early ErrorFlag one sets EqualFlag, so the next input key starts a new
    ''' formula.
    ''' </summary>
    Private Sub ButtonEqual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEqual.Click
        Dim Val As Double
        Dim ResStr, temp As String
        Dim i, len, flag As Integer
        ' While an earlier error is shown, = does nothing; only ButtonClear_Click resets
        ' ErrorFlag.
        If ErrorFlag Then Exit Sub
        ' The text is lowercased after DelSpace, so typed names match the lowercase tables and no
        ' uppercase X can come from the user; the only uppercase X in the text are the ones
        ' templates bring in.
        GivenEq = LCase(DelSpace(EntryTextBox.Text))                '' 文字列の取り出し
        If GivenEq = "" Then
            EqualFlag = True
            HelpFlag = False
            ButtonEqual.Focus() '''''''''' 2008.07.20 不具合修正
            Exit Sub                                                ''文字列なし
        End If
        ' Green-yellow on both fore and back colors shows a blank busy block. ButtonClear_Click
        ' treats this color as a running evaluation and sets Suspend instead of clearing.
        LabelError.BackColor = Color.GreenYellow
        LabelError.ForeColor = Color.GreenYellow
        ' Suspend is reset before the run so that an old request cannot stop this one; a Clear
        ' click handled inside a DoEvents call can set it again.
        Suspend = False
        ' Keyboard focus stays on Clear for as long as the evaluation runs.
        ButtonClear.Focus()

        ' Counts '(' minus ')' over the whole text and tests only the final count, so '(1+2' stops
        ' here and shows '( )?' as the answer.
        len = GivenEq.Length
        flag = 0
        For i = 0 To len - 1
            temp = GivenEq.Substring(i, 1)
            If temp = "(" Then
                flag += 1
            ElseIf temp = ")" Then
                flag -= 1
            End If
        Next
        ' An unbalanced count sets ErrorFlag, so every input key is ignored until Clear is
        ' pressed.
        If flag <> 0 Then
            ErrorFlag = True                                            '' エラーフラグセット
            LabelError.Text = "E"
            LabelError.BackColor = Color.Red
            LabelError.ForeColor = Color.White
            AnswerTextBox.Text = "( )?"
            EqualFlag = True
            HelpFlag = False
            ButtonEqual.Focus() '''''''''' 2008.07.20 不具合修正
            Exit Sub
        End If
        ErrorFlag = False

        ' Evaluation reports failure only through ErrorFlag and ErrorMsg. Its return text is the
        ' number as text, or empty when, for example, Suspend cut the run short.
        ResStr = Evaluation(GivenEq)
        If Not ErrorFlag Then
            LabelError.BackColor = Color.White
            LabelError.ForeColor = Color.Black
            ' Clear was pressed during the run. The entry and answer stay as they were, and the
            ' label is already back to idle.
            If Suspend Then
                EqualFlag = True
                HelpFlag = False
                ButtonEqual.Focus() '''''''''' 2008.07.20 不具合修正
                Suspend = False
                Exit Sub
            End If
            ' An empty result with no error leaves the previous answer showing.
            If ResStr <> "" Then
                Try
                    ' If CDbl cannot read the text as a number, control lands in the Catch, which
                    ' shows the raw text with the error mark.
                    Val = CDbl(ResStr)                                      '' 数字の文字列を実数に変換
                    ' Combo index k from 1 to 10 rounds to k-1 decimals with Round's default
                    ' half-up mode. Index 1 turns -2.5 into Math.Floor(-2.5+0.5) = -2 and 2.5 into
                    ' 3. Index 0 matches no Case and keeps the value as computed.
                    Select Case RoundCombo.SelectedIndex
                        Case 1
                            ResStr = Round(Val, 0).ToString()                '' 丸めて表示
                        Case 2
                            ResStr = Round(Val, 1).ToString()                '' 丸めて表示
                        Case 3
                            ResStr = Round(Val, 2).ToString()                '' 丸めて表示
                        Case 4
                            ResStr = Round(Val, 3).ToString()                '' 丸めて表示
                        Case 5
                            ResStr = Round(Val, 4).ToString()                '' 丸めて表示
                        Case 6
                            ResStr = Round(Val, 5).ToString()                '' 丸めて表示
                        Case 7
                            ResStr = Round(Val, 6).ToString()                '' 丸めて表示
                        Case 8
                            ResStr = Round(Val, 7).ToString()                '' 丸めて表示
                        Case 9
                            ResStr = Round(Val, 8).ToString()                '' 丸めて表示
                        Case 10
                            ResStr = Round(Val, 9).ToString()                '' 丸めて表示
                    End Select
                    ' Only a text longer than 16 characters goes through the two-argument Trim;
                    ' shorter texts are shown as they are.
                    If ResStr.Length > 16 Then
                        ResStr = Trim(ResStr, 16)                 '' 表示桁数にする
                    End If
                    AnswerTextBox.Text = ResStr
                Catch ex As Exception
                    ' The unreadable text is shown as the answer, and ErrorFlag then blocks input
                    ' until Clear.
                    ErrorFlag = True                                    '' エラーフラグセット
                    AnswerTextBox.Text = ResStr
                    LabelError.Text = "E"
                    LabelError.BackColor = Color.Red
                    LabelError.ForeColor = Color.White
                End Try
            End If
        Else    '' 式中にエラー
            ' ErrorMsg was set by whichever step failed, in most cases as the offending text
            ' followed by '?'.
            ErrorFlag = True                                            '' エラーフラグセット
            LabelError.Text = "E"
            LabelError.BackColor = Color.Red
            LabelError.ForeColor = Color.White
            AnswerTextBox.Text = ErrorMsg
        End If
        ' EqualFlag makes the next digit, operator or function key empty the entry first. The +
        ' and CE keys do not, as their handlers show.
        EqualFlag = True
        HelpFlag = False
        ButtonEqual.Focus() '''''''''' 2008.07.20 不具合修正
    End Sub

    ''' <summary>
    ''' Evaluates s0 by rewriting it. Each pass strips enclosing parentheses, finds a function call
    ''' or group with CheckFunction, computes it, and uses Push and Pop to paste the value back in
    ''' its place. Plain arithmetic with no parentheses ends the loop through CalcEquation. For
    ''' '2*sin(0)+1' the first pass turns sin(0) into 0, giving '2*0+1', and the second pass returns
    ''' '1'. It returns "" on error or on Suspend, and ErrorFlag tells the two apart.
    ''' </summary>
    Private Function Evaluation(ByVal s0 As String) As String
        Dim s1, s2 As String
        Dim func As FunctionType
        Dim Stack As New Stack(Of StackForm)
        ' A Clear click handled inside DoEvents sets Suspend through ButtonClear_Click, and the
        ' check below then returns at once with the label set back to idle.
        Application.DoEvents()          '''''''''  2012.05.31 処理の中断用 ボタンの操作を他の処理より優先する
        If Suspend Then
            LabelError.BackColor = Color.White
            LabelError.ForeColor = Color.Black
            Return ""
        End If
        s1 = s0
        Do
            '' 最も外側に括弧が一組
            s1 = DelParenthesis(s1)
            s2 = ""
            '' s2の処理
            func = CheckFunction(s1, 0)
            If ErrorFlag Then
                Return ""
            End If
            If func.ExtEq = "" Then                                         '' 拡張関数なし
                If func.Name = "" Then                                      '' 関数なし
                    ' No name and no non-empty group means s1 has no parentheses left, or only an
                    ' empty pair, so the rest goes to CalcEquation as plain arithmetic.
                    If func.Args = "" Then                                  '' 関数名なし
                        '' 最内側の括弧はなく単純な四則演算
                        Return CalcEquation(s1)                             '' 単純な四則演算
                    Else    ' 関数名なし 引数あり
                        ' A plain group: for '(1+2)*3' the text is saved with '(1+2)' as the piece
                        ' to replace. CalcArgument reduces '1+2' to '3', Pop gives '3*3', and the
                        ' recursive call finishes it as 9.
                        Push(s1, "(" + func.Args + ")", "X", Stack)
                        s2 = CalcArgument(func.Args, 2)                     '''''' 2012.06.02  引数は必ず二つ 2012.05.21                        
                        ' ErrorFlag or Suspend from any nested step stops the whole rewrite; each
                        ' caller up the chain tests the same flags and returns "" in turn.
                        If ErrorFlag Or Suspend Then
                            Stack.Clear()
                            Return ""
                        End If
                        s1 = Pop(s2, Stack)
                        Return Evaluation(s1)
                    End If
                Else    ''  関数名あり 拡張関数なし
                    ' A basic call is rebuilt as name(args), which matches its text in s1 exactly,
                    ' so Pop can replace its first occurrence; the loop then goes on with the
                    ' rewritten text.
                    s2 = func.Name + "(" + func.Args + ")"
                    Push(s1, s2, "X", Stack)
                    s2 = CalcFunction(s2)                                 ''   関数の処理
                    If ErrorFlag Or Suspend Then
                        Stack.Clear()
                        Return ""
                    End If
                    s1 = Pop(s2, Stack)
                End If
            Else                                                            '' 拡張関数あり
                ' A template call: the argument is evaluated first by recursion. Pop then replaces
                ' the whole call with the template in parentheses and puts the value in place of
                ' every X, so 'hsec(1.5)' becomes '(2/(exp(1.5)+exp(-1.5)))', which the next
                ' passes reduce through exp.
                s2 = func.Name + "(" + func.Args + ")"
                Push(s1, func.Args, "X", Stack, s2, func.ExtEq)
                s2 = Evaluation(func.Args)
                If ErrorFlag Or Suspend Then
                    Stack.Clear()
                    Return ""
                End If
                s1 = Pop(s2, Stack)
            End If
        Loop
        Return ""
    End Function
    ''' <summary>
    ''' Saves the text being rewritten, the piece to replace (Args) and the 'X' slot that Pop fills
    ''' with the result, plus the call text and template for template calls. In this form each Push
    ''' is followed by one Pop in the same branch, so a stack never holds more than one entry.
    ''' </summary>
    Private Sub Push(ByVal Eq As String, ByVal Args As String, ByVal Parenthesis As String,
                     ByRef Stc As Stack(Of StackForm), Optional ByVal fName As String = "", Optional ByVal Ext As String = "")
        Dim forStack As StackForm
        forStack.Eq = Eq
        forStack.Args = Args
        forStack.Block = Parenthesis
        forStack.fName = fName
        forStack.Ext = Ext
        Stc.Push(forStack)
    End Sub
    ''' <summary>
    ''' Rebuilds the saved string with str in place of the saved piece. Only the first occurrence is
    ''' replaced, the one CheckFunction found, so 'sin(1)' inside 'asin(1)' later on stays.
    ''' </summary>
    Private Function Pop(ByVal str As String, ByRef Stc As Stack(Of StackForm)) As String
        Dim forStack As StackForm = Stc.Pop
        If forStack.fName = "" Then
            ' Block is 'X' from every Push here, so it becomes str itself.
            forStack.Block = forStack.Block.Replace("X", str)
            forStack.Eq = Replace(forStack.Eq, forStack.Args, forStack.Block, 1, 1)
            ' A negative value pasted after a sign that starts a number leaves two signs: '-(0-3)'
            ' becomes '--3', and this line turns it into '+3'. After a number the first sign is an
            ' operator, so '2-(1-3)^2' keeps '2--2^2', which is 2-4.
            forStack.Eq = Regex.Replace(forStack.Eq, "(?<![\d.πｅ])--", "+")
            forStack.Eq = Regex.Replace(forStack.Eq, "(?<![\d.πｅ])\+-", "-")
        Else
            forStack.Block = forStack.Block.Replace("X", str)
            ' For a template call, the whole call text fName is replaced by '(' + template + ')',
            ' and the next line sets every uppercase X in the text to the value. Only the template
            ' can hold an uppercase X, since the entry is lowercased before evaluation.
            forStack.Eq = Replace(forStack.Eq, forStack.fName, "(" + forStack.Ext + ")", 1, 1)
            forStack.Eq = forStack.Eq.Replace("X", forStack.Block)
            forStack.Eq = Regex.Replace(forStack.Eq, "(?<![\d.πｅ])--", "+")
            forStack.Eq = Regex.Replace(forStack.Eq, "(?<![\d.πｅ])\+-", "-")
        End If
        Return forStack.Eq
    End Function
    ''' <summary>
    ''' Computes one basic call given as 'name(args)'. CheckFunction reads the name and the text
    ''' inside its parentheses, CalcArgument reduces that text to 'a' or 'a,b', and EvalFunction
    ''' applies the math, so 'sqrt(9)' returns '3'. An empty argument list, as in 'sin()', fails
    ''' with ErrorMsg 'sin()?'.
    ''' </summary>
    Private Function CalcFunction(ByVal s0 As String) As String
        Dim s2, s3 As String
        Dim func As FunctionType
        Application.DoEvents()          '''''''''  2012.05.31 処理の中断用 ボタンの操作を他の処理より優先する
        ' The text starts with a letter, so DelParenthesis only checks the balance here and leaves
        ' the text as it is.
        s2 = DelParenthesis(s0)
        func = CheckFunction(s2, 0)
        If func.Args = "" Then
            ErrorFlag = True
            ErrorMsg = s0 + "?"
            Return ""
        End If
        s2 = CalcArgument(func.Args, 2)
        If ErrorFlag Or Suspend Then
            Return ""
        End If
        s3 = EvalFunction(s2, func.Name)
        If ErrorFlag Or Suspend Then
            Return ""
        End If
        Return s3
    End Function
    ''' <summary>
    ''' Evaluation calls this only when CheckFunction found neither a name nor a non-empty group, so
    ''' s0 holds plain arithmetic and the first branch hands it to ReversePolish.
    ''' </summary>
    Private Function CalcEquation(ByVal s0 As String) As String
        Dim s1, s2 As String
        Dim func As FunctionType
        Application.DoEvents()          '''''''''  2012.05.31 処理の中断用 ボタンの操作を他の処理より優先する

        Do
            '' 最も外側に括弧が一組
            s1 = DelParenthesis(s0)
            func = CheckFunction(s1, 0)
            If func.ExtEq = "" Then
                If func.Name = "" Then
                    If func.Args = "" Then
                        '' 最内側の括弧はなく単純な四則演算
                        s2 = ReversePolish(s1)
                        Return s2                             '' 単純な四則演算
                    Else
                        s2 = CalcArgument(func.Args, 2)
                        If ErrorFlag Or Suspend Then
                            Return ""
                        End If
                    End If
                Else
                    s2 = CalcArgument(s1, 2)
                    If ErrorFlag Or Suspend Then
                        Return ""
                    End If
                End If
            Else
                s1 = s1.Replace("X", UseFunction.Args)
                s1 = s1.Replace("--", "+")
                s1 = s1.Replace("+-", "-")
            End If
        Loop
    End Function
    ''' <summary>
    ''' Reduces each comma-separated part of s0 to a number and returns the parts rejoined as 'a' or
    ''' 'a,b' for EvalFunction. Only a comma outside inner parentheses splits, so the comma of an
    ''' inner call such as 'atan2(1,1)' stays in its part.
    ''' </summary>
    Private Function CalcArgument(ByVal s0 As String, Optional ByVal Num As Integer = 2) As String
        Dim func As FunctionType
        Dim Stack As New Stack(Of StackForm)
        Dim i As Integer
        Dim arg, r0, r1 As String
        Dim sarray As String()
        Application.DoEvents()      '''''''''  2012.05.31 処理の中断用 ボタンの操作を他の処理より優先する
        ' The outer pair is dropped first, so '(1,2)' splits like '1,2'. In '2,atan2(1,1)' only
        ' the first comma splits: the text after the inner comma is '1)', which closes a
        ' parenthesis it did not open, so the parts are '2' and 'atan2(1,1)'.
        arg = DelParenthesis(s0)
        ' The text after a splitting comma closes no parenthesis that it did not open.
        sarray = Regex.Split(arg, ",(?=(?:[^()]|\((?<d>)|\)(?<-d>))*$)")
        If sarray.Length = 0 Then
            ErrorMsg = "Num?"                                   '' 引数の数が足りない
            ErrorFlag = True
            Return ""
        ElseIf sarray.Length = 2 Then
            If Num <> 2 Then
                ErrorMsg = s0 + "?"                                   '' 引数の数が合わない
                ErrorFlag = True
                Return ""
            End If
        End If
        ' Each part is rewritten in its Do loop until it is a number. Plain arithmetic goes to
        ' ReversePolish; a group or a basic call is computed, pasted back, and then finished by
        ' Evaluation.
        For i = 0 To sarray.Length - 1
            Do
                arg = DelParenthesis(sarray(i))
                func = CheckFunction(arg, 0)
                If func.ExtEq = "" Then
                    If func.Name = "" Then
                        If func.Args = "" Then
                            sarray(i) = ReversePolish(arg)
                            If ErrorFlag Or Suspend Then
                                Return ""
                            End If
                        Else
                            ' The same plain-group step as in Evaluation: '(1+2)*3' becomes '3*3',
                            ' and Evaluation gives '9'. A flag raised in the inner call makes the
                            ' following Evaluation return "" early, and the check below stops the
                            ' argument.
                            Push(arg, "(" + func.Args + ")", "X", Stack)
                            r0 = Evaluation(func.Args)
                            arg = Pop(r0, Stack)
                            sarray(i) = Evaluation(arg)
                            If ErrorFlag Or Suspend Then
                                Stack.Clear()
                                Return ""
                            End If
                        End If
                    Else
                        ' A basic call inside the part is computed by CalcFunction and pasted
                        ' back, so 'sqrt(9)+1' becomes '3+1', and Evaluation finishes the part as
                        ' 4.
                        r0 = func.Name + "(" + func.Args + ")"
                        Push(arg, r0, "X", Stack)
                        r1 = CalcFunction(r0)
                        arg = Pop(r1, Stack)
                        If ErrorFlag Or Suspend Then
                            Stack.Clear()
                            Return ""
                        End If
                        sarray(i) = Evaluation(arg)
                    End If
                    ' Every non-template branch leaves the Do loop here. The template branch below
                    ' has no Exit Do, so its expanded text goes around again until one of these
                    ' branches leaves a number.
                    Exit Do
                Else
                    r0 = DelSpace(func.ExtEq)                '' 2009.05.11   2012.06.02
                    ' The call is replaced by its template in parentheses, and X by the argument
                    ' text in parentheses, so '2*hsec(1+1)' gives
                    ' '2*(2/(exp((1+1))+exp(-(1+1))))'. Template X are uppercase and the argument
                    ' text is lowercase, so only placeholders are replaced.
                    r0 = r0.Replace("X", "(" + func.Args + ")")
                    arg = Replace(arg, func.Name + "(" + func.Args + ")", "(" + r0 + ")", 1, 1)
                    arg = Regex.Replace(arg, "(?<![\d.πｅ])--", "+")
                    sarray(i) = Regex.Replace(arg, "(?<![\d.πｅ])\+-", "-")
                End If
            Loop
        Next
        ' Two results are rejoined as 'a,b', the form that EvalFunction splits on its comma; a
        ' single part is returned as it is.
        If sarray.Length = 2 Then
            sarray(0) = sarray(0) + "," + sarray(1)
        End If
        Return sarray(0)
    End Function

    ''' <summary>
    ''' Finds the first function call in ss from Pos and returns its name, the text inside its
    ''' parentheses, its argument count, template and help. With no call it returns only Args, the
    ''' inside of the first '(' from Pos. An unknown name sets ErrorFlag with ErrorMsg 'name?', so
    ''' '3*foo(2)' fails with 'foo?'.
    ''' </summary>
    Private Function CheckFunction(ByVal ss As String, Optional ByVal Pos As Integer = 0) As FunctionType
        Dim tempfunc As FunctionType
        Dim TempName, temp As String
        Dim ArgsPos, i As Integer
        Dim Str As String()
        tempfunc.Name = ""                                                      '' 関数名 2008.10.13
        tempfunc.Args = ""                                                      '' 関数の引数の始まる位置
        tempfunc.ArgsNo = 0                                                     '' 関数の引数の数
        tempfunc.ExtEq = ""                                                               '' 2008.10.12
        tempfunc.Help = ""
        ' GetFunctionName returns 'name,index', where index is the position of the '(' after the
        ' name, or "" when no name ends at a '('. It can set ErrorFlag itself, as for '2sin(1)'.
        temp = GetFunctionName(ss, Pos)                                         '' 関数名を取り出す
        If ErrorFlag Or Suspend Then
            Return tempfunc
        End If
        If temp <> "" Then                                                      '' 関数に間違いはないか
            Str = temp.Split(","c)
            TempName = Str(0)
            ' The name part holds only letters and the digits 0, 1 and 2, so any non-empty result
            ' splits into exactly two pieces.
            If Str.Length = 2 Then
                ArgsPos = CInt(Str(1))
            Else        ' エラー 処理追加
                ErrorFlag = True
                ErrorMsg = ss + "?"
                Return tempfunc
            End If
            '' 超越関数の処理
            '' TransFunc()もFunc()も検索する
            '' 拡張関数の名称の重複には注意  例：atan(XX), atan2(XX,XX)
            For i = 0 To TransFunc.Length - 1
                If CheckFunctionName(TempName, TransFunc(i).Name) Then
                    tempfunc.Name = TransFunc(i).Name
                    ' ArgsPos points at the call's own '(', so GetArgument returns the text up to
                    ' its matching ')': for 'hsec(1+(2))' that is '1+(2)'.
                    tempfunc.Args = GetArgument(ArgsPos, ss, False)                      '' 2008.10.12
                    tempfunc.ArgsNo = TransFunc(i).ArgsNo
                    tempfunc.ExtEq = DelSpace(TransFunc(i).ExtEq)                         '' 2008.10.12
                    tempfunc.Help = TransFunc(i).Help
                    Return tempfunc
                End If
            Next
            '' 基本関数処理
            For i = 0 To Func.Length - 1
                If CheckFunctionName(TempName, Func(i).Name) Then
                    tempfunc.Name = Func(i).Name
                    tempfunc.Args = GetArgument(ArgsPos, ss, False)                      '' 2008.10.12
                    tempfunc.ArgsNo = Func(i).ArgsNo
                    tempfunc.ExtEq = ""                         '' 2008.10.12
                    tempfunc.Help = Func(i).Help
                    Return tempfunc
                End If
            Next
            ' エラー 関数名の間違い
            ErrorFlag = True                                    ''エラーを宣言する
            ErrorMsg = TempName + "?"                           ''エラー
            Return tempfunc
        Else                                                              '' 括弧があるので実行に必要
            '' 関数なし
            tempfunc.Args = GetArgument(Pos, ss, False)                    '' 2008.10.12
            Return tempfunc
        End If
    End Function
    ''' <summary>
    ''' Scans Str from Pos0 for the first run of lowercase letters that ends right at a '(' and
    ''' returns it as 'name,index of that (' in text form. A run ending in any other character is
    ''' dropped, and scanning goes on after that character. For '2*sin(0)+1' it returns 'sin,5'.
    ''' </summary>
    Private Function GetFunctionName(ByVal Str As String, Optional ByVal Pos0 As Integer = 0) As String
        ' 関数の名前を取り出す
        Dim ss As String
        Dim Pos, sflag, len As Integer
        Dim Name As String = ""
        Pos = Pos0
        len = Str.Length
        While Pos < len
            ss = Str.Substring(Pos, 1)
            Pos += 1
            Select Case ss
                Case "a" To "l", "n" To "z"
                    ' 文字（英字）の場合
                    Name = ss
                    ' Pos already points past the first letter, so sflag is the index of the
                    ' character just before the name, or -1 when the name starts the text.
                    sflag = Pos - 2
                    While Pos < len
                        ss = Str.Substring(Pos, 1)
                        Pos += 1
                        Select Case ss
                            ' The digits 0, 1 and 2 may continue a name, so log10 and atan2 are
                            ' read whole. A table name that needs any other digit, or that starts
                            ' with m, would never be found.
                            Case "a" To "z", "1", "2", "0"
                                Name += ss
                            Case "("   ''2008.10.15 ３行の論理和を追加
                                If sflag >= 0 Then
                                    ss = Str.Substring(sflag, 1)
                                    ' A name must follow '(', '-', an operator or mod, so '2sin(1)'
                                    ' fails with ErrorMsg '2sin'. CheckOperater turns a lone '-'
                                    ' into "" and sees only the 'd' of mod, so these are tested
                                    ' separately.
                                    If ss = "(" Or ss = "-" Or CheckOperater(ss) <> "" Or Str.Substring(0, sflag + 1).EndsWith("mod") Then
                                        Return Name + "," + (Pos - 1).ToString()
                                    Else
                                        ErrorFlag = True
                                        ErrorMsg = ss + Name
                                        Return "" '''''' 2012.05.23  括弧( の前の関数名の文字列にマイナスの符号が含まれている場合の処理
                                    End If
                                Else
                                    ' A name at the very start of Str needs no check of what comes
                                    ' before it.
                                    Return Name + "," + (Pos - 1).ToString()
                                End If
                            Case Else
                                ' Any other character ends the run without a '(', so the run is
                                ' discarded and the outer loop resumes after that character.
                                Name = ""
                        End Select
                        If Name = "" Then Exit While
                    End While
                ' Mid is 1-based, so Mid(Str, Pos, 3) starts at the 'm' just read. 'mod' is
                ' skipped whole so that its letters never start a name; any other run starting
                ' with m is not collected, and scanning resumes at its second letter.
                Case "m"
                    Name = Mid(Str, Pos, 3)
                    If Name = "mod" Then
                        Pos += 2
                        Name = ""
                    End If
                Case Else
                    ' 文字（記号）の場合無視する
                    Name = ""
            End Select
        End While '' 2012.05.30       多重ループ
        ' No letter run ended at a '(', so the caller treats the text as having no call.
        Return ""       '' 関数名を含まない「括弧」の場合
    End Function
    ''' <summary>
    ''' Returns True only when the two names are identical. A match at index 0 must also have equal
    ''' length, and a match further in returns False. So atan never matches atan2, and the order of
    ''' the table searches only matters for a name present in both tables.
    ''' </summary>
    Private Function CheckFunctionName(ByVal Name1 As String, ByVal Name2 As String) As Boolean
        Dim i As Integer
        i = Name2.IndexOf(Name1)
        If i = 0 Then
            If Name1.Length = Name2.Length Then
                Return True                                             '' 比べる二つの名称が同じ
            Else
                Return False
            End If
        ElseIf i > 0 Then
            Return False
        Else
            Return False                                            ''  Name2を見つけられなかった
        End If
    End Function
    ''' <summary>
    ''' Returns the text between the first '(' at or after Pos and its matching ')', keeping any
    ''' inner parentheses and skipping the characters before that '('. GetArgument(3, 'sin(1+(2))')
    ''' gives '1+(2)', and an empty pair gives "".
    ''' </summary>
    Private Function GetArgument(ByVal Pos As Integer, ByVal s0 As String, Optional ByVal flag As Boolean = False) As String
        ' 引数をひとつ取り出す
        Dim letter, s As String
        Dim Args As String
        Dim i As Integer
        Args = ""                                                                '' 引数として返す文字列
        s = ""
        i = 0
        While Pos < s0.Length
            letter = s0.Substring(Pos, 1)
            Pos += 1
            Select Case letter
                Case "("
                    ' With flag True, a '(' at depth 0 opens only at the start or after an
                    ' operator, judged by the last non-parenthesis character s. Every call in this
                    ' form passes False, so the plain path below is the one used.
                    If i = 0 Then
                        If flag Then        '' 2012.05.23  数字の直後に括弧(があったら　数字－　を含むか否かの条件を追加
                            If s = "" Or CheckOperater(s) <> "" Then
                                i += 1
                                If i > 1 Then
                                    Args += letter
                                End If
                            End If
                        Else
                            i += 1
                            If i > 1 Then
                                Args += letter
                            End If
                        End If
                    Else
                        i += 1
                        If i > 1 Then
                            Args += letter
                        End If
                    End If
                Case ")"
                    ' Returning to depth 0 at a ')' ends the argument; a ')' at a deeper level is
                    ' kept as part of it.
                    i -= 1                                                              ''1 括弧の場合
                    If i = 0 Then
                        Return Args
                    Else
                        Args += letter
                        Continue While
                    End If
                Case Else
                    s = letter
                    If i > 0 Then
                        Args += letter
                    End If
            End Select
        End While
        ' No matching ')' after Pos, so the result is "".
        Return ""
    End Function
    ''' <summary>
    ''' Removes pairs of parentheses that enclose the whole text, repeating while the text still
    ''' starts with '('. '((1+2))' gives '1+2', '(1)+(2)' stays as it is, and '()' gives "". Text
    ''' whose '(' and ')' counts differ sets ErrorFlag, with ErrorMsg 'text?', and returns "".
    ''' </summary>
    Private Function DelParenthesis(ByVal str As String) As String
        Dim letter, s, temp As String
        Dim i, num, flag As Integer
        s = str
        flag = 0
        temp = ""
        num = s.Length
        For i = 0 To num - 1
            letter = s.Substring(i, 1)
            If letter = "(" Then
                flag += 1
            ElseIf letter = ")" Then
                flag -= 1
            End If
        Next
        If flag <> 0 Then
            ErrorFlag = True                                            '' 2008.09.14
            ErrorMsg = str + "?"
            Return ""
        End If
        ' Each pass copies the text into temp without the first '(' and its matching ')'; the
        ' While test then decides whether another pair should come off.
        While Microsoft.VisualBasic.Left(s, 1) = "("
            num = s.Length
            i = 0
            ' 括弧の重なりの個数を数える変数
            flag = 0
            ' 結果を返す変数
            temp = ""
            If num > 0 Then

                While i < num

                    ' 文字列から一文字を取り出す
                    letter = s.Substring(i, 1)
                    i += 1

                    '文字によって　（　）　と代入のその他の文字
                    Select Case letter
                        Case "("
                            ' 左の括弧の場合
                            If flag > 0 Then
                                ' すでに（一つ以上の左括弧を読んでいた場合
                                ' 結果変数に代入する
                                temp += letter
                            End If
                            ' 左括弧の個数用の変数を増やす
                            flag += 1
                        Case ")"
                            ' 右括弧の場合
                            ' 左括弧の個数用の変数を減らす
                            flag -= 1
                            ' If the depth returns to 0 at the last character, the first '('
                            ' encloses everything, so s becomes the inside and the outer While
                            ' tries again. If it returns to 0 earlier, the pairs are separate and
                            ' s is returned unchanged.
                            If flag = 0 Then
                                '  左括弧がゼロになった場合
                                If i = num Then
                                    ' 文字列の右の端から左括弧のゼロになった場合
                                    ' 文字列は ( )　である
                                    If s = temp Then
                                        '取り出した括弧内の文字列を返す
                                        Return temp
                                    Else
                                        s = temp
                                        Exit While
                                    End If
                                Else
                                    ' 左括弧がゼロになった場合で文字列の右の端ではない
                                    ' もとの文字列を返す
                                    Return s
                                End If
                            Else
                                ' 結果変数に括弧の文字列を代入する
                                temp += letter
                            End If
                        Case Else
                            ' その他の文字の場合
                            ' 結果変数に加える
                            temp += letter
                    End Select
                End While
            Else
                Return str
            End If
        End While
        Return s
    End Function
    ''' <summary>
    ''' Returns the first operator found in the order ^ / * + - \ mod ',' after dropping one leading
    ''' '-'. This is a search order, not a precedence.
    ''' </summary>
    Private Function CheckOperater(ByVal ss As String) As String
        ' 符号を返す
        If Microsoft.VisualBasic.Left(ss, 1) = "-" Then ss = ss.Substring(1) '2012.05.23 符号がマイナスであれば取り除く
        ' '-3' is tested as '3' and gives "", while '-3+1' gives '+'. GetFunctionName and
        ' GetArgument use the result only as a yes or no.
        If ss.IndexOf("^") >= 0 Then
            Return "^"
        ElseIf ss.IndexOf("/") >= 0 Then
            Return "/"
        ElseIf ss.IndexOf("*") >= 0 Then
            Return "*"
        ElseIf ss.IndexOf("+") >= 0 Then
            Return "+"
        ElseIf ss.IndexOf("-") >= 0 Then
            Return "-"
        ElseIf ss.IndexOf("\") >= 0 Then
            Return "\"
        ElseIf ss.IndexOf("mod") >= 0 Then
            Return "mod"
        ElseIf ss.IndexOf(",") >= 0 Then
            Return ","
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Computes plain arithmetic text with no parentheses or function names. The first pass puts it
    ''' in postfix order in Queue, holding operators on Stck; the second pass runs Queue against the
    ''' value stack Resu. backets counts the entries on Stck, px collects the current number's text,
    ''' and symbol holds the last token read. '2+3*4' queues 2 3 4 * + and gives '14'.
    ''' </summary>
    Private Function ReversePolish(ByVal s0 As String) As String
        '' 逆ポーランド記法にする
        Dim Q0, Q1, Number As Double
        Dim letter, oper, temp, px, symbol As String
        Dim Queue As New Queue
        Dim Stck As New Stack(Of String)
        Dim Resu As New Stack(Of Double)
        Dim index, len, count, backets As Integer
        Dim Eq, Op, Re As Double
        '' スタック逆ポーランド変換用
        '' スタック計算用
        Application.DoEvents()
        index = 0
        px = ""
        len = s0.Length
        While index < len
            letter = s0.Substring(index, 1)     '' 文字列を1文字づつ取り出す
            index += 1
            Select Case letter
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "."      '' 数か小数点のとき
                    ' A digit or point extends px, except when px holds exponent text with E, or
                    ' right after π or ｅ, so 'π2' is an error instead of an implied product.
                    If px.IndexOf("E") < 0 And px.IndexOf("e") < 0 And Not (symbol = "π") And Not (symbol = "ｅ") Then
                        px += letter                    '' ネイピア数の可能性もある
                        symbol = letter
                        Continue While
                    Else
                        ErrorFlag = True
                        ErrorMsg = s0 + "?"
                        Return ""
                    End If
                ' '^' pops nothing before it is pushed, so it binds tightest and groups from the
                ' right: '2^3^2' queues 2 3 2 ^ ^ and gives 2^9 = 512. A '^' with no number before
                ' it, as in '^2', is an error.
                Case "^"
                    If px <> "" Then                     '' 数字数の場合
                        Queue.Enqueue(CDbl(px))             '' 実数に直してキューに入れる
                        count += 1                          '' キューに入れた数を数える
                        px = ""                             '' 表示用変数
                        Stck.Push(letter)                   '' スタック
                        backets += 1
                        symbol = letter                     '' 符号
                    Else
                        ErrorFlag = True                    '' エラーフラグセット
                        ErrorMsg = s0 + "?"
                        Return ""                            '' スタック　キュー　表示用変数の初期化
                    End If
                ' Before * or / is pushed, any ^, / and * on top of Stck move to Queue, and the
                ' first other operator is pushed back, which stops the popping. Across the
                ' operator cases the pop sets rank ^ above * and /, those above \, \ above mod,
                ' and mod above + and -. This is the same order as Visual Basic's own arithmetic
                ' operators.
                Case "*", "/"                               '' 乗除算の場合
                    If px <> "" Then                         '' 数字数の場合
                        Queue.Enqueue(CDbl(px))             '' 実数に直してキューに入れる
                        count += 1                          '' キューに入れた数を数える
                        px = ""                             '' 表示用変数
                        If backets > 0 Then                 '' スタックに数の括弧付き数式があった場合
                            Do While (backets > 0)          '' スタックの数式の数ループする
                                Try
                                    symbol = Stck.Pop       '' スタック
                                    backets -= 1            '' 数式の数
                                Catch ex As Exception
                                    Exit Do
                                End Try
                                If symbol = "^" Or symbol = "/" Or symbol = "*" Then    '' 乗除算と免乗がスタックの一番上にあるとき
                                    If symbol <> "" Then
                                        Queue.Enqueue(symbol)   '' 一つずつ　キューに純番に入れる
                                        count += 1              ''キューに入れた数を数える
                                    End If
                                Else                        ''一つずつ　スタック
                                    Stck.Push(symbol)
                                    backets += 1            ''数式の数
                                    Exit Do                 '' 括弧付き四則演算の場合もここで止まる。
                                End If
                            Loop
                            Stck.Push(letter)               ''現在の演算子か　また括弧をスタックに入れる
                            backets += 1                    ''数式の数
                        Else
                            Stck.Push(letter)               ''現在の演算子か　 また括弧をスタックに入れる
                            backets += 1                    ''数式の数
                        End If
                        symbol = letter                     ''数式の数

                    Else            ' 括弧付き四則演算の場合ここには来ない。
                        ErrorFlag = True                    '' エラーフラグセット
                        ErrorMsg = s0 + "?"
                        Return ""                            '' スタック　キュー　表示用変数の初期化
                    End If
                ' Integer division pops ^, /, * and \ itself, so it ranks below * and / and groups
                ' left to right: '8\2\2' gives (8\2)\2 = 2.
                Case "\"
                    If px <> "" Then
                        Queue.Enqueue(CDbl(px))
                        count += 1
                        px = ""
                        If backets > 0 Then
                            Do While (backets > 0)
                                Try
                                    symbol = Stck.Pop
                                    backets -= 1
                                Catch ex As Exception
                                    Exit Do
                                End Try
                                If symbol = "^" Or symbol = "/" Or symbol = "*" Or symbol = "\" Then    '' 乗除算と整数商と免乗がスタックの一番上にあるとき
                                    If symbol <> "" Then
                                        Queue.Enqueue(symbol)
                                        count += 1
                                    End If
                                Else
                                    Stck.Push(symbol)
                                    backets += 1
                                    Exit Do
                                End If
                            Loop

                            Stck.Push(letter)
                            backets += 1
                        Else
                            Stck.Push(letter)
                            backets += 1
                        End If
                        symbol = letter
                    Else            ' 括弧付き四則演算の場合ここには来ない。
                        ErrorFlag = True                    '' エラーフラグセット
                        ErrorMsg = s0 + "?"
                        Return ""                            '' スタック　キュー　表示用変数の初期化
                    End If
                ' 'm' must begin 'mod'. Mid starts at index + 1 in 1-based counting, which is the
                ' character after the 'm', and index then skips the 'od'. The token pushed below
                ' is the whole word 'mod'.
                Case "m"                                    '' 剰余演算の場合 mod
                    letter = letter + Mid(s0, index + 1, 2)
                    If letter = "mod" Then
                        If px <> "" Then
                            Queue.Enqueue(CDbl(px))
                            count += 1
                            px = ""
                        End If
                    Else
                        ErrorFlag = True                    '' エラーフラグセット
                        ErrorMsg = s0 + "?"
                        Return ""                            '' スタック　キュー　表示用変数の初期化
                    End If
                    index += 2
                    If backets > 0 Then
                        Do While (backets > 0)
                            Try
                                symbol = Stck.Pop
                                backets -= 1
                            Catch ex As Exception
                                Exit Do
                            End Try
                            If symbol = "^" Or symbol = "/" Or symbol = "*" Or symbol = "\" Or symbol = "mod" Then    '' 乗除算と剰余演算が一段目にある
                                If symbol <> "" Then
                                    Queue.Enqueue(symbol)
                                    count += 1
                                End If
                            Else
                                Stck.Push(symbol)
                                backets += 1
                                Exit Do
                            End If
                        Loop
                        Stck.Push(letter)
                        backets += 1
                    Else
                        Stck.Push(letter)
                        backets += 1
                    End If
                    symbol = letter
                ' A sign read when no number has started becomes the sign of the next number, so
                ' '2*-3' reads -3 and '5--3' reads 5 minus -3. After a number it is the
                ' lowest-ranked operator and pops every operator on Stck, so '8-2-1' groups as
                ' (8-2)-1 = 5.
                Case "-", "+"
                    If px = "" Then                 '' 符号の場合
                        px = letter                 '' 符号から始まる数値
                    ElseIf px <> "" Then                        '' 数字数の場合
                        Queue.Enqueue(CDbl(px))
                        count += 1
                        px = ""
                        If backets > 0 Then
                            Do While (backets > 0)
                                Try
                                    symbol = Stck.Pop
                                    backets -= 1
                                Catch ex As Exception
                                    Exit Do
                                End Try
                                If symbol = "^" Or symbol = "/" Or symbol = "*" Or symbol = "\" Or symbol = "mod" Or symbol = "+" Or symbol = "-" Then
                                    If symbol <> "" Then
                                        Queue.Enqueue(symbol)
                                        count += 1
                                    End If
                                Else
                                    Stck.Push(symbol)
                                    backets += 1
                                    Exit Do
                                End If
                            Loop

                            Stck.Push(letter)
                            backets += 1
                        Else
                            Stck.Push(letter)
                            backets += 1
                        End If
                        symbol = letter
                    End If
                ' π after a number multiplies: the number is queued, operators ranked like * are
                ' popped as for '*', and '*' is pushed, so '2π' is 2*π and 'ππ' is π*π. A lone '-'
                ' before it becomes part of the constant's text, so '-π' is negative, while a lone
                ' '+' is dropped.
                Case "π"                ' 円周率
                    If px.IndexOf("E") >= 0 Or px.IndexOf("e") >= 0 Then    ' 一つの数の中にeがあること
                        ErrorFlag = True                    '' エラーフラグセット
                        ErrorMsg = s0 + "?"
                        Return ""                            '' スタック　キュー　表示用変数の初期化
                    End If
                    oper = ""
                    If Not (px = "-") And Not (px = "+") Then
                        If px <> "" Then
                            Queue.Enqueue(CDbl(px))
                            count += 1
                            px = ""
                            If backets > 0 Then
                                Do While (backets > 0)
                                    Try
                                        symbol = Stck.Pop
                                        backets -= 1
                                    Catch ex As Exception
                                        Exit Do
                                    End Try
                                    If symbol = "^" Or symbol = "/" Or symbol = "*" Then
                                        If symbol <> "" Then
                                            Queue.Enqueue(symbol)
                                            count += 1
                                        End If
                                    Else
                                        Stck.Push(symbol)
                                        backets += 1
                                        Exit Do
                                    End If
                                Loop
                                Stck.Push("*")
                                backets += 1
                            Else
                                Stck.Push("*")
                                backets += 1
                            End If
                            symbol = "*"
                        Else
                            px = Pi
                        End If
                    ElseIf px = "-" Then                ' 符号が負の場合
                        oper = "-"
                    End If

                    ' px holds the constant as text, so CDbl reads it again when the next operator
                    ' or the end of the text queues it.
                    px = oper + Pi                                            ' 符号の処理 ''-00.00000000000000E+00

                    symbol = letter

                ' ｅ follows the same rules as π: a number before it implies '*', a lone '-' makes
                ' it negative, and a digit right after it is an error.
                Case "ｅ"             ' ネイピア数
                    If px.IndexOf("E") >= 0 Or px.IndexOf("e") >= 0 Then
                        ErrorFlag = True                    '' エラーフラグセット
                        ErrorMsg = s0 + "?"
                        Return ""                            '' スタック　キュー　表示用変数の初期化
                    End If
                    oper = ""                           '' ネイピア数と乗法
                    If Not (px = "-") And Not (px = "+") Then   ' 符号で始まるネイピア数の時
                        If px <> "" Then
                            Queue.Enqueue(CDbl(px))
                            count += 1
                            px = ""
                            If backets > 0 Then
                                Do While (backets > 0)
                                    Try
                                        symbol = Stck.Pop
                                        backets -= 1
                                    Catch ex As Exception
                                        Exit Do
                                    End Try
                                    If symbol = "^" Or symbol = "/" Or symbol = "*" Then
                                        If symbol <> "" Then
                                            Queue.Enqueue(symbol)
                                            count += 1
                                        End If
                                    Else
                                        Stck.Push(symbol)
                                        backets += 1
                                        Exit Do
                                    End If
                                Loop
                                Stck.Push("*")
                                backets += 1
                            Else
                                Stck.Push("*")
                                backets += 1
                            End If
                            symbol = "*"
                        End If
                    ElseIf px = "-" Then                ' 符号が負の場合
                        oper = "-"
                    End If
                    px = oper + e                       ' 符号の処理
                    symbol = letter
                ' An ASCII e or E after a number is an exponent. The next character (a sign or a
                ' digit) and the digits after it form temp, and px becomes px times 10^temp. So
                ' '1.5e3' becomes '1500', and '2e-2+1' becomes 0.02 before the '+'. An uppercase E
                ' appears when Pop pastes back a result such as 1E-05 from Double.ToString.
                Case "E", "e"                           '   小数点を表す e を仮定する
                    If px <> "" Then                        '  数値の時
                        letter = Mid(s0, index + 1, 1)      ''  10　eの後の符号と数字があるとき
                        index += 1
                        temp = letter
                        Do While (index < len)
                            letter = s0.Substring(index, 1)     ''  eの後の符号と数字を文字で取り出す
                            index += 1
                            Select Case letter
                                Case "0" To "9"
                                    temp += letter
                                Case Else
                                    If letter = "^" Or letter = "/" Or letter = "*" Or letter = "\" Or letter = "+" Or letter = "-" Then
                                        index -= 1
                                    Else
                                        ' Mid at the 1-based index starts at the character just
                                        ' read, so 'mod' is seen whole and index steps back to
                                        ' reread it. Anything else is an error whose message
                                        ' quotes the number, its exponent and the next two
                                        ' characters.
                                        letter = Mid(s0, index, 3)     '' 終わる文字が演算子だった場合
                                        If letter <> "mod" Then
                                            letter = Microsoft.VisualBasic.Left(letter, 2)
                                            ErrorFlag = True
                                            ErrorMsg = px + "E" + temp + letter + "?"
                                            Return ""                            '' スタック　キュー　表示用変数の初期化
                                        End If
                                        index -= 1
                                    End If
                                    Exit Do
                            End Select
                        Loop
                        ' CInt fails on an empty or sign-only exponent, as in '2e' at the end, and
                        ' the Catch then reports the whole text.
                        Try
                            Number = CInt(temp)
                            If Number > 0 Then
                                Q0 = Math.Pow(10, Number)
                                Q1 = CDbl(px) * Q0
                                px = Q1.ToString()
                            Else
                                Q0 = Math.Pow(10, Number)
                                Q1 = CDbl(px) * Q0
                                px = Q1.ToString()
                            End If
                        Catch ex As Exception
                            ErrorFlag = True                '' エラーフラグセット
                            ErrorMsg = s0 + "?"
                            ReversePolish = ""                            '' スタック　キュー　表示用変数の初期化
                            Exit Function
                        End Try
                    Else
                        ErrorFlag = True                '' エラーフラグセット
                        ErrorMsg = s0 + "?"
                        Return ""                            '' スタック　キュー　表示用変数の初期化
                    End If
                ' Any other character stops the run with ErrorMsg naming just that character: a
                ' comma outside a call, as in '1,2', gives ',?'.
                Case Else                               '' 記号、演算子、関数
                    ErrorFlag = True                    '' エラーフラグセット
                    ErrorMsg = letter + "?"
                    Return ""                            '' スタック　キュー　表示用変数の初期化
            End Select
        End While
        ' A number still being read when the text ends is queued here.
        If px <> "" Then
            If IsNumeric(px) Then
                Queue.Enqueue(CDbl(px))
            Else
                Queue.Enqueue(px)
            End If
            count += 1
            px = ""
        End If
        ' Stck.Pop on an empty Stack(Of T) throws InvalidOperationException, which ends this loop
        ' after the remaining operators have moved to Queue, top first.
        While True
            Try
                symbol = Stck.Pop
                backets -= 1
                Queue.Enqueue(symbol)
                count += 1
            Catch ex As Exception
                Exit While
            End Try
        End While
        Resu.Clear()
        ' In the postfix pass, numbers go onto Resu, and each operator pops the right operand Op,
        ' then the left Eq, and pushes the result. Queue.Dequeue throws when the queue is empty,
        ' which ends the loop. Too few operands, as in '2+', set the error.
        While True
            Try
                px = CStr(Queue.Dequeue)
                If px <> "" And px <> " " Then
                    If IsNumeric(px) Then
                        Resu.Push(CDbl(px))
                        px = ""
                    ElseIf px = "^" Or px = "/" Or px = "*" Or px = "\" Or px = "mod" Or px = "+" Or px = "-" Then
                        Try
                            Op = Resu.Pop
                            Eq = Resu.Pop
                        Catch ex As Exception
                            ErrorFlag = True
                            ErrorMsg = s0 + "?"
                            ReversePolish = ""       '' スタック　キュー　表示用変数の初期化
                            Exit Function
                        End Try
                        Try
                            If px = "^" Then                ''   累乗の場合
                                Re = Math.Pow(Eq, Op)
                            ElseIf px = "/" Then
                                ' Floating division by zero does not throw; it yields infinity or
                                ' NaN, which is passed on as a value.
                                Re = Eq / Op
                            ElseIf px = "*" Then
                                Re = Eq * Op
                            ElseIf px = "\" Then
                                ' '\' converts both sides with CLng, which rounds to nearest with
                                ' ties to even, before dividing. So 7.5\2 is 8\2 = 4, and a
                                ' divisor that rounds to 0 throws DivideByZeroException, which is
                                ' caught below.
                                Re = CLng(Eq) \ CLng(Op)
                            ElseIf px = "mod" Then
                                ' Mod on Double keeps the sign of the left operand: -7 mod 3 gives
                                ' -1.
                                Re = Eq Mod Op
                            ElseIf px = "+" Then
                                Re = Eq + Op
                            ElseIf px = "-" Then
                                Re = Eq - Op
                            Else
                                ErrorFlag = True
                                ErrorMsg = s0 + "?"
                                ReversePolish = ""       '' スタック　キュー　表示用変数の初期化
                                Exit Function
                            End If
                        Catch ex As Exception
                            ErrorFlag = True
                            ErrorMsg = s0 + "?"
                            ReversePolish = ""       '' スタック　キュー　表示用変数の初期化
                            Exit Function
                        End Try
                        Resu.Push(Re)
                    Else
                        ErrorFlag = True
                        ErrorMsg = s0 + "?"
                        ReversePolish = ""       '' スタック　キュー　表示用変数の初期化
                        Exit Function
                    End If
                End If
            Catch ex As Exception
                Exit While
            End Try
        End While
        ' The top of Resu is the result; an empty Resu, as for empty text, returns "".
        If Resu.Count > 0 Then
            Number = Resu.Pop()
            px = Number.ToString()
            Return px
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Applies the basic function fName to s0, which is one value or 'a,b' from CalcArgument. A
    ''' two-argument name needs both values, except that round with one value uses 0 digits. A
    ''' one-argument name given two values is an error.
    ''' </summary>
    Private Function EvalFunction(ByVal s0 As String, ByVal fName As String) As String
        Dim i, args As Integer
        Dim Dig As Integer
        Dim x1, x2, res As Double
        Dim sarray As String()
        ' The argument count comes from the Func entry with this exact name.
        For i = 0 To Func.Length - 1
            If Func(i).Name = fName Then
                args = Func(i).ArgsNo
            End If
        Next
        Try
            sarray = s0.Split(","c)
            x1 = CDbl(sarray(0))
            If args = 2 Then
                Try
                    x2 = CDbl(sarray(1))
                Catch ex As Exception
                    If fName <> "round" Then
                        ErrorFlag = True
                        ErrorMsg = s0 + "?"
                        Return ""
                    End If
                    x2 = 0
                End Try
            ElseIf sarray.Length = 2 Then
                ErrorFlag = True
                ErrorMsg = s0 + "?"
                Return ""
            End If
        Catch ex As Exception
            ErrorFlag = True
            ErrorMsg = s0 + "?"
            Return ""
        End Try
        ' Math functions return NaN or infinity outside their domain instead of throwing, so
        ' sqrt(-1) gives NaN. The Catch handles thrown cases, such as CInt on a digit count too
        ' large for Integer.
        Try
            Select Case fName
                Case "sin"
                    res = Math.Sin(x1)
                Case "cos"
                    res = Math.Cos(x1)
                Case "tan"
                    res = Math.Tan(x1)
                Case "exp"
                    res = Math.Exp(x1)
                Case "log"
                    res = Math.Log(x1)
                Case "int"                              '' int()  たまに反応しない 処理 2013.01.19
                    ' Visual Basic's Int rounds toward negative infinity: int(-2.5) is -3 and
                    ' int(2.5) is 2.
                    res = Int(x1)
                Case "asin"
                    res = Math.Asin(x1)
                Case "acos"
                    res = Math.Acos(x1)
                Case "atan"
                    res = Math.Atan(x1)
                Case "sinh"
                    res = Math.Sinh(x1)
                Case "cosh"
                    res = Math.Cosh(x1)
                Case "tanh"
                    res = Math.Tanh(x1)
                Case "sqrt"
                    res = Math.Sqrt(x1)
                Case "round"
                    ' The digit count is Int(x2), and Round mode 2 rounds half up at that
                    ' position. round(2.25,1) gives Math.Floor(22.5+0.5)/10 = 2.3. A negative
                    ' count rounds left of the point, so round(1234,-2) gives 1200.
                    Dig = CInt(Int(x2))
                    res = Round(x1, Dig, 2)
                Case "rad"
                    ' rad and deg read Pi through CDbl.
                    res = (x1 / 180.0) * CDbl(Pi)
                Case "deg"
                    res = x1 * 180.0 / CDbl(Pi)
                Case "log10"
                    res = Math.Log10(x1)
                Case "atan2"
                    res = Math.Atan2(x1, x2)
                Case "sgn"
                    If x1 = 0 Then
                        res = 0.0
                    ElseIf x1 > 0 Then
                        res = 1.0
                    Else
                        res = -1.0
                    End If
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            ErrorFlag = True
            ErrorMsg = s0 + "?"
            Return ""
        End Try
        Return res.ToString()
    End Function
    ''' <summary>
    ''' Rounds Val to Dig decimal places by scaling with 10^Dig. Mode 1 floors, mode 2 rounds halves
    ''' toward positive infinity (so -2.5 gives -2), mode 3 ceils, and mode 0 returns Val as it is.
    ''' A mode outside 0 to 3 leaves Ans at 0. Every call in this form uses mode 2.
    ''' </summary>
    Private Function Round(ByVal Val As Double, Optional ByVal Dig As Integer = 0, Optional ByVal Mode As Integer = 2) As Double
        Dim Ans, Val2, P As Double
        P = Math.Pow(10.0, Dig)
        Val2 = Val * P
        Select Case Mode
            Case 0
                Ans = Val
            Case 1
                Ans = Math.Floor(Val2) / P                  '' 切り捨て
            Case 2
                Ans = Math.Floor(Val2 + 0.5) / P            '' 四捨五入
            Case 3
                Ans = Math.Ceiling(Val2) / P                '' 切り上げ
        End Select
        Round = Ans
    End Function
    ''' <summary>
    ''' Fills Func indexes 0 to 18 with each basic function's name, argument count and help text. A
    ''' name here also needs a Case in EvalFunction to compute anything. CheckFunction searches
    ''' TransFunc first and matches names exactly, so the order here matters only for a name that
    ''' both tables hold.
    ''' </summary>
    Private Sub SetFunction()
        ' 関数名と機能説明　関数の数と番号を設定する。
        Func(0).Name = "round"
        Func(0).ArgsNo = 2
        Func(0).Help = "四捨五入round(実数, 整数オプション)"

        Func(1).Name = "log10"
        Func(1).ArgsNo = 1
        Func(1).Help = "１０を底とする常用対数log10(実数)"

        ' atan2 takes y first: atan2(1,0) passes x1 = 1 and x2 = 0 to Math.Atan2(y, x).
        Func(2).Name = "atan2"
        Func(2).ArgsNo = 2
        Func(2).Help = "逆正接関数atan2(ｙ座標, x 座標)"

        Func(3).Name = "asin"
        Func(3).ArgsNo = 1
        Func(3).Help = "逆正弦関数asin(実数)"

        Func(4).Name = "acos"
        Func(4).ArgsNo = 1
        Func(4).Help = "逆余弦関数acos(実数)"

        Func(5).Name = "atan"
        Func(5).ArgsNo = 1
        Func(5).Help = "逆正接関数atan(実数)"

        Func(6).Name = "sinh"
        Func(6).ArgsNo = 1
        Func(6).Help = "ハイパボリックサインsinh(実数)"

        Func(7).Name = "cosh"
        Func(7).ArgsNo = 1
        Func(7).Help = "ハイパボリックコサインcosh(実数)"

        Func(8).Name = "tanh"
        Func(8).ArgsNo = 1
        Func(8).Help = "ハイパボリックタンジェントtanh(実数)"

        Func(9).Name = "sqrt"
        Func(9).ArgsNo = 1
        Func(9).Help = "平方根sqrt(正の実数)"

        Func(10).Name = "sin"
        Func(10).ArgsNo = 1
        Func(10).Help = "正弦関数sin(ラジアン)"

        Func(11).Name = "cos"
        Func(11).ArgsNo = 1
        Func(11).Help = "余弦関数cos(ラジアン)"

        Func(12).Name = "tan"
        Func(12).ArgsNo = 1
        Func(12).Help = "正接関数tan(ラジアン)"

        Func(13).Name = "exp"
        Func(13).ArgsNo = 1
        Func(13).Help = "指数関数exp(実数)"

        Func(14).Name = "log"
        Func(14).ArgsNo = 1
        Func(14).Help = "ネイピア数ｅを底とする自然対数log(実数)"

        Func(15).Name = "int"
        Func(15).ArgsNo = 1
        Func(15).Help = "整数化int(実数)"

        Func(16).Name = "rad"
        Func(16).ArgsNo = 1
        Func(16).Help = "ラジアン変換rad(度の実数)"

        Func(17).Name = "deg"
        Func(17).ArgsNo = 1
        Func(17).Help = "度変換deg(ラジアン)"

        Func(18).Name = "sgn"
        Func(18).ArgsNo = 1
        Func(18).Help = "符号関数sgn(実数)"
    End Sub
    ''' <summary>
    ''' Each ExtEq is a template built from basic functions and arithmetic, with uppercase X
    ''' standing for the argument, and its spaces are removed before use. It is expanded inside
    ''' parentheses with X replaced by the argument's value: hsec(0) becomes (2/(exp(0)+exp(-0))) =
    ''' 1. FormMain_Load lists the names in the combo in this order.
    ''' </summary>
    Private Sub SetTransFunction()
        ' 拡張関数 
        ' 関数名と機能説明　関数の数と番号を設定する。
        TransFunc(0).Name = "harccotan"                                         ' 2008.09.10   関数名変更
        TransFunc(0).ArgsNo = 1
        ' For X = 3 this evaluates log(4/2)/2, that is log(2)/2.
        TransFunc(0).ExtEq = "log((X + 1) / (X - 1)) / 2"
        TransFunc(0).Help = "双曲線アークコタンジェント harccotan(実数)"

        TransFunc(1).Name = "harccosec"
        TransFunc(1).ArgsNo = 1
        TransFunc(1).ExtEq = "log((sgn(X) * sqrt(X * X + 1) +1) / X)"
        TransFunc(1).Help = "双曲線アークコセカント harccosec(実数)"

        TransFunc(2).Name = "arccosec"
        TransFunc(2).ArgsNo = 1
        ' For negative X, the term (sgn(X) - 1) * (2 * atan(1)) is -2 times 2*atan(1); for
        ' positive X it is 0, so only negative inputs are shifted.
        TransFunc(2).ExtEq = "atan(X / sqrt(X * X - 1)) + (sgn(X) - 1) * (2 * atan(1)) "  '' 2012.06.03 
        TransFunc(2).Help = "アークコセカント arccosec(実数)"

        TransFunc(3).Name = "arccotan"
        TransFunc(3).ArgsNo = 1
        ' arccotan(0) is atan(0) + 2*atan(1), which is π/2.
        TransFunc(3).ExtEq = "atan(X) + 2 * atan(1)"
        TransFunc(3).Help = "アークコタンジェント arccotan(実数)"

        TransFunc(4).Name = "harcsec"
        TransFunc(4).ArgsNo = 1
        ' For X = 1, sqrt(-X*X+1) is 0, so the result is log(1/1) = 0.
        TransFunc(4).ExtEq = "log((sqrt(-X * X + 1) + 1) / X)"
        TransFunc(4).Help = "双曲線アークセカント harcsec(実数)"

        TransFunc(5).Name = "harctan"
        TransFunc(5).ArgsNo = 1
        TransFunc(5).ExtEq = "log((1 + X) / (1 - X)) / 2"
        TransFunc(5).Help = "双曲線アークタンジェント harctan(実数)"

        TransFunc(6).Name = "harccos"
        TransFunc(6).ArgsNo = 1
        ' For X = 1, sqrt(1*1-1) is 0 and the result is log(1) = 0.
        TransFunc(6).ExtEq = "log(X + sqrt(X * X - 1))"
        TransFunc(6).Help = "双曲線アークコサイン harccos(実数)"

        TransFunc(7).Name = "harcsin"
        TransFunc(7).ArgsNo = 1
        TransFunc(7).ExtEq = "log(X + sqrt(X * X + 1))"
        TransFunc(7).Help = "双曲線アークサイン harcsin(実数)"

        TransFunc(8).Name = "hcosec"
        TransFunc(8).ArgsNo = 1
        ' At X = 0 the denominator exp(0) - exp(-0) is 0, so the '/' in ReversePolish yields
        ' infinity instead of an error.
        TransFunc(8).ExtEq = "2 / (exp(X) - exp(-X))"
        TransFunc(8).Help = "双曲線コセカント hcosec(実数)"

        TransFunc(9).Name = "hcotan"
        TransFunc(9).ArgsNo = 1
        TransFunc(9).ExtEq = "(exp(X) + exp(-X)) / (exp(X) - exp(-X))"
        TransFunc(9).Help = "双曲線コタンジェント hcotan(実数)"

        TransFunc(10).Name = "arccos"
        TransFunc(10).ArgsNo = 1
        TransFunc(10).ExtEq = "atan(-X / sqrt(-X * X + 1)) + 2 * atan(1)"
        TransFunc(10).Help = "アークコサイン arccos(実数)"

        TransFunc(11).Name = "arcsec"
        TransFunc(11).ArgsNo = 1
        ' sgn(X - 1) flips the correction term at X = 1: above 1 it adds 2*atan(1), below 1 it
        ' subtracts it.
        TransFunc(11).ExtEq = "atan(X / sqrt(X * X - 1)) + sgn(X - 1) * (2 * atan(1))"
        TransFunc(11).Help = "アークセカント arcsec(実数)"

        TransFunc(12).Name = "arcsin"
        TransFunc(12).ArgsNo = 1
        TransFunc(12).ExtEq = "atan(X / sqrt(-X *X + 1))"
        TransFunc(12).Help = "アークサイン arcsin(実数)"

        TransFunc(13).Name = "cosec"
        TransFunc(13).ArgsNo = 1
        ' cosec, sec and cot wrap sin, cos and tan from Func. A template may use any name
        ' CheckFunction knows, because its expanded text goes through the same evaluation.
        TransFunc(13).ExtEq = "1 / sin(X)"
        TransFunc(13).Help = "サインの逆数コセカントcosec(ラジアン)"

        TransFunc(14).Name = "hsin"
        TransFunc(14).ArgsNo = 1
        TransFunc(14).ExtEq = "(exp(X) - exp(-X)) / 2"
        TransFunc(14).Help = "双曲線サイン hsin(実数)"

        TransFunc(15).Name = "hcos"
        TransFunc(15).ArgsNo = 1
        TransFunc(15).ExtEq = "(exp(X) + exp(-X)) / 2"
        TransFunc(15).Help = "双曲線コサイン hcos(実数)"

        TransFunc(16).Name = "htan"
        TransFunc(16).ArgsNo = 1
        TransFunc(16).ExtEq = "(exp(X) - exp(-X)) / (exp(X) + exp(-X))"
        TransFunc(16).Help = "双曲線タンジェント htan(実数)"

        TransFunc(17).Name = "hsec"
        TransFunc(17).ArgsNo = 1
        ' hsec is the sample that FormMain_Load seeds: hsec(1.5) evaluates 2/(exp(1.5)+exp(-1.5)).
        TransFunc(17).ExtEq = "2 / (exp(X) + exp(-X))"
        TransFunc(17).Help = "双曲線セカント hsec(実数)"

        TransFunc(18).Name = "sec"
        TransFunc(18).ArgsNo = 1
        TransFunc(18).ExtEq = "1 / cos(X)"
        TransFunc(18).Help = "コサインの逆数セカントsec(ラジアン)"

        TransFunc(19).Name = "cot"
        TransFunc(19).ArgsNo = 1
        TransFunc(19).ExtEq = "1 / tan(X)"
        TransFunc(19).Help = "タンジェントの逆数cot(ラジアン)"

    End Sub
    ''' <summary>
    ''' Fills RoundStyle indexes 0 to 10, where each index k from 1 up has RoundSize k - 1.
    ''' ButtonEqual_Click does not read RoundSize; it hard-codes the same mapping in its Select Case
    ''' on the combo index, so a change to a row here needs the same change there. Float has
    ''' RoundSize -1 and no Case there, so it leaves the value unrounded.
    ''' </summary>
    Private Sub SetRound()
        RoundStyle(0).Name = "Float"                     ' 丸めない
        RoundStyle(0).RoundSize = -1
        RoundStyle(1).Name = "Round0"                    ' 小数点以下0位
        RoundStyle(1).RoundSize = 0
        RoundStyle(2).Name = "Round1"                    ' 小数点以下1位
        RoundStyle(2).RoundSize = 1
        RoundStyle(3).Name = "Round2"                    ' 小数点以下2位
        RoundStyle(3).RoundSize = 2
        RoundStyle(4).Name = "Round3"                    ' 小数点以下3位
        RoundStyle(4).RoundSize = 3
        RoundStyle(5).Name = "Round4"                    ' 小数点以下4位
        RoundStyle(5).RoundSize = 4
        RoundStyle(6).Name = "Round5"                    ' 小数点以下5位
        RoundStyle(6).RoundSize = 5
        RoundStyle(7).Name = "Round6"                    ' 小数点以下6位
        RoundStyle(7).RoundSize = 6
        RoundStyle(8).Name = "Round7"                    ' 小数点以下7位
        RoundStyle(8).RoundSize = 7
        RoundStyle(9).Name = "Round8"                    ' 小数点以下8位
        RoundStyle(9).RoundSize = 8
        RoundStyle(10).Name = "Round9"                   ' 小数点以下9位
        RoundStyle(10).RoundSize = 9
    End Sub
    ''' <summary>
    ''' Shows a help text in the entry. It looks up the function named before the first '(' of the
    ''' entry in Func, then in TransFunc. Otherwise it compares the text with mod, \, ^, π and ｅ.
    ''' HelpFlag then makes the next key clear the help text. The entry is not lowercased here, so
    ''' 'SIN(' finds no help.
    ''' </summary>
    Private Sub LabelError_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelError.Click
        Dim i As Integer
        Dim Eq1 As String
        Eq1 = EntryTextBox.Text
        If Eq1 = "" Then Exit Sub

        i = Eq1.IndexOf("(")                                             '' 括弧の開始

        '' 括弧がある場合
        If i >= 0 Then

            ' Only the text before the first '(' is compared, so 'hsec(1.5)' looks up 'hsec'.
            Eq1 = Eq1.Substring(0, i)
            For i = 0 To Func.Length - 1
                If Eq1 = Func(i).Name Then
                    EntryTextBox.Text = Func(i).Help
                    HelpFlag = True
                    Exit For
                End If
            Next
            ' While a help text is already shown, HelpFlag is still True, so this search is
            ' skipped and a second click leaves the help text as it is.
            If Not HelpFlag Then
                For i = 0 To TransFunc.Length - 1      '' 超越関数の説明
                    If Eq1 = TransFunc(i).Name Then
                        EntryTextBox.Text = TransFunc(i).Help
                        HelpFlag = True
                        Exit For
                    End If
                Next
            End If
        End If
        ' A matched function help ends the click here; otherwise the text is compared as a whole
        ' with the operator and constant names.
        If HelpFlag Then Exit Sub
        Select Case Eq1
            Case "mod"
                EntryTextBox.Text = "剰余(実数 mod 実数)"
                HelpFlag = True
            Case "\"
                EntryTextBox.Text = "整数商(実数 \ 実数)"
                HelpFlag = True
            Case "^"
                EntryTextBox.Text = "べき乗(実数 ^ 実数)"
                HelpFlag = True
            Case "π"
                EntryTextBox.Text = "円周率"
                HelpFlag = True
            Case "ｅ"
                EntryTextBox.Text = "自然対数の底,ネイピア数"
                HelpFlag = True
        End Select
        Exit Sub
    End Sub

    ''' <summary>
    ''' Every key handler keeps the same order. A shown help text is cleared first, then an active
    ''' error blocks the key until Clear, then a finished formula (EqualFlag) is cleared so the key
    ''' starts a new one, and last the key's text is appended.
    ''' </summary>
    Private Sub Button0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button0.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "0" '' 0 2008.10.08
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "1" '' 2008.10.08
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "2" '' 2008.10.08
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "3" '' 2008.10.08
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "4" '' 2008.10.08
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "5" '' 2008.10.08
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "6" '' 2008.10.08
    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "7" '' 2008.10.08
    End Sub
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "8" '' 2008.10.08
    End Sub
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "9" '' 2008.10.08
    End Sub
    ''' <summary>
    ''' The point becomes part of the number text px in ReversePolish.
    ''' </summary>
    Private Sub ButtonPeriod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPeriod.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "." '' 2008.10.08
    End Sub

    ''' <summary>
    ''' A comma only separates the two values of round or atan2; outside a call, ReversePolish
    ''' rejects it with ',?'.
    ''' </summary>
    Private Sub ButtonComma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonComma.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "," '' 2008.12.25
    End Sub

    ''' <summary>
    ''' '/' is floating division, so ReversePolish gives infinity instead of an error for a zero
    ''' divisor.
    ''' </summary>
    Private Sub ButtonDiv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDiv.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "/" '' 2008.10.09
    End Sub

    Private Sub ButtonMulti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMulti.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "*" '' 2008.10.09
    End Sub

    ''' <summary>
    ''' '-' serves as both binary minus and sign; ReversePolish tells them apart by whether a number
    ''' is being read.
    ''' </summary>
    Private Sub ButtonSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSub.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "-" '' 2008.10.09
    End Sub
    Private Sub ButtonAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAdd.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        ' After = '+' appends to the formula still in the entry instead of clearing it, and the
        ' keys after it continue that formula.
        EqualFlag = False
        EntryTextBox.Text += "+" '' 2008.10.09
    End Sub
    ''' <summary>
    ''' π is appended as the Greek letter, which GetFunctionName skips and ReversePolish reads as
    ''' the constant Pi, multiplying it after a number.
    ''' </summary>
    Private Sub ButtonPie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPie.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "π" '' 2008.10.09
    End Sub
    ''' <summary>
    ''' The full-width ｅ is the constant e, while the ASCII e is the exponent mark in ReversePolish,
    ''' so the two are not interchangeable.
    ''' </summary>
    Private Sub ButtonE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonE.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "ｅ" '' 2008.10.09
    End Sub
    ''' <summary>
    ''' Parentheses are appended unchecked; ButtonEqual_Click checks their balance when = is
    ''' pressed.
    ''' </summary>
    Private Sub ButtonLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLeft.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "(" '' 2008.10.09
    End Sub
    Private Sub ButtonRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRight.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += ")" '' 2008.10.09
    End Sub
    ''' <summary>
    ''' Function keys append the name with its '(', so that GetFunctionName finds the name ending at
    ''' a '('; the user then types the argument and ')'.
    ''' </summary>
    Private Sub ButtonSin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSin.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "sin(" '' 2008.10.09
    End Sub
    Private Sub ButtonCos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCos.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "cos(" '' 2008.10.09
    End Sub
    Private Sub ButtonTan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTan.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "tan(" '' 2008.10.09
    End Sub
    Private Sub ButtonExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExp.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "exp(" '' 2008.10.09
    End Sub
    Private Sub ButtonRad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRad.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "rad(" '' 2008.10.09
    End Sub
    Private Sub ButtonAsin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAsin.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "asin(" '' 2008.10.09
    End Sub
    Private Sub ButtonAcos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAcos.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "acos(" '' 2008.10.09
    End Sub
    Private Sub ButtonAtan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAtan.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "atan(" '' 2008.10.09
    End Sub
    Private Sub ButtonLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLog.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "log(" '' 2008.10.09
    End Sub

    Private Sub ButtonDeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDeg.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "deg(" '' 2008.10.09
    End Sub
    Private Sub ButtonSinh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSinh.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "sinh(" '' 2008.10.09
    End Sub
    Private Sub ButtonCosh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCosh.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "cosh(" '' 2008.10.09
    End Sub
    Private Sub ButtonTanh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTanh.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "tanh(" '' 2008.10.09
    End Sub
    Private Sub ButtonLog10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLog10.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "log10(" '' 2008.10.09
    End Sub
    ''' <summary>
    ''' round takes an optional second value after a comma for the number of decimals; EvalFunction
    ''' uses 0 when it is left out.
    ''' </summary>
    Private Sub ButtonRound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRound.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "round(" '' 2008.10.09
    End Sub
    Private Sub ButtonSqrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSqrt.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "sqrt(" '' 2008.10.09
    End Sub
    Private Sub ButtonInt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInt.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "int(" '' 2008.10.09
    End Sub
    ''' <summary>
    ''' atan2 needs two values separated by a comma, y first.
    ''' </summary>
    Private Sub ButtonAtan2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAtan2.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "atan2(" '' 2008.10.09
    End Sub
    ''' <summary>
    ''' mod is appended as three letters without parentheses; GetFunctionName skips it and
    ''' ReversePolish reads it as the remainder operator.
    ''' </summary>
    Private Sub ButtonMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMod.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "mod" '' 2008.10.09
    End Sub
    ''' <summary>
    ''' '^' groups from the right in ReversePolish, so 2^3^2 is 512.
    ''' </summary>
    Private Sub ButtonPower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPower.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "^" '' 2008.10.09
    End Sub
    ''' <summary>
    ''' '\' rounds both sides to whole numbers with CLng before dividing.
    ''' </summary>
    Private Sub ButtonDivInt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDivInt.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text += "\" '' 2008.10.09
    End Sub
    ''' <summary>
    ''' Does two jobs, told apart by the status label color. While ButtonEqual_Click is running
    ''' (green-yellow), a click arriving through a DoEvents call only sets Suspend to stop the run.
    ''' Otherwise it clears the error state, the label and both boxes, and leaves EqualFlag and
    ''' HelpFlag as they are.
    ''' </summary>
    Private Sub ButtonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
        If LabelError.BackColor = Color.GreenYellow Then
            Suspend = True
            Exit Sub
        End If
        ErrorFlag = False
        LabelError.Text = "?"
        LabelError.BackColor = Color.White
        LabelError.ForeColor = Color.Black
        EntryTextBox.Text = ""
        AnswerTextBox.Text = ""
    End Sub
    ''' <summary>
    ''' Deletes the last character of the entry. Unlike the other keys it ignores EqualFlag, so
    ''' after = it edits the finished formula instead of starting a new one; ErrorFlag still blocks
    ''' it while an error is shown.
    ''' </summary>
    Private Sub ButtonCE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCE.Click
        Dim temp As String
        Dim num As Integer
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        temp = EntryTextBox.Text      '' 行末の消去
        num = temp.Length
        ' An empty entry returns before Substring, which would otherwise throw for a length of -1.
        If temp = "" Then Exit Sub
        temp = temp.Substring(0, num - 1)
        EntryTextBox.Text = temp
    End Sub
    ''' <summary>
    ''' Appends the template name selected in TransFunctionCombo with its '(', so the user can type
    ''' the argument; the combo lists the TransFunc names in table order.
    ''' </summary>
    Private Sub SetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetButton.Click
        If HelpFlag Then
            EntryTextBox.Text = ""
            HelpFlag = False
        End If
        If ErrorFlag Then Exit Sub
        If EqualFlag Then
            EntryTextBox.Text = ""
            EqualFlag = False
        End If
        EntryTextBox.Text &= TransFunctionCombo.SelectedItem & "("
    End Sub
End Class
