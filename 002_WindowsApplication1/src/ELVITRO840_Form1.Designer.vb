Partial Class ELVITRO840_Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Meter3 As NationalInstruments.UI.WindowsForms.Meter
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Meter2 As NationalInstruments.UI.WindowsForms.Meter
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Meter4 As NationalInstruments.UI.WindowsForms.Meter
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Meter5 As NationalInstruments.UI.WindowsForms.Meter
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Meter6 As NationalInstruments.UI.WindowsForms.Meter
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Meter8 As NationalInstruments.UI.WindowsForms.Meter
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Meter9 As NationalInstruments.UI.WindowsForms.Meter
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Meter10 As NationalInstruments.UI.WindowsForms.Meter
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Meter7 As NationalInstruments.UI.WindowsForms.Meter
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Meter11 As NationalInstruments.UI.WindowsForms.Meter
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents Meter16 As NationalInstruments.UI.WindowsForms.Meter
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Meter12 As NationalInstruments.UI.WindowsForms.Meter
    Friend WithEvents Meter13 As NationalInstruments.UI.WindowsForms.Meter
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Meter14 As NationalInstruments.UI.WindowsForms.Meter
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Meter15 As NationalInstruments.UI.WindowsForms.Meter
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents Led8 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Button38 As System.Windows.Forms.Button
    Friend WithEvents Button39 As System.Windows.Forms.Button
    Friend WithEvents Button40 As System.Windows.Forms.Button
    Friend WithEvents Button41 As System.Windows.Forms.Button
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents Button37 As System.Windows.Forms.Button
    Friend WithEvents Button35 As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MaskedTextBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.Button48 = New System.Windows.Forms.Button()
        Me.Button73 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.PictureBox22 = New System.Windows.Forms.PictureBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label646 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Led9 = New NationalInstruments.UI.WindowsForms.Led()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label357 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label211 = New System.Windows.Forms.Label()
        Me.Label218 = New System.Windows.Forms.Label()
        Me.Label212 = New System.Windows.Forms.Label()
        Me.Label213 = New System.Windows.Forms.Label()
        Me.Label214 = New System.Windows.Forms.Label()
        Me.Label215 = New System.Windows.Forms.Label()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.Label170 = New System.Windows.Forms.Label()
        Me.Label179 = New System.Windows.Forms.Label()
        Me.Label171 = New System.Windows.Forms.Label()
        Me.Label172 = New System.Windows.Forms.Label()
        Me.Label173 = New System.Windows.Forms.Label()
        Me.Label174 = New System.Windows.Forms.Label()
        Me.Label175 = New System.Windows.Forms.Label()
        Me.Label176 = New System.Windows.Forms.Label()
        Me.Label177 = New System.Windows.Forms.Label()
        Me.Label178 = New System.Windows.Forms.Label()
        Me.Label208 = New System.Windows.Forms.Label()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.Label180 = New System.Windows.Forms.Label()
        Me.Label189 = New System.Windows.Forms.Label()
        Me.Label181 = New System.Windows.Forms.Label()
        Me.Label182 = New System.Windows.Forms.Label()
        Me.Label183 = New System.Windows.Forms.Label()
        Me.Label184 = New System.Windows.Forms.Label()
        Me.Label185 = New System.Windows.Forms.Label()
        Me.Label186 = New System.Windows.Forms.Label()
        Me.Label187 = New System.Windows.Forms.Label()
        Me.Label188 = New System.Windows.Forms.Label()
        Me.Label209 = New System.Windows.Forms.Label()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.Label190 = New System.Windows.Forms.Label()
        Me.Label199 = New System.Windows.Forms.Label()
        Me.Label191 = New System.Windows.Forms.Label()
        Me.Label192 = New System.Windows.Forms.Label()
        Me.Label193 = New System.Windows.Forms.Label()
        Me.Label194 = New System.Windows.Forms.Label()
        Me.Label195 = New System.Windows.Forms.Label()
        Me.Label196 = New System.Windows.Forms.Label()
        Me.Label197 = New System.Windows.Forms.Label()
        Me.Label198 = New System.Windows.Forms.Label()
        Me.Label210 = New System.Windows.Forms.Label()
        Me.GroupBox20 = New System.Windows.Forms.GroupBox()
        Me.Label200 = New System.Windows.Forms.Label()
        Me.Label201 = New System.Windows.Forms.Label()
        Me.Label202 = New System.Windows.Forms.Label()
        Me.Label203 = New System.Windows.Forms.Label()
        Me.Label204 = New System.Windows.Forms.Label()
        Me.Label205 = New System.Windows.Forms.Label()
        Me.Label206 = New System.Windows.Forms.Label()
        Me.Label207 = New System.Windows.Forms.Label()
        Me.GroupBox21 = New System.Windows.Forms.GroupBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label145 = New System.Windows.Forms.Label()
        Me.Label166 = New System.Windows.Forms.Label()
        Me.Label144 = New System.Windows.Forms.Label()
        Me.Label142 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label293 = New System.Windows.Forms.Label()
        Me.Label303 = New System.Windows.Forms.Label()
        Me.Label296 = New System.Windows.Forms.Label()
        Me.Label299 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label294 = New System.Windows.Forms.Label()
        Me.Label304 = New System.Windows.Forms.Label()
        Me.Label297 = New System.Windows.Forms.Label()
        Me.Label300 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label295 = New System.Windows.Forms.Label()
        Me.Label305 = New System.Windows.Forms.Label()
        Me.Label298 = New System.Windows.Forms.Label()
        Me.Label301 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label302 = New System.Windows.Forms.Label()
        Me.GroupBox22 = New System.Windows.Forms.GroupBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label240 = New System.Windows.Forms.Label()
        Me.Label244 = New System.Windows.Forms.Label()
        Me.Label241 = New System.Windows.Forms.Label()
        Me.Label242 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label309 = New System.Windows.Forms.Label()
        Me.Label286 = New System.Windows.Forms.Label()
        Me.Label308 = New System.Windows.Forms.Label()
        Me.Label307 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label314 = New System.Windows.Forms.Label()
        Me.Label310 = New System.Windows.Forms.Label()
        Me.Label313 = New System.Windows.Forms.Label()
        Me.Label312 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label316 = New System.Windows.Forms.Label()
        Me.Label243 = New System.Windows.Forms.Label()
        Me.Label292 = New System.Windows.Forms.Label()
        Me.Label311 = New System.Windows.Forms.Label()
        Me.GroupBox23 = New System.Windows.Forms.GroupBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label232 = New System.Windows.Forms.Label()
        Me.Label245 = New System.Windows.Forms.Label()
        Me.Label324 = New System.Windows.Forms.Label()
        Me.Label334 = New System.Windows.Forms.Label()
        Me.Label337 = New System.Windows.Forms.Label()
        Me.Label340 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label233 = New System.Windows.Forms.Label()
        Me.Label246 = New System.Windows.Forms.Label()
        Me.Label325 = New System.Windows.Forms.Label()
        Me.Label335 = New System.Windows.Forms.Label()
        Me.Label338 = New System.Windows.Forms.Label()
        Me.Label341 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label234 = New System.Windows.Forms.Label()
        Me.Label247 = New System.Windows.Forms.Label()
        Me.Label326 = New System.Windows.Forms.Label()
        Me.Label336 = New System.Windows.Forms.Label()
        Me.Label339 = New System.Windows.Forms.Label()
        Me.Label342 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label315 = New System.Windows.Forms.Label()
        Me.Label328 = New System.Windows.Forms.Label()
        Me.Label331 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label317 = New System.Windows.Forms.Label()
        Me.Label329 = New System.Windows.Forms.Label()
        Me.Label332 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label327 = New System.Windows.Forms.Label()
        Me.Label330 = New System.Windows.Forms.Label()
        Me.Label333 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label901 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label287 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Meter1 = New NationalInstruments.UI.WindowsForms.Meter()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Meter2 = New NationalInstruments.UI.WindowsForms.Meter()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Meter3 = New NationalInstruments.UI.WindowsForms.Meter()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Meter5 = New NationalInstruments.UI.WindowsForms.Meter()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Meter4 = New NationalInstruments.UI.WindowsForms.Meter()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Meter6 = New NationalInstruments.UI.WindowsForms.Meter()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.GroupBox41 = New System.Windows.Forms.GroupBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Meter7 = New NationalInstruments.UI.WindowsForms.Meter()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Meter16 = New NationalInstruments.UI.WindowsForms.Meter()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Meter9 = New NationalInstruments.UI.WindowsForms.Meter()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Meter8 = New NationalInstruments.UI.WindowsForms.Meter()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Meter10 = New NationalInstruments.UI.WindowsForms.Meter()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Meter11 = New NationalInstruments.UI.WindowsForms.Meter()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Meter14 = New NationalInstruments.UI.WindowsForms.Meter()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Meter13 = New NationalInstruments.UI.WindowsForms.Meter()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Meter15 = New NationalInstruments.UI.WindowsForms.Meter()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Meter12 = New NationalInstruments.UI.WindowsForms.Meter()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.ComboBox17 = New System.Windows.Forms.ComboBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label161 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label141 = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.Label168 = New System.Windows.Forms.Label()
        Me.Label349 = New System.Windows.Forms.Label()
        Me.Label346 = New System.Windows.Forms.Label()
        Me.Label350 = New System.Windows.Forms.Label()
        Me.Label400 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label356 = New System.Windows.Forms.Label()
        Me.Label897 = New System.Windows.Forms.Label()
        Me.Label362 = New System.Windows.Forms.Label()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.Label364 = New System.Windows.Forms.Label()
        Me.Led10 = New NationalInstruments.UI.WindowsForms.Led()
        Me.Led11 = New NationalInstruments.UI.WindowsForms.Led()
        Me.Led12 = New NationalInstruments.UI.WindowsForms.Led()
        Me.Led13 = New NationalInstruments.UI.WindowsForms.Led()
        Me.Led14 = New NationalInstruments.UI.WindowsForms.Led()
        Me.Led15 = New NationalInstruments.UI.WindowsForms.Led()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label219 = New System.Windows.Forms.Label()
        Me.PictureBox18 = New System.Windows.Forms.PictureBox()
        Me.GroupBox27 = New System.Windows.Forms.GroupBox()
        Me.Label365 = New System.Windows.Forms.Label()
        Me.ComboBox13 = New System.Windows.Forms.ComboBox()
        Me.Label366 = New System.Windows.Forms.Label()
        Me.ComboBox18 = New System.Windows.Forms.ComboBox()
        Me.GroupBox35 = New System.Windows.Forms.GroupBox()
        Me.Label367 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Button63 = New System.Windows.Forms.Button()
        Me.Label368 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Button64 = New System.Windows.Forms.Button()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.Label371 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Label377 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.GroupBox37 = New System.Windows.Forms.GroupBox()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Button65 = New System.Windows.Forms.Button()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Button66 = New System.Windows.Forms.Button()
        Me.Label378 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Label379 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Label380 = New System.Windows.Forms.Label()
        Me.ComboBox16 = New System.Windows.Forms.ComboBox()
        Me.GroupBox38 = New System.Windows.Forms.GroupBox()
        Me.Label381 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label348 = New System.Windows.Forms.Label()
        Me.Label352 = New System.Windows.Forms.Label()
        Me.Label382 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label351 = New System.Windows.Forms.Label()
        Me.Label347 = New System.Windows.Forms.Label()
        Me.Label383 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label384 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.Label385 = New System.Windows.Forms.Label()
        Me.ComboBox14 = New System.Windows.Forms.ComboBox()
        Me.Label386 = New System.Windows.Forms.Label()
        Me.ComboBox15 = New System.Windows.Forms.ComboBox()
        Me.Label387 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Label390 = New System.Windows.Forms.Label()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Label396 = New System.Windows.Forms.Label()
        Me.Label898 = New System.Windows.Forms.Label()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.GroupBox34 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Led1 = New NationalInstruments.UI.WindowsForms.Led()
        Me.Led8 = New NationalInstruments.UI.WindowsForms.Led()
        Me.Led2 = New NationalInstruments.UI.WindowsForms.Led()
        Me.Led3 = New NationalInstruments.UI.WindowsForms.Led()
        Me.Led4 = New NationalInstruments.UI.WindowsForms.Led()
        Me.Led5 = New NationalInstruments.UI.WindowsForms.Led()
        Me.Led6 = New NationalInstruments.UI.WindowsForms.Led()
        Me.Led7 = New NationalInstruments.UI.WindowsForms.Led()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.Label397 = New System.Windows.Forms.Label()
        Me.NumericEdit9 = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Label398 = New System.Windows.Forms.Label()
        Me.NumericEdit10 = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Button41 = New System.Windows.Forms.Button()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.Label399 = New System.Windows.Forms.Label()
        Me.NumericEdit11 = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.Button44 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.Label401 = New System.Windows.Forms.Label()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.Label402 = New System.Windows.Forms.Label()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label403 = New System.Windows.Forms.Label()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label404 = New System.Windows.Forms.Label()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Label405 = New System.Windows.Forms.Label()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.GroupBox39 = New System.Windows.Forms.GroupBox()
        Me.Label406 = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.Label409 = New System.Windows.Forms.Label()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.Label415 = New System.Windows.Forms.Label()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.Label416 = New System.Windows.Forms.Label()
        Me.Label139 = New System.Windows.Forms.Label()
        Me.Label417 = New System.Windows.Forms.Label()
        Me.Label136 = New System.Windows.Forms.Label()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.GroupBox36 = New System.Windows.Forms.GroupBox()
        Me.Label418 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Label419 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Label420 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Label421 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Label422 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button46 = New System.Windows.Forms.Button()
        Me.Label423 = New System.Windows.Forms.Label()
        Me.Button80 = New System.Windows.Forms.Button()
        Me.Button81 = New System.Windows.Forms.Button()
        Me.Button82 = New System.Windows.Forms.Button()
        Me.Button83 = New System.Windows.Forms.Button()
        Me.Label424 = New System.Windows.Forms.Label()
        Me.Led16 = New NationalInstruments.UI.WindowsForms.Led()
        Me.Led17 = New NationalInstruments.UI.WindowsForms.Led()
        Me.Led18 = New NationalInstruments.UI.WindowsForms.Led()
        Me.Led19 = New NationalInstruments.UI.WindowsForms.Led()
        Me.GroupBox40 = New System.Windows.Forms.GroupBox()
        Me.Label425 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label426 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label427 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label428 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label429 = New System.Windows.Forms.Label()
        Me.Label900 = New System.Windows.Forms.Label()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.GRPBOX1 = New System.Windows.Forms.GroupBox()
        Me.Label358 = New System.Windows.Forms.Label()
        Me.Lab_PA_1 = New System.Windows.Forms.Label()
        Me.Label360 = New System.Windows.Forms.Label()
        Me.Lab_AO_1 = New System.Windows.Forms.Label()
        Me.Label361 = New System.Windows.Forms.Label()
        Me.Label363 = New System.Windows.Forms.Label()
        Me.Label359 = New System.Windows.Forms.Label()
        Me.Label353 = New System.Windows.Forms.Label()
        Me.Label354 = New System.Windows.Forms.Label()
        Me.L_PA_min_1 = New System.Windows.Forms.Label()
        Me.Umin1 = New System.Windows.Forms.Label()
        Me.L_AO_min_1 = New System.Windows.Forms.Label()
        Me.L_PA_mid_1 = New System.Windows.Forms.Label()
        Me.Umid1 = New System.Windows.Forms.Label()
        Me.L_AO_mid_1 = New System.Windows.Forms.Label()
        Me.L_PA_max_1 = New System.Windows.Forms.Label()
        Me.Umax1 = New System.Windows.Forms.Label()
        Me.L_AO_max_1 = New System.Windows.Forms.Label()
        Me.GRPBOX2 = New System.Windows.Forms.GroupBox()
        Me.Label369 = New System.Windows.Forms.Label()
        Me.Lab_PA_2 = New System.Windows.Forms.Label()
        Me.Label370 = New System.Windows.Forms.Label()
        Me.Lab_AO_2 = New System.Windows.Forms.Label()
        Me.Label372 = New System.Windows.Forms.Label()
        Me.Label373 = New System.Windows.Forms.Label()
        Me.Label374 = New System.Windows.Forms.Label()
        Me.Label375 = New System.Windows.Forms.Label()
        Me.Label376 = New System.Windows.Forms.Label()
        Me.L_PA_min_2 = New System.Windows.Forms.Label()
        Me.Umin2 = New System.Windows.Forms.Label()
        Me.L_AO_min_2 = New System.Windows.Forms.Label()
        Me.L_PA_mid_2 = New System.Windows.Forms.Label()
        Me.Umid2 = New System.Windows.Forms.Label()
        Me.L_AO_mid_2 = New System.Windows.Forms.Label()
        Me.L_PA_max_2 = New System.Windows.Forms.Label()
        Me.Umax2 = New System.Windows.Forms.Label()
        Me.L_AO_max_2 = New System.Windows.Forms.Label()
        Me.GRPBOX3 = New System.Windows.Forms.GroupBox()
        Me.Label388 = New System.Windows.Forms.Label()
        Me.Lab_PA_3 = New System.Windows.Forms.Label()
        Me.Label389 = New System.Windows.Forms.Label()
        Me.Lab_AO_3 = New System.Windows.Forms.Label()
        Me.Label391 = New System.Windows.Forms.Label()
        Me.Label392 = New System.Windows.Forms.Label()
        Me.Label393 = New System.Windows.Forms.Label()
        Me.Label394 = New System.Windows.Forms.Label()
        Me.Label395 = New System.Windows.Forms.Label()
        Me.L_PA_min_3 = New System.Windows.Forms.Label()
        Me.Umin3 = New System.Windows.Forms.Label()
        Me.L_AO_min_3 = New System.Windows.Forms.Label()
        Me.L_PA_mid_3 = New System.Windows.Forms.Label()
        Me.Umid3 = New System.Windows.Forms.Label()
        Me.L_AO_mid_3 = New System.Windows.Forms.Label()
        Me.L_PA_max_3 = New System.Windows.Forms.Label()
        Me.Umax3 = New System.Windows.Forms.Label()
        Me.L_AO_max_3 = New System.Windows.Forms.Label()
        Me.GRPBOX4 = New System.Windows.Forms.GroupBox()
        Me.Label407 = New System.Windows.Forms.Label()
        Me.Lab_PA_4 = New System.Windows.Forms.Label()
        Me.Label408 = New System.Windows.Forms.Label()
        Me.Lab_AO_4 = New System.Windows.Forms.Label()
        Me.Label410 = New System.Windows.Forms.Label()
        Me.Label411 = New System.Windows.Forms.Label()
        Me.Label412 = New System.Windows.Forms.Label()
        Me.Label413 = New System.Windows.Forms.Label()
        Me.Label414 = New System.Windows.Forms.Label()
        Me.L_PA_min_4 = New System.Windows.Forms.Label()
        Me.Umin4 = New System.Windows.Forms.Label()
        Me.L_AO_min_4 = New System.Windows.Forms.Label()
        Me.L_PA_mid_4 = New System.Windows.Forms.Label()
        Me.Umid4 = New System.Windows.Forms.Label()
        Me.L_AO_mid_4 = New System.Windows.Forms.Label()
        Me.L_PA_max_4 = New System.Windows.Forms.Label()
        Me.Umax4 = New System.Windows.Forms.Label()
        Me.L_AO_max_4 = New System.Windows.Forms.Label()
        Me.PictureBox13 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox_AO1 = New System.Windows.Forms.GroupBox()
        Me.ComboBox102 = New System.Windows.Forms.ComboBox()
        Me.ComboBox101 = New System.Windows.Forms.ComboBox()
        Me.ComboBox100 = New System.Windows.Forms.ComboBox()
        Me.Label850 = New System.Windows.Forms.Label()
        Me.TextBox110 = New System.Windows.Forms.TextBox()
        Me.Lab_UM1 = New System.Windows.Forms.Label()
        Me.Label851 = New System.Windows.Forms.Label()
        Me.TextBox111 = New System.Windows.Forms.TextBox()
        Me.Lab_UM2 = New System.Windows.Forms.Label()
        Me.Label852 = New System.Windows.Forms.Label()
        Me.TextBox112 = New System.Windows.Forms.TextBox()
        Me.Lab_UM3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox115 = New System.Windows.Forms.TextBox()
        Me.Lab_YU1 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox116 = New System.Windows.Forms.TextBox()
        Me.Lab_YU2 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox117 = New System.Windows.Forms.TextBox()
        Me.Lab_YU3 = New System.Windows.Forms.Label()
        Me.Label430 = New System.Windows.Forms.Label()
        Me.CheckBox101 = New System.Windows.Forms.CheckBox()
        Me.Button101 = New System.Windows.Forms.Button()
        Me.Label_Note = New System.Windows.Forms.Label()
        Me.GroupBox_S1 = New System.Windows.Forms.GroupBox()
        Me.Label431 = New System.Windows.Forms.Label()
        Me.Lab_PT_L_ratio = New System.Windows.Forms.Label()
        Me.Label432 = New System.Windows.Forms.Label()
        Me.Lab_PT_P_ratio = New System.Windows.Forms.Label()
        Me.Label433 = New System.Windows.Forms.Label()
        Me.Lab_CT_ratio = New System.Windows.Forms.Label()
        Me.Label434 = New System.Windows.Forms.Label()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.Label435 = New System.Windows.Forms.Label()
        Me.Label133 = New System.Windows.Forms.Label()
        Me.GroupBox68 = New System.Windows.Forms.GroupBox()
        Me.Label436 = New System.Windows.Forms.Label()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.Button70 = New System.Windows.Forms.Button()
        Me.Label437 = New System.Windows.Forms.Label()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.PictureBox32 = New System.Windows.Forms.PictureBox()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.GroupBox69 = New System.Windows.Forms.GroupBox()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.TextBox34 = New System.Windows.Forms.TextBox()
        Me.Button71 = New System.Windows.Forms.Button()
        Me.Label438 = New System.Windows.Forms.Label()
        Me.Label355 = New System.Windows.Forms.Label()
        Me.GroupBox70 = New System.Windows.Forms.GroupBox()
        Me.Label138 = New System.Windows.Forms.Label()
        Me.TextBox35 = New System.Windows.Forms.TextBox()
        Me.Button72 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox41.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox27.SuspendLayout()
        Me.GroupBox35.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox37.SuspendLayout()
        Me.GroupBox38.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox34.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox39.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.GroupBox36.SuspendLayout()
        Me.GroupBox40.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.GRPBOX1.SuspendLayout()
        Me.GRPBOX2.SuspendLayout()
        Me.GRPBOX3.SuspendLayout()
        Me.GRPBOX4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox_AO1.SuspendLayout()
        Me.GroupBox_S1.SuspendLayout()
        Me.GroupBox68.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.GroupBox69.SuspendLayout()
        Me.GroupBox70.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 15)
        Me.Label6.Text = "Password"
        '
        'MaskedTextBox1
        '
        Me.MaskedTextBox1.Location = New System.Drawing.Point(70, 8)
        Me.MaskedTextBox1.Mask = "0000"
        Me.MaskedTextBox1.Name = "MaskedTextBox1"
        Me.MaskedTextBox1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.MaskedTextBox1.Size = New System.Drawing.Size(50, 20)
        '
        'Button47
        '
        Me.Button47.Location = New System.Drawing.Point(125, 6)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(110, 23)
        Me.Button47.Text = "Enter password"
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = Global.WindowsApplication1.My.Resources.Resources.lock
        Me.PictureBox9.Location = New System.Drawing.Point(240, 3)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(30, 30)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'Button48
        '
        Me.Button48.Location = New System.Drawing.Point(275, 6)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(120, 23)
        Me.Button48.Text = "Change Password"
        '
        'Button73
        '
        Me.Button73.Location = New System.Drawing.Point(400, 6)
        Me.Button73.Name = "Button73"
        Me.Button73.Size = New System.Drawing.Size(195, 23)
        Me.Button73.Text = "Time, Date and Tariff Setting"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(605, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 15)
        Me.Label7.Text = "Slave ID"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(660, 8)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {247, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(55, 20)
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(725, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 15)
        Me.Label8.Text = "Measurement"
        '
        'ComboBox7
        '
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.Items.AddRange(New Object() {"Primary Measurment", "Secondary Measurment"})
        Me.ComboBox7.Location = New System.Drawing.Point(810, 8)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(170, 21)
        '
        'PictureBox22
        '
        Me.PictureBox22.Image = Global.WindowsApplication1.My.Resources.Resources._1329916031_exit
        Me.PictureBox22.Location = New System.Drawing.Point(1160, 3)
        Me.PictureBox22.Name = "PictureBox22"
        Me.PictureBox22.Size = New System.Drawing.Size(30, 30)
        Me.PictureBox22.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 39)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(60, 15)
        Me.Label13.Text = "Error code"
        '
        'Label646
        '
        Me.Label646.Location = New System.Drawing.Point(70, 39)
        Me.Label646.Name = "Label646"
        Me.Label646.Size = New System.Drawing.Size(40, 15)
        Me.Label646.Text = "0"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(125, 38)
        Me.ProgressBar1.Maximum = 15
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(110, 16)
        '
        'Led9
        '
        Me.Led9.Location = New System.Drawing.Point(240, 36)
        Me.Led9.Name = "Led9"
        Me.Led9.Size = New System.Drawing.Size(20, 20)
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(265, 39)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(70, 15)
        Me.Label14.Text = "Error bit 0"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(725, 39)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(85, 15)
        Me.Label15.Text = "Date / time"
        '
        'Label357
        '
        Me.Label357.Location = New System.Drawing.Point(810, 39)
        Me.Label357.Name = "Label357"
        Me.Label357.Size = New System.Drawing.Size(200, 15)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.Location = New System.Drawing.Point(0, 62)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(1200, 728)
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.Label19)
        Me.TabPage1.Controls.Add(Me.Label20)
        Me.TabPage1.Controls.Add(Me.Label21)
        Me.TabPage1.Controls.Add(Me.Label22)
        Me.TabPage1.Controls.Add(Me.Label23)
        Me.TabPage1.Controls.Add(Me.Label24)
        Me.TabPage1.Controls.Add(Me.Label25)
        Me.TabPage1.Controls.Add(Me.Label26)
        Me.TabPage1.Controls.Add(Me.Label211)
        Me.TabPage1.Controls.Add(Me.Label218)
        Me.TabPage1.Controls.Add(Me.Label212)
        Me.TabPage1.Controls.Add(Me.Label213)
        Me.TabPage1.Controls.Add(Me.Label214)
        Me.TabPage1.Controls.Add(Me.Label215)
        Me.TabPage1.Controls.Add(Me.GroupBox17)
        Me.TabPage1.Controls.Add(Me.GroupBox18)
        Me.TabPage1.Controls.Add(Me.GroupBox19)
        Me.TabPage1.Controls.Add(Me.GroupBox20)
        Me.TabPage1.Controls.Add(Me.GroupBox21)
        Me.TabPage1.Controls.Add(Me.GroupBox22)
        Me.TabPage1.Controls.Add(Me.GroupBox23)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(1192, 702)
        Me.TabPage1.Text = "Measurement"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(65, 8)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(95, 15)
        Me.Label16.Text = "V phase"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(165, 8)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(95, 15)
        Me.Label17.Text = "V line"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(265, 8)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(95, 15)
        Me.Label18.Text = "I"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(365, 8)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(95, 15)
        Me.Label19.Text = "P"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(465, 8)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(95, 15)
        Me.Label20.Text = "Q"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(565, 8)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(95, 15)
        Me.Label21.Text = "S"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(665, 8)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(95, 15)
        Me.Label22.Text = "PF"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(765, 8)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(95, 15)
        Me.Label23.Text = "Load type"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(865, 8)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(95, 15)
        Me.Label24.Text = "Direction"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(965, 8)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(95, 15)
        Me.Label25.Text = "Angle (Deg)"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(1065, 8)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(95, 15)
        Me.Label26.Text = "V angle (Deg)"
        '
        'Label211
        '
        Me.Label211.Location = New System.Drawing.Point(65, 25)
        Me.Label211.Name = "Label211"
        Me.Label211.Size = New System.Drawing.Size(95, 15)
        '
        'Label218
        '
        Me.Label218.Location = New System.Drawing.Point(165, 25)
        Me.Label218.Name = "Label218"
        Me.Label218.Size = New System.Drawing.Size(95, 15)
        '
        'Label212
        '
        Me.Label212.Location = New System.Drawing.Point(265, 25)
        Me.Label212.Name = "Label212"
        Me.Label212.Size = New System.Drawing.Size(95, 15)
        '
        'Label213
        '
        Me.Label213.Location = New System.Drawing.Point(365, 25)
        Me.Label213.Name = "Label213"
        Me.Label213.Size = New System.Drawing.Size(95, 15)
        '
        'Label214
        '
        Me.Label214.Location = New System.Drawing.Point(465, 25)
        Me.Label214.Name = "Label214"
        Me.Label214.Size = New System.Drawing.Size(95, 15)
        '
        'Label215
        '
        Me.Label215.Location = New System.Drawing.Point(565, 25)
        Me.Label215.Name = "Label215"
        Me.Label215.Size = New System.Drawing.Size(95, 15)
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.Label170)
        Me.GroupBox17.Controls.Add(Me.Label179)
        Me.GroupBox17.Controls.Add(Me.Label171)
        Me.GroupBox17.Controls.Add(Me.Label172)
        Me.GroupBox17.Controls.Add(Me.Label173)
        Me.GroupBox17.Controls.Add(Me.Label174)
        Me.GroupBox17.Controls.Add(Me.Label175)
        Me.GroupBox17.Controls.Add(Me.Label176)
        Me.GroupBox17.Controls.Add(Me.Label177)
        Me.GroupBox17.Controls.Add(Me.Label178)
        Me.GroupBox17.Controls.Add(Me.Label208)
        Me.GroupBox17.Location = New System.Drawing.Point(5, 42)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(1180, 40)
        Me.GroupBox17.Text = "L1"
        '
        'Label170
        '
        Me.Label170.Location = New System.Drawing.Point(60, 18)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(95, 15)
        Me.Label170.Text = "0"
        '
        'Label179
        '
        Me.Label179.Location = New System.Drawing.Point(160, 18)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(95, 15)
        Me.Label179.Text = "0"
        '
        'Label171
        '
        Me.Label171.Location = New System.Drawing.Point(260, 18)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(95, 15)
        Me.Label171.Text = "0"
        '
        'Label172
        '
        Me.Label172.Location = New System.Drawing.Point(360, 18)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(95, 15)
        Me.Label172.Text = "0"
        '
        'Label173
        '
        Me.Label173.Location = New System.Drawing.Point(460, 18)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(95, 15)
        Me.Label173.Text = "0"
        '
        'Label174
        '
        Me.Label174.Location = New System.Drawing.Point(560, 18)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(95, 15)
        Me.Label174.Text = "0"
        '
        'Label175
        '
        Me.Label175.Location = New System.Drawing.Point(660, 18)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(95, 15)
        Me.Label175.Text = "0"
        '
        'Label176
        '
        Me.Label176.Location = New System.Drawing.Point(760, 18)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(95, 15)
        '
        'Label177
        '
        Me.Label177.Location = New System.Drawing.Point(860, 18)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(95, 15)
        '
        'Label178
        '
        Me.Label178.Location = New System.Drawing.Point(960, 18)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(95, 15)
        Me.Label178.Text = "0"
        '
        'Label208
        '
        Me.Label208.Location = New System.Drawing.Point(1060, 18)
        Me.Label208.Name = "Label208"
        Me.Label208.Size = New System.Drawing.Size(95, 15)
        Me.Label208.Text = "0"
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.Label180)
        Me.GroupBox18.Controls.Add(Me.Label189)
        Me.GroupBox18.Controls.Add(Me.Label181)
        Me.GroupBox18.Controls.Add(Me.Label182)
        Me.GroupBox18.Controls.Add(Me.Label183)
        Me.GroupBox18.Controls.Add(Me.Label184)
        Me.GroupBox18.Controls.Add(Me.Label185)
        Me.GroupBox18.Controls.Add(Me.Label186)
        Me.GroupBox18.Controls.Add(Me.Label187)
        Me.GroupBox18.Controls.Add(Me.Label188)
        Me.GroupBox18.Controls.Add(Me.Label209)
        Me.GroupBox18.Location = New System.Drawing.Point(5, 84)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(1180, 40)
        Me.GroupBox18.Text = "L2"
        '
        'Label180
        '
        Me.Label180.Location = New System.Drawing.Point(60, 18)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(95, 15)
        Me.Label180.Text = "0"
        '
        'Label189
        '
        Me.Label189.Location = New System.Drawing.Point(160, 18)
        Me.Label189.Name = "Label189"
        Me.Label189.Size = New System.Drawing.Size(95, 15)
        Me.Label189.Text = "0"
        '
        'Label181
        '
        Me.Label181.Location = New System.Drawing.Point(260, 18)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(95, 15)
        Me.Label181.Text = "0"
        '
        'Label182
        '
        Me.Label182.Location = New System.Drawing.Point(360, 18)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(95, 15)
        Me.Label182.Text = "0"
        '
        'Label183
        '
        Me.Label183.Location = New System.Drawing.Point(460, 18)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(95, 15)
        Me.Label183.Text = "0"
        '
        'Label184
        '
        Me.Label184.Location = New System.Drawing.Point(560, 18)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(95, 15)
        Me.Label184.Text = "0"
        '
        'Label185
        '
        Me.Label185.Location = New System.Drawing.Point(660, 18)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(95, 15)
        Me.Label185.Text = "0"
        '
        'Label186
        '
        Me.Label186.Location = New System.Drawing.Point(760, 18)
        Me.Label186.Name = "Label186"
        Me.Label186.Size = New System.Drawing.Size(95, 15)
        '
        'Label187
        '
        Me.Label187.Location = New System.Drawing.Point(860, 18)
        Me.Label187.Name = "Label187"
        Me.Label187.Size = New System.Drawing.Size(95, 15)
        '
        'Label188
        '
        Me.Label188.Location = New System.Drawing.Point(960, 18)
        Me.Label188.Name = "Label188"
        Me.Label188.Size = New System.Drawing.Size(95, 15)
        Me.Label188.Text = "0"
        '
        'Label209
        '
        Me.Label209.Location = New System.Drawing.Point(1060, 18)
        Me.Label209.Name = "Label209"
        Me.Label209.Size = New System.Drawing.Size(95, 15)
        Me.Label209.Text = "0"
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.Label190)
        Me.GroupBox19.Controls.Add(Me.Label199)
        Me.GroupBox19.Controls.Add(Me.Label191)
        Me.GroupBox19.Controls.Add(Me.Label192)
        Me.GroupBox19.Controls.Add(Me.Label193)
        Me.GroupBox19.Controls.Add(Me.Label194)
        Me.GroupBox19.Controls.Add(Me.Label195)
        Me.GroupBox19.Controls.Add(Me.Label196)
        Me.GroupBox19.Controls.Add(Me.Label197)
        Me.GroupBox19.Controls.Add(Me.Label198)
        Me.GroupBox19.Controls.Add(Me.Label210)
        Me.GroupBox19.Location = New System.Drawing.Point(5, 126)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(1180, 40)
        Me.GroupBox19.Text = "L3"
        '
        'Label190
        '
        Me.Label190.Location = New System.Drawing.Point(60, 18)
        Me.Label190.Name = "Label190"
        Me.Label190.Size = New System.Drawing.Size(95, 15)
        Me.Label190.Text = "0"
        '
        'Label199
        '
        Me.Label199.Location = New System.Drawing.Point(160, 18)
        Me.Label199.Name = "Label199"
        Me.Label199.Size = New System.Drawing.Size(95, 15)
        Me.Label199.Text = "0"
        '
        'Label191
        '
        Me.Label191.Location = New System.Drawing.Point(260, 18)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(95, 15)
        Me.Label191.Text = "0"
        '
        'Label192
        '
        Me.Label192.Location = New System.Drawing.Point(360, 18)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(95, 15)
        Me.Label192.Text = "0"
        '
        'Label193
        '
        Me.Label193.Location = New System.Drawing.Point(460, 18)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(95, 15)
        Me.Label193.Text = "0"
        '
        'Label194
        '
        Me.Label194.Location = New System.Drawing.Point(560, 18)
        Me.Label194.Name = "Label194"
        Me.Label194.Size = New System.Drawing.Size(95, 15)
        Me.Label194.Text = "0"
        '
        'Label195
        '
        Me.Label195.Location = New System.Drawing.Point(660, 18)
        Me.Label195.Name = "Label195"
        Me.Label195.Size = New System.Drawing.Size(95, 15)
        Me.Label195.Text = "0"
        '
        'Label196
        '
        Me.Label196.Location = New System.Drawing.Point(760, 18)
        Me.Label196.Name = "Label196"
        Me.Label196.Size = New System.Drawing.Size(95, 15)
        '
        'Label197
        '
        Me.Label197.Location = New System.Drawing.Point(860, 18)
        Me.Label197.Name = "Label197"
        Me.Label197.Size = New System.Drawing.Size(95, 15)
        '
        'Label198
        '
        Me.Label198.Location = New System.Drawing.Point(960, 18)
        Me.Label198.Name = "Label198"
        Me.Label198.Size = New System.Drawing.Size(95, 15)
        Me.Label198.Text = "0"
        '
        'Label210
        '
        Me.Label210.Location = New System.Drawing.Point(1060, 18)
        Me.Label210.Name = "Label210"
        Me.Label210.Size = New System.Drawing.Size(95, 15)
        Me.Label210.Text = "0"
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.Label200)
        Me.GroupBox20.Controls.Add(Me.Label201)
        Me.GroupBox20.Controls.Add(Me.Label202)
        Me.GroupBox20.Controls.Add(Me.Label203)
        Me.GroupBox20.Controls.Add(Me.Label204)
        Me.GroupBox20.Controls.Add(Me.Label205)
        Me.GroupBox20.Controls.Add(Me.Label206)
        Me.GroupBox20.Controls.Add(Me.Label207)
        Me.GroupBox20.Location = New System.Drawing.Point(5, 168)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(1180, 40)
        Me.GroupBox20.Text = "Total"
        '
        'Label200
        '
        Me.Label200.Location = New System.Drawing.Point(160, 18)
        Me.Label200.Name = "Label200"
        Me.Label200.Size = New System.Drawing.Size(95, 15)
        Me.Label200.Text = "0"
        '
        'Label201
        '
        Me.Label201.Location = New System.Drawing.Point(260, 18)
        Me.Label201.Name = "Label201"
        Me.Label201.Size = New System.Drawing.Size(95, 15)
        Me.Label201.Text = "0"
        '
        'Label202
        '
        Me.Label202.Location = New System.Drawing.Point(360, 18)
        Me.Label202.Name = "Label202"
        Me.Label202.Size = New System.Drawing.Size(95, 15)
        Me.Label202.Text = "0"
        '
        'Label203
        '
        Me.Label203.Location = New System.Drawing.Point(460, 18)
        Me.Label203.Name = "Label203"
        Me.Label203.Size = New System.Drawing.Size(95, 15)
        Me.Label203.Text = "0"
        '
        'Label204
        '
        Me.Label204.Location = New System.Drawing.Point(560, 18)
        Me.Label204.Name = "Label204"
        Me.Label204.Size = New System.Drawing.Size(95, 15)
        Me.Label204.Text = "0"
        '
        'Label205
        '
        Me.Label205.Location = New System.Drawing.Point(660, 18)
        Me.Label205.Name = "Label205"
        Me.Label205.Size = New System.Drawing.Size(95, 15)
        Me.Label205.Text = "0"
        '
        'Label206
        '
        Me.Label206.Location = New System.Drawing.Point(760, 18)
        Me.Label206.Name = "Label206"
        Me.Label206.Size = New System.Drawing.Size(95, 15)
        '
        'Label207
        '
        Me.Label207.Location = New System.Drawing.Point(860, 18)
        Me.Label207.Name = "Label207"
        Me.Label207.Size = New System.Drawing.Size(95, 15)
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.Label27)
        Me.GroupBox21.Controls.Add(Me.Label28)
        Me.GroupBox21.Controls.Add(Me.Label29)
        Me.GroupBox21.Controls.Add(Me.Label30)
        Me.GroupBox21.Controls.Add(Me.Label145)
        Me.GroupBox21.Controls.Add(Me.Label166)
        Me.GroupBox21.Controls.Add(Me.Label144)
        Me.GroupBox21.Controls.Add(Me.Label142)
        Me.GroupBox21.Controls.Add(Me.Label31)
        Me.GroupBox21.Controls.Add(Me.Label293)
        Me.GroupBox21.Controls.Add(Me.Label303)
        Me.GroupBox21.Controls.Add(Me.Label296)
        Me.GroupBox21.Controls.Add(Me.Label299)
        Me.GroupBox21.Controls.Add(Me.Label32)
        Me.GroupBox21.Controls.Add(Me.Label294)
        Me.GroupBox21.Controls.Add(Me.Label304)
        Me.GroupBox21.Controls.Add(Me.Label297)
        Me.GroupBox21.Controls.Add(Me.Label300)
        Me.GroupBox21.Controls.Add(Me.Label33)
        Me.GroupBox21.Controls.Add(Me.Label295)
        Me.GroupBox21.Controls.Add(Me.Label305)
        Me.GroupBox21.Controls.Add(Me.Label298)
        Me.GroupBox21.Controls.Add(Me.Label301)
        Me.GroupBox21.Controls.Add(Me.Label34)
        Me.GroupBox21.Controls.Add(Me.Label302)
        Me.GroupBox21.Location = New System.Drawing.Point(5, 215)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(585, 135)
        Me.GroupBox21.Text = "Fundamental (H1)"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(70, 18)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(115, 15)
        Me.Label27.Text = "V phase"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(190, 18)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(115, 15)
        Me.Label28.Text = "V line"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(310, 18)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(115, 15)
        Me.Label29.Text = "I"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(430, 18)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(115, 15)
        Me.Label30.Text = "P"
        '
        'Label145
        '
        Me.Label145.Location = New System.Drawing.Point(70, 35)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(115, 15)
        '
        'Label166
        '
        Me.Label166.Location = New System.Drawing.Point(190, 35)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(115, 15)
        '
        'Label144
        '
        Me.Label144.Location = New System.Drawing.Point(310, 35)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(115, 15)
        '
        'Label142
        '
        Me.Label142.Location = New System.Drawing.Point(430, 35)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(115, 15)
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(8, 53)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(55, 15)
        Me.Label31.Text = "L1"
        '
        'Label293
        '
        Me.Label293.Location = New System.Drawing.Point(70, 53)
        Me.Label293.Name = "Label293"
        Me.Label293.Size = New System.Drawing.Size(115, 15)
        Me.Label293.Text = "0"
        '
        'Label303
        '
        Me.Label303.Location = New System.Drawing.Point(190, 53)
        Me.Label303.Name = "Label303"
        Me.Label303.Size = New System.Drawing.Size(115, 15)
        Me.Label303.Text = "0"
        '
        'Label296
        '
        Me.Label296.Location = New System.Drawing.Point(310, 53)
        Me.Label296.Name = "Label296"
        Me.Label296.Size = New System.Drawing.Size(115, 15)
        Me.Label296.Text = "0"
        '
        'Label299
        '
        Me.Label299.Location = New System.Drawing.Point(430, 53)
        Me.Label299.Name = "Label299"
        Me.Label299.Size = New System.Drawing.Size(115, 15)
        Me.Label299.Text = "0"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(8, 73)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(55, 15)
        Me.Label32.Text = "L2"
        '
        'Label294
        '
        Me.Label294.Location = New System.Drawing.Point(70, 73)
        Me.Label294.Name = "Label294"
        Me.Label294.Size = New System.Drawing.Size(115, 15)
        Me.Label294.Text = "0"
        '
        'Label304
        '
        Me.Label304.Location = New System.Drawing.Point(190, 73)
        Me.Label304.Name = "Label304"
        Me.Label304.Size = New System.Drawing.Size(115, 15)
        Me.Label304.Text = "0"
        '
        'Label297
        '
        Me.Label297.Location = New System.Drawing.Point(310, 73)
        Me.Label297.Name = "Label297"
        Me.Label297.Size = New System.Drawing.Size(115, 15)
        Me.Label297.Text = "0"
        '
        'Label300
        '
        Me.Label300.Location = New System.Drawing.Point(430, 73)
        Me.Label300.Name = "Label300"
        Me.Label300.Size = New System.Drawing.Size(115, 15)
        Me.Label300.Text = "0"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(8, 93)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(55, 15)
        Me.Label33.Text = "L3"
        '
        'Label295
        '
        Me.Label295.Location = New System.Drawing.Point(70, 93)
        Me.Label295.Name = "Label295"
        Me.Label295.Size = New System.Drawing.Size(115, 15)
        Me.Label295.Text = "0"
        '
        'Label305
        '
        Me.Label305.Location = New System.Drawing.Point(190, 93)
        Me.Label305.Name = "Label305"
        Me.Label305.Size = New System.Drawing.Size(115, 15)
        Me.Label305.Text = "0"
        '
        'Label298
        '
        Me.Label298.Location = New System.Drawing.Point(310, 93)
        Me.Label298.Name = "Label298"
        Me.Label298.Size = New System.Drawing.Size(115, 15)
        Me.Label298.Text = "0"
        '
        'Label301
        '
        Me.Label301.Location = New System.Drawing.Point(430, 93)
        Me.Label301.Name = "Label301"
        Me.Label301.Size = New System.Drawing.Size(115, 15)
        Me.Label301.Text = "0"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(8, 113)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(55, 15)
        Me.Label34.Text = "Total"
        '
        'Label302
        '
        Me.Label302.Location = New System.Drawing.Point(430, 113)
        Me.Label302.Name = "Label302"
        Me.Label302.Size = New System.Drawing.Size(115, 15)
        Me.Label302.Text = "0"
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.Label35)
        Me.GroupBox22.Controls.Add(Me.Label36)
        Me.GroupBox22.Controls.Add(Me.Label37)
        Me.GroupBox22.Controls.Add(Me.Label38)
        Me.GroupBox22.Controls.Add(Me.Label39)
        Me.GroupBox22.Controls.Add(Me.Label240)
        Me.GroupBox22.Controls.Add(Me.Label244)
        Me.GroupBox22.Controls.Add(Me.Label241)
        Me.GroupBox22.Controls.Add(Me.Label242)
        Me.GroupBox22.Controls.Add(Me.Label40)
        Me.GroupBox22.Controls.Add(Me.Label309)
        Me.GroupBox22.Controls.Add(Me.Label286)
        Me.GroupBox22.Controls.Add(Me.Label308)
        Me.GroupBox22.Controls.Add(Me.Label307)
        Me.GroupBox22.Controls.Add(Me.Label41)
        Me.GroupBox22.Controls.Add(Me.Label314)
        Me.GroupBox22.Controls.Add(Me.Label310)
        Me.GroupBox22.Controls.Add(Me.Label313)
        Me.GroupBox22.Controls.Add(Me.Label312)
        Me.GroupBox22.Controls.Add(Me.Label42)
        Me.GroupBox22.Controls.Add(Me.Label316)
        Me.GroupBox22.Controls.Add(Me.Label243)
        Me.GroupBox22.Controls.Add(Me.Label292)
        Me.GroupBox22.Controls.Add(Me.Label311)
        Me.GroupBox22.Location = New System.Drawing.Point(595, 215)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(585, 135)
        Me.GroupBox22.Text = "THD (%)"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(70, 18)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(115, 15)
        Me.Label35.Text = "V phase"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(190, 18)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(115, 15)
        Me.Label36.Text = "V line"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(310, 18)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(115, 15)
        Me.Label37.Text = "I"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(430, 18)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(115, 15)
        Me.Label38.Text = "P"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(8, 53)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(55, 15)
        Me.Label39.Text = "L1"
        '
        'Label240
        '
        Me.Label240.Location = New System.Drawing.Point(70, 53)
        Me.Label240.Name = "Label240"
        Me.Label240.Size = New System.Drawing.Size(115, 15)
        Me.Label240.Text = "0"
        '
        'Label244
        '
        Me.Label244.Location = New System.Drawing.Point(190, 53)
        Me.Label244.Name = "Label244"
        Me.Label244.Size = New System.Drawing.Size(115, 15)
        Me.Label244.Text = "0"
        '
        'Label241
        '
        Me.Label241.Location = New System.Drawing.Point(310, 53)
        Me.Label241.Name = "Label241"
        Me.Label241.Size = New System.Drawing.Size(115, 15)
        Me.Label241.Text = "0"
        '
        'Label242
        '
        Me.Label242.Location = New System.Drawing.Point(430, 53)
        Me.Label242.Name = "Label242"
        Me.Label242.Size = New System.Drawing.Size(115, 15)
        Me.Label242.Text = "0"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(8, 73)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(55, 15)
        Me.Label40.Text = "L2"
        '
        'Label309
        '
        Me.Label309.Location = New System.Drawing.Point(70, 73)
        Me.Label309.Name = "Label309"
        Me.Label309.Size = New System.Drawing.Size(115, 15)
        Me.Label309.Text = "0"
        '
        'Label286
        '
        Me.Label286.Location = New System.Drawing.Point(190, 73)
        Me.Label286.Name = "Label286"
        Me.Label286.Size = New System.Drawing.Size(115, 15)
        Me.Label286.Text = "0"
        '
        'Label308
        '
        Me.Label308.Location = New System.Drawing.Point(310, 73)
        Me.Label308.Name = "Label308"
        Me.Label308.Size = New System.Drawing.Size(115, 15)
        Me.Label308.Text = "0"
        '
        'Label307
        '
        Me.Label307.Location = New System.Drawing.Point(430, 73)
        Me.Label307.Name = "Label307"
        Me.Label307.Size = New System.Drawing.Size(115, 15)
        Me.Label307.Text = "0"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(8, 93)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(55, 15)
        Me.Label41.Text = "L3"
        '
        'Label314
        '
        Me.Label314.Location = New System.Drawing.Point(70, 93)
        Me.Label314.Name = "Label314"
        Me.Label314.Size = New System.Drawing.Size(115, 15)
        Me.Label314.Text = "0"
        '
        'Label310
        '
        Me.Label310.Location = New System.Drawing.Point(190, 93)
        Me.Label310.Name = "Label310"
        Me.Label310.Size = New System.Drawing.Size(115, 15)
        Me.Label310.Text = "0"
        '
        'Label313
        '
        Me.Label313.Location = New System.Drawing.Point(310, 93)
        Me.Label313.Name = "Label313"
        Me.Label313.Size = New System.Drawing.Size(115, 15)
        Me.Label313.Text = "0"
        '
        'Label312
        '
        Me.Label312.Location = New System.Drawing.Point(430, 93)
        Me.Label312.Name = "Label312"
        Me.Label312.Size = New System.Drawing.Size(115, 15)
        Me.Label312.Text = "0"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(8, 113)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(55, 15)
        Me.Label42.Text = "Total"
        '
        'Label316
        '
        Me.Label316.Location = New System.Drawing.Point(430, 113)
        Me.Label316.Name = "Label316"
        Me.Label316.Size = New System.Drawing.Size(115, 15)
        Me.Label316.Text = "0"
        '
        'Label243
        '
        Me.Label243.Location = New System.Drawing.Point(545, 53)
        Me.Label243.Name = "Label243"
        Me.Label243.Size = New System.Drawing.Size(35, 15)
        Me.Label243.Text = "0"
        '
        'Label292
        '
        Me.Label292.Location = New System.Drawing.Point(545, 73)
        Me.Label292.Name = "Label292"
        Me.Label292.Size = New System.Drawing.Size(35, 15)
        Me.Label292.Text = "0"
        '
        'Label311
        '
        Me.Label311.Location = New System.Drawing.Point(545, 93)
        Me.Label311.Name = "Label311"
        Me.Label311.Size = New System.Drawing.Size(35, 15)
        Me.Label311.Text = "0"
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.Label43)
        Me.GroupBox23.Controls.Add(Me.Label44)
        Me.GroupBox23.Controls.Add(Me.Label45)
        Me.GroupBox23.Controls.Add(Me.Label46)
        Me.GroupBox23.Controls.Add(Me.Label47)
        Me.GroupBox23.Controls.Add(Me.Label48)
        Me.GroupBox23.Controls.Add(Me.Label49)
        Me.GroupBox23.Controls.Add(Me.Label232)
        Me.GroupBox23.Controls.Add(Me.Label245)
        Me.GroupBox23.Controls.Add(Me.Label324)
        Me.GroupBox23.Controls.Add(Me.Label334)
        Me.GroupBox23.Controls.Add(Me.Label337)
        Me.GroupBox23.Controls.Add(Me.Label340)
        Me.GroupBox23.Controls.Add(Me.Label50)
        Me.GroupBox23.Controls.Add(Me.Label233)
        Me.GroupBox23.Controls.Add(Me.Label246)
        Me.GroupBox23.Controls.Add(Me.Label325)
        Me.GroupBox23.Controls.Add(Me.Label335)
        Me.GroupBox23.Controls.Add(Me.Label338)
        Me.GroupBox23.Controls.Add(Me.Label341)
        Me.GroupBox23.Controls.Add(Me.Label51)
        Me.GroupBox23.Controls.Add(Me.Label234)
        Me.GroupBox23.Controls.Add(Me.Label247)
        Me.GroupBox23.Controls.Add(Me.Label326)
        Me.GroupBox23.Controls.Add(Me.Label336)
        Me.GroupBox23.Controls.Add(Me.Label339)
        Me.GroupBox23.Controls.Add(Me.Label342)
        Me.GroupBox23.Controls.Add(Me.Label52)
        Me.GroupBox23.Controls.Add(Me.Label53)
        Me.GroupBox23.Controls.Add(Me.Label57)
        Me.GroupBox23.Controls.Add(Me.Label60)
        Me.GroupBox23.Controls.Add(Me.Label315)
        Me.GroupBox23.Controls.Add(Me.Label328)
        Me.GroupBox23.Controls.Add(Me.Label331)
        Me.GroupBox23.Controls.Add(Me.Label63)
        Me.GroupBox23.Controls.Add(Me.Label317)
        Me.GroupBox23.Controls.Add(Me.Label329)
        Me.GroupBox23.Controls.Add(Me.Label332)
        Me.GroupBox23.Controls.Add(Me.Label73)
        Me.GroupBox23.Controls.Add(Me.Label327)
        Me.GroupBox23.Controls.Add(Me.Label330)
        Me.GroupBox23.Controls.Add(Me.Label333)
        Me.GroupBox23.Controls.Add(Me.Label74)
        Me.GroupBox23.Controls.Add(Me.Label901)
        Me.GroupBox23.Controls.Add(Me.Label77)
        Me.GroupBox23.Controls.Add(Me.Label287)
        Me.GroupBox23.Location = New System.Drawing.Point(5, 355)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(1180, 185)
        Me.GroupBox23.Text = "Phase values"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(70, 18)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(105, 15)
        Me.Label43.Text = "V"
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(180, 18)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(105, 15)
        Me.Label44.Text = "I"
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(290, 18)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(105, 15)
        Me.Label45.Text = "P"
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(400, 18)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(105, 15)
        Me.Label46.Text = "Q"
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(510, 18)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(105, 15)
        Me.Label47.Text = "PF"
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(620, 18)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(105, 15)
        Me.Label48.Text = "Angle (Deg)"
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(8, 36)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(55, 15)
        Me.Label49.Text = "L1"
        '
        'Label232
        '
        Me.Label232.Location = New System.Drawing.Point(70, 36)
        Me.Label232.Name = "Label232"
        Me.Label232.Size = New System.Drawing.Size(105, 15)
        Me.Label232.Text = "0"
        '
        'Label245
        '
        Me.Label245.Location = New System.Drawing.Point(180, 36)
        Me.Label245.Name = "Label245"
        Me.Label245.Size = New System.Drawing.Size(105, 15)
        Me.Label245.Text = "0"
        '
        'Label324
        '
        Me.Label324.Location = New System.Drawing.Point(290, 36)
        Me.Label324.Name = "Label324"
        Me.Label324.Size = New System.Drawing.Size(105, 15)
        Me.Label324.Text = "0"
        '
        'Label334
        '
        Me.Label334.Location = New System.Drawing.Point(400, 36)
        Me.Label334.Name = "Label334"
        Me.Label334.Size = New System.Drawing.Size(105, 15)
        Me.Label334.Text = "0"
        '
        'Label337
        '
        Me.Label337.Location = New System.Drawing.Point(510, 36)
        Me.Label337.Name = "Label337"
        Me.Label337.Size = New System.Drawing.Size(105, 15)
        Me.Label337.Text = "0"
        '
        'Label340
        '
        Me.Label340.Location = New System.Drawing.Point(620, 36)
        Me.Label340.Name = "Label340"
        Me.Label340.Size = New System.Drawing.Size(105, 15)
        Me.Label340.Text = "0"
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(8, 54)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(55, 15)
        Me.Label50.Text = "L2"
        '
        'Label233
        '
        Me.Label233.Location = New System.Drawing.Point(70, 54)
        Me.Label233.Name = "Label233"
        Me.Label233.Size = New System.Drawing.Size(105, 15)
        Me.Label233.Text = "0"
        '
        'Label246
        '
        Me.Label246.Location = New System.Drawing.Point(180, 54)
        Me.Label246.Name = "Label246"
        Me.Label246.Size = New System.Drawing.Size(105, 15)
        Me.Label246.Text = "0"
        '
        'Label325
        '
        Me.Label325.Location = New System.Drawing.Point(290, 54)
        Me.Label325.Name = "Label325"
        Me.Label325.Size = New System.Drawing.Size(105, 15)
        Me.Label325.Text = "0"
        '
        'Label335
        '
        Me.Label335.Location = New System.Drawing.Point(400, 54)
        Me.Label335.Name = "Label335"
        Me.Label335.Size = New System.Drawing.Size(105, 15)
        Me.Label335.Text = "0"
        '
        'Label338
        '
        Me.Label338.Location = New System.Drawing.Point(510, 54)
        Me.Label338.Name = "Label338"
        Me.Label338.Size = New System.Drawing.Size(105, 15)
        Me.Label338.Text = "0"
        '
        'Label341
        '
        Me.Label341.Location = New System.Drawing.Point(620, 54)
        Me.Label341.Name = "Label341"
        Me.Label341.Size = New System.Drawing.Size(105, 15)
        Me.Label341.Text = "0"
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(8, 72)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(55, 15)
        Me.Label51.Text = "L3"
        '
        'Label234
        '
        Me.Label234.Location = New System.Drawing.Point(70, 72)
        Me.Label234.Name = "Label234"
        Me.Label234.Size = New System.Drawing.Size(105, 15)
        Me.Label234.Text = "0"
        '
        'Label247
        '
        Me.Label247.Location = New System.Drawing.Point(180, 72)
        Me.Label247.Name = "Label247"
        Me.Label247.Size = New System.Drawing.Size(105, 15)
        Me.Label247.Text = "0"
        '
        'Label326
        '
        Me.Label326.Location = New System.Drawing.Point(290, 72)
        Me.Label326.Name = "Label326"
        Me.Label326.Size = New System.Drawing.Size(105, 15)
        Me.Label326.Text = "0"
        '
        'Label336
        '
        Me.Label336.Location = New System.Drawing.Point(400, 72)
        Me.Label336.Name = "Label336"
        Me.Label336.Size = New System.Drawing.Size(105, 15)
        Me.Label336.Text = "0"
        '
        'Label339
        '
        Me.Label339.Location = New System.Drawing.Point(510, 72)
        Me.Label339.Name = "Label339"
        Me.Label339.Size = New System.Drawing.Size(105, 15)
        Me.Label339.Text = "0"
        '
        'Label342
        '
        Me.Label342.Location = New System.Drawing.Point(620, 72)
        Me.Label342.Name = "Label342"
        Me.Label342.Size = New System.Drawing.Size(105, 15)
        Me.Label342.Text = "0"
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(70, 98)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(105, 15)
        Me.Label52.Text = "V difference"
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(180, 98)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(105, 15)
        Me.Label53.Text = "I difference"
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(290, 98)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(105, 15)
        Me.Label57.Text = "P difference"
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(8, 116)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(55, 15)
        Me.Label60.Text = "L1 - L2"
        '
        'Label315
        '
        Me.Label315.Location = New System.Drawing.Point(70, 116)
        Me.Label315.Name = "Label315"
        Me.Label315.Size = New System.Drawing.Size(105, 15)
        Me.Label315.Text = "0"
        '
        'Label328
        '
        Me.Label328.Location = New System.Drawing.Point(180, 116)
        Me.Label328.Name = "Label328"
        Me.Label328.Size = New System.Drawing.Size(105, 15)
        Me.Label328.Text = "0"
        '
        'Label331
        '
        Me.Label331.Location = New System.Drawing.Point(290, 116)
        Me.Label331.Name = "Label331"
        Me.Label331.Size = New System.Drawing.Size(105, 15)
        Me.Label331.Text = "0"
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(8, 134)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(55, 15)
        Me.Label63.Text = "L2 - L3"
        '
        'Label317
        '
        Me.Label317.Location = New System.Drawing.Point(70, 134)
        Me.Label317.Name = "Label317"
        Me.Label317.Size = New System.Drawing.Size(105, 15)
        Me.Label317.Text = "0"
        '
        'Label329
        '
        Me.Label329.Location = New System.Drawing.Point(180, 134)
        Me.Label329.Name = "Label329"
        Me.Label329.Size = New System.Drawing.Size(105, 15)
        Me.Label329.Text = "0"
        '
        'Label332
        '
        Me.Label332.Location = New System.Drawing.Point(290, 134)
        Me.Label332.Name = "Label332"
        Me.Label332.Size = New System.Drawing.Size(105, 15)
        Me.Label332.Text = "0"
        '
        'Label73
        '
        Me.Label73.Location = New System.Drawing.Point(8, 152)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(55, 15)
        Me.Label73.Text = "L1 - L3"
        '
        'Label327
        '
        Me.Label327.Location = New System.Drawing.Point(70, 152)
        Me.Label327.Name = "Label327"
        Me.Label327.Size = New System.Drawing.Size(105, 15)
        Me.Label327.Text = "0"
        '
        'Label330
        '
        Me.Label330.Location = New System.Drawing.Point(180, 152)
        Me.Label330.Name = "Label330"
        Me.Label330.Size = New System.Drawing.Size(105, 15)
        Me.Label330.Text = "0"
        '
        'Label333
        '
        Me.Label333.Location = New System.Drawing.Point(290, 152)
        Me.Label333.Name = "Label333"
        Me.Label333.Size = New System.Drawing.Size(105, 15)
        Me.Label333.Text = "0"
        '
        'Label74
        '
        Me.Label74.Location = New System.Drawing.Point(760, 36)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(110, 15)
        Me.Label74.Text = "I neutral"
        '
        'Label901
        '
        Me.Label901.Location = New System.Drawing.Point(870, 36)
        Me.Label901.Name = "Label901"
        Me.Label901.Size = New System.Drawing.Size(100, 15)
        Me.Label901.Text = "0"
        '
        'Label77
        '
        Me.Label77.Location = New System.Drawing.Point(760, 54)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(110, 15)
        Me.Label77.Text = "Frequency (Hz)"
        '
        'Label287
        '
        Me.Label287.Location = New System.Drawing.Point(870, 54)
        Me.Label287.Name = "Label287"
        Me.Label287.Size = New System.Drawing.Size(100, 15)
        Me.Label287.Text = "0"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox9)
        Me.TabPage2.Controls.Add(Me.GroupBox10)
        Me.TabPage2.Controls.Add(Me.GroupBox41)
        Me.TabPage2.Controls.Add(Me.GroupBox11)
        Me.TabPage2.Controls.Add(Me.GroupBox12)
        Me.TabPage2.Controls.Add(Me.Label104)
        Me.TabPage2.Controls.Add(Me.ComboBox17)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(1192, 702)
        Me.TabPage2.Text = "Meters"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label79)
        Me.GroupBox9.Controls.Add(Me.Meter1)
        Me.GroupBox9.Controls.Add(Me.Label71)
        Me.GroupBox9.Controls.Add(Me.Label80)
        Me.GroupBox9.Controls.Add(Me.Meter2)
        Me.GroupBox9.Controls.Add(Me.Label75)
        Me.GroupBox9.Controls.Add(Me.Label83)
        Me.GroupBox9.Controls.Add(Me.Meter3)
        Me.GroupBox9.Controls.Add(Me.Label78)
        Me.GroupBox9.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(405, 125)
        Me.GroupBox9.Text = "Voltage"
        '
        'Label79
        '
        Me.Label79.Location = New System.Drawing.Point(10, 18)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(120, 15)
        Me.Label79.Text = "V L1"
        '
        'Meter1
        '
        Me.Meter1.Location = New System.Drawing.Point(10, 35)
        Me.Meter1.Name = "Meter1"
        Me.Meter1.Range = New NationalInstruments.UI.Range(0.0R, 130.0R)
        Me.Meter1.Size = New System.Drawing.Size(120, 60)
        '
        'Label71
        '
        Me.Label71.Location = New System.Drawing.Point(10, 101)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(120, 15)
        Me.Label71.Text = "0"
        '
        'Label80
        '
        Me.Label80.Location = New System.Drawing.Point(140, 18)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(120, 15)
        Me.Label80.Text = "V L2"
        '
        'Meter2
        '
        Me.Meter2.Location = New System.Drawing.Point(140, 35)
        Me.Meter2.Name = "Meter2"
        Me.Meter2.Range = New NationalInstruments.UI.Range(0.0R, 130.0R)
        Me.Meter2.Size = New System.Drawing.Size(120, 60)
        '
        'Label75
        '
        Me.Label75.Location = New System.Drawing.Point(140, 101)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(120, 15)
        Me.Label75.Text = "0"
        '
        'Label83
        '
        Me.Label83.Location = New System.Drawing.Point(270, 18)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(120, 15)
        Me.Label83.Text = "V L3"
        '
        'Meter3
        '
        Me.Meter3.Location = New System.Drawing.Point(270, 35)
        Me.Meter3.Name = "Meter3"
        Me.Meter3.Range = New NationalInstruments.UI.Range(0.0R, 130.0R)
        Me.Meter3.Size = New System.Drawing.Size(120, 60)
        '
        'Label78
        '
        Me.Label78.Location = New System.Drawing.Point(270, 101)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(120, 15)
        Me.Label78.Text = "0"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label84)
        Me.GroupBox10.Controls.Add(Me.Meter5)
        Me.GroupBox10.Controls.Add(Me.Label81)
        Me.GroupBox10.Controls.Add(Me.Label85)
        Me.GroupBox10.Controls.Add(Me.Meter4)
        Me.GroupBox10.Controls.Add(Me.Label86)
        Me.GroupBox10.Controls.Add(Me.Label87)
        Me.GroupBox10.Controls.Add(Me.Meter6)
        Me.GroupBox10.Controls.Add(Me.Label82)
        Me.GroupBox10.Location = New System.Drawing.Point(420, 5)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(405, 125)
        Me.GroupBox10.Text = "Current"
        '
        'Label84
        '
        Me.Label84.Location = New System.Drawing.Point(10, 18)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(120, 15)
        Me.Label84.Text = "I L1"
        '
        'Meter5
        '
        Me.Meter5.Location = New System.Drawing.Point(10, 35)
        Me.Meter5.Name = "Meter5"
        Me.Meter5.Range = New NationalInstruments.UI.Range(-8.0R, 8.0R)
        Me.Meter5.Size = New System.Drawing.Size(120, 60)
        '
        'Label81
        '
        Me.Label81.Location = New System.Drawing.Point(10, 101)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(120, 15)
        Me.Label81.Text = "0"
        '
        'Label85
        '
        Me.Label85.Location = New System.Drawing.Point(140, 18)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(120, 15)
        Me.Label85.Text = "I L2"
        '
        'Meter4
        '
        Me.Meter4.Location = New System.Drawing.Point(140, 35)
        Me.Meter4.Name = "Meter4"
        Me.Meter4.Range = New NationalInstruments.UI.Range(-8.0R, 8.0R)
        Me.Meter4.Size = New System.Drawing.Size(120, 60)
        '
        'Label86
        '
        Me.Label86.Location = New System.Drawing.Point(140, 101)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(120, 15)
        Me.Label86.Text = "0"
        '
        'Label87
        '
        Me.Label87.Location = New System.Drawing.Point(270, 18)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(120, 15)
        Me.Label87.Text = "I L3"
        '
        'Meter6
        '
        Me.Meter6.Location = New System.Drawing.Point(270, 35)
        Me.Meter6.Name = "Meter6"
        Me.Meter6.Range = New NationalInstruments.UI.Range(-8.0R, 8.0R)
        Me.Meter6.Size = New System.Drawing.Size(120, 60)
        '
        'Label82
        '
        Me.Label82.Location = New System.Drawing.Point(270, 101)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(120, 15)
        Me.Label82.Text = "0"
        '
        'GroupBox41
        '
        Me.GroupBox41.Controls.Add(Me.Label88)
        Me.GroupBox41.Controls.Add(Me.Meter7)
        Me.GroupBox41.Controls.Add(Me.Label90)
        Me.GroupBox41.Controls.Add(Me.Label89)
        Me.GroupBox41.Controls.Add(Me.Meter16)
        Me.GroupBox41.Controls.Add(Me.Label117)
        Me.GroupBox41.Controls.Add(Me.Label91)
        Me.GroupBox41.Controls.Add(Me.Label126)
        Me.GroupBox41.Location = New System.Drawing.Point(835, 5)
        Me.GroupBox41.Name = "GroupBox41"
        Me.GroupBox41.Size = New System.Drawing.Size(275, 150)
        Me.GroupBox41.Text = "Frequency and power factor"
        '
        'Label88
        '
        Me.Label88.Location = New System.Drawing.Point(10, 18)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(120, 15)
        Me.Label88.Text = "Frequency (Hz)"
        '
        'Meter7
        '
        Me.Meter7.Location = New System.Drawing.Point(10, 35)
        Me.Meter7.Name = "Meter7"
        Me.Meter7.Range = New NationalInstruments.UI.Range(45.0R, 65.0R)
        Me.Meter7.Size = New System.Drawing.Size(120, 60)
        '
        'Label90
        '
        Me.Label90.Location = New System.Drawing.Point(10, 101)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(120, 15)
        Me.Label90.Text = "0"
        '
        'Label89
        '
        Me.Label89.Location = New System.Drawing.Point(140, 18)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(120, 15)
        Me.Label89.Text = "Power factor Total"
        '
        'Meter16
        '
        Me.Meter16.Location = New System.Drawing.Point(140, 35)
        Me.Meter16.Name = "Meter16"
        Me.Meter16.Range = New NationalInstruments.UI.Range(-1.0R, 1.0R)
        Me.Meter16.Size = New System.Drawing.Size(120, 60)
        '
        'Label117
        '
        Me.Label117.Location = New System.Drawing.Point(140, 101)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(120, 15)
        Me.Label117.Text = "0"
        '
        'Label91
        '
        Me.Label91.Location = New System.Drawing.Point(10, 123)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(100, 15)
        Me.Label91.Text = "Power direction"
        '
        'Label126
        '
        Me.Label126.Location = New System.Drawing.Point(110, 123)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(150, 15)
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label92)
        Me.GroupBox11.Controls.Add(Me.Meter9)
        Me.GroupBox11.Controls.Add(Me.Label93)
        Me.GroupBox11.Controls.Add(Me.Label95)
        Me.GroupBox11.Controls.Add(Me.Meter8)
        Me.GroupBox11.Controls.Add(Me.Label98)
        Me.GroupBox11.Controls.Add(Me.Label96)
        Me.GroupBox11.Controls.Add(Me.Meter10)
        Me.GroupBox11.Controls.Add(Me.Label94)
        Me.GroupBox11.Controls.Add(Me.Label97)
        Me.GroupBox11.Controls.Add(Me.Meter11)
        Me.GroupBox11.Controls.Add(Me.Label102)
        Me.GroupBox11.Location = New System.Drawing.Point(5, 160)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(535, 125)
        Me.GroupBox11.Text = "Active power"
        '
        'Label92
        '
        Me.Label92.Location = New System.Drawing.Point(10, 18)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(120, 15)
        Me.Label92.Text = "P L1"
        '
        'Meter9
        '
        Me.Meter9.Location = New System.Drawing.Point(10, 35)
        Me.Meter9.Name = "Meter9"
        Me.Meter9.Range = New NationalInstruments.UI.Range(-1500.0R, 1500.0R)
        Me.Meter9.Size = New System.Drawing.Size(120, 60)
        '
        'Label93
        '
        Me.Label93.Location = New System.Drawing.Point(10, 101)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(120, 15)
        Me.Label93.Text = "0"
        '
        'Label95
        '
        Me.Label95.Location = New System.Drawing.Point(140, 18)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(120, 15)
        Me.Label95.Text = "P L2"
        '
        'Meter8
        '
        Me.Meter8.Location = New System.Drawing.Point(140, 35)
        Me.Meter8.Name = "Meter8"
        Me.Meter8.Range = New NationalInstruments.UI.Range(-1500.0R, 1500.0R)
        Me.Meter8.Size = New System.Drawing.Size(120, 60)
        '
        'Label98
        '
        Me.Label98.Location = New System.Drawing.Point(140, 101)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(120, 15)
        Me.Label98.Text = "0"
        '
        'Label96
        '
        Me.Label96.Location = New System.Drawing.Point(270, 18)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(120, 15)
        Me.Label96.Text = "P L3"
        '
        'Meter10
        '
        Me.Meter10.Location = New System.Drawing.Point(270, 35)
        Me.Meter10.Name = "Meter10"
        Me.Meter10.Range = New NationalInstruments.UI.Range(-1500.0R, 1500.0R)
        Me.Meter10.Size = New System.Drawing.Size(120, 60)
        '
        'Label94
        '
        Me.Label94.Location = New System.Drawing.Point(270, 101)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(120, 15)
        Me.Label94.Text = "0"
        '
        'Label97
        '
        Me.Label97.Location = New System.Drawing.Point(400, 18)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(120, 15)
        Me.Label97.Text = "P Total"
        '
        'Meter11
        '
        Me.Meter11.Location = New System.Drawing.Point(400, 35)
        Me.Meter11.Name = "Meter11"
        Me.Meter11.Range = New NationalInstruments.UI.Range(-1500.0R, 1500.0R)
        Me.Meter11.Size = New System.Drawing.Size(120, 60)
        '
        'Label102
        '
        Me.Label102.Location = New System.Drawing.Point(400, 101)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(120, 15)
        Me.Label102.Text = "0"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Label99)
        Me.GroupBox12.Controls.Add(Me.Meter14)
        Me.GroupBox12.Controls.Add(Me.Label108)
        Me.GroupBox12.Controls.Add(Me.Label100)
        Me.GroupBox12.Controls.Add(Me.Meter13)
        Me.GroupBox12.Controls.Add(Me.Label113)
        Me.GroupBox12.Controls.Add(Me.Label101)
        Me.GroupBox12.Controls.Add(Me.Meter15)
        Me.GroupBox12.Controls.Add(Me.Label109)
        Me.GroupBox12.Controls.Add(Me.Label103)
        Me.GroupBox12.Controls.Add(Me.Meter12)
        Me.GroupBox12.Controls.Add(Me.Label105)
        Me.GroupBox12.Location = New System.Drawing.Point(550, 160)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(535, 125)
        Me.GroupBox12.Text = "Reactive power"
        '
        'Label99
        '
        Me.Label99.Location = New System.Drawing.Point(10, 18)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(120, 15)
        Me.Label99.Text = "Q L1"
        '
        'Meter14
        '
        Me.Meter14.Location = New System.Drawing.Point(10, 35)
        Me.Meter14.Name = "Meter14"
        Me.Meter14.Range = New NationalInstruments.UI.Range(-1500.0R, 1500.0R)
        Me.Meter14.Size = New System.Drawing.Size(120, 60)
        '
        'Label108
        '
        Me.Label108.Location = New System.Drawing.Point(10, 101)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(120, 15)
        Me.Label108.Text = "0"
        '
        'Label100
        '
        Me.Label100.Location = New System.Drawing.Point(140, 18)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(120, 15)
        Me.Label100.Text = "Q L2"
        '
        'Meter13
        '
        Me.Meter13.Location = New System.Drawing.Point(140, 35)
        Me.Meter13.Name = "Meter13"
        Me.Meter13.Range = New NationalInstruments.UI.Range(-1500.0R, 1500.0R)
        Me.Meter13.Size = New System.Drawing.Size(120, 60)
        '
        'Label113
        '
        Me.Label113.Location = New System.Drawing.Point(140, 101)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(120, 15)
        Me.Label113.Text = "0"
        '
        'Label101
        '
        Me.Label101.Location = New System.Drawing.Point(270, 18)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(120, 15)
        Me.Label101.Text = "Q L3"
        '
        'Meter15
        '
        Me.Meter15.Location = New System.Drawing.Point(270, 35)
        Me.Meter15.Name = "Meter15"
        Me.Meter15.Range = New NationalInstruments.UI.Range(-1500.0R, 1500.0R)
        Me.Meter15.Size = New System.Drawing.Size(120, 60)
        '
        'Label109
        '
        Me.Label109.Location = New System.Drawing.Point(270, 101)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(120, 15)
        Me.Label109.Text = "0"
        '
        'Label103
        '
        Me.Label103.Location = New System.Drawing.Point(400, 18)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(120, 15)
        Me.Label103.Text = "Q Total"
        '
        'Meter12
        '
        Me.Meter12.Location = New System.Drawing.Point(400, 35)
        Me.Meter12.Name = "Meter12"
        Me.Meter12.Range = New NationalInstruments.UI.Range(-1500.0R, 1500.0R)
        Me.Meter12.Size = New System.Drawing.Size(120, 60)
        '
        'Label105
        '
        Me.Label105.Location = New System.Drawing.Point(400, 101)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(120, 15)
        Me.Label105.Text = "0"
        '
        'Label104
        '
        Me.Label104.Location = New System.Drawing.Point(10, 298)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(85, 15)
        Me.Label104.Text = "Measurement"
        '
        'ComboBox17
        '
        Me.ComboBox17.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox17.Items.AddRange(New Object() {"Primary Measurment", "Secondary Measurment"})
        Me.ComboBox17.Location = New System.Drawing.Point(95, 295)
        Me.ComboBox17.Name = "ComboBox17"
        Me.ComboBox17.Size = New System.Drawing.Size(170, 21)
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox5)
        Me.TabPage3.Controls.Add(Me.GroupBox6)
        Me.TabPage3.Controls.Add(Me.GroupBox7)
        Me.TabPage3.Controls.Add(Me.GroupBox27)
        Me.TabPage3.Controls.Add(Me.GroupBox35)
        Me.TabPage3.Controls.Add(Me.PictureBox10)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(1192, 702)
        Me.TabPage3.Text = "Configuration"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label106)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Controls.Add(Me.Label107)
        Me.GroupBox5.Controls.Add(Me.Label66)
        Me.GroupBox5.Controls.Add(Me.Label110)
        Me.GroupBox5.Controls.Add(Me.Label67)
        Me.GroupBox5.Controls.Add(Me.Label111)
        Me.GroupBox5.Controls.Add(Me.Label125)
        Me.GroupBox5.Controls.Add(Me.Label112)
        Me.GroupBox5.Controls.Add(Me.Label70)
        Me.GroupBox5.Controls.Add(Me.Label114)
        Me.GroupBox5.Controls.Add(Me.Label161)
        Me.GroupBox5.Controls.Add(Me.Label115)
        Me.GroupBox5.Controls.Add(Me.Label141)
        Me.GroupBox5.Controls.Add(Me.Label116)
        Me.GroupBox5.Controls.Add(Me.Label168)
        Me.GroupBox5.Controls.Add(Me.Label349)
        Me.GroupBox5.Controls.Add(Me.Label346)
        Me.GroupBox5.Controls.Add(Me.Label350)
        Me.GroupBox5.Controls.Add(Me.Label400)
        Me.GroupBox5.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(400, 250)
        Me.GroupBox5.Text = "Information"
        '
        'Label106
        '
        Me.Label106.Location = New System.Drawing.Point(10, 23)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(150, 15)
        Me.Label106.Text = "Mode"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(165, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(225, 15)
        Me.Label1.Text = "0"
        '
        'Label107
        '
        Me.Label107.Location = New System.Drawing.Point(10, 45)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(150, 15)
        Me.Label107.Text = "Wiring"
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(165, 45)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(225, 15)
        '
        'Label110
        '
        Me.Label110.Location = New System.Drawing.Point(10, 67)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(150, 15)
        Me.Label110.Text = "Baud rate"
        '
        'Label67
        '
        Me.Label67.Location = New System.Drawing.Point(165, 67)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(225, 15)
        '
        'Label111
        '
        Me.Label111.Location = New System.Drawing.Point(10, 89)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(150, 15)
        Me.Label111.Text = "Parity / Stop bit"
        '
        'Label125
        '
        Me.Label125.Location = New System.Drawing.Point(165, 89)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(225, 15)
        '
        'Label112
        '
        Me.Label112.Location = New System.Drawing.Point(10, 111)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(150, 15)
        Me.Label112.Text = "Slave ID"
        '
        'Label70
        '
        Me.Label70.Location = New System.Drawing.Point(165, 111)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(225, 15)
        Me.Label70.Text = "0"
        '
        'Label114
        '
        Me.Label114.Location = New System.Drawing.Point(10, 133)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(150, 15)
        Me.Label114.Text = "Nominal frequency (Hz)"
        '
        'Label161
        '
        Me.Label161.Location = New System.Drawing.Point(165, 133)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(225, 15)
        Me.Label161.Text = "0"
        '
        'Label115
        '
        Me.Label115.Location = New System.Drawing.Point(10, 155)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(150, 15)
        Me.Label115.Text = "Date code"
        '
        'Label141
        '
        Me.Label141.Location = New System.Drawing.Point(165, 155)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(225, 15)
        Me.Label141.Text = "0"
        '
        'Label116
        '
        Me.Label116.Location = New System.Drawing.Point(10, 177)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(150, 15)
        Me.Label116.Text = "Serial number"
        '
        'Label168
        '
        Me.Label168.Location = New System.Drawing.Point(165, 177)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(225, 15)
        Me.Label168.Text = "0"
        '
        'Label349
        '
        Me.Label349.Location = New System.Drawing.Point(10, 199)
        Me.Label349.Name = "Label349"
        Me.Label349.Size = New System.Drawing.Size(150, 15)
        Me.Label349.Text = "Software version"
        '
        'Label346
        '
        Me.Label346.Location = New System.Drawing.Point(165, 199)
        Me.Label346.Name = "Label346"
        Me.Label346.Size = New System.Drawing.Size(225, 15)
        Me.Label346.Text = "0"
        '
        'Label350
        '
        Me.Label350.Location = New System.Drawing.Point(10, 221)
        Me.Label350.Name = "Label350"
        Me.Label350.Size = New System.Drawing.Size(150, 15)
        Me.Label350.Text = "Timer count"
        '
        'Label400
        '
        Me.Label400.Location = New System.Drawing.Point(165, 221)
        Me.Label400.Name = "Label400"
        Me.Label400.Size = New System.Drawing.Size(225, 15)
        Me.Label400.Text = "0"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label356)
        Me.GroupBox6.Controls.Add(Me.Label897)
        Me.GroupBox6.Controls.Add(Me.Label362)
        Me.GroupBox6.Controls.Add(Me.ProgressBar2)
        Me.GroupBox6.Controls.Add(Me.Label364)
        Me.GroupBox6.Controls.Add(Me.Led10)
        Me.GroupBox6.Controls.Add(Me.Led11)
        Me.GroupBox6.Controls.Add(Me.Led12)
        Me.GroupBox6.Controls.Add(Me.Led13)
        Me.GroupBox6.Controls.Add(Me.Led14)
        Me.GroupBox6.Controls.Add(Me.Led15)
        Me.GroupBox6.Location = New System.Drawing.Point(5, 260)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(400, 100)
        Me.GroupBox6.Text = "Status"
        '
        'Label356
        '
        Me.Label356.Location = New System.Drawing.Point(10, 23)
        Me.Label356.Name = "Label356"
        Me.Label356.Size = New System.Drawing.Size(150, 15)
        Me.Label356.Text = "Error code"
        '
        'Label897
        '
        Me.Label897.Location = New System.Drawing.Point(165, 23)
        Me.Label897.Name = "Label897"
        Me.Label897.Size = New System.Drawing.Size(60, 15)
        Me.Label897.Text = "0"
        '
        'Label362
        '
        Me.Label362.Location = New System.Drawing.Point(10, 48)
        Me.Label362.Name = "Label362"
        Me.Label362.Size = New System.Drawing.Size(150, 15)
        Me.Label362.Text = "Error code (bits 0-3)"
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(165, 47)
        Me.ProgressBar2.Maximum = 15
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(150, 16)
        '
        'Label364
        '
        Me.Label364.Location = New System.Drawing.Point(10, 73)
        Me.Label364.Name = "Label364"
        Me.Label364.Size = New System.Drawing.Size(150, 15)
        Me.Label364.Text = "Error"
        '
        'Led10
        '
        Me.Led10.Location = New System.Drawing.Point(165, 70)
        Me.Led10.Name = "Led10"
        Me.Led10.Size = New System.Drawing.Size(20, 20)
        '
        'Led11
        '
        Me.Led11.Location = New System.Drawing.Point(190, 70)
        Me.Led11.Name = "Led11"
        Me.Led11.Size = New System.Drawing.Size(20, 20)
        '
        'Led12
        '
        Me.Led12.Location = New System.Drawing.Point(215, 70)
        Me.Led12.Name = "Led12"
        Me.Led12.Size = New System.Drawing.Size(20, 20)
        '
        'Led13
        '
        Me.Led13.Location = New System.Drawing.Point(240, 70)
        Me.Led13.Name = "Led13"
        Me.Led13.Size = New System.Drawing.Size(20, 20)
        '
        'Led14
        '
        Me.Led14.Location = New System.Drawing.Point(265, 70)
        Me.Led14.Name = "Led14"
        Me.Led14.Size = New System.Drawing.Size(20, 20)
        '
        'Led15
        '
        Me.Led15.Location = New System.Drawing.Point(290, 70)
        Me.Led15.Name = "Led15"
        Me.Led15.Size = New System.Drawing.Size(20, 20)
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label219)
        Me.GroupBox7.Controls.Add(Me.PictureBox18)
        Me.GroupBox7.Location = New System.Drawing.Point(415, 5)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(350, 265)
        Me.GroupBox7.Text = "Wiring"
        '
        'Label219
        '
        Me.Label219.Location = New System.Drawing.Point(10, 21)
        Me.Label219.Name = "Label219"
        Me.Label219.Size = New System.Drawing.Size(330, 15)
        '
        'PictureBox18
        '
        Me.PictureBox18.Image = Global.WindowsApplication1.My.Resources.Resources.TM3P4WU3
        Me.PictureBox18.Location = New System.Drawing.Point(10, 40)
        Me.PictureBox18.Name = "PictureBox18"
        Me.PictureBox18.Size = New System.Drawing.Size(330, 215)
        Me.PictureBox18.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'GroupBox27
        '
        Me.GroupBox27.Controls.Add(Me.Label365)
        Me.GroupBox27.Controls.Add(Me.ComboBox13)
        Me.GroupBox27.Controls.Add(Me.Label366)
        Me.GroupBox27.Controls.Add(Me.ComboBox18)
        Me.GroupBox27.Location = New System.Drawing.Point(775, 5)
        Me.GroupBox27.Name = "GroupBox27"
        Me.GroupBox27.Size = New System.Drawing.Size(410, 80)
        Me.GroupBox27.Text = "Wiring and nominal frequency"
        '
        'Label365
        '
        Me.Label365.Location = New System.Drawing.Point(10, 23)
        Me.Label365.Name = "Label365"
        Me.Label365.Size = New System.Drawing.Size(140, 15)
        Me.Label365.Text = "Wiring"
        '
        'ComboBox13
        '
        Me.ComboBox13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox13.Items.AddRange(New Object() {"3 Phase 4 wire Unbalance", "3 Phase 4 wire Balance", "3 Phase 3 wire Unbalance", "3 Phase 3 wire Balance Type 1", "3 Phase 3 wire Balance Type 2", "1 Phase"})
        Me.ComboBox13.Location = New System.Drawing.Point(155, 20)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.Size = New System.Drawing.Size(240, 21)
        '
        'Label366
        '
        Me.Label366.Location = New System.Drawing.Point(10, 51)
        Me.Label366.Name = "Label366"
        Me.Label366.Size = New System.Drawing.Size(140, 15)
        Me.Label366.Text = "Nominal frequency (Hz)"
        '
        'ComboBox18
        '
        Me.ComboBox18.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox18.Items.AddRange(New Object() {"50", "60"})
        Me.ComboBox18.Location = New System.Drawing.Point(155, 48)
        Me.ComboBox18.Name = "ComboBox18"
        Me.ComboBox18.Size = New System.Drawing.Size(80, 21)
        '
        'GroupBox35
        '
        Me.GroupBox35.Controls.Add(Me.Label367)
        Me.GroupBox35.Controls.Add(Me.TextBox13)
        Me.GroupBox35.Controls.Add(Me.Button63)
        Me.GroupBox35.Controls.Add(Me.Label368)
        Me.GroupBox35.Controls.Add(Me.TextBox14)
        Me.GroupBox35.Controls.Add(Me.Button64)
        Me.GroupBox35.Location = New System.Drawing.Point(775, 90)
        Me.GroupBox35.Name = "GroupBox35"
        Me.GroupBox35.Size = New System.Drawing.Size(410, 80)
        Me.GroupBox35.Text = "Date code and serial number"
        '
        'Label367
        '
        Me.Label367.Location = New System.Drawing.Point(10, 23)
        Me.Label367.Name = "Label367"
        Me.Label367.Size = New System.Drawing.Size(140, 15)
        Me.Label367.Text = "Date code (YYMM)"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(155, 20)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(80, 20)
        Me.TextBox13.Text = "0"
        '
        'Button63
        '
        Me.Button63.Location = New System.Drawing.Point(245, 18)
        Me.Button63.Name = "Button63"
        Me.Button63.Size = New System.Drawing.Size(150, 23)
        Me.Button63.Text = "Set date code"
        '
        'Label368
        '
        Me.Label368.Location = New System.Drawing.Point(10, 51)
        Me.Label368.Name = "Label368"
        Me.Label368.Size = New System.Drawing.Size(140, 15)
        Me.Label368.Text = "Serial number"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(155, 48)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(80, 20)
        Me.TextBox14.Text = "0"
        '
        'Button64
        '
        Me.Button64.Location = New System.Drawing.Point(245, 46)
        Me.Button64.Name = "Button64"
        Me.Button64.Size = New System.Drawing.Size(150, 23)
        Me.Button64.Text = "Set serial number"
        '
        'PictureBox10
        '
        Me.PictureBox10.Image = Global.WindowsApplication1.My.Resources.Resources.config
        Me.PictureBox10.Location = New System.Drawing.Point(775, 180)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox10.Visible = False
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox8)
        Me.TabPage4.Controls.Add(Me.GroupBox38)
        Me.TabPage4.Controls.Add(Me.PictureBox11)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(1192, 702)
        Me.TabPage4.Text = "CT / PT"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.RadioButton1)
        Me.GroupBox8.Controls.Add(Me.RadioButton2)
        Me.GroupBox8.Controls.Add(Me.GroupBox16)
        Me.GroupBox8.Controls.Add(Me.GroupBox37)
        Me.GroupBox8.Controls.Add(Me.Label378)
        Me.GroupBox8.Controls.Add(Me.TextBox5)
        Me.GroupBox8.Controls.Add(Me.Button20)
        Me.GroupBox8.Controls.Add(Me.Label379)
        Me.GroupBox8.Controls.Add(Me.TextBox4)
        Me.GroupBox8.Controls.Add(Me.Button19)
        Me.GroupBox8.Controls.Add(Me.Label380)
        Me.GroupBox8.Controls.Add(Me.ComboBox16)
        Me.GroupBox8.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(640, 245)
        Me.GroupBox8.Text = "PT / CT setting"
        '
        'RadioButton1
        '
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(10, 18)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(300, 22)
        Me.RadioButton1.Text = "PT phase value (L-N)"
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(325, 18)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(300, 22)
        Me.RadioButton2.Text = "PT line value (L-L)"
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.Label371)
        Me.GroupBox16.Controls.Add(Me.TextBox2)
        Me.GroupBox16.Controls.Add(Me.Button17)
        Me.GroupBox16.Controls.Add(Me.Label377)
        Me.GroupBox16.Controls.Add(Me.TextBox3)
        Me.GroupBox16.Controls.Add(Me.Button18)
        Me.GroupBox16.Location = New System.Drawing.Point(10, 45)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(305, 85)
        Me.GroupBox16.Text = "PT phase (L-N)"
        '
        'Label371
        '
        Me.Label371.Location = New System.Drawing.Point(10, 25)
        Me.Label371.Name = "Label371"
        Me.Label371.Size = New System.Drawing.Size(110, 15)
        Me.Label371.Text = "PT primary (V)"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(125, 22)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(90, 20)
        Me.TextBox2.Text = "0"
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(225, 20)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(70, 23)
        Me.Button17.Text = "Set"
        '
        'Label377
        '
        Me.Label377.Location = New System.Drawing.Point(10, 53)
        Me.Label377.Name = "Label377"
        Me.Label377.Size = New System.Drawing.Size(110, 15)
        Me.Label377.Text = "PT secondary (V)"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(125, 50)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(90, 20)
        Me.TextBox3.Text = "0"
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(225, 48)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(70, 23)
        Me.Button18.Text = "Set"
        '
        'GroupBox37
        '
        Me.GroupBox37.Controls.Add(Me.Label119)
        Me.GroupBox37.Controls.Add(Me.TextBox11)
        Me.GroupBox37.Controls.Add(Me.Button65)
        Me.GroupBox37.Controls.Add(Me.Label118)
        Me.GroupBox37.Controls.Add(Me.TextBox12)
        Me.GroupBox37.Controls.Add(Me.Button66)
        Me.GroupBox37.Location = New System.Drawing.Point(325, 45)
        Me.GroupBox37.Name = "GroupBox37"
        Me.GroupBox37.Size = New System.Drawing.Size(305, 85)
        Me.GroupBox37.Text = "PT line (L-L)"
        '
        'Label119
        '
        Me.Label119.Location = New System.Drawing.Point(10, 25)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(110, 15)
        Me.Label119.Text = "PT primary (V)"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(125, 22)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(90, 20)
        Me.TextBox11.Text = "0"
        '
        'Button65
        '
        Me.Button65.Location = New System.Drawing.Point(225, 20)
        Me.Button65.Name = "Button65"
        Me.Button65.Size = New System.Drawing.Size(70, 23)
        Me.Button65.Text = "Set"
        '
        'Label118
        '
        Me.Label118.Location = New System.Drawing.Point(10, 53)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(110, 15)
        Me.Label118.Text = "PT secondary (V)"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(125, 50)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(90, 20)
        Me.TextBox12.Text = "0"
        '
        'Button66
        '
        Me.Button66.Location = New System.Drawing.Point(225, 48)
        Me.Button66.Name = "Button66"
        Me.Button66.Size = New System.Drawing.Size(70, 23)
        Me.Button66.Text = "Set"
        '
        'Label378
        '
        Me.Label378.Location = New System.Drawing.Point(20, 153)
        Me.Label378.Name = "Label378"
        Me.Label378.Size = New System.Drawing.Size(110, 15)
        Me.Label378.Text = "CT primary (A)"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(135, 150)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(90, 20)
        Me.TextBox5.Text = "0"
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(235, 148)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(70, 23)
        Me.Button20.Text = "Set"
        '
        'Label379
        '
        Me.Label379.Location = New System.Drawing.Point(20, 183)
        Me.Label379.Name = "Label379"
        Me.Label379.Size = New System.Drawing.Size(110, 15)
        Me.Label379.Text = "CT secondary (A)"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(135, 180)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(90, 20)
        Me.TextBox4.Text = "0"
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(235, 178)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(70, 23)
        Me.Button19.Text = "Set"
        '
        'Label380
        '
        Me.Label380.Location = New System.Drawing.Point(20, 213)
        Me.Label380.Name = "Label380"
        Me.Label380.Size = New System.Drawing.Size(110, 15)
        Me.Label380.Text = "CT secondary (A)"
        '
        'ComboBox16
        '
        Me.ComboBox16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox16.Items.AddRange(New Object() {"1", "5"})
        Me.ComboBox16.Location = New System.Drawing.Point(135, 210)
        Me.ComboBox16.Name = "ComboBox16"
        Me.ComboBox16.Size = New System.Drawing.Size(90, 21)
        '
        'GroupBox38
        '
        Me.GroupBox38.Controls.Add(Me.Label381)
        Me.GroupBox38.Controls.Add(Me.Label55)
        Me.GroupBox38.Controls.Add(Me.Label348)
        Me.GroupBox38.Controls.Add(Me.Label352)
        Me.GroupBox38.Controls.Add(Me.Label382)
        Me.GroupBox38.Controls.Add(Me.Label56)
        Me.GroupBox38.Controls.Add(Me.Label351)
        Me.GroupBox38.Controls.Add(Me.Label347)
        Me.GroupBox38.Controls.Add(Me.Label383)
        Me.GroupBox38.Controls.Add(Me.Label62)
        Me.GroupBox38.Controls.Add(Me.Label384)
        Me.GroupBox38.Controls.Add(Me.Label59)
        Me.GroupBox38.Location = New System.Drawing.Point(655, 5)
        Me.GroupBox38.Name = "GroupBox38"
        Me.GroupBox38.Size = New System.Drawing.Size(530, 165)
        Me.GroupBox38.Text = "PT / CT values"
        '
        'Label381
        '
        Me.Label381.Location = New System.Drawing.Point(10, 23)
        Me.Label381.Name = "Label381"
        Me.Label381.Size = New System.Drawing.Size(150, 15)
        Me.Label381.Text = "PT primary (phase)"
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(165, 23)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(200, 15)
        '
        'Label348
        '
        Me.Label348.Location = New System.Drawing.Point(10, 45)
        Me.Label348.Name = "Label348"
        Me.Label348.Size = New System.Drawing.Size(150, 15)
        Me.Label348.Text = "PT primary (line)"
        '
        'Label352
        '
        Me.Label352.Location = New System.Drawing.Point(165, 45)
        Me.Label352.Name = "Label352"
        Me.Label352.Size = New System.Drawing.Size(200, 15)
        '
        'Label382
        '
        Me.Label382.Location = New System.Drawing.Point(10, 67)
        Me.Label382.Name = "Label382"
        Me.Label382.Size = New System.Drawing.Size(150, 15)
        Me.Label382.Text = "PT secondary (phase)"
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(165, 67)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(200, 15)
        '
        'Label351
        '
        Me.Label351.Location = New System.Drawing.Point(10, 89)
        Me.Label351.Name = "Label351"
        Me.Label351.Size = New System.Drawing.Size(150, 15)
        Me.Label351.Text = "PT secondary (line)"
        '
        'Label347
        '
        Me.Label347.Location = New System.Drawing.Point(165, 89)
        Me.Label347.Name = "Label347"
        Me.Label347.Size = New System.Drawing.Size(200, 15)
        '
        'Label383
        '
        Me.Label383.Location = New System.Drawing.Point(10, 111)
        Me.Label383.Name = "Label383"
        Me.Label383.Size = New System.Drawing.Size(150, 15)
        Me.Label383.Text = "CT primary"
        '
        'Label62
        '
        Me.Label62.Location = New System.Drawing.Point(165, 111)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(200, 15)
        '
        'Label384
        '
        Me.Label384.Location = New System.Drawing.Point(10, 133)
        Me.Label384.Name = "Label384"
        Me.Label384.Size = New System.Drawing.Size(150, 15)
        Me.Label384.Text = "CT secondary"
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(165, 133)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(200, 15)
        '
        'PictureBox11
        '
        Me.PictureBox11.Image = Global.WindowsApplication1.My.Resources.Resources.config
        Me.PictureBox11.Location = New System.Drawing.Point(655, 180)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox11.Visible = False
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox14)
        Me.TabPage5.Controls.Add(Me.Label390)
        Me.TabPage5.Controls.Add(Me.NumericUpDown2)
        Me.TabPage5.Controls.Add(Me.Label396)
        Me.TabPage5.Controls.Add(Me.Label898)
        Me.TabPage5.Controls.Add(Me.PictureBox12)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(1192, 702)
        Me.TabPage5.Text = "Communication"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Label385)
        Me.GroupBox14.Controls.Add(Me.ComboBox14)
        Me.GroupBox14.Controls.Add(Me.Label386)
        Me.GroupBox14.Controls.Add(Me.ComboBox15)
        Me.GroupBox14.Controls.Add(Me.Label387)
        Me.GroupBox14.Controls.Add(Me.TextBox7)
        Me.GroupBox14.Controls.Add(Me.Button22)
        Me.GroupBox14.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(420, 110)
        Me.GroupBox14.Text = "MODBUS setting"
        '
        'Label385
        '
        Me.Label385.Location = New System.Drawing.Point(10, 23)
        Me.Label385.Name = "Label385"
        Me.Label385.Size = New System.Drawing.Size(120, 15)
        Me.Label385.Text = "Baud rate"
        '
        'ComboBox14
        '
        Me.ComboBox14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox14.Items.AddRange(New Object() {"300", "600", "1200", "2400", "4800", "9600", "14400", "19200"})
        Me.ComboBox14.Location = New System.Drawing.Point(135, 20)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.Size = New System.Drawing.Size(120, 21)
        '
        'Label386
        '
        Me.Label386.Location = New System.Drawing.Point(10, 51)
        Me.Label386.Name = "Label386"
        Me.Label386.Size = New System.Drawing.Size(120, 15)
        Me.Label386.Text = "Parity / Stop bit"
        '
        'ComboBox15
        '
        Me.ComboBox15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox15.Items.AddRange(New Object() {"None parity 1 Stop bit", "None parity 2 Stop bit", "Odd parity 1 Stop bit", "Odd parity 2 Stop bit", "Even parity 1 Stop bit", "Even parity 2 Stop bit"})
        Me.ComboBox15.Location = New System.Drawing.Point(135, 48)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.Size = New System.Drawing.Size(180, 21)
        '
        'Label387
        '
        Me.Label387.Location = New System.Drawing.Point(10, 79)
        Me.Label387.Name = "Label387"
        Me.Label387.Size = New System.Drawing.Size(120, 15)
        Me.Label387.Text = "New slave ID"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(135, 76)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(60, 20)
        Me.TextBox7.Text = "0"
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(205, 74)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(110, 23)
        Me.Button22.Text = "Set slave ID"
        '
        'Label390
        '
        Me.Label390.Location = New System.Drawing.Point(440, 28)
        Me.Label390.Name = "Label390"
        Me.Label390.Size = New System.Drawing.Size(60, 15)
        Me.Label390.Text = "Slave ID"
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Location = New System.Drawing.Point(505, 25)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {247, 0, 0, 0})
        Me.NumericUpDown2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(55, 20)
        Me.NumericUpDown2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label396
        '
        Me.Label396.Location = New System.Drawing.Point(440, 56)
        Me.Label396.Name = "Label396"
        Me.Label396.Size = New System.Drawing.Size(60, 15)
        Me.Label396.Text = "Error code"
        '
        'Label898
        '
        Me.Label898.Location = New System.Drawing.Point(505, 56)
        Me.Label898.Name = "Label898"
        Me.Label898.Size = New System.Drawing.Size(60, 15)
        Me.Label898.Text = "0"
        '
        'PictureBox12
        '
        Me.PictureBox12.Image = Global.WindowsApplication1.My.Resources.Resources.config
        Me.PictureBox12.Location = New System.Drawing.Point(440, 85)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox12.Visible = False
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.GroupBox34)
        Me.TabPage6.Controls.Add(Me.Led1)
        Me.TabPage6.Controls.Add(Me.Led8)
        Me.TabPage6.Controls.Add(Me.Led2)
        Me.TabPage6.Controls.Add(Me.Led3)
        Me.TabPage6.Controls.Add(Me.Led4)
        Me.TabPage6.Controls.Add(Me.Led5)
        Me.TabPage6.Controls.Add(Me.Led6)
        Me.TabPage6.Controls.Add(Me.Led7)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(1192, 702)
        Me.TabPage6.Text = "Mode"
        '
        'GroupBox34
        '
        Me.GroupBox34.Controls.Add(Me.Button1)
        Me.GroupBox34.Controls.Add(Me.Button21)
        Me.GroupBox34.Controls.Add(Me.Button2)
        Me.GroupBox34.Controls.Add(Me.Button3)
        Me.GroupBox34.Controls.Add(Me.Button5)
        Me.GroupBox34.Controls.Add(Me.Button4)
        Me.GroupBox34.Controls.Add(Me.Button7)
        Me.GroupBox34.Controls.Add(Me.Button6)
        Me.GroupBox34.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox34.Name = "GroupBox34"
        Me.GroupBox34.Size = New System.Drawing.Size(230, 290)
        Me.GroupBox34.Text = "Mode (register 18)"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(10, 20)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(200, 23)
        Me.Button1.Text = "Load default"
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(10, 53)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(200, 23)
        Me.Button21.Text = "Digital output 5A"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(10, 86)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(200, 23)
        Me.Button2.Text = "Digital output 0"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(10, 119)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(200, 23)
        Me.Button3.Text = "Digital output 1"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(10, 152)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(200, 23)
        Me.Button5.Text = "Digital output 2"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(10, 185)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(200, 23)
        Me.Button4.Text = "Digital output 3"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(10, 218)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(200, 23)
        Me.Button7.Text = "Digital output 4"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(10, 251)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(200, 23)
        Me.Button6.Text = "Digital output 5"
        '
        'Led1
        '
        Me.Led1.Location = New System.Drawing.Point(245, 26)
        Me.Led1.Name = "Led1"
        Me.Led1.Size = New System.Drawing.Size(20, 20)
        '
        'Led8
        '
        Me.Led8.Location = New System.Drawing.Point(245, 59)
        Me.Led8.Name = "Led8"
        Me.Led8.Size = New System.Drawing.Size(20, 20)
        '
        'Led2
        '
        Me.Led2.Location = New System.Drawing.Point(245, 92)
        Me.Led2.Name = "Led2"
        Me.Led2.Size = New System.Drawing.Size(20, 20)
        '
        'Led3
        '
        Me.Led3.Location = New System.Drawing.Point(245, 125)
        Me.Led3.Name = "Led3"
        Me.Led3.Size = New System.Drawing.Size(20, 20)
        '
        'Led4
        '
        Me.Led4.Location = New System.Drawing.Point(245, 158)
        Me.Led4.Name = "Led4"
        Me.Led4.Size = New System.Drawing.Size(20, 20)
        '
        'Led5
        '
        Me.Led5.Location = New System.Drawing.Point(245, 191)
        Me.Led5.Name = "Led5"
        Me.Led5.Size = New System.Drawing.Size(20, 20)
        '
        'Led6
        '
        Me.Led6.Location = New System.Drawing.Point(245, 224)
        Me.Led6.Name = "Led6"
        Me.Led6.Size = New System.Drawing.Size(20, 20)
        '
        'Led7
        '
        Me.Led7.Location = New System.Drawing.Point(245, 257)
        Me.Led7.Name = "Led7"
        Me.Led7.Size = New System.Drawing.Size(20, 20)
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.GroupBox13)
        Me.TabPage7.Controls.Add(Me.GroupBox15)
        Me.TabPage7.Controls.Add(Me.GroupBox39)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(1192, 702)
        Me.TabPage7.Text = "Calibration"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.Label397)
        Me.GroupBox13.Controls.Add(Me.NumericEdit9)
        Me.GroupBox13.Controls.Add(Me.Button34)
        Me.GroupBox13.Controls.Add(Me.Button35)
        Me.GroupBox13.Controls.Add(Me.Button37)
        Me.GroupBox13.Controls.Add(Me.Button36)
        Me.GroupBox13.Controls.Add(Me.Label398)
        Me.GroupBox13.Controls.Add(Me.NumericEdit10)
        Me.GroupBox13.Controls.Add(Me.Button41)
        Me.GroupBox13.Controls.Add(Me.Button40)
        Me.GroupBox13.Controls.Add(Me.Button39)
        Me.GroupBox13.Controls.Add(Me.Button38)
        Me.GroupBox13.Controls.Add(Me.Label399)
        Me.GroupBox13.Controls.Add(Me.NumericEdit11)
        Me.GroupBox13.Controls.Add(Me.Button45)
        Me.GroupBox13.Controls.Add(Me.Button44)
        Me.GroupBox13.Controls.Add(Me.Button43)
        Me.GroupBox13.Controls.Add(Me.Button42)
        Me.GroupBox13.Controls.Add(Me.Label401)
        Me.GroupBox13.Controls.Add(Me.Button31)
        Me.GroupBox13.Controls.Add(Me.Button30)
        Me.GroupBox13.Controls.Add(Me.Button33)
        Me.GroupBox13.Controls.Add(Me.Button32)
        Me.GroupBox13.Controls.Add(Me.Button16)
        Me.GroupBox13.Controls.Add(Me.Button27)
        Me.GroupBox13.Controls.Add(Me.Button29)
        Me.GroupBox13.Controls.Add(Me.Button28)
        Me.GroupBox13.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(660, 205)
        Me.GroupBox13.Text = "Calibration command (register 100)"
        '
        'Label397
        '
        Me.Label397.Location = New System.Drawing.Point(10, 23)
        Me.Label397.Name = "Label397"
        Me.Label397.Size = New System.Drawing.Size(100, 15)
        Me.Label397.Text = "Voltage phase"
        '
        'NumericEdit9
        '
        Me.NumericEdit9.Location = New System.Drawing.Point(110, 20)
        Me.NumericEdit9.Name = "NumericEdit9"
        Me.NumericEdit9.Range = New NationalInstruments.UI.Range(1.0R, 3.0R)
        Me.NumericEdit9.Size = New System.Drawing.Size(60, 20)
        Me.NumericEdit9.Value = 1.0R
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(180, 18)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(110, 23)
        Me.Button34.Text = "Code F1"
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(295, 18)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(110, 23)
        Me.Button35.Text = "Code FA"
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(410, 18)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(110, 23)
        Me.Button37.Text = "Code D1"
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(525, 18)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(110, 23)
        Me.Button36.Text = "Code DA"
        '
        'Label398
        '
        Me.Label398.Location = New System.Drawing.Point(10, 53)
        Me.Label398.Name = "Label398"
        Me.Label398.Size = New System.Drawing.Size(100, 15)
        Me.Label398.Text = "Current phase"
        '
        'NumericEdit10
        '
        Me.NumericEdit10.Location = New System.Drawing.Point(110, 50)
        Me.NumericEdit10.Name = "NumericEdit10"
        Me.NumericEdit10.Range = New NationalInstruments.UI.Range(1.0R, 3.0R)
        Me.NumericEdit10.Size = New System.Drawing.Size(60, 20)
        Me.NumericEdit10.Value = 1.0R
        '
        'Button41
        '
        Me.Button41.Location = New System.Drawing.Point(180, 48)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(110, 23)
        Me.Button41.Text = "Code E1"
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(295, 48)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(110, 23)
        Me.Button40.Text = "Code EA"
        '
        'Button39
        '
        Me.Button39.Location = New System.Drawing.Point(410, 48)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(110, 23)
        Me.Button39.Text = "Code C1"
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(525, 48)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(110, 23)
        Me.Button38.Text = "Code CA"
        '
        'Label399
        '
        Me.Label399.Location = New System.Drawing.Point(10, 83)
        Me.Label399.Name = "Label399"
        Me.Label399.Size = New System.Drawing.Size(100, 15)
        Me.Label399.Text = "Power phase"
        '
        'NumericEdit11
        '
        Me.NumericEdit11.Location = New System.Drawing.Point(110, 80)
        Me.NumericEdit11.Name = "NumericEdit11"
        Me.NumericEdit11.Range = New NationalInstruments.UI.Range(1.0R, 3.0R)
        Me.NumericEdit11.Size = New System.Drawing.Size(60, 20)
        Me.NumericEdit11.Value = 1.0R
        '
        'Button45
        '
        Me.Button45.Location = New System.Drawing.Point(180, 78)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(110, 23)
        Me.Button45.Text = "Code B1"
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(295, 78)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(110, 23)
        Me.Button44.Text = "Code BA"
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(410, 78)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(110, 23)
        Me.Button43.Text = "Code A1"
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(525, 78)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(110, 23)
        Me.Button42.Text = "Code AA"
        '
        'Label401
        '
        Me.Label401.Location = New System.Drawing.Point(10, 118)
        Me.Label401.Name = "Label401"
        Me.Label401.Size = New System.Drawing.Size(160, 15)
        Me.Label401.Text = "Command"
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(180, 113)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(110, 23)
        Me.Button31.Text = "Code 7"
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(295, 113)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(110, 23)
        Me.Button30.Text = "Code 17"
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(410, 113)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(110, 23)
        Me.Button33.Text = "Code 0"
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(525, 113)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(110, 23)
        Me.Button32.Text = "Code 10"
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(180, 143)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(110, 23)
        Me.Button16.Text = "Code 5"
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(295, 143)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(110, 23)
        Me.Button27.Text = "Code 15"
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(410, 143)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(110, 23)
        Me.Button29.Text = "Code 6"
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(525, 143)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(110, 23)
        Me.Button28.Text = "Code 16"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Label402)
        Me.GroupBox15.Controls.Add(Me.Button8)
        Me.GroupBox15.Controls.Add(Me.Button9)
        Me.GroupBox15.Controls.Add(Me.Label403)
        Me.GroupBox15.Controls.Add(Me.Button11)
        Me.GroupBox15.Controls.Add(Me.Button10)
        Me.GroupBox15.Controls.Add(Me.Label404)
        Me.GroupBox15.Controls.Add(Me.Button13)
        Me.GroupBox15.Controls.Add(Me.Button12)
        Me.GroupBox15.Controls.Add(Me.Label405)
        Me.GroupBox15.Controls.Add(Me.Button15)
        Me.GroupBox15.Controls.Add(Me.Button14)
        Me.GroupBox15.Location = New System.Drawing.Point(5, 215)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(660, 150)
        Me.GroupBox15.Text = "Analog output calibration (register 48)"
        '
        'Label402
        '
        Me.Label402.Location = New System.Drawing.Point(10, 23)
        Me.Label402.Name = "Label402"
        Me.Label402.Size = New System.Drawing.Size(160, 15)
        Me.Label402.Text = "Analog Output 1"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(180, 18)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(110, 23)
        Me.Button8.Text = "Code 1AA"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(295, 18)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(110, 23)
        Me.Button9.Text = "Code 155"
        '
        'Label403
        '
        Me.Label403.Location = New System.Drawing.Point(10, 53)
        Me.Label403.Name = "Label403"
        Me.Label403.Size = New System.Drawing.Size(160, 15)
        Me.Label403.Text = "Analog Output 2"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(180, 48)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(110, 23)
        Me.Button11.Text = "Code 2AA"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(295, 48)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(110, 23)
        Me.Button10.Text = "Code 255"
        '
        'Label404
        '
        Me.Label404.Location = New System.Drawing.Point(10, 83)
        Me.Label404.Name = "Label404"
        Me.Label404.Size = New System.Drawing.Size(160, 15)
        Me.Label404.Text = "Analog Output 3"
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(180, 78)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(110, 23)
        Me.Button13.Text = "Code 3AA"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(295, 78)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(110, 23)
        Me.Button12.Text = "Code 355"
        '
        'Label405
        '
        Me.Label405.Location = New System.Drawing.Point(10, 113)
        Me.Label405.Name = "Label405"
        Me.Label405.Size = New System.Drawing.Size(160, 15)
        Me.Label405.Text = "Analog Output 4"
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(180, 108)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(110, 23)
        Me.Button15.Text = "Code 4AA"
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(295, 108)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(110, 23)
        Me.Button14.Text = "Code 455"
        '
        'GroupBox39
        '
        Me.GroupBox39.Controls.Add(Me.Label406)
        Me.GroupBox39.Controls.Add(Me.Label120)
        Me.GroupBox39.Controls.Add(Me.Label409)
        Me.GroupBox39.Controls.Add(Me.Label121)
        Me.GroupBox39.Controls.Add(Me.Label415)
        Me.GroupBox39.Controls.Add(Me.Label122)
        Me.GroupBox39.Controls.Add(Me.Label416)
        Me.GroupBox39.Controls.Add(Me.Label139)
        Me.GroupBox39.Controls.Add(Me.Label417)
        Me.GroupBox39.Controls.Add(Me.Label136)
        Me.GroupBox39.Location = New System.Drawing.Point(675, 5)
        Me.GroupBox39.Name = "GroupBox39"
        Me.GroupBox39.Size = New System.Drawing.Size(510, 135)
        Me.GroupBox39.Text = "Present values"
        '
        'Label406
        '
        Me.Label406.Location = New System.Drawing.Point(10, 23)
        Me.Label406.Name = "Label406"
        Me.Label406.Size = New System.Drawing.Size(160, 15)
        Me.Label406.Text = "P of the selected phase"
        '
        'Label120
        '
        Me.Label120.Location = New System.Drawing.Point(175, 23)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(200, 15)
        Me.Label120.Text = "0"
        '
        'Label409
        '
        Me.Label409.Location = New System.Drawing.Point(10, 45)
        Me.Label409.Name = "Label409"
        Me.Label409.Size = New System.Drawing.Size(160, 15)
        Me.Label409.Text = "V of the selected phase"
        '
        'Label121
        '
        Me.Label121.Location = New System.Drawing.Point(175, 45)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(200, 15)
        Me.Label121.Text = "0"
        '
        'Label415
        '
        Me.Label415.Location = New System.Drawing.Point(10, 67)
        Me.Label415.Name = "Label415"
        Me.Label415.Size = New System.Drawing.Size(160, 15)
        Me.Label415.Text = "I of the selected phase"
        '
        'Label122
        '
        Me.Label122.Location = New System.Drawing.Point(175, 67)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(200, 15)
        Me.Label122.Text = "0"
        '
        'Label416
        '
        Me.Label416.Location = New System.Drawing.Point(10, 89)
        Me.Label416.Name = "Label416"
        Me.Label416.Size = New System.Drawing.Size(160, 15)
        Me.Label416.Text = "PT secondary"
        '
        'Label139
        '
        Me.Label139.Location = New System.Drawing.Point(175, 89)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(200, 15)
        '
        'Label417
        '
        Me.Label417.Location = New System.Drawing.Point(10, 111)
        Me.Label417.Name = "Label417"
        Me.Label417.Size = New System.Drawing.Size(160, 15)
        Me.Label417.Text = "CT secondary"
        '
        'Label136
        '
        Me.Label136.Location = New System.Drawing.Point(175, 111)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(200, 15)
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.GroupBox36)
        Me.TabPage8.Controls.Add(Me.Label424)
        Me.TabPage8.Controls.Add(Me.Led16)
        Me.TabPage8.Controls.Add(Me.Led17)
        Me.TabPage8.Controls.Add(Me.Led18)
        Me.TabPage8.Controls.Add(Me.Led19)
        Me.TabPage8.Controls.Add(Me.GroupBox40)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(1192, 702)
        Me.TabPage8.Text = "Test mode"
        '
        'GroupBox36
        '
        Me.GroupBox36.Controls.Add(Me.Label418)
        Me.GroupBox36.Controls.Add(Me.TextBox6)
        Me.GroupBox36.Controls.Add(Me.Button23)
        Me.GroupBox36.Controls.Add(Me.Label419)
        Me.GroupBox36.Controls.Add(Me.TextBox8)
        Me.GroupBox36.Controls.Add(Me.Button24)
        Me.GroupBox36.Controls.Add(Me.Label420)
        Me.GroupBox36.Controls.Add(Me.TextBox9)
        Me.GroupBox36.Controls.Add(Me.Button25)
        Me.GroupBox36.Controls.Add(Me.Label421)
        Me.GroupBox36.Controls.Add(Me.TextBox10)
        Me.GroupBox36.Controls.Add(Me.Button26)
        Me.GroupBox36.Controls.Add(Me.Label422)
        Me.GroupBox36.Controls.Add(Me.TextBox1)
        Me.GroupBox36.Controls.Add(Me.Button46)
        Me.GroupBox36.Controls.Add(Me.Label423)
        Me.GroupBox36.Controls.Add(Me.Button80)
        Me.GroupBox36.Controls.Add(Me.Button81)
        Me.GroupBox36.Controls.Add(Me.Button82)
        Me.GroupBox36.Controls.Add(Me.Button83)
        Me.GroupBox36.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox36.Name = "GroupBox36"
        Me.GroupBox36.Size = New System.Drawing.Size(470, 215)
        Me.GroupBox36.Text = "Test mode"
        '
        'Label418
        '
        Me.Label418.Location = New System.Drawing.Point(10, 23)
        Me.Label418.Name = "Label418"
        Me.Label418.Size = New System.Drawing.Size(100, 15)
        Me.Label418.Text = "Register 50"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(115, 20)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(80, 20)
        Me.TextBox6.Text = "0"
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(205, 18)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(150, 23)
        Me.Button23.Text = "Write register 50"
        '
        'Label419
        '
        Me.Label419.Location = New System.Drawing.Point(10, 51)
        Me.Label419.Name = "Label419"
        Me.Label419.Size = New System.Drawing.Size(100, 15)
        Me.Label419.Text = "Register 51"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(115, 48)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(80, 20)
        Me.TextBox8.Text = "0"
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(205, 46)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(150, 23)
        Me.Button24.Text = "Write register 51"
        '
        'Label420
        '
        Me.Label420.Location = New System.Drawing.Point(10, 79)
        Me.Label420.Name = "Label420"
        Me.Label420.Size = New System.Drawing.Size(100, 15)
        Me.Label420.Text = "Register 52"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(115, 76)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(80, 20)
        Me.TextBox9.Text = "0"
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(205, 74)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(150, 23)
        Me.Button25.Text = "Write register 52"
        '
        'Label421
        '
        Me.Label421.Location = New System.Drawing.Point(10, 107)
        Me.Label421.Name = "Label421"
        Me.Label421.Size = New System.Drawing.Size(100, 15)
        Me.Label421.Text = "Register 53"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(115, 104)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(80, 20)
        Me.TextBox10.Text = "0"
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(205, 102)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(150, 23)
        Me.Button26.Text = "Write register 53"
        '
        'Label422
        '
        Me.Label422.Location = New System.Drawing.Point(10, 135)
        Me.Label422.Name = "Label422"
        Me.Label422.Size = New System.Drawing.Size(100, 15)
        Me.Label422.Text = "Register 54"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(115, 132)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(80, 20)
        Me.TextBox1.Text = "0"
        '
        'Button46
        '
        Me.Button46.Location = New System.Drawing.Point(205, 130)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(150, 23)
        Me.Button46.Text = "Write register 54"
        '
        'Label423
        '
        Me.Label423.Location = New System.Drawing.Point(10, 183)
        Me.Label423.Name = "Label423"
        Me.Label423.Size = New System.Drawing.Size(100, 15)
        Me.Label423.Text = "Register 54"
        '
        'Button80
        '
        Me.Button80.Location = New System.Drawing.Point(115, 178)
        Me.Button80.Name = "Button80"
        Me.Button80.Size = New System.Drawing.Size(80, 23)
        Me.Button80.Text = "Write 0"
        '
        'Button81
        '
        Me.Button81.Location = New System.Drawing.Point(200, 178)
        Me.Button81.Name = "Button81"
        Me.Button81.Size = New System.Drawing.Size(80, 23)
        Me.Button81.Text = "Write 2000"
        '
        'Button82
        '
        Me.Button82.Location = New System.Drawing.Point(285, 178)
        Me.Button82.Name = "Button82"
        Me.Button82.Size = New System.Drawing.Size(80, 23)
        Me.Button82.Text = "Write 6000"
        '
        'Button83
        '
        Me.Button83.Location = New System.Drawing.Point(370, 178)
        Me.Button83.Name = "Button83"
        Me.Button83.Size = New System.Drawing.Size(80, 23)
        Me.Button83.Text = "Write 10000"
        '
        'Label424
        '
        Me.Label424.Location = New System.Drawing.Point(5, 231)
        Me.Label424.Name = "Label424"
        Me.Label424.Size = New System.Drawing.Size(115, 15)
        Me.Label424.Text = "Last written"
        '
        'Led16
        '
        Me.Led16.Location = New System.Drawing.Point(150, 228)
        Me.Led16.Name = "Led16"
        Me.Led16.Size = New System.Drawing.Size(20, 20)
        '
        'Led17
        '
        Me.Led17.Location = New System.Drawing.Point(235, 228)
        Me.Led17.Name = "Led17"
        Me.Led17.Size = New System.Drawing.Size(20, 20)
        '
        'Led18
        '
        Me.Led18.Location = New System.Drawing.Point(320, 228)
        Me.Led18.Name = "Led18"
        Me.Led18.Size = New System.Drawing.Size(20, 20)
        '
        'Led19
        '
        Me.Led19.Location = New System.Drawing.Point(405, 228)
        Me.Led19.Name = "Led19"
        Me.Led19.Size = New System.Drawing.Size(20, 20)
        '
        'GroupBox40
        '
        Me.GroupBox40.Controls.Add(Me.Label425)
        Me.GroupBox40.Controls.Add(Me.Label2)
        Me.GroupBox40.Controls.Add(Me.Label426)
        Me.GroupBox40.Controls.Add(Me.Label3)
        Me.GroupBox40.Controls.Add(Me.Label427)
        Me.GroupBox40.Controls.Add(Me.Label4)
        Me.GroupBox40.Controls.Add(Me.Label428)
        Me.GroupBox40.Controls.Add(Me.Label5)
        Me.GroupBox40.Controls.Add(Me.Label429)
        Me.GroupBox40.Controls.Add(Me.Label900)
        Me.GroupBox40.Location = New System.Drawing.Point(485, 5)
        Me.GroupBox40.Name = "GroupBox40"
        Me.GroupBox40.Size = New System.Drawing.Size(470, 135)
        Me.GroupBox40.Text = "Test values"
        '
        'Label425
        '
        Me.Label425.Location = New System.Drawing.Point(10, 23)
        Me.Label425.Name = "Label425"
        Me.Label425.Size = New System.Drawing.Size(180, 15)
        Me.Label425.Text = "PT primary (register 14)"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(195, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(150, 15)
        Me.Label2.Text = "0"
        '
        'Label426
        '
        Me.Label426.Location = New System.Drawing.Point(10, 45)
        Me.Label426.Name = "Label426"
        Me.Label426.Size = New System.Drawing.Size(180, 15)
        Me.Label426.Text = "PT secondary (register 15)"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(195, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(150, 15)
        Me.Label3.Text = "0"
        '
        'Label427
        '
        Me.Label427.Location = New System.Drawing.Point(10, 67)
        Me.Label427.Name = "Label427"
        Me.Label427.Size = New System.Drawing.Size(180, 15)
        Me.Label427.Text = "CT primary (register 16)"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(195, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(150, 15)
        Me.Label4.Text = "0"
        '
        'Label428
        '
        Me.Label428.Location = New System.Drawing.Point(10, 89)
        Me.Label428.Name = "Label428"
        Me.Label428.Size = New System.Drawing.Size(180, 15)
        Me.Label428.Text = "CT secondary (register 17)"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(195, 89)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(150, 15)
        Me.Label5.Text = "0"
        '
        'Label429
        '
        Me.Label429.Location = New System.Drawing.Point(10, 111)
        Me.Label429.Name = "Label429"
        Me.Label429.Size = New System.Drawing.Size(180, 15)
        Me.Label429.Text = "Error code"
        '
        'Label900
        '
        Me.Label900.Location = New System.Drawing.Point(195, 111)
        Me.Label900.Name = "Label900"
        Me.Label900.Size = New System.Drawing.Size(150, 15)
        Me.Label900.Text = "0"
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.GRPBOX1)
        Me.TabPage9.Controls.Add(Me.GRPBOX2)
        Me.TabPage9.Controls.Add(Me.GRPBOX3)
        Me.TabPage9.Controls.Add(Me.GRPBOX4)
        Me.TabPage9.Controls.Add(Me.PictureBox13)
        Me.TabPage9.Controls.Add(Me.Panel1)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(1192, 702)
        Me.TabPage9.Text = "Analog output"
        '
        'GRPBOX1
        '
        Me.GRPBOX1.Controls.Add(Me.Label358)
        Me.GRPBOX1.Controls.Add(Me.Lab_PA_1)
        Me.GRPBOX1.Controls.Add(Me.Label360)
        Me.GRPBOX1.Controls.Add(Me.Lab_AO_1)
        Me.GRPBOX1.Controls.Add(Me.Label361)
        Me.GRPBOX1.Controls.Add(Me.Label363)
        Me.GRPBOX1.Controls.Add(Me.Label359)
        Me.GRPBOX1.Controls.Add(Me.Label353)
        Me.GRPBOX1.Controls.Add(Me.Label354)
        Me.GRPBOX1.Controls.Add(Me.L_PA_min_1)
        Me.GRPBOX1.Controls.Add(Me.Umin1)
        Me.GRPBOX1.Controls.Add(Me.L_AO_min_1)
        Me.GRPBOX1.Controls.Add(Me.L_PA_mid_1)
        Me.GRPBOX1.Controls.Add(Me.Umid1)
        Me.GRPBOX1.Controls.Add(Me.L_AO_mid_1)
        Me.GRPBOX1.Controls.Add(Me.L_PA_max_1)
        Me.GRPBOX1.Controls.Add(Me.Umax1)
        Me.GRPBOX1.Controls.Add(Me.L_AO_max_1)
        Me.GRPBOX1.Location = New System.Drawing.Point(10, 10)
        Me.GRPBOX1.Name = "GRPBOX1"
        Me.GRPBOX1.Size = New System.Drawing.Size(490, 165)
        Me.GRPBOX1.Text = "Analog Output 1"
        '
        'Label358
        '
        Me.Label358.Location = New System.Drawing.Point(10, 23)
        Me.Label358.Name = "Label358"
        Me.Label358.Size = New System.Drawing.Size(60, 15)
        Me.Label358.Text = "Quantity"
        '
        'Lab_PA_1
        '
        Me.Lab_PA_1.Location = New System.Drawing.Point(75, 23)
        Me.Lab_PA_1.Name = "Lab_PA_1"
        Me.Lab_PA_1.Size = New System.Drawing.Size(200, 15)
        '
        'Label360
        '
        Me.Label360.Location = New System.Drawing.Point(285, 23)
        Me.Label360.Name = "Label360"
        Me.Label360.Size = New System.Drawing.Size(40, 15)
        Me.Label360.Text = "Type"
        '
        'Lab_AO_1
        '
        Me.Lab_AO_1.Location = New System.Drawing.Point(330, 23)
        Me.Lab_AO_1.Name = "Lab_AO_1"
        Me.Lab_AO_1.Size = New System.Drawing.Size(150, 15)
        '
        'Label361
        '
        Me.Label361.Location = New System.Drawing.Point(75, 53)
        Me.Label361.Name = "Label361"
        Me.Label361.Size = New System.Drawing.Size(130, 15)
        Me.Label361.Text = "Min"
        '
        'Label363
        '
        Me.Label363.Location = New System.Drawing.Point(210, 53)
        Me.Label363.Name = "Label363"
        Me.Label363.Size = New System.Drawing.Size(130, 15)
        Me.Label363.Text = "Mid"
        '
        'Label359
        '
        Me.Label359.Location = New System.Drawing.Point(345, 53)
        Me.Label359.Name = "Label359"
        Me.Label359.Size = New System.Drawing.Size(130, 15)
        Me.Label359.Text = "Max"
        '
        'Label353
        '
        Me.Label353.Location = New System.Drawing.Point(10, 75)
        Me.Label353.Name = "Label353"
        Me.Label353.Size = New System.Drawing.Size(60, 15)
        Me.Label353.Text = "Input"
        '
        'Label354
        '
        Me.Label354.Location = New System.Drawing.Point(10, 100)
        Me.Label354.Name = "Label354"
        Me.Label354.Size = New System.Drawing.Size(60, 15)
        Me.Label354.Text = "Output"
        '
        'L_PA_min_1
        '
        Me.L_PA_min_1.Location = New System.Drawing.Point(75, 75)
        Me.L_PA_min_1.Name = "L_PA_min_1"
        Me.L_PA_min_1.Size = New System.Drawing.Size(100, 15)
        Me.L_PA_min_1.Text = "0"
        '
        'Umin1
        '
        Me.Umin1.Location = New System.Drawing.Point(177, 75)
        Me.Umin1.Name = "Umin1"
        Me.Umin1.Size = New System.Drawing.Size(30, 15)
        '
        'L_AO_min_1
        '
        Me.L_AO_min_1.Location = New System.Drawing.Point(75, 100)
        Me.L_AO_min_1.Name = "L_AO_min_1"
        Me.L_AO_min_1.Size = New System.Drawing.Size(130, 15)
        Me.L_AO_min_1.Text = "0"
        '
        'L_PA_mid_1
        '
        Me.L_PA_mid_1.Location = New System.Drawing.Point(210, 75)
        Me.L_PA_mid_1.Name = "L_PA_mid_1"
        Me.L_PA_mid_1.Size = New System.Drawing.Size(100, 15)
        Me.L_PA_mid_1.Text = "0"
        '
        'Umid1
        '
        Me.Umid1.Location = New System.Drawing.Point(312, 75)
        Me.Umid1.Name = "Umid1"
        Me.Umid1.Size = New System.Drawing.Size(30, 15)
        '
        'L_AO_mid_1
        '
        Me.L_AO_mid_1.Location = New System.Drawing.Point(210, 100)
        Me.L_AO_mid_1.Name = "L_AO_mid_1"
        Me.L_AO_mid_1.Size = New System.Drawing.Size(130, 15)
        Me.L_AO_mid_1.Text = "0"
        '
        'L_PA_max_1
        '
        Me.L_PA_max_1.Location = New System.Drawing.Point(345, 75)
        Me.L_PA_max_1.Name = "L_PA_max_1"
        Me.L_PA_max_1.Size = New System.Drawing.Size(100, 15)
        Me.L_PA_max_1.Text = "0"
        '
        'Umax1
        '
        Me.Umax1.Location = New System.Drawing.Point(447, 75)
        Me.Umax1.Name = "Umax1"
        Me.Umax1.Size = New System.Drawing.Size(30, 15)
        '
        'L_AO_max_1
        '
        Me.L_AO_max_1.Location = New System.Drawing.Point(345, 100)
        Me.L_AO_max_1.Name = "L_AO_max_1"
        Me.L_AO_max_1.Size = New System.Drawing.Size(130, 15)
        Me.L_AO_max_1.Text = "0"
        '
        'GRPBOX2
        '
        Me.GRPBOX2.Controls.Add(Me.Label369)
        Me.GRPBOX2.Controls.Add(Me.Lab_PA_2)
        Me.GRPBOX2.Controls.Add(Me.Label370)
        Me.GRPBOX2.Controls.Add(Me.Lab_AO_2)
        Me.GRPBOX2.Controls.Add(Me.Label372)
        Me.GRPBOX2.Controls.Add(Me.Label373)
        Me.GRPBOX2.Controls.Add(Me.Label374)
        Me.GRPBOX2.Controls.Add(Me.Label375)
        Me.GRPBOX2.Controls.Add(Me.Label376)
        Me.GRPBOX2.Controls.Add(Me.L_PA_min_2)
        Me.GRPBOX2.Controls.Add(Me.Umin2)
        Me.GRPBOX2.Controls.Add(Me.L_AO_min_2)
        Me.GRPBOX2.Controls.Add(Me.L_PA_mid_2)
        Me.GRPBOX2.Controls.Add(Me.Umid2)
        Me.GRPBOX2.Controls.Add(Me.L_AO_mid_2)
        Me.GRPBOX2.Controls.Add(Me.L_PA_max_2)
        Me.GRPBOX2.Controls.Add(Me.Umax2)
        Me.GRPBOX2.Controls.Add(Me.L_AO_max_2)
        Me.GRPBOX2.Location = New System.Drawing.Point(10, 180)
        Me.GRPBOX2.Name = "GRPBOX2"
        Me.GRPBOX2.Size = New System.Drawing.Size(490, 165)
        Me.GRPBOX2.Text = "Analog Output 2"
        '
        'Label369
        '
        Me.Label369.Location = New System.Drawing.Point(10, 23)
        Me.Label369.Name = "Label369"
        Me.Label369.Size = New System.Drawing.Size(60, 15)
        Me.Label369.Text = "Quantity"
        '
        'Lab_PA_2
        '
        Me.Lab_PA_2.Location = New System.Drawing.Point(75, 23)
        Me.Lab_PA_2.Name = "Lab_PA_2"
        Me.Lab_PA_2.Size = New System.Drawing.Size(200, 15)
        '
        'Label370
        '
        Me.Label370.Location = New System.Drawing.Point(285, 23)
        Me.Label370.Name = "Label370"
        Me.Label370.Size = New System.Drawing.Size(40, 15)
        Me.Label370.Text = "Type"
        '
        'Lab_AO_2
        '
        Me.Lab_AO_2.Location = New System.Drawing.Point(330, 23)
        Me.Lab_AO_2.Name = "Lab_AO_2"
        Me.Lab_AO_2.Size = New System.Drawing.Size(150, 15)
        '
        'Label372
        '
        Me.Label372.Location = New System.Drawing.Point(75, 53)
        Me.Label372.Name = "Label372"
        Me.Label372.Size = New System.Drawing.Size(130, 15)
        Me.Label372.Text = "Min"
        '
        'Label373
        '
        Me.Label373.Location = New System.Drawing.Point(210, 53)
        Me.Label373.Name = "Label373"
        Me.Label373.Size = New System.Drawing.Size(130, 15)
        Me.Label373.Text = "Mid"
        '
        'Label374
        '
        Me.Label374.Location = New System.Drawing.Point(345, 53)
        Me.Label374.Name = "Label374"
        Me.Label374.Size = New System.Drawing.Size(130, 15)
        Me.Label374.Text = "Max"
        '
        'Label375
        '
        Me.Label375.Location = New System.Drawing.Point(10, 75)
        Me.Label375.Name = "Label375"
        Me.Label375.Size = New System.Drawing.Size(60, 15)
        Me.Label375.Text = "Input"
        '
        'Label376
        '
        Me.Label376.Location = New System.Drawing.Point(10, 100)
        Me.Label376.Name = "Label376"
        Me.Label376.Size = New System.Drawing.Size(60, 15)
        Me.Label376.Text = "Output"
        '
        'L_PA_min_2
        '
        Me.L_PA_min_2.Location = New System.Drawing.Point(75, 75)
        Me.L_PA_min_2.Name = "L_PA_min_2"
        Me.L_PA_min_2.Size = New System.Drawing.Size(100, 15)
        Me.L_PA_min_2.Text = "0"
        '
        'Umin2
        '
        Me.Umin2.Location = New System.Drawing.Point(177, 75)
        Me.Umin2.Name = "Umin2"
        Me.Umin2.Size = New System.Drawing.Size(30, 15)
        '
        'L_AO_min_2
        '
        Me.L_AO_min_2.Location = New System.Drawing.Point(75, 100)
        Me.L_AO_min_2.Name = "L_AO_min_2"
        Me.L_AO_min_2.Size = New System.Drawing.Size(130, 15)
        Me.L_AO_min_2.Text = "0"
        '
        'L_PA_mid_2
        '
        Me.L_PA_mid_2.Location = New System.Drawing.Point(210, 75)
        Me.L_PA_mid_2.Name = "L_PA_mid_2"
        Me.L_PA_mid_2.Size = New System.Drawing.Size(100, 15)
        Me.L_PA_mid_2.Text = "0"
        '
        'Umid2
        '
        Me.Umid2.Location = New System.Drawing.Point(312, 75)
        Me.Umid2.Name = "Umid2"
        Me.Umid2.Size = New System.Drawing.Size(30, 15)
        '
        'L_AO_mid_2
        '
        Me.L_AO_mid_2.Location = New System.Drawing.Point(210, 100)
        Me.L_AO_mid_2.Name = "L_AO_mid_2"
        Me.L_AO_mid_2.Size = New System.Drawing.Size(130, 15)
        Me.L_AO_mid_2.Text = "0"
        '
        'L_PA_max_2
        '
        Me.L_PA_max_2.Location = New System.Drawing.Point(345, 75)
        Me.L_PA_max_2.Name = "L_PA_max_2"
        Me.L_PA_max_2.Size = New System.Drawing.Size(100, 15)
        Me.L_PA_max_2.Text = "0"
        '
        'Umax2
        '
        Me.Umax2.Location = New System.Drawing.Point(447, 75)
        Me.Umax2.Name = "Umax2"
        Me.Umax2.Size = New System.Drawing.Size(30, 15)
        '
        'L_AO_max_2
        '
        Me.L_AO_max_2.Location = New System.Drawing.Point(345, 100)
        Me.L_AO_max_2.Name = "L_AO_max_2"
        Me.L_AO_max_2.Size = New System.Drawing.Size(130, 15)
        Me.L_AO_max_2.Text = "0"
        '
        'GRPBOX3
        '
        Me.GRPBOX3.Controls.Add(Me.Label388)
        Me.GRPBOX3.Controls.Add(Me.Lab_PA_3)
        Me.GRPBOX3.Controls.Add(Me.Label389)
        Me.GRPBOX3.Controls.Add(Me.Lab_AO_3)
        Me.GRPBOX3.Controls.Add(Me.Label391)
        Me.GRPBOX3.Controls.Add(Me.Label392)
        Me.GRPBOX3.Controls.Add(Me.Label393)
        Me.GRPBOX3.Controls.Add(Me.Label394)
        Me.GRPBOX3.Controls.Add(Me.Label395)
        Me.GRPBOX3.Controls.Add(Me.L_PA_min_3)
        Me.GRPBOX3.Controls.Add(Me.Umin3)
        Me.GRPBOX3.Controls.Add(Me.L_AO_min_3)
        Me.GRPBOX3.Controls.Add(Me.L_PA_mid_3)
        Me.GRPBOX3.Controls.Add(Me.Umid3)
        Me.GRPBOX3.Controls.Add(Me.L_AO_mid_3)
        Me.GRPBOX3.Controls.Add(Me.L_PA_max_3)
        Me.GRPBOX3.Controls.Add(Me.Umax3)
        Me.GRPBOX3.Controls.Add(Me.L_AO_max_3)
        Me.GRPBOX3.Location = New System.Drawing.Point(10, 350)
        Me.GRPBOX3.Name = "GRPBOX3"
        Me.GRPBOX3.Size = New System.Drawing.Size(490, 165)
        Me.GRPBOX3.Text = "Analog Output 3"
        '
        'Label388
        '
        Me.Label388.Location = New System.Drawing.Point(10, 23)
        Me.Label388.Name = "Label388"
        Me.Label388.Size = New System.Drawing.Size(60, 15)
        Me.Label388.Text = "Quantity"
        '
        'Lab_PA_3
        '
        Me.Lab_PA_3.Location = New System.Drawing.Point(75, 23)
        Me.Lab_PA_3.Name = "Lab_PA_3"
        Me.Lab_PA_3.Size = New System.Drawing.Size(200, 15)
        '
        'Label389
        '
        Me.Label389.Location = New System.Drawing.Point(285, 23)
        Me.Label389.Name = "Label389"
        Me.Label389.Size = New System.Drawing.Size(40, 15)
        Me.Label389.Text = "Type"
        '
        'Lab_AO_3
        '
        Me.Lab_AO_3.Location = New System.Drawing.Point(330, 23)
        Me.Lab_AO_3.Name = "Lab_AO_3"
        Me.Lab_AO_3.Size = New System.Drawing.Size(150, 15)
        '
        'Label391
        '
        Me.Label391.Location = New System.Drawing.Point(75, 53)
        Me.Label391.Name = "Label391"
        Me.Label391.Size = New System.Drawing.Size(130, 15)
        Me.Label391.Text = "Min"
        '
        'Label392
        '
        Me.Label392.Location = New System.Drawing.Point(210, 53)
        Me.Label392.Name = "Label392"
        Me.Label392.Size = New System.Drawing.Size(130, 15)
        Me.Label392.Text = "Mid"
        '
        'Label393
        '
        Me.Label393.Location = New System.Drawing.Point(345, 53)
        Me.Label393.Name = "Label393"
        Me.Label393.Size = New System.Drawing.Size(130, 15)
        Me.Label393.Text = "Max"
        '
        'Label394
        '
        Me.Label394.Location = New System.Drawing.Point(10, 75)
        Me.Label394.Name = "Label394"
        Me.Label394.Size = New System.Drawing.Size(60, 15)
        Me.Label394.Text = "Input"
        '
        'Label395
        '
        Me.Label395.Location = New System.Drawing.Point(10, 100)
        Me.Label395.Name = "Label395"
        Me.Label395.Size = New System.Drawing.Size(60, 15)
        Me.Label395.Text = "Output"
        '
        'L_PA_min_3
        '
        Me.L_PA_min_3.Location = New System.Drawing.Point(75, 75)
        Me.L_PA_min_3.Name = "L_PA_min_3"
        Me.L_PA_min_3.Size = New System.Drawing.Size(100, 15)
        Me.L_PA_min_3.Text = "0"
        '
        'Umin3
        '
        Me.Umin3.Location = New System.Drawing.Point(177, 75)
        Me.Umin3.Name = "Umin3"
        Me.Umin3.Size = New System.Drawing.Size(30, 15)
        '
        'L_AO_min_3
        '
        Me.L_AO_min_3.Location = New System.Drawing.Point(75, 100)
        Me.L_AO_min_3.Name = "L_AO_min_3"
        Me.L_AO_min_3.Size = New System.Drawing.Size(130, 15)
        Me.L_AO_min_3.Text = "0"
        '
        'L_PA_mid_3
        '
        Me.L_PA_mid_3.Location = New System.Drawing.Point(210, 75)
        Me.L_PA_mid_3.Name = "L_PA_mid_3"
        Me.L_PA_mid_3.Size = New System.Drawing.Size(100, 15)
        Me.L_PA_mid_3.Text = "0"
        '
        'Umid3
        '
        Me.Umid3.Location = New System.Drawing.Point(312, 75)
        Me.Umid3.Name = "Umid3"
        Me.Umid3.Size = New System.Drawing.Size(30, 15)
        '
        'L_AO_mid_3
        '
        Me.L_AO_mid_3.Location = New System.Drawing.Point(210, 100)
        Me.L_AO_mid_3.Name = "L_AO_mid_3"
        Me.L_AO_mid_3.Size = New System.Drawing.Size(130, 15)
        Me.L_AO_mid_3.Text = "0"
        '
        'L_PA_max_3
        '
        Me.L_PA_max_3.Location = New System.Drawing.Point(345, 75)
        Me.L_PA_max_3.Name = "L_PA_max_3"
        Me.L_PA_max_3.Size = New System.Drawing.Size(100, 15)
        Me.L_PA_max_3.Text = "0"
        '
        'Umax3
        '
        Me.Umax3.Location = New System.Drawing.Point(447, 75)
        Me.Umax3.Name = "Umax3"
        Me.Umax3.Size = New System.Drawing.Size(30, 15)
        '
        'L_AO_max_3
        '
        Me.L_AO_max_3.Location = New System.Drawing.Point(345, 100)
        Me.L_AO_max_3.Name = "L_AO_max_3"
        Me.L_AO_max_3.Size = New System.Drawing.Size(130, 15)
        Me.L_AO_max_3.Text = "0"
        '
        'GRPBOX4
        '
        Me.GRPBOX4.Controls.Add(Me.Label407)
        Me.GRPBOX4.Controls.Add(Me.Lab_PA_4)
        Me.GRPBOX4.Controls.Add(Me.Label408)
        Me.GRPBOX4.Controls.Add(Me.Lab_AO_4)
        Me.GRPBOX4.Controls.Add(Me.Label410)
        Me.GRPBOX4.Controls.Add(Me.Label411)
        Me.GRPBOX4.Controls.Add(Me.Label412)
        Me.GRPBOX4.Controls.Add(Me.Label413)
        Me.GRPBOX4.Controls.Add(Me.Label414)
        Me.GRPBOX4.Controls.Add(Me.L_PA_min_4)
        Me.GRPBOX4.Controls.Add(Me.Umin4)
        Me.GRPBOX4.Controls.Add(Me.L_AO_min_4)
        Me.GRPBOX4.Controls.Add(Me.L_PA_mid_4)
        Me.GRPBOX4.Controls.Add(Me.Umid4)
        Me.GRPBOX4.Controls.Add(Me.L_AO_mid_4)
        Me.GRPBOX4.Controls.Add(Me.L_PA_max_4)
        Me.GRPBOX4.Controls.Add(Me.Umax4)
        Me.GRPBOX4.Controls.Add(Me.L_AO_max_4)
        Me.GRPBOX4.Location = New System.Drawing.Point(10, 520)
        Me.GRPBOX4.Name = "GRPBOX4"
        Me.GRPBOX4.Size = New System.Drawing.Size(490, 165)
        Me.GRPBOX4.Text = "Analog Output 4"
        '
        'Label407
        '
        Me.Label407.Location = New System.Drawing.Point(10, 23)
        Me.Label407.Name = "Label407"
        Me.Label407.Size = New System.Drawing.Size(60, 15)
        Me.Label407.Text = "Quantity"
        '
        'Lab_PA_4
        '
        Me.Lab_PA_4.Location = New System.Drawing.Point(75, 23)
        Me.Lab_PA_4.Name = "Lab_PA_4"
        Me.Lab_PA_4.Size = New System.Drawing.Size(200, 15)
        '
        'Label408
        '
        Me.Label408.Location = New System.Drawing.Point(285, 23)
        Me.Label408.Name = "Label408"
        Me.Label408.Size = New System.Drawing.Size(40, 15)
        Me.Label408.Text = "Type"
        '
        'Lab_AO_4
        '
        Me.Lab_AO_4.Location = New System.Drawing.Point(330, 23)
        Me.Lab_AO_4.Name = "Lab_AO_4"
        Me.Lab_AO_4.Size = New System.Drawing.Size(150, 15)
        '
        'Label410
        '
        Me.Label410.Location = New System.Drawing.Point(75, 53)
        Me.Label410.Name = "Label410"
        Me.Label410.Size = New System.Drawing.Size(130, 15)
        Me.Label410.Text = "Min"
        '
        'Label411
        '
        Me.Label411.Location = New System.Drawing.Point(210, 53)
        Me.Label411.Name = "Label411"
        Me.Label411.Size = New System.Drawing.Size(130, 15)
        Me.Label411.Text = "Mid"
        '
        'Label412
        '
        Me.Label412.Location = New System.Drawing.Point(345, 53)
        Me.Label412.Name = "Label412"
        Me.Label412.Size = New System.Drawing.Size(130, 15)
        Me.Label412.Text = "Max"
        '
        'Label413
        '
        Me.Label413.Location = New System.Drawing.Point(10, 75)
        Me.Label413.Name = "Label413"
        Me.Label413.Size = New System.Drawing.Size(60, 15)
        Me.Label413.Text = "Input"
        '
        'Label414
        '
        Me.Label414.Location = New System.Drawing.Point(10, 100)
        Me.Label414.Name = "Label414"
        Me.Label414.Size = New System.Drawing.Size(60, 15)
        Me.Label414.Text = "Output"
        '
        'L_PA_min_4
        '
        Me.L_PA_min_4.Location = New System.Drawing.Point(75, 75)
        Me.L_PA_min_4.Name = "L_PA_min_4"
        Me.L_PA_min_4.Size = New System.Drawing.Size(100, 15)
        Me.L_PA_min_4.Text = "0"
        '
        'Umin4
        '
        Me.Umin4.Location = New System.Drawing.Point(177, 75)
        Me.Umin4.Name = "Umin4"
        Me.Umin4.Size = New System.Drawing.Size(30, 15)
        '
        'L_AO_min_4
        '
        Me.L_AO_min_4.Location = New System.Drawing.Point(75, 100)
        Me.L_AO_min_4.Name = "L_AO_min_4"
        Me.L_AO_min_4.Size = New System.Drawing.Size(130, 15)
        Me.L_AO_min_4.Text = "0"
        '
        'L_PA_mid_4
        '
        Me.L_PA_mid_4.Location = New System.Drawing.Point(210, 75)
        Me.L_PA_mid_4.Name = "L_PA_mid_4"
        Me.L_PA_mid_4.Size = New System.Drawing.Size(100, 15)
        Me.L_PA_mid_4.Text = "0"
        '
        'Umid4
        '
        Me.Umid4.Location = New System.Drawing.Point(312, 75)
        Me.Umid4.Name = "Umid4"
        Me.Umid4.Size = New System.Drawing.Size(30, 15)
        '
        'L_AO_mid_4
        '
        Me.L_AO_mid_4.Location = New System.Drawing.Point(210, 100)
        Me.L_AO_mid_4.Name = "L_AO_mid_4"
        Me.L_AO_mid_4.Size = New System.Drawing.Size(130, 15)
        Me.L_AO_mid_4.Text = "0"
        '
        'L_PA_max_4
        '
        Me.L_PA_max_4.Location = New System.Drawing.Point(345, 75)
        Me.L_PA_max_4.Name = "L_PA_max_4"
        Me.L_PA_max_4.Size = New System.Drawing.Size(100, 15)
        Me.L_PA_max_4.Text = "0"
        '
        'Umax4
        '
        Me.Umax4.Location = New System.Drawing.Point(447, 75)
        Me.Umax4.Name = "Umax4"
        Me.Umax4.Size = New System.Drawing.Size(30, 15)
        '
        'L_AO_max_4
        '
        Me.L_AO_max_4.Location = New System.Drawing.Point(345, 100)
        Me.L_AO_max_4.Name = "L_AO_max_4"
        Me.L_AO_max_4.Size = New System.Drawing.Size(130, 15)
        Me.L_AO_max_4.Text = "0"
        '
        'PictureBox13
        '
        Me.PictureBox13.Image = Global.WindowsApplication1.My.Resources.Resources.config
        Me.PictureBox13.Location = New System.Drawing.Point(505, 10)
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.Size = New System.Drawing.Size(30, 30)
        Me.PictureBox13.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox13.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox_AO1)
        Me.Panel1.Controls.Add(Me.GroupBox_S1)
        Me.Panel1.Controls.Add(Me.GroupBox68)
        Me.Panel1.Location = New System.Drawing.Point(530, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(660, 700)
        '
        'GroupBox_AO1
        '
        Me.GroupBox_AO1.Controls.Add(Me.ComboBox102)
        Me.GroupBox_AO1.Controls.Add(Me.ComboBox101)
        Me.GroupBox_AO1.Controls.Add(Me.ComboBox100)
        Me.GroupBox_AO1.Controls.Add(Me.Label850)
        Me.GroupBox_AO1.Controls.Add(Me.TextBox110)
        Me.GroupBox_AO1.Controls.Add(Me.Lab_UM1)
        Me.GroupBox_AO1.Controls.Add(Me.Label851)
        Me.GroupBox_AO1.Controls.Add(Me.TextBox111)
        Me.GroupBox_AO1.Controls.Add(Me.Lab_UM2)
        Me.GroupBox_AO1.Controls.Add(Me.Label852)
        Me.GroupBox_AO1.Controls.Add(Me.TextBox112)
        Me.GroupBox_AO1.Controls.Add(Me.Lab_UM3)
        Me.GroupBox_AO1.Controls.Add(Me.Label10)
        Me.GroupBox_AO1.Controls.Add(Me.TextBox115)
        Me.GroupBox_AO1.Controls.Add(Me.Lab_YU1)
        Me.GroupBox_AO1.Controls.Add(Me.Label11)
        Me.GroupBox_AO1.Controls.Add(Me.TextBox116)
        Me.GroupBox_AO1.Controls.Add(Me.Lab_YU2)
        Me.GroupBox_AO1.Controls.Add(Me.Label12)
        Me.GroupBox_AO1.Controls.Add(Me.TextBox117)
        Me.GroupBox_AO1.Controls.Add(Me.Lab_YU3)
        Me.GroupBox_AO1.Controls.Add(Me.Label430)
        Me.GroupBox_AO1.Controls.Add(Me.CheckBox101)
        Me.GroupBox_AO1.Controls.Add(Me.Button101)
        Me.GroupBox_AO1.Controls.Add(Me.Label_Note)
        Me.GroupBox_AO1.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox_AO1.Name = "GroupBox_AO1"
        Me.GroupBox_AO1.Size = New System.Drawing.Size(645, 165)
        Me.GroupBox_AO1.Text = "Analog output setting"
        '
        'ComboBox102
        '
        Me.ComboBox102.Items.AddRange(New Object() {"Analog Output Channel 1", "Analog Output Channel 2", "Analog Output Channel 3", "Analog Output Channel 4"})
        Me.ComboBox102.Location = New System.Drawing.Point(10, 18)
        Me.ComboBox102.Name = "ComboBox102"
        Me.ComboBox102.Size = New System.Drawing.Size(200, 21)
        '
        'ComboBox101
        '
        Me.ComboBox101.Items.AddRange(New Object() {"Frequency", "Voltage Phase L1", "Voltage Phase L2", "Voltage Phase L3", "Voltage Line L1L2", "Voltage Line L1L3", "Voltage Line L2L3", "Voltage vector sum L1L2L3", "Voltage Phase Average", "Voltage Line Average", "Current Phase L1", "Current Phase L2", "Current Phase L3", "Current vector sum L1L2L3", "Current Null", "Current Phase Average", "Active power Phase L1", "Active power Phase L2", "Active power Phase L3", "Active power Total", "Reactive power Phase L1", "Reactive power Phase L2", "Reactive power Phase L3", "Reactive power Total", "Apparent Power Phase L1", "Apparent Power Phase L2", "Apparent Power Phase L3", "Apparent Power Total", "Power Factor Phase L1", "Power Factor Phase L2", "Power Factor Phase L3", "Power Factor Total", "Phase Angle Phase L1", "Phase Angle Phase L2", "Phase Angle Phase L3"})
        Me.ComboBox101.Location = New System.Drawing.Point(215, 18)
        Me.ComboBox101.Name = "ComboBox101"
        Me.ComboBox101.Size = New System.Drawing.Size(220, 21)
        '
        'ComboBox100
        '
        Me.ComboBox100.Items.AddRange(New Object() {"Current Source", "Voltage Source"})
        Me.ComboBox100.Location = New System.Drawing.Point(440, 18)
        Me.ComboBox100.Name = "ComboBox100"
        Me.ComboBox100.Size = New System.Drawing.Size(195, 21)
        '
        'Label850
        '
        Me.Label850.Location = New System.Drawing.Point(10, 53)
        Me.Label850.Name = "Label850"
        Me.Label850.Size = New System.Drawing.Size(35, 15)
        Me.Label850.Text = "X-0"
        '
        'TextBox110
        '
        Me.TextBox110.Location = New System.Drawing.Point(45, 50)
        Me.TextBox110.Name = "TextBox110"
        Me.TextBox110.Size = New System.Drawing.Size(90, 20)
        Me.TextBox110.Text = "0"
        '
        'Lab_UM1
        '
        Me.Lab_UM1.Location = New System.Drawing.Point(140, 53)
        Me.Lab_UM1.Name = "Lab_UM1"
        Me.Lab_UM1.Size = New System.Drawing.Size(60, 15)
        '
        'Label851
        '
        Me.Label851.Location = New System.Drawing.Point(220, 53)
        Me.Label851.Name = "Label851"
        Me.Label851.Size = New System.Drawing.Size(35, 15)
        Me.Label851.Text = "X-1"
        '
        'TextBox111
        '
        Me.TextBox111.Location = New System.Drawing.Point(255, 50)
        Me.TextBox111.Name = "TextBox111"
        Me.TextBox111.Size = New System.Drawing.Size(90, 20)
        Me.TextBox111.Text = "0"
        '
        'Lab_UM2
        '
        Me.Lab_UM2.Location = New System.Drawing.Point(350, 53)
        Me.Lab_UM2.Name = "Lab_UM2"
        Me.Lab_UM2.Size = New System.Drawing.Size(60, 15)
        '
        'Label852
        '
        Me.Label852.Location = New System.Drawing.Point(430, 53)
        Me.Label852.Name = "Label852"
        Me.Label852.Size = New System.Drawing.Size(35, 15)
        Me.Label852.Text = "X-2"
        '
        'TextBox112
        '
        Me.TextBox112.Location = New System.Drawing.Point(465, 50)
        Me.TextBox112.Name = "TextBox112"
        Me.TextBox112.Size = New System.Drawing.Size(90, 20)
        Me.TextBox112.Text = "0"
        '
        'Lab_UM3
        '
        Me.Lab_UM3.Location = New System.Drawing.Point(560, 53)
        Me.Lab_UM3.Name = "Lab_UM3"
        Me.Lab_UM3.Size = New System.Drawing.Size(60, 15)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 81)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 15)
        Me.Label10.Text = "Y-0"
        '
        'TextBox115
        '
        Me.TextBox115.Location = New System.Drawing.Point(45, 78)
        Me.TextBox115.Name = "TextBox115"
        Me.TextBox115.Size = New System.Drawing.Size(90, 20)
        Me.TextBox115.Text = "0"
        '
        'Lab_YU1
        '
        Me.Lab_YU1.Location = New System.Drawing.Point(140, 81)
        Me.Lab_YU1.Name = "Lab_YU1"
        Me.Lab_YU1.Size = New System.Drawing.Size(60, 15)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(220, 81)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 15)
        Me.Label11.Text = "Y-1"
        '
        'TextBox116
        '
        Me.TextBox116.Location = New System.Drawing.Point(255, 78)
        Me.TextBox116.Name = "TextBox116"
        Me.TextBox116.Size = New System.Drawing.Size(90, 20)
        Me.TextBox116.Text = "0"
        '
        'Lab_YU2
        '
        Me.Lab_YU2.Location = New System.Drawing.Point(350, 81)
        Me.Lab_YU2.Name = "Lab_YU2"
        Me.Lab_YU2.Size = New System.Drawing.Size(60, 15)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(430, 81)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 15)
        Me.Label12.Text = "Y-2"
        '
        'TextBox117
        '
        Me.TextBox117.Location = New System.Drawing.Point(465, 78)
        Me.TextBox117.Name = "TextBox117"
        Me.TextBox117.Size = New System.Drawing.Size(90, 20)
        Me.TextBox117.Text = "0"
        '
        'Lab_YU3
        '
        Me.Lab_YU3.Location = New System.Drawing.Point(560, 81)
        Me.Lab_YU3.Name = "Lab_YU3"
        Me.Lab_YU3.Size = New System.Drawing.Size(60, 15)
        '
        'Label430
        '
        Me.Label430.Location = New System.Drawing.Point(10, 111)
        Me.Label430.Name = "Label430"
        Me.Label430.Size = New System.Drawing.Size(160, 15)
        Me.Label430.Text = "Middle point (X-1, Y-1)"
        '
        'CheckBox101
        '
        Me.CheckBox101.Location = New System.Drawing.Point(175, 106)
        Me.CheckBox101.Name = "CheckBox101"
        Me.CheckBox101.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox101.Text = "Not require"
        '
        'Button101
        '
        Me.Button101.Location = New System.Drawing.Point(480, 106)
        Me.Button101.Name = "Button101"
        Me.Button101.Size = New System.Drawing.Size(155, 23)
        Me.Button101.Text = "Set Analog Output"
        '
        'Label_Note
        '
        Me.Label_Note.Location = New System.Drawing.Point(10, 138)
        Me.Label_Note.Name = "Label_Note"
        Me.Label_Note.Size = New System.Drawing.Size(625, 15)
        Me.Label_Note.Visible = False
        '
        'GroupBox_S1
        '
        Me.GroupBox_S1.Controls.Add(Me.Label431)
        Me.GroupBox_S1.Controls.Add(Me.Lab_PT_L_ratio)
        Me.GroupBox_S1.Controls.Add(Me.Label432)
        Me.GroupBox_S1.Controls.Add(Me.Lab_PT_P_ratio)
        Me.GroupBox_S1.Controls.Add(Me.Label433)
        Me.GroupBox_S1.Controls.Add(Me.Lab_CT_ratio)
        Me.GroupBox_S1.Controls.Add(Me.Label434)
        Me.GroupBox_S1.Controls.Add(Me.Label130)
        Me.GroupBox_S1.Controls.Add(Me.Label435)
        Me.GroupBox_S1.Controls.Add(Me.Label133)
        Me.GroupBox_S1.Location = New System.Drawing.Point(10, 350)
        Me.GroupBox_S1.Name = "GroupBox_S1"
        Me.GroupBox_S1.Size = New System.Drawing.Size(645, 165)
        Me.GroupBox_S1.Text = "CT / PT ratio"
        '
        'Label431
        '
        Me.Label431.Location = New System.Drawing.Point(10, 23)
        Me.Label431.Name = "Label431"
        Me.Label431.Size = New System.Drawing.Size(150, 15)
        Me.Label431.Text = "PT ratio (line)"
        '
        'Lab_PT_L_ratio
        '
        Me.Lab_PT_L_ratio.Location = New System.Drawing.Point(165, 23)
        Me.Lab_PT_L_ratio.Name = "Lab_PT_L_ratio"
        Me.Lab_PT_L_ratio.Size = New System.Drawing.Size(300, 15)
        '
        'Label432
        '
        Me.Label432.Location = New System.Drawing.Point(10, 45)
        Me.Label432.Name = "Label432"
        Me.Label432.Size = New System.Drawing.Size(150, 15)
        Me.Label432.Text = "PT ratio (phase)"
        '
        'Lab_PT_P_ratio
        '
        Me.Lab_PT_P_ratio.Location = New System.Drawing.Point(165, 45)
        Me.Lab_PT_P_ratio.Name = "Lab_PT_P_ratio"
        Me.Lab_PT_P_ratio.Size = New System.Drawing.Size(300, 15)
        '
        'Label433
        '
        Me.Label433.Location = New System.Drawing.Point(10, 67)
        Me.Label433.Name = "Label433"
        Me.Label433.Size = New System.Drawing.Size(150, 15)
        Me.Label433.Text = "CT ratio"
        '
        'Lab_CT_ratio
        '
        Me.Lab_CT_ratio.Location = New System.Drawing.Point(165, 67)
        Me.Lab_CT_ratio.Name = "Lab_CT_ratio"
        Me.Lab_CT_ratio.Size = New System.Drawing.Size(300, 15)
        '
        'Label434
        '
        Me.Label434.Location = New System.Drawing.Point(10, 89)
        Me.Label434.Name = "Label434"
        Me.Label434.Size = New System.Drawing.Size(150, 15)
        Me.Label434.Text = "PT secondary"
        '
        'Label130
        '
        Me.Label130.Location = New System.Drawing.Point(165, 89)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(300, 15)
        '
        'Label435
        '
        Me.Label435.Location = New System.Drawing.Point(10, 111)
        Me.Label435.Name = "Label435"
        Me.Label435.Size = New System.Drawing.Size(150, 15)
        Me.Label435.Text = "CT secondary"
        '
        'Label133
        '
        Me.Label133.Location = New System.Drawing.Point(165, 111)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(300, 15)
        '
        'GroupBox68
        '
        Me.GroupBox68.Controls.Add(Me.Label436)
        Me.GroupBox68.Controls.Add(Me.TextBox33)
        Me.GroupBox68.Controls.Add(Me.Button70)
        Me.GroupBox68.Controls.Add(Me.Label437)
        Me.GroupBox68.Controls.Add(Me.Label131)
        Me.GroupBox68.Controls.Add(Me.PictureBox32)
        Me.GroupBox68.Location = New System.Drawing.Point(10, 180)
        Me.GroupBox68.Name = "GroupBox68"
        Me.GroupBox68.Size = New System.Drawing.Size(645, 165)
        Me.GroupBox68.Text = "Power factor"
        Me.GroupBox68.Visible = False
        '
        'Label436
        '
        Me.Label436.Location = New System.Drawing.Point(8, 23)
        Me.Label436.Name = "Label436"
        Me.Label436.Size = New System.Drawing.Size(100, 15)
        Me.Label436.Text = "Angle (Deg)"
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(8, 40)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(100, 20)
        Me.TextBox33.Text = "0"
        '
        'Button70
        '
        Me.Button70.Location = New System.Drawing.Point(8, 65)
        Me.Button70.Name = "Button70"
        Me.Button70.Size = New System.Drawing.Size(100, 23)
        Me.Button70.Text = "Cos (angle)"
        '
        'Label437
        '
        Me.Label437.Location = New System.Drawing.Point(8, 95)
        Me.Label437.Name = "Label437"
        Me.Label437.Size = New System.Drawing.Size(100, 15)
        Me.Label437.Text = "Power factor"
        '
        'Label131
        '
        Me.Label131.Location = New System.Drawing.Point(8, 113)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(100, 15)
        Me.Label131.Text = "0"
        '
        'PictureBox32
        '
        Me.PictureBox32.Image = Global.WindowsApplication1.My.Resources.Resources.Chart_Power_factor_Analog_output
        Me.PictureBox32.Location = New System.Drawing.Point(115, 3)
        Me.PictureBox32.Name = "PictureBox32"
        Me.PictureBox32.Size = New System.Drawing.Size(465, 160)
        Me.PictureBox32.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.GroupBox69)
        Me.TabPage10.Controls.Add(Me.GroupBox70)
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(1192, 702)
        Me.TabPage10.Text = "Energy"
        '
        'GroupBox69
        '
        Me.GroupBox69.Controls.Add(Me.Label135)
        Me.GroupBox69.Controls.Add(Me.Label132)
        Me.GroupBox69.Controls.Add(Me.TextBox34)
        Me.GroupBox69.Controls.Add(Me.Button71)
        Me.GroupBox69.Controls.Add(Me.Label438)
        Me.GroupBox69.Controls.Add(Me.Label355)
        Me.GroupBox69.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox69.Name = "GroupBox69"
        Me.GroupBox69.Size = New System.Drawing.Size(470, 110)
        Me.GroupBox69.Text = "Energy pulse rate"
        '
        'Label135
        '
        Me.Label135.Location = New System.Drawing.Point(10, 23)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(160, 15)
        Me.Label135.Text = "Pulse rate (imp/KWH)"
        '
        'Label132
        '
        Me.Label132.Location = New System.Drawing.Point(175, 23)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(100, 15)
        Me.Label132.Text = "0"
        '
        'TextBox34
        '
        Me.TextBox34.Location = New System.Drawing.Point(10, 48)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(100, 20)
        Me.TextBox34.Text = "0"
        '
        'Button71
        '
        Me.Button71.Location = New System.Drawing.Point(120, 46)
        Me.Button71.Name = "Button71"
        Me.Button71.Size = New System.Drawing.Size(200, 23)
        Me.Button71.Text = "Set pulse rate (imp/KWH)"
        '
        'Label438
        '
        Me.Label438.Location = New System.Drawing.Point(10, 81)
        Me.Label438.Name = "Label438"
        Me.Label438.Size = New System.Drawing.Size(160, 15)
        Me.Label438.Text = "Calibration constant"
        '
        'Label355
        '
        Me.Label355.Location = New System.Drawing.Point(175, 81)
        Me.Label355.Name = "Label355"
        Me.Label355.Size = New System.Drawing.Size(100, 15)
        Me.Label355.Text = "0"
        '
        'GroupBox70
        '
        Me.GroupBox70.Controls.Add(Me.Label138)
        Me.GroupBox70.Controls.Add(Me.TextBox35)
        Me.GroupBox70.Controls.Add(Me.Button72)
        Me.GroupBox70.Location = New System.Drawing.Point(485, 5)
        Me.GroupBox70.Name = "GroupBox70"
        Me.GroupBox70.Size = New System.Drawing.Size(470, 80)
        Me.GroupBox70.Text = "Energy calibration"
        Me.GroupBox70.Visible = False
        '
        'Label138
        '
        Me.Label138.Location = New System.Drawing.Point(10, 23)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(160, 15)
        Me.Label138.Text = "Calibration constant"
        '
        'TextBox35
        '
        Me.TextBox35.Location = New System.Drawing.Point(10, 48)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(100, 20)
        Me.TextBox35.Text = "0"
        '
        'Button72
        '
        Me.Button72.Location = New System.Drawing.Point(120, 46)
        Me.Button72.Name = "Button72"
        Me.Button72.Size = New System.Drawing.Size(200, 23)
        Me.Button72.Text = "Set calibration constant"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'ELVITRO840_Form1
        '
        Me.ClientSize = New System.Drawing.Size(1200, 790)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.MaskedTextBox1)
        Me.Controls.Add(Me.Button47)
        Me.Controls.Add(Me.PictureBox9)
        Me.Controls.Add(Me.Button48)
        Me.Controls.Add(Me.Button73)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ComboBox7)
        Me.Controls.Add(Me.PictureBox22)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label646)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Led9)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label357)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "ELVITRO840_Form1"
        Me.Text = "ELVITRO840"
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox70.ResumeLayout(False)
        Me.GroupBox69.ResumeLayout(False)
        Me.TabPage10.ResumeLayout(False)
        Me.GroupBox68.ResumeLayout(False)
        Me.GroupBox_S1.ResumeLayout(False)
        Me.GroupBox_AO1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GRPBOX4.ResumeLayout(False)
        Me.GRPBOX3.ResumeLayout(False)
        Me.GRPBOX2.ResumeLayout(False)
        Me.GRPBOX1.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.GroupBox40.ResumeLayout(False)
        Me.GroupBox36.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.GroupBox39.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.GroupBox34.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox38.ResumeLayout(False)
        Me.GroupBox37.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox35.ResumeLayout(False)
        Me.GroupBox27.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox41.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button47 As System.Windows.Forms.Button
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents Button48 As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents Label211 As System.Windows.Forms.Label
    Friend WithEvents Label218 As System.Windows.Forms.Label
    Friend WithEvents Label212 As System.Windows.Forms.Label
    Friend WithEvents Label213 As System.Windows.Forms.Label
    Friend WithEvents Label214 As System.Windows.Forms.Label
    Friend WithEvents Label215 As System.Windows.Forms.Label
    Friend WithEvents Label179 As System.Windows.Forms.Label
    Friend WithEvents Label208 As System.Windows.Forms.Label
    Friend WithEvents Label180 As System.Windows.Forms.Label
    Friend WithEvents Label189 As System.Windows.Forms.Label
    Friend WithEvents Label181 As System.Windows.Forms.Label
    Friend WithEvents Label182 As System.Windows.Forms.Label
    Friend WithEvents Label183 As System.Windows.Forms.Label
    Friend WithEvents Label184 As System.Windows.Forms.Label
    Friend WithEvents Label185 As System.Windows.Forms.Label
    Friend WithEvents Label186 As System.Windows.Forms.Label
    Friend WithEvents Label187 As System.Windows.Forms.Label
    Friend WithEvents Label188 As System.Windows.Forms.Label
    Friend WithEvents Label209 As System.Windows.Forms.Label
    Friend WithEvents Label190 As System.Windows.Forms.Label
    Friend WithEvents Label199 As System.Windows.Forms.Label
    Friend WithEvents Label191 As System.Windows.Forms.Label
    Friend WithEvents Label192 As System.Windows.Forms.Label
    Friend WithEvents Label193 As System.Windows.Forms.Label
    Friend WithEvents Label194 As System.Windows.Forms.Label
    Friend WithEvents Label195 As System.Windows.Forms.Label
    Friend WithEvents Label196 As System.Windows.Forms.Label
    Friend WithEvents Label197 As System.Windows.Forms.Label
    Friend WithEvents Label198 As System.Windows.Forms.Label
    Friend WithEvents Label210 As System.Windows.Forms.Label
    Friend WithEvents Label200 As System.Windows.Forms.Label
    Friend WithEvents Label201 As System.Windows.Forms.Label
    Friend WithEvents Label202 As System.Windows.Forms.Label
    Friend WithEvents Label203 As System.Windows.Forms.Label
    Friend WithEvents Label204 As System.Windows.Forms.Label
    Friend WithEvents Label205 As System.Windows.Forms.Label
    Friend WithEvents Label206 As System.Windows.Forms.Label
    Friend WithEvents Label207 As System.Windows.Forms.Label
    Friend WithEvents Label145 As System.Windows.Forms.Label
    Friend WithEvents Label166 As System.Windows.Forms.Label
    Friend WithEvents Label144 As System.Windows.Forms.Label
    Friend WithEvents Label142 As System.Windows.Forms.Label
    Friend WithEvents Label293 As System.Windows.Forms.Label
    Friend WithEvents Label303 As System.Windows.Forms.Label
    Friend WithEvents Label296 As System.Windows.Forms.Label
    Friend WithEvents Label299 As System.Windows.Forms.Label
    Friend WithEvents Label294 As System.Windows.Forms.Label
    Friend WithEvents Label304 As System.Windows.Forms.Label
    Friend WithEvents Label297 As System.Windows.Forms.Label
    Friend WithEvents Label300 As System.Windows.Forms.Label
    Friend WithEvents Label295 As System.Windows.Forms.Label
    Friend WithEvents Label305 As System.Windows.Forms.Label
    Friend WithEvents Label298 As System.Windows.Forms.Label
    Friend WithEvents Label301 As System.Windows.Forms.Label
    Friend WithEvents Label302 As System.Windows.Forms.Label
    Friend WithEvents Label240 As System.Windows.Forms.Label
    Friend WithEvents Label244 As System.Windows.Forms.Label
    Friend WithEvents Label241 As System.Windows.Forms.Label
    Friend WithEvents Label242 As System.Windows.Forms.Label
    Friend WithEvents Label309 As System.Windows.Forms.Label
    Friend WithEvents Label286 As System.Windows.Forms.Label
    Friend WithEvents Label308 As System.Windows.Forms.Label
    Friend WithEvents Label307 As System.Windows.Forms.Label
    Friend WithEvents Label314 As System.Windows.Forms.Label
    Friend WithEvents Label310 As System.Windows.Forms.Label
    Friend WithEvents Label313 As System.Windows.Forms.Label
    Friend WithEvents Label312 As System.Windows.Forms.Label
    Friend WithEvents Label316 As System.Windows.Forms.Label
    Friend WithEvents Label243 As System.Windows.Forms.Label
    Friend WithEvents Label292 As System.Windows.Forms.Label
    Friend WithEvents Label311 As System.Windows.Forms.Label
    Friend WithEvents Label232 As System.Windows.Forms.Label
    Friend WithEvents Label245 As System.Windows.Forms.Label
    Friend WithEvents Label324 As System.Windows.Forms.Label
    Friend WithEvents Label334 As System.Windows.Forms.Label
    Friend WithEvents Label337 As System.Windows.Forms.Label
    Friend WithEvents Label340 As System.Windows.Forms.Label
    Friend WithEvents Label233 As System.Windows.Forms.Label
    Friend WithEvents Label246 As System.Windows.Forms.Label
    Friend WithEvents Label325 As System.Windows.Forms.Label
    Friend WithEvents Label335 As System.Windows.Forms.Label
    Friend WithEvents Label338 As System.Windows.Forms.Label
    Friend WithEvents Label341 As System.Windows.Forms.Label
    Friend WithEvents Label234 As System.Windows.Forms.Label
    Friend WithEvents Label247 As System.Windows.Forms.Label
    Friend WithEvents Label326 As System.Windows.Forms.Label
    Friend WithEvents Label336 As System.Windows.Forms.Label
    Friend WithEvents Label339 As System.Windows.Forms.Label
    Friend WithEvents Label342 As System.Windows.Forms.Label
    Friend WithEvents Label315 As System.Windows.Forms.Label
    Friend WithEvents Label328 As System.Windows.Forms.Label
    Friend WithEvents Label331 As System.Windows.Forms.Label
    Friend WithEvents Label317 As System.Windows.Forms.Label
    Friend WithEvents Label329 As System.Windows.Forms.Label
    Friend WithEvents Label332 As System.Windows.Forms.Label
    Friend WithEvents Label327 As System.Windows.Forms.Label
    Friend WithEvents Label330 As System.Windows.Forms.Label
    Friend WithEvents Label333 As System.Windows.Forms.Label
    Friend WithEvents Label287 As System.Windows.Forms.Label
    Friend WithEvents Meter1 As NationalInstruments.UI.WindowsForms.Meter
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label161 As System.Windows.Forms.Label
    Friend WithEvents Label141 As System.Windows.Forms.Label
    Friend WithEvents Label168 As System.Windows.Forms.Label
    Friend WithEvents Label346 As System.Windows.Forms.Label
    Friend WithEvents Label219 As System.Windows.Forms.Label
    Friend WithEvents GroupBox27 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox18 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox35 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Button63 As System.Windows.Forms.Button
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Button64 As System.Windows.Forms.Button
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents ComboBox16 As System.Windows.Forms.ComboBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox34 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Led1 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Led2 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Led3 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Led4 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Led5 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Led6 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Led7 As NationalInstruments.UI.WindowsForms.Led
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents Button45 As System.Windows.Forms.Button
    Friend WithEvents Button44 As System.Windows.Forms.Button
    Friend WithEvents Button43 As System.Windows.Forms.Button
    Friend WithEvents Button42 As System.Windows.Forms.Button
    Friend WithEvents Button31 As System.Windows.Forms.Button
    Friend WithEvents Button30 As System.Windows.Forms.Button
    Friend WithEvents Button33 As System.Windows.Forms.Button
    Friend WithEvents Button32 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents Label139 As System.Windows.Forms.Label
    Friend WithEvents Label136 As System.Windows.Forms.Label
    Friend WithEvents GroupBox36 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents Button46 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PictureBox13 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents Label133 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
