''' <summary>
''' Drives the real window: keys are pressed with PerformClick and the results read from the
''' entry, the answer box and the error label.
''' </summary>
Public Class FormMainTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets a fresh window, and Dispose
    ''' closes it.
    ''' </summary>
    Private ReadOnly Form As New 関数電卓.FormMain

    Public Sub New()
        ' The window must be shown so that it has a handle, because
        ' ClearDuringEvaluationInterruptsIt calls BeginInvoke on it.
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
    End Sub

    Private Function Find(ByVal name As String) As Control
        ' Searches nested containers too. An unknown name makes the index (0) throw, which fails
        ' the test.
        Return Form.Controls.Find(name, True)(0)
    End Function

    Private Sub Press(ParamArray names As String())
        For Each name In names
            CType(Find(name), Button).PerformClick()
        Next
    End Sub

    ''' <summary>
    ''' Setting the text writes the entry box directly and bypasses the key handlers.
    ''' </summary>
    Private Property Entry As String
        Get
            Return Find("EntryTextBox").Text
        End Get
        Set(value As String)
            Find("EntryTextBox").Text = value
        End Set
    End Property

    Private ReadOnly Property Answer As String
        Get
            Return Find("AnswerTextBox").Text
        End Get
    End Property

    Private ReadOnly Property ErrorLabel As Label
        Get
            Return CType(Find("LabelError"), Label)
        End Get
    End Property

    ''' <summary>
    ''' When the formula is rejected, the answer box holds the error message instead of a number,
    ''' and the error tests compare against that message.
    ''' </summary>
    Private Function Calc(ByVal formula As String) As String
        Entry = formula
        Press("ButtonEqual")
        Return Answer
    End Function

    <Fact>
    Public Sub StartShowsTitleCombosAndFirstFormula()
        Assert.Equal("関数電卓 1.0.0000.0", Form.Text)
        Dim trans = CType(Find("TransFunctionCombo"), ComboBox)
        Assert.Equal(20, trans.Items.Count)
        ' The extended functions appear in the combo in sorted order, so "harccotan" comes first.
        Assert.Equal("harccotan", trans.Items(0))
        Assert.Equal({"Float", "Round0", "Round1", "Round2", "Round3", "Round4", "Round5", "Round6", "Round7", "Round8", "Round9"},
                     CType(Find("RoundCombo"), ComboBox).Items.Cast(Of String)())
        Assert.Equal("hsec(1.5)", Entry)
    End Sub

    <Fact>
    Public Sub KeysAppendTheirText()
        Entry = ""
        Press("Button0", "Button1", "Button2", "Button3", "Button4", "Button5", "Button6", "Button7", "Button8", "Button9",
              "ButtonPeriod", "ButtonComma", "ButtonDiv", "ButtonMulti", "ButtonSub", "ButtonAdd", "ButtonPie", "ButtonE",
              "ButtonLeft", "ButtonRight", "ButtonSin", "ButtonCos", "ButtonTan", "ButtonExp", "ButtonRad", "ButtonAsin",
              "ButtonAcos", "ButtonAtan", "ButtonLog", "ButtonDeg", "ButtonSinh", "ButtonCosh", "ButtonTanh", "ButtonLog10",
              "ButtonRound", "ButtonSqrt", "ButtonInt", "ButtonAtan2", "ButtonMod", "ButtonPower", "ButtonDivInt")
        ' Function keys append the name with an opening parenthesis, but mod, ^ and \ append only
        ' the operator. π and the full-width ｅ are the constant keys.
        Assert.Equal("0123456789.,/*-+πｅ()sin(cos(tan(exp(rad(asin(acos(atan(log(deg(sinh(cosh(tanh(log10(round(sqrt(int(atan2(mod^\",
                     Entry)
    End Sub

    <Fact>
    Public Sub FirstKeyAfterEqualStartsANewFormulaButPlusContinues()
        Calc("1+2")
        ' After Equal, + continues the formula itself rather than the answer.
        Press("ButtonAdd")
        Assert.Equal("1+2+", Entry)
        Calc("1+2")
        ' A digit after Equal replaces the whole formula.
        Press("Button5")
        Assert.Equal("5", Entry)
    End Sub

    <Theory>
    <InlineData("1+2*3", "7")>
    <InlineData("(1+2)*3", "9")>
    <InlineData("2^3^2", "512")>
    <InlineData("round(3.14159,2)", "3.14")>
    <InlineData("atan2(1,0)", "1.5707963267949")>
    <InlineData("2π", "6.28318530717958")>
    <InlineData("1.5e3", "1500")>
    <InlineData("hsec(1.5)", "0.42509603494228")>
    <InlineData("sin(0.5)+asin(0.5)", "1.0030243142025")>
    Public Sub EqualEvaluatesTheEntry(ByVal formula As String, ByVal expected As String)
        Assert.Equal(expected, Calc(formula))
        ' "?" on the label means no error occurred.
        Assert.Equal("?", ErrorLabel.Text)
    End Sub

    <Fact>
    Public Sub SetAppendsTheChosenExtendedFunction()
        Entry = ""
        CType(Find("TransFunctionCombo"), ComboBox).SelectedItem = "hsec"
        ' SetButton appends the selected name with "(", and the argument and ")" are typed after
        ' it. hsec(0) is 1.
        Press("SetButton", "Button0", "ButtonRight")
        Assert.Equal("hsec(0)", Entry)
        Press("ButtonEqual")
        Assert.Equal("1", Answer)
    End Sub

    <Theory>
    <InlineData("Round1", "1.25", "1.3")>
    <InlineData("Round9", "π", "3.141592654")>
    Public Sub DisplaySettingRoundsTheResult(ByVal style As String, ByVal formula As String, ByVal expected As String)
        ' 1.25 gives 1.3 at Round1, so a trailing half rounds up, not to even.
        CType(Find("RoundCombo"), ComboBox).SelectedItem = style
        Assert.Equal(expected, Calc(formula))
    End Sub

    <Theory>
    <InlineData("(1+2", "( )?")>
    <InlineData("foo(1)", "foo?")>
    <InlineData("2sin(1)", "2sin")>
    <InlineData("7mo", "7mo?")>
    <InlineData("hsec()", "exp()?")>
    Public Sub ErrorsShowARedLabelAndLockTheKeysUntilClear(ByVal formula As String, ByVal message As String)
        ' Each message names its fault: an unclosed parenthesis, an unknown name, and a digit run
        ' straight into a function. hsec() reports exp(), so the empty argument is caught after
        ' the call becomes its template.
        Assert.Equal(message, Calc(formula))
        Assert.Equal("E", ErrorLabel.Text)
        Assert.Equal(Color.Red, ErrorLabel.BackColor)
        ' While the error is showing, neither digits nor Equal change the entry or the answer.
        Press("Button1", "ButtonEqual")
        Assert.Equal(formula, Entry)
        Assert.Equal(message, Answer)
        Press("ButtonClear", "Button1")
        Assert.Equal("1", Entry)
        Assert.Equal("?", ErrorLabel.Text)
        Assert.Equal(Color.White, ErrorLabel.BackColor)
    End Sub

    <Theory>
    <InlineData("sqrt(", "平方根sqrt(正の実数)")>
    <InlineData("mod", "剰余(実数 mod 実数)")>
    <InlineData("hsec(", "双曲線セカント hsec(実数)")>
    Public Sub QuestionLabelShowsHelpUntilTheNextKey(ByVal formula As String, ByVal help As String)
        Entry = formula
        ' Label has no PerformClick, so the protected OnClick is invoked through reflection.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(ErrorLabel, {EventArgs.Empty})
        ' Help is chosen by the token at the end of the entry, "sqrt(", "mod" or "hsec(", and it
        ' replaces the entry.
        Assert.Equal(help, Entry)
        Press("Button7")
        Assert.Equal("7", Entry)
    End Sub

    <Fact>
    Public Sub ClearEmptiesBothBoxesAndBackspaceRemovesOneCharacter()
        Calc("1+2")
        Press("ButtonClear")
        Assert.Equal("", Entry)
        Assert.Equal("", Answer)
        Entry = "sin("
        ' Only the last character is removed, so the function name stays and just "(" goes.
        Press("ButtonCE")
        Assert.Equal("sin", Entry)
    End Sub

    <Fact>
    Public Sub ClearDuringEvaluationInterruptsIt()
        Calc("1+1")
        Entry = "2*3"
        ' No message loop runs in the test. The queued Clear can only run if the Equal handler
        ' pumps messages while it evaluates. Then the answer keeps the earlier "2", and the label
        ' stays in its normal colours.
        Form.BeginInvoke(New MethodInvoker(Sub() Press("ButtonClear")))
        Press("ButtonEqual")
        Assert.Equal("2", Answer)
        Assert.Equal("?", ErrorLabel.Text)
        Assert.Equal(Color.White, ErrorLabel.BackColor)
        Assert.Equal(Color.Black, ErrorLabel.ForeColor)
        Press("Button5")
        Assert.Equal("5", Entry)
    End Sub

    ' ^ binds right to left, then * and /, then \, then mod, then + and -; a sign after an operator
    ' starts the next number, also when it is a group's value; a function may follow any operator.
    <Theory>
    <InlineData("7mod4*2", "7")>
    <InlineData("8/2\3", "1")>
    <InlineData("2--3", "5")>
    <InlineData("-2^2", "4")>
    <InlineData("10-4-3", "3")>
    <InlineData("2-(1-3)^2", "-2")>
    <InlineData("7modsin(1)", "0.26823212153682")>
    <InlineData("7\sin(1)", "7")>
    Public Sub OperatorPrecedence(ByVal formula As String, ByVal expected As String)
        Assert.Equal(expected, Calc(formula))
    End Sub

    <Theory>
    <InlineData("2e-3", "0.002")>
    <InlineData("2e3mod7", "5")>
    <InlineData("e3", "e3?")>
    <InlineData("2e3.5+1", "2E3.5?")>
    <InlineData("1e5π", "1E5π?")>
    <InlineData("2e", "2e?")>
    Public Sub ExponentNotation(ByVal formula As String, ByVal expected As String)
        Assert.Equal(expected, Calc(formula))
    End Sub

    <Theory>
    <InlineData("ｅ", "2.71828182845905")>
    <InlineData("2ｅ", "5.4365636569181")>
    <InlineData("-π", "-3.1415926535897")>
    <InlineData("1+2π", "7.28318530717958")>
    <InlineData("π2", "π2?")>
    Public Sub PiAndNapierAfterANumberMultiply(ByVal formula As String, ByVal expected As String)
        Assert.Equal(expected, Calc(formula))
    End Sub

    ' The call is replaced by its template in parentheses, and a negative argument's double sign
    ' is folded.
    <Theory>
    <InlineData("4/hsec(0)", "4")>
    <InlineData("hsin(-1)", "-1.1752011936438")>
    <InlineData("sin(cos(0))", "0.84147098480789")>
    <InlineData("sin(-hsin(1+1))", "0.46644521821794")>
    <InlineData("arccotan(2)+harccotan(2)", "3.22725118892305")>
    Public Sub ExtendedFunctionTemplates(ByVal formula As String, ByVal expected As String)
        Assert.Equal(expected, Calc(formula))
    End Sub

    <Theory>
    <InlineData("sin(1,2)", "1,2?")>
    <InlineData("atan2(1)", "1?")>
    <InlineData("round(2.5)", "3")>
    <InlineData("round(atan2(1,round(2,1)),3)", "0.464")>
    Public Sub ArgumentCount(ByVal formula As String, ByVal expected As String)
        Assert.Equal(expected, Calc(formula))
    End Sub

    ' Results over 16 characters are cut to 16, and an exponent keeps its place.
    <Theory>
    <InlineData("-1/3", "-0.3333333333333")>
    <InlineData("1e20/3", "3.3333333333E+19")>
    Public Sub LongResultsAreTrimmedToTheDisplay(ByVal formula As String, ByVal expected As String)
        Assert.Equal(expected, Calc(formula))
    End Sub
End Class
