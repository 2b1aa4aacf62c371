<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.Panel = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.SetButton = New System.Windows.Forms.Button()
        Me.TransFunctionCombo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RoundCombo = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonSqrt = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ButtonDivInt = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ButtonEqual = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.ButtonComma = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.ButtonCE = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ButtonPower = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.ButtonClear = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.ButtonRound = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.ButtonMod = New System.Windows.Forms.Button()
        Me.ButtonDiv = New System.Windows.Forms.Button()
        Me.ButtonAtan2 = New System.Windows.Forms.Button()
        Me.ButtonMulti = New System.Windows.Forms.Button()
        Me.ButtonInt = New System.Windows.Forms.Button()
        Me.ButtonPeriod = New System.Windows.Forms.Button()
        Me.Button0 = New System.Windows.Forms.Button()
        Me.ButtonLog10 = New System.Windows.Forms.Button()
        Me.ButtonSub = New System.Windows.Forms.Button()
        Me.ButtonTanh = New System.Windows.Forms.Button()
        Me.ButtonAdd = New System.Windows.Forms.Button()
        Me.ButtonCosh = New System.Windows.Forms.Button()
        Me.ButtonPie = New System.Windows.Forms.Button()
        Me.ButtonSinh = New System.Windows.Forms.Button()
        Me.ButtonE = New System.Windows.Forms.Button()
        Me.ButtonDeg = New System.Windows.Forms.Button()
        Me.ButtonLeft = New System.Windows.Forms.Button()
        Me.ButtonLog = New System.Windows.Forms.Button()
        Me.ButtonRight = New System.Windows.Forms.Button()
        Me.ButtonAtan = New System.Windows.Forms.Button()
        Me.ButtonSin = New System.Windows.Forms.Button()
        Me.ButtonAcos = New System.Windows.Forms.Button()
        Me.ButtonCos = New System.Windows.Forms.Button()
        Me.ButtonAsin = New System.Windows.Forms.Button()
        Me.ButtonTan = New System.Windows.Forms.Button()
        Me.ButtonRad = New System.Windows.Forms.Button()
        Me.ButtonExp = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.EntryTextBox = New System.Windows.Forms.TextBox()
        Me.AnswerTextBox = New System.Windows.Forms.TextBox()
        Me.LabelError = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel
        '
        Me.Panel.Controls.Add(Me.Panel2)
        Me.Panel.Controls.Add(Me.Panel1)
        Me.Panel.Controls.Add(Me.Label2)
        Me.Panel.Controls.Add(Me.EntryTextBox)
        Me.Panel.Controls.Add(Me.AnswerTextBox)
        Me.Panel.Controls.Add(Me.LabelError)
        Me.Panel.Controls.Add(Me.PictureBox1)
        Me.Panel.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel.Location = New System.Drawing.Point(-337, -137)
        Me.Panel.Margin = New System.Windows.Forms.Padding(6)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(1638, 819)
        Me.Panel.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.Controls.Add(Me.SetButton)
        Me.Panel2.Controls.Add(Me.TransFunctionCombo)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.RoundCombo)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Location = New System.Drawing.Point(332, 193)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(690, 36)
        Me.Panel2.TabIndex = 61
        '
        'SetButton
        '
        Me.SetButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SetButton.Location = New System.Drawing.Point(610, 2)
        Me.SetButton.Name = "SetButton"
        Me.SetButton.Size = New System.Drawing.Size(55, 29)
        Me.SetButton.TabIndex = 7
        Me.SetButton.Text = "SET"
        Me.SetButton.UseVisualStyleBackColor = True
        '
        'TransFunctionCombo
        '
        Me.TransFunctionCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TransFunctionCombo.FormattingEnabled = True
        Me.TransFunctionCombo.Location = New System.Drawing.Point(477, 3)
        Me.TransFunctionCombo.Name = "TransFunctionCombo"
        Me.TransFunctionCombo.Size = New System.Drawing.Size(120, 27)
        Me.TransFunctionCombo.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(373, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 19)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "超越関数"
        '
        'RoundCombo
        '
        Me.RoundCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RoundCombo.FormattingEnabled = True
        Me.RoundCombo.Location = New System.Drawing.Point(113, 5)
        Me.RoundCombo.Name = "RoundCombo"
        Me.RoundCombo.Size = New System.Drawing.Size(90, 27)
        Me.RoundCombo.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(15, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 19)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "表示設定"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Navy
        Me.Panel1.Controls.Add(Me.ButtonSqrt)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.ButtonDivInt)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.ButtonEqual)
        Me.Panel1.Controls.Add(Me.Button6)
        Me.Panel1.Controls.Add(Me.ButtonComma)
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Controls.Add(Me.ButtonCE)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.ButtonPower)
        Me.Panel1.Controls.Add(Me.Button9)
        Me.Panel1.Controls.Add(Me.ButtonClear)
        Me.Panel1.Controls.Add(Me.Button8)
        Me.Panel1.Controls.Add(Me.ButtonRound)
        Me.Panel1.Controls.Add(Me.Button7)
        Me.Panel1.Controls.Add(Me.ButtonMod)
        Me.Panel1.Controls.Add(Me.ButtonDiv)
        Me.Panel1.Controls.Add(Me.ButtonAtan2)
        Me.Panel1.Controls.Add(Me.ButtonMulti)
        Me.Panel1.Controls.Add(Me.ButtonInt)
        Me.Panel1.Controls.Add(Me.ButtonPeriod)
        Me.Panel1.Controls.Add(Me.Button0)
        Me.Panel1.Controls.Add(Me.ButtonLog10)
        Me.Panel1.Controls.Add(Me.ButtonSub)
        Me.Panel1.Controls.Add(Me.ButtonTanh)
        Me.Panel1.Controls.Add(Me.ButtonAdd)
        Me.Panel1.Controls.Add(Me.ButtonCosh)
        Me.Panel1.Controls.Add(Me.ButtonPie)
        Me.Panel1.Controls.Add(Me.ButtonSinh)
        Me.Panel1.Controls.Add(Me.ButtonE)
        Me.Panel1.Controls.Add(Me.ButtonDeg)
        Me.Panel1.Controls.Add(Me.ButtonLeft)
        Me.Panel1.Controls.Add(Me.ButtonLog)
        Me.Panel1.Controls.Add(Me.ButtonRight)
        Me.Panel1.Controls.Add(Me.ButtonAtan)
        Me.Panel1.Controls.Add(Me.ButtonSin)
        Me.Panel1.Controls.Add(Me.ButtonAcos)
        Me.Panel1.Controls.Add(Me.ButtonCos)
        Me.Panel1.Controls.Add(Me.ButtonAsin)
        Me.Panel1.Controls.Add(Me.ButtonTan)
        Me.Panel1.Controls.Add(Me.ButtonRad)
        Me.Panel1.Controls.Add(Me.ButtonExp)
        Me.Panel1.Location = New System.Drawing.Point(345, 235)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(668, 243)
        Me.Panel1.TabIndex = 59
        '
        'ButtonSqrt
        '
        Me.ButtonSqrt.Location = New System.Drawing.Point(571, 3)
        Me.ButtonSqrt.Name = "ButtonSqrt"
        Me.ButtonSqrt.Size = New System.Drawing.Size(84, 34)
        Me.ButtonSqrt.TabIndex = 44
        Me.ButtonSqrt.Text = "sqrt"
        Me.ButtonSqrt.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(116, 104)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(35, 35)
        Me.Button3.TabIndex = 18
        Me.Button3.Text = "３"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(66, 104)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(35, 35)
        Me.Button2.TabIndex = 17
        Me.Button2.Text = "２"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ButtonDivInt
        '
        Me.ButtonDivInt.Location = New System.Drawing.Point(617, 203)
        Me.ButtonDivInt.Name = "ButtonDivInt"
        Me.ButtonDivInt.Size = New System.Drawing.Size(35, 34)
        Me.ButtonDivInt.TabIndex = 58
        Me.ButtonDivInt.Text = "\"
        Me.ButtonDivInt.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonDivInt.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(16, 104)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(35, 35)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "１"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ButtonEqual
        '
        Me.ButtonEqual.Location = New System.Drawing.Point(168, 202)
        Me.ButtonEqual.Name = "ButtonEqual"
        Me.ButtonEqual.Size = New System.Drawing.Size(85, 34)
        Me.ButtonEqual.TabIndex = 9
        Me.ButtonEqual.Text = "＝"
        Me.ButtonEqual.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(116, 53)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(35, 35)
        Me.Button6.TabIndex = 15
        Me.Button6.Text = "６"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'ButtonComma
        '
        Me.ButtonComma.Location = New System.Drawing.Point(66, 153)
        Me.ButtonComma.Name = "ButtonComma"
        Me.ButtonComma.Size = New System.Drawing.Size(35, 35)
        Me.ButtonComma.TabIndex = 57
        Me.ButtonComma.Text = ","
        Me.ButtonComma.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(66, 53)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(35, 35)
        Me.Button5.TabIndex = 14
        Me.Button5.Text = "５"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'ButtonCE
        '
        Me.ButtonCE.Location = New System.Drawing.Point(116, 202)
        Me.ButtonCE.Name = "ButtonCE"
        Me.ButtonCE.Size = New System.Drawing.Size(35, 35)
        Me.ButtonCE.TabIndex = 56
        Me.ButtonCE.Text = "←"
        Me.ButtonCE.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(16, 53)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(35, 35)
        Me.Button4.TabIndex = 13
        Me.Button4.Text = "４"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'ButtonPower
        '
        Me.ButtonPower.Location = New System.Drawing.Point(571, 203)
        Me.ButtonPower.Name = "ButtonPower"
        Me.ButtonPower.Size = New System.Drawing.Size(35, 34)
        Me.ButtonPower.TabIndex = 55
        Me.ButtonPower.Text = "^"
        Me.ButtonPower.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonPower.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(116, 3)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(35, 35)
        Me.Button9.TabIndex = 12
        Me.Button9.Text = "９"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'ButtonClear
        '
        Me.ButtonClear.Location = New System.Drawing.Point(16, 202)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(85, 34)
        Me.ButtonClear.TabIndex = 54
        Me.ButtonClear.Text = "clear"
        Me.ButtonClear.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(66, 3)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(35, 35)
        Me.Button8.TabIndex = 11
        Me.Button8.Text = "８"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'ButtonRound
        '
        Me.ButtonRound.Location = New System.Drawing.Point(471, 203)
        Me.ButtonRound.Name = "ButtonRound"
        Me.ButtonRound.Size = New System.Drawing.Size(84, 34)
        Me.ButtonRound.TabIndex = 48
        Me.ButtonRound.Text = "round"
        Me.ButtonRound.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(16, 3)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(35, 35)
        Me.Button7.TabIndex = 10
        Me.Button7.Text = "７"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'ButtonMod
        '
        Me.ButtonMod.Location = New System.Drawing.Point(570, 154)
        Me.ButtonMod.Name = "ButtonMod"
        Me.ButtonMod.Size = New System.Drawing.Size(84, 34)
        Me.ButtonMod.TabIndex = 47
        Me.ButtonMod.Text = "mod"
        Me.ButtonMod.UseVisualStyleBackColor = True
        '
        'ButtonDiv
        '
        Me.ButtonDiv.Location = New System.Drawing.Point(168, 2)
        Me.ButtonDiv.Name = "ButtonDiv"
        Me.ButtonDiv.Size = New System.Drawing.Size(35, 35)
        Me.ButtonDiv.TabIndex = 19
        Me.ButtonDiv.Text = "÷"
        Me.ButtonDiv.UseVisualStyleBackColor = True
        '
        'ButtonAtan2
        '
        Me.ButtonAtan2.Location = New System.Drawing.Point(571, 104)
        Me.ButtonAtan2.Name = "ButtonAtan2"
        Me.ButtonAtan2.Size = New System.Drawing.Size(84, 34)
        Me.ButtonAtan2.TabIndex = 46
        Me.ButtonAtan2.Text = "atan2"
        Me.ButtonAtan2.UseVisualStyleBackColor = True
        '
        'ButtonMulti
        '
        Me.ButtonMulti.Location = New System.Drawing.Point(168, 52)
        Me.ButtonMulti.Name = "ButtonMulti"
        Me.ButtonMulti.Size = New System.Drawing.Size(35, 35)
        Me.ButtonMulti.TabIndex = 20
        Me.ButtonMulti.Text = "×"
        Me.ButtonMulti.UseVisualStyleBackColor = True
        '
        'ButtonInt
        '
        Me.ButtonInt.Location = New System.Drawing.Point(571, 53)
        Me.ButtonInt.Name = "ButtonInt"
        Me.ButtonInt.Size = New System.Drawing.Size(84, 34)
        Me.ButtonInt.TabIndex = 45
        Me.ButtonInt.Text = "int"
        Me.ButtonInt.UseVisualStyleBackColor = True
        '
        'ButtonPeriod
        '
        Me.ButtonPeriod.Location = New System.Drawing.Point(116, 153)
        Me.ButtonPeriod.Name = "ButtonPeriod"
        Me.ButtonPeriod.Size = New System.Drawing.Size(35, 35)
        Me.ButtonPeriod.TabIndex = 21
        Me.ButtonPeriod.Text = "."
        Me.ButtonPeriod.UseVisualStyleBackColor = True
        '
        'Button0
        '
        Me.Button0.Location = New System.Drawing.Point(16, 153)
        Me.Button0.Name = "Button0"
        Me.Button0.Size = New System.Drawing.Size(35, 34)
        Me.Button0.TabIndex = 22
        Me.Button0.Text = "0"
        Me.Button0.UseVisualStyleBackColor = True
        '
        'ButtonLog10
        '
        Me.ButtonLog10.Location = New System.Drawing.Point(471, 154)
        Me.ButtonLog10.Name = "ButtonLog10"
        Me.ButtonLog10.Size = New System.Drawing.Size(84, 34)
        Me.ButtonLog10.TabIndex = 42
        Me.ButtonLog10.Text = "log10"
        Me.ButtonLog10.UseVisualStyleBackColor = True
        '
        'ButtonSub
        '
        Me.ButtonSub.Location = New System.Drawing.Point(168, 103)
        Me.ButtonSub.Name = "ButtonSub"
        Me.ButtonSub.Size = New System.Drawing.Size(35, 35)
        Me.ButtonSub.TabIndex = 23
        Me.ButtonSub.Text = "－"
        Me.ButtonSub.UseVisualStyleBackColor = True
        '
        'ButtonTanh
        '
        Me.ButtonTanh.Location = New System.Drawing.Point(471, 104)
        Me.ButtonTanh.Name = "ButtonTanh"
        Me.ButtonTanh.Size = New System.Drawing.Size(84, 34)
        Me.ButtonTanh.TabIndex = 41
        Me.ButtonTanh.Text = "tanh"
        Me.ButtonTanh.UseVisualStyleBackColor = True
        '
        'ButtonAdd
        '
        Me.ButtonAdd.Location = New System.Drawing.Point(168, 153)
        Me.ButtonAdd.Name = "ButtonAdd"
        Me.ButtonAdd.Size = New System.Drawing.Size(35, 35)
        Me.ButtonAdd.TabIndex = 24
        Me.ButtonAdd.Text = "＋"
        Me.ButtonAdd.UseVisualStyleBackColor = True
        '
        'ButtonCosh
        '
        Me.ButtonCosh.Location = New System.Drawing.Point(471, 53)
        Me.ButtonCosh.Name = "ButtonCosh"
        Me.ButtonCosh.Size = New System.Drawing.Size(84, 34)
        Me.ButtonCosh.TabIndex = 40
        Me.ButtonCosh.Text = "cosh"
        Me.ButtonCosh.UseVisualStyleBackColor = True
        '
        'ButtonPie
        '
        Me.ButtonPie.Location = New System.Drawing.Point(221, 2)
        Me.ButtonPie.Name = "ButtonPie"
        Me.ButtonPie.Size = New System.Drawing.Size(35, 35)
        Me.ButtonPie.TabIndex = 25
        Me.ButtonPie.Text = "π"
        Me.ButtonPie.UseVisualStyleBackColor = True
        '
        'ButtonSinh
        '
        Me.ButtonSinh.Location = New System.Drawing.Point(471, 3)
        Me.ButtonSinh.Name = "ButtonSinh"
        Me.ButtonSinh.Size = New System.Drawing.Size(84, 34)
        Me.ButtonSinh.TabIndex = 39
        Me.ButtonSinh.Tag = ""
        Me.ButtonSinh.Text = "sinh"
        Me.ButtonSinh.UseVisualStyleBackColor = True
        '
        'ButtonE
        '
        Me.ButtonE.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonE.Location = New System.Drawing.Point(221, 52)
        Me.ButtonE.Name = "ButtonE"
        Me.ButtonE.Size = New System.Drawing.Size(35, 35)
        Me.ButtonE.TabIndex = 26
        Me.ButtonE.Text = "ｅ "
        Me.ButtonE.UseVisualStyleBackColor = True
        '
        'ButtonDeg
        '
        Me.ButtonDeg.Location = New System.Drawing.Point(371, 203)
        Me.ButtonDeg.Name = "ButtonDeg"
        Me.ButtonDeg.Size = New System.Drawing.Size(84, 34)
        Me.ButtonDeg.TabIndex = 38
        Me.ButtonDeg.Text = "deg"
        Me.ButtonDeg.UseVisualStyleBackColor = True
        '
        'ButtonLeft
        '
        Me.ButtonLeft.Location = New System.Drawing.Point(221, 103)
        Me.ButtonLeft.Name = "ButtonLeft"
        Me.ButtonLeft.Size = New System.Drawing.Size(35, 35)
        Me.ButtonLeft.TabIndex = 27
        Me.ButtonLeft.Text = "("
        Me.ButtonLeft.UseVisualStyleBackColor = True
        '
        'ButtonLog
        '
        Me.ButtonLog.Location = New System.Drawing.Point(371, 155)
        Me.ButtonLog.Name = "ButtonLog"
        Me.ButtonLog.Size = New System.Drawing.Size(84, 34)
        Me.ButtonLog.TabIndex = 37
        Me.ButtonLog.Text = "log"
        Me.ButtonLog.UseVisualStyleBackColor = True
        '
        'ButtonRight
        '
        Me.ButtonRight.Location = New System.Drawing.Point(221, 153)
        Me.ButtonRight.Name = "ButtonRight"
        Me.ButtonRight.Size = New System.Drawing.Size(35, 35)
        Me.ButtonRight.TabIndex = 28
        Me.ButtonRight.Text = ")"
        Me.ButtonRight.UseVisualStyleBackColor = True
        '
        'ButtonAtan
        '
        Me.ButtonAtan.Location = New System.Drawing.Point(371, 103)
        Me.ButtonAtan.Name = "ButtonAtan"
        Me.ButtonAtan.Size = New System.Drawing.Size(84, 34)
        Me.ButtonAtan.TabIndex = 36
        Me.ButtonAtan.Text = "atan"
        Me.ButtonAtan.UseVisualStyleBackColor = True
        '
        'ButtonSin
        '
        Me.ButtonSin.Location = New System.Drawing.Point(271, 3)
        Me.ButtonSin.Name = "ButtonSin"
        Me.ButtonSin.Size = New System.Drawing.Size(84, 34)
        Me.ButtonSin.TabIndex = 29
        Me.ButtonSin.Text = "sin"
        Me.ButtonSin.UseVisualStyleBackColor = True
        '
        'ButtonAcos
        '
        Me.ButtonAcos.Location = New System.Drawing.Point(371, 52)
        Me.ButtonAcos.Name = "ButtonAcos"
        Me.ButtonAcos.Size = New System.Drawing.Size(84, 34)
        Me.ButtonAcos.TabIndex = 35
        Me.ButtonAcos.Text = "acos"
        Me.ButtonAcos.UseVisualStyleBackColor = True
        '
        'ButtonCos
        '
        Me.ButtonCos.Location = New System.Drawing.Point(271, 52)
        Me.ButtonCos.Name = "ButtonCos"
        Me.ButtonCos.Size = New System.Drawing.Size(84, 34)
        Me.ButtonCos.TabIndex = 30
        Me.ButtonCos.Text = "cos"
        Me.ButtonCos.UseVisualStyleBackColor = True
        '
        'ButtonAsin
        '
        Me.ButtonAsin.Location = New System.Drawing.Point(371, 3)
        Me.ButtonAsin.Name = "ButtonAsin"
        Me.ButtonAsin.Size = New System.Drawing.Size(84, 34)
        Me.ButtonAsin.TabIndex = 34
        Me.ButtonAsin.Text = "asin"
        Me.ButtonAsin.UseVisualStyleBackColor = True
        '
        'ButtonTan
        '
        Me.ButtonTan.Location = New System.Drawing.Point(271, 103)
        Me.ButtonTan.Name = "ButtonTan"
        Me.ButtonTan.Size = New System.Drawing.Size(84, 34)
        Me.ButtonTan.TabIndex = 31
        Me.ButtonTan.Text = "tan"
        Me.ButtonTan.UseVisualStyleBackColor = True
        '
        'ButtonRad
        '
        Me.ButtonRad.Location = New System.Drawing.Point(271, 203)
        Me.ButtonRad.Name = "ButtonRad"
        Me.ButtonRad.Size = New System.Drawing.Size(84, 34)
        Me.ButtonRad.TabIndex = 33
        Me.ButtonRad.Text = "rad"
        Me.ButtonRad.UseVisualStyleBackColor = True
        '
        'ButtonExp
        '
        Me.ButtonExp.Location = New System.Drawing.Point(271, 154)
        Me.ButtonExp.Name = "ButtonExp"
        Me.ButtonExp.Size = New System.Drawing.Size(84, 34)
        Me.ButtonExp.TabIndex = 32
        Me.ButtonExp.Text = "exp"
        Me.ButtonExp.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Navy
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(784, 166)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 19)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "＝"
        '
        'EntryTextBox
        '
        Me.EntryTextBox.Location = New System.Drawing.Point(405, 161)
        Me.EntryTextBox.Name = "EntryTextBox"
        Me.EntryTextBox.Size = New System.Drawing.Size(375, 26)
        Me.EntryTextBox.TabIndex = 7
        '
        'AnswerTextBox
        '
        Me.AnswerTextBox.Location = New System.Drawing.Point(815, 163)
        Me.AnswerTextBox.Name = "AnswerTextBox"
        Me.AnswerTextBox.Size = New System.Drawing.Size(182, 26)
        Me.AnswerTextBox.TabIndex = 6
        Me.AnswerTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelError
        '
        Me.LabelError.BackColor = System.Drawing.Color.White
        Me.LabelError.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelError.Location = New System.Drawing.Point(362, 161)
        Me.LabelError.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.LabelError.Name = "LabelError"
        Me.LabelError.Size = New System.Drawing.Size(33, 26)
        Me.LabelError.TabIndex = 5
        Me.LabelError.Text = "?"
        Me.LabelError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Navy
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1638, 819)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'FormMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(678, 347)
        Me.Controls.Add(Me.Panel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "関数電卓"
        Me.Panel.ResumeLayout(False)
        Me.Panel.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents EntryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnswerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LabelError As System.Windows.Forms.Label
    Friend WithEvents ButtonEqual As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents ButtonAdd As System.Windows.Forms.Button
    Friend WithEvents ButtonSub As System.Windows.Forms.Button
    Friend WithEvents Button0 As System.Windows.Forms.Button
    Friend WithEvents ButtonPeriod As System.Windows.Forms.Button
    Friend WithEvents ButtonMulti As System.Windows.Forms.Button
    Friend WithEvents ButtonDiv As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ButtonRound As System.Windows.Forms.Button
    Friend WithEvents ButtonMod As System.Windows.Forms.Button
    Friend WithEvents ButtonAtan2 As System.Windows.Forms.Button
    Friend WithEvents ButtonInt As System.Windows.Forms.Button
    Friend WithEvents ButtonSqrt As System.Windows.Forms.Button
    Friend WithEvents ButtonLog10 As System.Windows.Forms.Button
    Friend WithEvents ButtonTanh As System.Windows.Forms.Button
    Friend WithEvents ButtonCosh As System.Windows.Forms.Button
    Friend WithEvents ButtonSinh As System.Windows.Forms.Button
    Friend WithEvents ButtonDeg As System.Windows.Forms.Button
    Friend WithEvents ButtonLog As System.Windows.Forms.Button
    Friend WithEvents ButtonAtan As System.Windows.Forms.Button
    Friend WithEvents ButtonAcos As System.Windows.Forms.Button
    Friend WithEvents ButtonAsin As System.Windows.Forms.Button
    Friend WithEvents ButtonRad As System.Windows.Forms.Button
    Friend WithEvents ButtonExp As System.Windows.Forms.Button
    Friend WithEvents ButtonTan As System.Windows.Forms.Button
    Friend WithEvents ButtonCos As System.Windows.Forms.Button
    Friend WithEvents ButtonSin As System.Windows.Forms.Button
    Friend WithEvents ButtonRight As System.Windows.Forms.Button
    Friend WithEvents ButtonLeft As System.Windows.Forms.Button
    Friend WithEvents ButtonE As System.Windows.Forms.Button
    Friend WithEvents ButtonPie As System.Windows.Forms.Button
    Friend WithEvents ButtonClear As System.Windows.Forms.Button
    Friend WithEvents ButtonPower As System.Windows.Forms.Button
    Friend WithEvents ButtonCE As System.Windows.Forms.Button
    Friend WithEvents ButtonComma As System.Windows.Forms.Button
    Friend WithEvents ButtonDivInt As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents SetButton As System.Windows.Forms.Button
    Friend WithEvents TransFunctionCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RoundCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
