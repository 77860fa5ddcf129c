<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.DGV_Elem = New System.Windows.Forms.DataGridView()
        Me.DGV_Usun_Zadanie = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.DGV_JK_OPT_Email_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_JK_OPT_Email_Start = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_JK_OPT_Email_Koniec = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_JK_OPT_Email_Zakonczony = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DGV_JK_OPT_Email_Poprawnie = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DGV_JK_OPT_Email_Rezultat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_JK_OPT_Email_SzablonyNazwa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_JK_OPT_Email_Adresat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_JK_OPT_Email_Temat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_JK_OPT_Email_Wiadomosc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_JK_OPT_Email_TypDokumentu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_JK_OPT_Email_IdDokumentu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_JK_OPT_Email_SzablonyID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button_Odswiez = New System.Windows.Forms.Button()
        Me.RadioButton_DoWyslania = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Wyslane = New System.Windows.Forms.RadioButton()
        Me.RadioButton_ObaTypy = New System.Windows.Forms.RadioButton()
        Me.Timer_Wykonaj = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Odswiez = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.CheckBox_Automat = New System.Windows.Forms.CheckBox()
        Me.Button_WyslijTeraz = New System.Windows.Forms.Button()
        CType(Me.DGV_Elem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_Form_Opcje
        '
        _Form_Opcje.Location = New System.Drawing.Point(110, 110)
        '
        'DGV_Elem
        '
        Me.DGV_Elem.AccessibleName = ""
        Me.DGV_Elem.AllowUserToAddRows = False
        Me.DGV_Elem.AllowUserToDeleteRows = False
        Me.DGV_Elem.AllowUserToResizeRows = False
        Me.DGV_Elem.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_Elem.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DGV_Elem.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_Elem.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.PowderBlue
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Orange
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Elem.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGV_Elem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Elem.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_Usun_Zadanie, Me.DGV_JK_OPT_Email_ID, Me.DGV_JK_OPT_Email_Start, Me.DGV_JK_OPT_Email_Koniec, Me.DGV_JK_OPT_Email_Zakonczony, Me.DGV_JK_OPT_Email_Poprawnie, Me.DGV_JK_OPT_Email_Rezultat, Me.DGV_JK_OPT_Email_SzablonyNazwa, Me.DGV_JK_OPT_Email_Adresat, Me.DGV_JK_OPT_Email_Temat, Me.DGV_JK_OPT_Email_Wiadomosc, Me.DGV_JK_OPT_Email_TypDokumentu, Me.DGV_JK_OPT_Email_IdDokumentu, Me.DGV_JK_OPT_Email_SzablonyID})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_Elem.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGV_Elem.EnableHeadersVisualStyles = False
        Me.DGV_Elem.GridColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DGV_Elem.Location = New System.Drawing.Point(9, 31)
        Me.DGV_Elem.Margin = New System.Windows.Forms.Padding(0)
        Me.DGV_Elem.MultiSelect = False
        Me.DGV_Elem.Name = "DGV_Elem"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Elem.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGV_Elem.RowHeadersVisible = False
        Me.DGV_Elem.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        Me.DGV_Elem.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGV_Elem.RowTemplate.Height = 18
        Me.DGV_Elem.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_Elem.Size = New System.Drawing.Size(994, 188)
        Me.DGV_Elem.TabIndex = 80
        '
        'DGV_Usun_Zadanie
        '
        Me.DGV_Usun_Zadanie.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGV_Usun_Zadanie.Frozen = True
        Me.DGV_Usun_Zadanie.HeaderText = "Usuń"
        Me.DGV_Usun_Zadanie.Name = "DGV_Usun_Zadanie"
        Me.DGV_Usun_Zadanie.Text = "Usuń"
        Me.DGV_Usun_Zadanie.ToolTipText = "Usuń zadanie"
        Me.DGV_Usun_Zadanie.UseColumnTextForButtonValue = True
        Me.DGV_Usun_Zadanie.Width = 41
        '
        'DGV_JK_OPT_Email_ID
        '
        Me.DGV_JK_OPT_Email_ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGV_JK_OPT_Email_ID.DataPropertyName = "JK_OPT_Email_ID"
        Me.DGV_JK_OPT_Email_ID.Frozen = True
        Me.DGV_JK_OPT_Email_ID.HeaderText = "Cron ID"
        Me.DGV_JK_OPT_Email_ID.Name = "DGV_JK_OPT_Email_ID"
        Me.DGV_JK_OPT_Email_ID.ReadOnly = True
        Me.DGV_JK_OPT_Email_ID.Visible = False
        '
        'DGV_JK_OPT_Email_Start
        '
        Me.DGV_JK_OPT_Email_Start.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGV_JK_OPT_Email_Start.DataPropertyName = "JK_OPT_Email_Start"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.DGV_JK_OPT_Email_Start.DefaultCellStyle = DataGridViewCellStyle5
        Me.DGV_JK_OPT_Email_Start.HeaderText = "Start"
        Me.DGV_JK_OPT_Email_Start.Name = "DGV_JK_OPT_Email_Start"
        Me.DGV_JK_OPT_Email_Start.ReadOnly = True
        Me.DGV_JK_OPT_Email_Start.Width = 58
        '
        'DGV_JK_OPT_Email_Koniec
        '
        Me.DGV_JK_OPT_Email_Koniec.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGV_JK_OPT_Email_Koniec.DataPropertyName = "JK_OPT_Email_Koniec"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.DGV_JK_OPT_Email_Koniec.DefaultCellStyle = DataGridViewCellStyle6
        Me.DGV_JK_OPT_Email_Koniec.HeaderText = "Koniec"
        Me.DGV_JK_OPT_Email_Koniec.Name = "DGV_JK_OPT_Email_Koniec"
        Me.DGV_JK_OPT_Email_Koniec.ReadOnly = True
        Me.DGV_JK_OPT_Email_Koniec.Width = 70
        '
        'DGV_JK_OPT_Email_Zakonczony
        '
        Me.DGV_JK_OPT_Email_Zakonczony.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGV_JK_OPT_Email_Zakonczony.DataPropertyName = "JK_OPT_Email_Zakonczony"
        Me.DGV_JK_OPT_Email_Zakonczony.HeaderText = "Zakończony"
        Me.DGV_JK_OPT_Email_Zakonczony.Name = "DGV_JK_OPT_Email_Zakonczony"
        Me.DGV_JK_OPT_Email_Zakonczony.ReadOnly = True
        Me.DGV_JK_OPT_Email_Zakonczony.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_JK_OPT_Email_Zakonczony.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DGV_JK_OPT_Email_Poprawnie
        '
        Me.DGV_JK_OPT_Email_Poprawnie.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGV_JK_OPT_Email_Poprawnie.DataPropertyName = "JK_OPT_Email_Poprawnie"
        Me.DGV_JK_OPT_Email_Poprawnie.HeaderText = "Poprawnie"
        Me.DGV_JK_OPT_Email_Poprawnie.Name = "DGV_JK_OPT_Email_Poprawnie"
        Me.DGV_JK_OPT_Email_Poprawnie.ReadOnly = True
        Me.DGV_JK_OPT_Email_Poprawnie.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_JK_OPT_Email_Poprawnie.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DGV_JK_OPT_Email_Poprawnie.Width = 90
        '
        'DGV_JK_OPT_Email_Rezultat
        '
        Me.DGV_JK_OPT_Email_Rezultat.DataPropertyName = "JK_OPT_Email_Rezultat"
        Me.DGV_JK_OPT_Email_Rezultat.HeaderText = "Rezultat"
        Me.DGV_JK_OPT_Email_Rezultat.Name = "DGV_JK_OPT_Email_Rezultat"
        Me.DGV_JK_OPT_Email_Rezultat.ReadOnly = True
        Me.DGV_JK_OPT_Email_Rezultat.Visible = False
        '
        'DGV_JK_OPT_Email_SzablonyNazwa
        '
        Me.DGV_JK_OPT_Email_SzablonyNazwa.DataPropertyName = "JK_OPT_Email_SzablonyNazwa"
        Me.DGV_JK_OPT_Email_SzablonyNazwa.HeaderText = "Nazwa szablonu"
        Me.DGV_JK_OPT_Email_SzablonyNazwa.Name = "DGV_JK_OPT_Email_SzablonyNazwa"
        Me.DGV_JK_OPT_Email_SzablonyNazwa.ReadOnly = True
        Me.DGV_JK_OPT_Email_SzablonyNazwa.Visible = False
        '
        'DGV_JK_OPT_Email_Adresat
        '
        Me.DGV_JK_OPT_Email_Adresat.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGV_JK_OPT_Email_Adresat.DataPropertyName = "JK_OPT_Email_Adresat"
        Me.DGV_JK_OPT_Email_Adresat.HeaderText = "Adresat"
        Me.DGV_JK_OPT_Email_Adresat.Name = "DGV_JK_OPT_Email_Adresat"
        Me.DGV_JK_OPT_Email_Adresat.ReadOnly = True
        Me.DGV_JK_OPT_Email_Adresat.Width = 74
        '
        'DGV_JK_OPT_Email_Temat
        '
        Me.DGV_JK_OPT_Email_Temat.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGV_JK_OPT_Email_Temat.DataPropertyName = "JK_OPT_Email_Temat"
        Me.DGV_JK_OPT_Email_Temat.HeaderText = "Temat"
        Me.DGV_JK_OPT_Email_Temat.Name = "DGV_JK_OPT_Email_Temat"
        Me.DGV_JK_OPT_Email_Temat.ReadOnly = True
        Me.DGV_JK_OPT_Email_Temat.Width = 66
        '
        'DGV_JK_OPT_Email_Wiadomosc
        '
        Me.DGV_JK_OPT_Email_Wiadomosc.DataPropertyName = "JK_OPT_Email_Wiadomosc"
        Me.DGV_JK_OPT_Email_Wiadomosc.HeaderText = "Wiadomość"
        Me.DGV_JK_OPT_Email_Wiadomosc.Name = "DGV_JK_OPT_Email_Wiadomosc"
        Me.DGV_JK_OPT_Email_Wiadomosc.ReadOnly = True
        Me.DGV_JK_OPT_Email_Wiadomosc.Visible = False
        '
        'DGV_JK_OPT_Email_TypDokumentu
        '
        Me.DGV_JK_OPT_Email_TypDokumentu.DataPropertyName = "JK_OPT_Email_TypDokumentu"
        Me.DGV_JK_OPT_Email_TypDokumentu.HeaderText = "DGV_JK_OPT_Email_TypDokumentu"
        Me.DGV_JK_OPT_Email_TypDokumentu.Name = "DGV_JK_OPT_Email_TypDokumentu"
        Me.DGV_JK_OPT_Email_TypDokumentu.ReadOnly = True
        Me.DGV_JK_OPT_Email_TypDokumentu.Visible = False
        '
        'DGV_JK_OPT_Email_IdDokumentu
        '
        Me.DGV_JK_OPT_Email_IdDokumentu.DataPropertyName = "JK_OPT_Email_IdDokumentu"
        Me.DGV_JK_OPT_Email_IdDokumentu.HeaderText = "DGV_JK_OPT_Email_IdDokumentu"
        Me.DGV_JK_OPT_Email_IdDokumentu.Name = "DGV_JK_OPT_Email_IdDokumentu"
        Me.DGV_JK_OPT_Email_IdDokumentu.ReadOnly = True
        Me.DGV_JK_OPT_Email_IdDokumentu.Visible = False
        '
        'DGV_JK_OPT_Email_SzablonyID
        '
        Me.DGV_JK_OPT_Email_SzablonyID.DataPropertyName = "JK_OPT_Email_SzablonyID"
        Me.DGV_JK_OPT_Email_SzablonyID.HeaderText = "DGV_JK_OPT_Email_SzablonyID"
        Me.DGV_JK_OPT_Email_SzablonyID.Name = "DGV_JK_OPT_Email_SzablonyID"
        Me.DGV_JK_OPT_Email_SzablonyID.ReadOnly = True
        Me.DGV_JK_OPT_Email_SzablonyID.Visible = False
        '
        'Button_Odswiez
        '
        Me.Button_Odswiez.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Odswiez.BackgroundImage = CType(resources.GetObject("Button_Odswiez.BackgroundImage"), System.Drawing.Image)
        Me.Button_Odswiez.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Odswiez.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Odswiez.Image = CType(resources.GetObject("Button_Odswiez.Image"), System.Drawing.Image)
        Me.Button_Odswiez.Location = New System.Drawing.Point(917, 222)
        Me.Button_Odswiez.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.Button_Odswiez.Name = "Button_Odswiez"
        Me.Button_Odswiez.Size = New System.Drawing.Size(88, 41)
        Me.Button_Odswiez.TabIndex = 93
        Me.Button_Odswiez.Text = "Odśwież"
        Me.Button_Odswiez.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Odswiez.UseVisualStyleBackColor = True
        '
        'RadioButton_DoWyslania
        '
        Me.RadioButton_DoWyslania.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton_DoWyslania.AutoSize = True
        Me.RadioButton_DoWyslania.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton_DoWyslania.Checked = True
        Me.RadioButton_DoWyslania.Location = New System.Drawing.Point(17, 232)
        Me.RadioButton_DoWyslania.Name = "RadioButton_DoWyslania"
        Me.RadioButton_DoWyslania.Size = New System.Drawing.Size(84, 17)
        Me.RadioButton_DoWyslania.TabIndex = 94
        Me.RadioButton_DoWyslania.TabStop = True
        Me.RadioButton_DoWyslania.Text = "Do wysłania"
        Me.RadioButton_DoWyslania.UseVisualStyleBackColor = False
        '
        'RadioButton_Wyslane
        '
        Me.RadioButton_Wyslane.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton_Wyslane.AutoSize = True
        Me.RadioButton_Wyslane.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton_Wyslane.Location = New System.Drawing.Point(131, 232)
        Me.RadioButton_Wyslane.Name = "RadioButton_Wyslane"
        Me.RadioButton_Wyslane.Size = New System.Drawing.Size(167, 17)
        Me.RadioButton_Wyslane.TabIndex = 95
        Me.RadioButton_Wyslane.Text = "Wysłane (ostatnie 100 zadań)"
        Me.RadioButton_Wyslane.UseVisualStyleBackColor = False
        '
        'RadioButton_ObaTypy
        '
        Me.RadioButton_ObaTypy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton_ObaTypy.AutoSize = True
        Me.RadioButton_ObaTypy.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton_ObaTypy.Location = New System.Drawing.Point(329, 232)
        Me.RadioButton_ObaTypy.Name = "RadioButton_ObaTypy"
        Me.RadioButton_ObaTypy.Size = New System.Drawing.Size(121, 17)
        Me.RadioButton_ObaTypy.TabIndex = 96
        Me.RadioButton_ObaTypy.Text = "Oba typy (wszystkie)"
        Me.RadioButton_ObaTypy.UseVisualStyleBackColor = False
        '
        'Timer_Wykonaj
        '
        Me.Timer_Wykonaj.Interval = 1000
        '
        'Timer_Odswiez
        '
        Me.Timer_Odswiez.Interval = 10000
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "SOLLAZO OPT Email"
        Me.NotifyIcon1.Visible = True
        '
        'CheckBox_Automat
        '
        Me.CheckBox_Automat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox_Automat.AutoSize = True
        Me.CheckBox_Automat.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Automat.Location = New System.Drawing.Point(693, 233)
        Me.CheckBox_Automat.Name = "CheckBox_Automat"
        Me.CheckBox_Automat.Size = New System.Drawing.Size(65, 17)
        Me.CheckBox_Automat.TabIndex = 97
        Me.CheckBox_Automat.Text = "Automat"
        Me.CheckBox_Automat.UseVisualStyleBackColor = False
        '
        'Button_WyslijTeraz
        '
        Me.Button_WyslijTeraz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_WyslijTeraz.BackgroundImage = CType(resources.GetObject("Button_WyslijTeraz.BackgroundImage"), System.Drawing.Image)
        Me.Button_WyslijTeraz.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_WyslijTeraz.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_WyslijTeraz.Image = CType(resources.GetObject("Button_WyslijTeraz.Image"), System.Drawing.Image)
        Me.Button_WyslijTeraz.Location = New System.Drawing.Point(761, 222)
        Me.Button_WyslijTeraz.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.Button_WyslijTeraz.Name = "Button_WyslijTeraz"
        Me.Button_WyslijTeraz.Size = New System.Drawing.Size(146, 41)
        Me.Button_WyslijTeraz.TabIndex = 98
        Me.Button_WyslijTeraz.Text = "Wyślij teraz!"
        Me.Button_WyslijTeraz.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_WyslijTeraz.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1012, 303)
        Me.Controls.Add(Me.Button_WyslijTeraz)
        Me.Controls.Add(Me.CheckBox_Automat)
        Me.Controls.Add(Me.RadioButton_ObaTypy)
        Me.Controls.Add(Me.RadioButton_Wyslane)
        Me.Controls.Add(Me.RadioButton_DoWyslania)
        Me.Controls.Add(Me.Button_Odswiez)
        Me.Controls.Add(Me.DGV_Elem)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(593, 303)
        Me.Name = "Form1"
        Me.Text = "SOLLAZO OPT Email"
        Me.Controls.SetChildIndex(Me.DGV_Elem, 0)
        Me.Controls.SetChildIndex(Me.Button_Odswiez, 0)
        Me.Controls.SetChildIndex(Me.RadioButton_DoWyslania, 0)
        Me.Controls.SetChildIndex(Me.RadioButton_Wyslane, 0)
        Me.Controls.SetChildIndex(Me.RadioButton_ObaTypy, 0)
        Me.Controls.SetChildIndex(Me.CheckBox_Automat, 0)
        Me.Controls.SetChildIndex(Me.Button_WyslijTeraz, 0)
        CType(Me.DGV_Elem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents DGV_Elem As System.Windows.Forms.DataGridView
    Public WithEvents Button_Odswiez As System.Windows.Forms.Button
    Friend WithEvents RadioButton_DoWyslania As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Wyslane As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_ObaTypy As System.Windows.Forms.RadioButton
    Friend WithEvents Timer_Wykonaj As System.Windows.Forms.Timer
    Friend WithEvents Timer_Odswiez As System.Windows.Forms.Timer
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents CheckBox_Automat As System.Windows.Forms.CheckBox
    Friend WithEvents DGV_Usun_Zadanie As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents DGV_JK_OPT_Email_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_JK_OPT_Email_Start As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_JK_OPT_Email_Koniec As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_JK_OPT_Email_Zakonczony As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_JK_OPT_Email_Poprawnie As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_JK_OPT_Email_Rezultat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_JK_OPT_Email_SzablonyNazwa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_JK_OPT_Email_Adresat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_JK_OPT_Email_Temat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_JK_OPT_Email_Wiadomosc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_JK_OPT_Email_TypDokumentu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_JK_OPT_Email_IdDokumentu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_JK_OPT_Email_SzablonyID As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Button_WyslijTeraz As System.Windows.Forms.Button
End Class
