<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits JK_Bibliotekax_4.Form_Pusta

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.TextBox_Temat = New System.Windows.Forms.TextBox()
        Me.TextBox_Nazwa = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CheckBox_Zakonczone = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Poprawne = New System.Windows.Forms.CheckBox()
        Me.TextBox_ZapytanieSQL = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button_Zapisz = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button_Podglad = New System.Windows.Forms.Button()
        Me.Button_Zapisz_Zalezny = New System.Windows.Forms.Button()
        Me.ComboBox_Typ = New System.Windows.Forms.ComboBox()
        Me.RadioButton_SzablonNadrzedny = New System.Windows.Forms.RadioButton()
        Me.RadioButton_SzablonPodrzedny = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TextBox_Wiadomosc = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TextBox_Nazwa_Zalezny = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.GroupBox_pods = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Szyfruj_Zalacznik = New System.Windows.Forms.CheckBox()
        Me.Button_Usun_Wydruk = New System.Windows.Forms.Button()
        Me.Button_Dodaj_Wydruk = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CheckBox_Wydruk_Standardowy = New System.Windows.Forms.CheckBox()
        Me.NumericUpDown_ID_Wydruku = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox_DO = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox_pods.SuspendLayout()
        CType(Me.NumericUpDown_ID_Wydruku, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_Form_Opcje
        '
        Me._Form_Opcje.Location = New System.Drawing.Point(66, 66)
        '
        'TextBox_Temat
        '
        Me.TextBox_Temat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Temat.BackColor = System.Drawing.Color.White
        Me.TextBox_Temat.Location = New System.Drawing.Point(6, 164)
        Me.TextBox_Temat.Multiline = True
        Me.TextBox_Temat.Name = "TextBox_Temat"
        Me.TextBox_Temat.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox_Temat.Size = New System.Drawing.Size(501, 61)
        Me.TextBox_Temat.TabIndex = 101
        '
        'TextBox_Nazwa
        '
        Me.TextBox_Nazwa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Nazwa.BackColor = System.Drawing.Color.White
        Me.TextBox_Nazwa.Location = New System.Drawing.Point(6, 34)
        Me.TextBox_Nazwa.Name = "TextBox_Nazwa"
        Me.TextBox_Nazwa.Size = New System.Drawing.Size(452, 20)
        Me.TextBox_Nazwa.TabIndex = 102
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(8, 148)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 103
        Me.Label1.Text = "Temat:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(8, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 104
        Me.Label2.Text = "Nazwa szablonu:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(8, 87)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 107
        Me.Label5.Text = "Zapytanie SQL:"
        '
        'CheckBox_Zakonczone
        '
        Me.CheckBox_Zakonczone.AutoSize = True
        Me.CheckBox_Zakonczone.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Zakonczone.Enabled = False
        Me.CheckBox_Zakonczone.Location = New System.Drawing.Point(264, 14)
        Me.CheckBox_Zakonczone.Name = "CheckBox_Zakonczone"
        Me.CheckBox_Zakonczone.Size = New System.Drawing.Size(86, 17)
        Me.CheckBox_Zakonczone.TabIndex = 108
        Me.CheckBox_Zakonczone.Text = "Zakończone"
        Me.CheckBox_Zakonczone.UseVisualStyleBackColor = False
        Me.CheckBox_Zakonczone.Visible = False
        '
        'CheckBox_Poprawne
        '
        Me.CheckBox_Poprawne.AutoSize = True
        Me.CheckBox_Poprawne.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Poprawne.Enabled = False
        Me.CheckBox_Poprawne.Location = New System.Drawing.Point(382, 14)
        Me.CheckBox_Poprawne.Name = "CheckBox_Poprawne"
        Me.CheckBox_Poprawne.Size = New System.Drawing.Size(76, 17)
        Me.CheckBox_Poprawne.TabIndex = 109
        Me.CheckBox_Poprawne.Text = "Poprawnie"
        Me.CheckBox_Poprawne.UseVisualStyleBackColor = False
        Me.CheckBox_Poprawne.Visible = False
        '
        'TextBox_ZapytanieSQL
        '
        Me.TextBox_ZapytanieSQL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_ZapytanieSQL.BackColor = System.Drawing.Color.White
        Me.TextBox_ZapytanieSQL.Location = New System.Drawing.Point(7, 103)
        Me.TextBox_ZapytanieSQL.Multiline = True
        Me.TextBox_ZapytanieSQL.Name = "TextBox_ZapytanieSQL"
        Me.TextBox_ZapytanieSQL.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox_ZapytanieSQL.Size = New System.Drawing.Size(468, 229)
        Me.TextBox_ZapytanieSQL.TabIndex = 112
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(147, 63)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 13)
        Me.Label6.TabIndex = 117
        Me.Label6.Text = "Typ:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(8, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 13)
        Me.Label8.TabIndex = 119
        Me.Label8.Text = "Szablon:"
        '
        'Button_Zapisz
        '
        Me.Button_Zapisz.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Zapisz.BackgroundImage = CType(resources.GetObject("Button_Zapisz.BackgroundImage"), System.Drawing.Image)
        Me.Button_Zapisz.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Zapisz.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Zapisz.Image = Global.JK_OPT_Email.My.Resources.Resources.ZAPISZ_OK
        Me.Button_Zapisz.Location = New System.Drawing.Point(470, 12)
        Me.Button_Zapisz.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.Button_Zapisz.Name = "Button_Zapisz"
        Me.Button_Zapisz.Size = New System.Drawing.Size(37, 37)
        Me.Button_Zapisz.TabIndex = 120
        Me.Button_Zapisz.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Zapisz.UseVisualStyleBackColor = True
        '
        'Button_Podglad
        '
        Me.Button_Podglad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Podglad.BackgroundImage = CType(resources.GetObject("Button_Podglad.BackgroundImage"), System.Drawing.Image)
        Me.Button_Podglad.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Podglad.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Podglad.Image = Global.JK_OPT_Email.My.Resources.Resources.W_PRAWO
        Me.Button_Podglad.Location = New System.Drawing.Point(452, 22)
        Me.Button_Podglad.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.Button_Podglad.Name = "Button_Podglad"
        Me.Button_Podglad.Size = New System.Drawing.Size(37, 83)
        Me.Button_Podglad.TabIndex = 127
        Me.Button_Podglad.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button_Podglad, "Wyślij ponownie wiadomość.")
        Me.Button_Podglad.UseVisualStyleBackColor = True
        '
        'Button_Zapisz_Zalezny
        '
        Me.Button_Zapisz_Zalezny.BackgroundImage = CType(resources.GetObject("Button_Zapisz_Zalezny.BackgroundImage"), System.Drawing.Image)
        Me.Button_Zapisz_Zalezny.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Zapisz_Zalezny.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Zapisz_Zalezny.Image = Global.JK_OPT_Email.My.Resources.Resources.ZAPISZ_OK
        Me.Button_Zapisz_Zalezny.Location = New System.Drawing.Point(435, 48)
        Me.Button_Zapisz_Zalezny.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.Button_Zapisz_Zalezny.Name = "Button_Zapisz_Zalezny"
        Me.Button_Zapisz_Zalezny.Size = New System.Drawing.Size(37, 37)
        Me.Button_Zapisz_Zalezny.TabIndex = 127
        Me.Button_Zapisz_Zalezny.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button_Zapisz_Zalezny, "Dodaj nowy szablon zależny")
        Me.Button_Zapisz_Zalezny.UseVisualStyleBackColor = True
        '
        'ComboBox_Typ
        '
        Me.ComboBox_Typ.FormattingEnabled = True
        Me.ComboBox_Typ.Location = New System.Drawing.Point(181, 60)
        Me.ComboBox_Typ.Name = "ComboBox_Typ"
        Me.ComboBox_Typ.Size = New System.Drawing.Size(277, 21)
        Me.ComboBox_Typ.TabIndex = 122
        '
        'RadioButton_SzablonNadrzedny
        '
        Me.RadioButton_SzablonNadrzedny.AutoSize = True
        Me.RadioButton_SzablonNadrzedny.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton_SzablonNadrzedny.Checked = True
        Me.RadioButton_SzablonNadrzedny.Location = New System.Drawing.Point(25, 29)
        Me.RadioButton_SzablonNadrzedny.Name = "RadioButton_SzablonNadrzedny"
        Me.RadioButton_SzablonNadrzedny.Size = New System.Drawing.Size(101, 17)
        Me.RadioButton_SzablonNadrzedny.TabIndex = 123
        Me.RadioButton_SzablonNadrzedny.TabStop = True
        Me.RadioButton_SzablonNadrzedny.Text = "Szablon główny"
        Me.RadioButton_SzablonNadrzedny.UseVisualStyleBackColor = False
        '
        'RadioButton_SzablonPodrzedny
        '
        Me.RadioButton_SzablonPodrzedny.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButton_SzablonPodrzedny.AutoSize = True
        Me.RadioButton_SzablonPodrzedny.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton_SzablonPodrzedny.Location = New System.Drawing.Point(534, 29)
        Me.RadioButton_SzablonPodrzedny.Name = "RadioButton_SzablonPodrzedny"
        Me.RadioButton_SzablonPodrzedny.Size = New System.Drawing.Size(101, 17)
        Me.RadioButton_SzablonPodrzedny.TabIndex = 124
        Me.RadioButton_SzablonPodrzedny.Text = "Szablon zależny"
        Me.RadioButton_SzablonPodrzedny.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.SplitContainer1)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.GroupBox_pods)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(996, 548)
        Me.GroupBox1.TabIndex = 126
        Me.GroupBox1.TabStop = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Location = New System.Drawing.Point(6, 344)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(984, 201)
        Me.SplitContainer1.SplitterDistance = 489
        Me.SplitContainer1.TabIndex = 128
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button_Podglad)
        Me.Panel1.Controls.Add(Me.TextBox_Wiadomosc)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(489, 201)
        Me.Panel1.TabIndex = 0
        '
        'TextBox_Wiadomosc
        '
        Me.TextBox_Wiadomosc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Wiadomosc.BackColor = System.Drawing.Color.White
        Me.TextBox_Wiadomosc.Location = New System.Drawing.Point(3, 22)
        Me.TextBox_Wiadomosc.Multiline = True
        Me.TextBox_Wiadomosc.Name = "TextBox_Wiadomosc"
        Me.TextBox_Wiadomosc.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox_Wiadomosc.Size = New System.Drawing.Size(446, 176)
        Me.TextBox_Wiadomosc.TabIndex = 113
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(7, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 13)
        Me.Label10.TabIndex = 107
        Me.Label10.Text = "Edycja wiadomości:"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.WebBrowser1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(491, 201)
        Me.Panel2.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(7, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(107, 13)
        Me.Label9.TabIndex = 106
        Me.Label9.Text = "Podgląd wiadomości:"
        '
        'WebBrowser1
        '
        Me.WebBrowser1.AllowWebBrowserDrop = False
        Me.WebBrowser1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser1.Location = New System.Drawing.Point(3, 22)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(485, 176)
        Me.WebBrowser1.TabIndex = 100
        Me.WebBrowser1.WebBrowserShortcutsEnabled = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.TextBox_Nazwa_Zalezny)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Button_Zapisz_Zalezny)
        Me.GroupBox2.Controls.Add(Me.TextBox_ZapytanieSQL)
        Me.GroupBox2.Controls.Add(Me.ComboBox2)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.Location = New System.Drawing.Point(513, 0)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 0, 0, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(483, 338)
        Me.GroupBox2.TabIndex = 127
        Me.GroupBox2.TabStop = False
        '
        'TextBox_Nazwa_Zalezny
        '
        Me.TextBox_Nazwa_Zalezny.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Nazwa_Zalezny.BackColor = System.Drawing.Color.White
        Me.TextBox_Nazwa_Zalezny.Location = New System.Drawing.Point(7, 64)
        Me.TextBox_Nazwa_Zalezny.Name = "TextBox_Nazwa_Zalezny"
        Me.TextBox_Nazwa_Zalezny.Size = New System.Drawing.Size(425, 20)
        Me.TextBox_Nazwa_Zalezny.TabIndex = 127
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(8, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 13)
        Me.Label3.TabIndex = 128
        Me.Label3.Text = "Nazwa szablonu:"
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(82, 21)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(390, 21)
        Me.ComboBox2.TabIndex = 123
        '
        'GroupBox_pods
        '
        Me.GroupBox_pods.Controls.Add(Me.CheckBox_Szyfruj_Zalacznik)
        Me.GroupBox_pods.Controls.Add(Me.Button_Usun_Wydruk)
        Me.GroupBox_pods.Controls.Add(Me.Button_Dodaj_Wydruk)
        Me.GroupBox_pods.Controls.Add(Me.Label11)
        Me.GroupBox_pods.Controls.Add(Me.CheckBox_Wydruk_Standardowy)
        Me.GroupBox_pods.Controls.Add(Me.NumericUpDown_ID_Wydruku)
        Me.GroupBox_pods.Controls.Add(Me.Label7)
        Me.GroupBox_pods.Controls.Add(Me.ListBox1)
        Me.GroupBox_pods.Controls.Add(Me.Label4)
        Me.GroupBox_pods.Controls.Add(Me.TextBox_DO)
        Me.GroupBox_pods.Controls.Add(Me.CheckBox_Zakonczone)
        Me.GroupBox_pods.Controls.Add(Me.ComboBox_Typ)
        Me.GroupBox_pods.Controls.Add(Me.CheckBox_Poprawne)
        Me.GroupBox_pods.Controls.Add(Me.Label6)
        Me.GroupBox_pods.Controls.Add(Me.Button_Zapisz)
        Me.GroupBox_pods.Controls.Add(Me.TextBox_Nazwa)
        Me.GroupBox_pods.Controls.Add(Me.Label2)
        Me.GroupBox_pods.Controls.Add(Me.Label1)
        Me.GroupBox_pods.Controls.Add(Me.TextBox_Temat)
        Me.GroupBox_pods.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox_pods.Name = "GroupBox_pods"
        Me.GroupBox_pods.Size = New System.Drawing.Size(515, 338)
        Me.GroupBox_pods.TabIndex = 123
        Me.GroupBox_pods.TabStop = False
        '
        'CheckBox_Szyfruj_Zalacznik
        '
        Me.CheckBox_Szyfruj_Zalacznik.AutoSize = True
        Me.CheckBox_Szyfruj_Zalacznik.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Szyfruj_Zalacznik.Enabled = False
        Me.CheckBox_Szyfruj_Zalacznik.Location = New System.Drawing.Point(38, 309)
        Me.CheckBox_Szyfruj_Zalacznik.Name = "CheckBox_Szyfruj_Zalacznik"
        Me.CheckBox_Szyfruj_Zalacznik.Size = New System.Drawing.Size(104, 17)
        Me.CheckBox_Szyfruj_Zalacznik.TabIndex = 132
        Me.CheckBox_Szyfruj_Zalacznik.Text = "Szyfruj załącznk"
        Me.CheckBox_Szyfruj_Zalacznik.UseVisualStyleBackColor = False
        Me.CheckBox_Szyfruj_Zalacznik.Visible = False
        '
        'Button_Usun_Wydruk
        '
        Me.Button_Usun_Wydruk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Usun_Wydruk.BackgroundImage = CType(resources.GetObject("Button_Usun_Wydruk.BackgroundImage"), System.Drawing.Image)
        Me.Button_Usun_Wydruk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Usun_Wydruk.Enabled = False
        Me.Button_Usun_Wydruk.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Usun_Wydruk.Image = Global.JK_OPT_Email.My.Resources.Resources.KOSZ
        Me.Button_Usun_Wydruk.Location = New System.Drawing.Point(470, 276)
        Me.Button_Usun_Wydruk.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.Button_Usun_Wydruk.Name = "Button_Usun_Wydruk"
        Me.Button_Usun_Wydruk.Size = New System.Drawing.Size(37, 37)
        Me.Button_Usun_Wydruk.TabIndex = 131
        Me.Button_Usun_Wydruk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Usun_Wydruk.UseVisualStyleBackColor = True
        Me.Button_Usun_Wydruk.Visible = False
        '
        'Button_Dodaj_Wydruk
        '
        Me.Button_Dodaj_Wydruk.BackgroundImage = CType(resources.GetObject("Button_Dodaj_Wydruk.BackgroundImage"), System.Drawing.Image)
        Me.Button_Dodaj_Wydruk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Dodaj_Wydruk.Enabled = False
        Me.Button_Dodaj_Wydruk.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Dodaj_Wydruk.Image = Global.JK_OPT_Email.My.Resources.Resources.PLUS
        Me.Button_Dodaj_Wydruk.Location = New System.Drawing.Point(172, 276)
        Me.Button_Dodaj_Wydruk.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.Button_Dodaj_Wydruk.Name = "Button_Dodaj_Wydruk"
        Me.Button_Dodaj_Wydruk.Size = New System.Drawing.Size(37, 37)
        Me.Button_Dodaj_Wydruk.TabIndex = 130
        Me.Button_Dodaj_Wydruk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Dodaj_Wydruk.UseVisualStyleBackColor = True
        Me.Button_Dodaj_Wydruk.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Enabled = False
        Me.Label11.Location = New System.Drawing.Point(35, 251)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 129
        Me.Label11.Text = "ID wydruku"
        Me.Label11.Visible = False
        '
        'CheckBox_Wydruk_Standardowy
        '
        Me.CheckBox_Wydruk_Standardowy.AutoSize = True
        Me.CheckBox_Wydruk_Standardowy.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Wydruk_Standardowy.Enabled = False
        Me.CheckBox_Wydruk_Standardowy.Location = New System.Drawing.Point(38, 293)
        Me.CheckBox_Wydruk_Standardowy.Name = "CheckBox_Wydruk_Standardowy"
        Me.CheckBox_Wydruk_Standardowy.Size = New System.Drawing.Size(88, 17)
        Me.CheckBox_Wydruk_Standardowy.TabIndex = 128
        Me.CheckBox_Wydruk_Standardowy.Text = "Standardowy"
        Me.CheckBox_Wydruk_Standardowy.UseVisualStyleBackColor = False
        Me.CheckBox_Wydruk_Standardowy.Visible = False
        '
        'NumericUpDown_ID_Wydruku
        '
        Me.NumericUpDown_ID_Wydruku.Enabled = False
        Me.NumericUpDown_ID_Wydruku.Location = New System.Drawing.Point(38, 267)
        Me.NumericUpDown_ID_Wydruku.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.NumericUpDown_ID_Wydruku.Name = "NumericUpDown_ID_Wydruku"
        Me.NumericUpDown_ID_Wydruku.Size = New System.Drawing.Size(82, 20)
        Me.NumericUpDown_ID_Wydruku.TabIndex = 127
        Me.NumericUpDown_ID_Wydruku.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Enabled = False
        Me.Label7.Location = New System.Drawing.Point(10, 231)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(105, 13)
        Me.Label7.TabIndex = 126
        Me.Label7.Text = "Załączniki (wydruki):"
        Me.Label7.Visible = False
        '
        'ListBox1
        '
        Me.ListBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.Enabled = False
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(221, 231)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(237, 95)
        Me.ListBox1.TabIndex = 125
        Me.ListBox1.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(8, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 124
        Me.Label4.Text = "Adresat - Do:"
        '
        'TextBox_DO
        '
        Me.TextBox_DO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_DO.BackColor = System.Drawing.Color.White
        Me.TextBox_DO.Location = New System.Drawing.Point(6, 101)
        Me.TextBox_DO.Multiline = True
        Me.TextBox_DO.Name = "TextBox_DO"
        Me.TextBox_DO.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox_DO.Size = New System.Drawing.Size(501, 44)
        Me.TextBox_DO.TabIndex = 123
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1025, 592)
        Me.Controls.Add(Me.RadioButton_SzablonNadrzedny)
        Me.Controls.Add(Me.RadioButton_SzablonPodrzedny)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1031, 598)
        Me.Name = "Form2"
        Me.Text = "Ustawienia szablonu"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.RadioButton_SzablonPodrzedny, 0)
        Me.Controls.SetChildIndex(Me.RadioButton_SzablonNadrzedny, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox_pods.ResumeLayout(False)
        Me.GroupBox_pods.PerformLayout()
        CType(Me.NumericUpDown_ID_Wydruku, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents TextBox_Temat As System.Windows.Forms.TextBox
    Public WithEvents TextBox_Nazwa As System.Windows.Forms.TextBox
    Public WithEvents CheckBox_Zakonczone As System.Windows.Forms.CheckBox
    Public WithEvents CheckBox_Poprawne As System.Windows.Forms.CheckBox
    Public WithEvents TextBox_ZapytanieSQL As System.Windows.Forms.TextBox
    Public WithEvents Button_Zapisz As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ComboBox_Typ As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton_SzablonNadrzedny As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_SzablonPodrzedny As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_pods As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Button_Podglad As System.Windows.Forms.Button
    Public WithEvents TextBox_Wiadomosc As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Public WithEvents Button_Zapisz_Zalezny As System.Windows.Forms.Button
    Public WithEvents TextBox_Nazwa_Zalezny As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents TextBox_DO As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Public WithEvents Button_Usun_Wydruk As System.Windows.Forms.Button
    Public WithEvents Button_Dodaj_Wydruk As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents CheckBox_Wydruk_Standardowy As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDown_ID_Wydruku As System.Windows.Forms.NumericUpDown
    Public WithEvents CheckBox_Szyfruj_Zalacznik As System.Windows.Forms.CheckBox
End Class
