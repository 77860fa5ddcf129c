<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
    Inherits JK_Bibliotekax_4.Form_Pusta

    Private components As System.ComponentModel.IContainer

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3))
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.TextBox_Temat = New System.Windows.Forms.TextBox()
        Me.TextBox_Do = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CheckBox_Zakonczone = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Poprawne = New System.Windows.Forms.CheckBox()
        Me.TextBox_Start = New System.Windows.Forms.TextBox()
        Me.TextBox_Koniec = New System.Windows.Forms.TextBox()
        Me.TextBox_Wynik = New System.Windows.Forms.TextBox()
        Me.TextBox_Typ = New System.Windows.Forms.TextBox()
        Me.TextBox_IDDok = New System.Windows.Forms.TextBox()
        Me.TextBox_IDSzabl = New System.Windows.Forms.TextBox()
        Me.Button_Zamknij = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button_WyslijPonownie = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        '_Form_Opcje
        '
        Me._Form_Opcje.Location = New System.Drawing.Point(66, 66)
        '
        'WebBrowser1
        '
        Me.WebBrowser1.AllowNavigation = False
        Me.WebBrowser1.AllowWebBrowserDrop = False
        Me.WebBrowser1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser1.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser1.Location = New System.Drawing.Point(12, 194)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(674, 400)
        Me.WebBrowser1.TabIndex = 100
        '
        'TextBox_Temat
        '
        Me.TextBox_Temat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Temat.BackColor = System.Drawing.Color.White
        Me.TextBox_Temat.Location = New System.Drawing.Point(63, 168)
        Me.TextBox_Temat.Name = "TextBox_Temat"
        Me.TextBox_Temat.ReadOnly = True
        Me.TextBox_Temat.Size = New System.Drawing.Size(623, 20)
        Me.TextBox_Temat.TabIndex = 101
        '
        'TextBox_Do
        '
        Me.TextBox_Do.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Do.BackColor = System.Drawing.Color.White
        Me.TextBox_Do.Location = New System.Drawing.Point(63, 142)
        Me.TextBox_Do.Name = "TextBox_Do"
        Me.TextBox_Do.ReadOnly = True
        Me.TextBox_Do.Size = New System.Drawing.Size(623, 20)
        Me.TextBox_Do.TabIndex = 102
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 171)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 103
        Me.Label1.Text = "Temat:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 145)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 13)
        Me.Label2.TabIndex = 104
        Me.Label2.Text = "Do:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 119)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 105
        Me.Label3.Text = "Z dnia:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(202, 119)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 106
        Me.Label4.Text = "Wysłano:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(177, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 13)
        Me.Label5.TabIndex = 107
        Me.Label5.Text = "Wynik wysyłki:"
        '
        'CheckBox_Zakonczone
        '
        Me.CheckBox_Zakonczone.AutoSize = True
        Me.CheckBox_Zakonczone.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Zakonczone.Enabled = False
        Me.CheckBox_Zakonczone.Location = New System.Drawing.Point(471, 119)
        Me.CheckBox_Zakonczone.Name = "CheckBox_Zakonczone"
        Me.CheckBox_Zakonczone.Size = New System.Drawing.Size(86, 17)
        Me.CheckBox_Zakonczone.TabIndex = 108
        Me.CheckBox_Zakonczone.Text = "Zakończone"
        Me.CheckBox_Zakonczone.UseVisualStyleBackColor = False
        '
        'CheckBox_Poprawne
        '
        Me.CheckBox_Poprawne.AutoSize = True
        Me.CheckBox_Poprawne.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Poprawne.Enabled = False
        Me.CheckBox_Poprawne.Location = New System.Drawing.Point(388, 119)
        Me.CheckBox_Poprawne.Name = "CheckBox_Poprawne"
        Me.CheckBox_Poprawne.Size = New System.Drawing.Size(76, 17)
        Me.CheckBox_Poprawne.TabIndex = 109
        Me.CheckBox_Poprawne.Text = "Poprawnie"
        Me.CheckBox_Poprawne.UseVisualStyleBackColor = False
        '
        'TextBox_Start
        '
        Me.TextBox_Start.BackColor = System.Drawing.Color.White
        Me.TextBox_Start.Location = New System.Drawing.Point(63, 116)
        Me.TextBox_Start.Name = "TextBox_Start"
        Me.TextBox_Start.ReadOnly = True
        Me.TextBox_Start.Size = New System.Drawing.Size(110, 20)
        Me.TextBox_Start.TabIndex = 110
        '
        'TextBox_Koniec
        '
        Me.TextBox_Koniec.BackColor = System.Drawing.Color.White
        Me.TextBox_Koniec.Location = New System.Drawing.Point(261, 116)
        Me.TextBox_Koniec.Name = "TextBox_Koniec"
        Me.TextBox_Koniec.ReadOnly = True
        Me.TextBox_Koniec.Size = New System.Drawing.Size(110, 20)
        Me.TextBox_Koniec.TabIndex = 111
        '
        'TextBox_Wynik
        '
        Me.TextBox_Wynik.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Wynik.BackColor = System.Drawing.Color.White
        Me.TextBox_Wynik.Location = New System.Drawing.Point(261, 34)
        Me.TextBox_Wynik.Multiline = True
        Me.TextBox_Wynik.Name = "TextBox_Wynik"
        Me.TextBox_Wynik.ReadOnly = True
        Me.TextBox_Wynik.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox_Wynik.Size = New System.Drawing.Size(382, 76)
        Me.TextBox_Wynik.TabIndex = 112
        '
        'TextBox_Typ
        '
        Me.TextBox_Typ.BackColor = System.Drawing.Color.White
        Me.TextBox_Typ.Location = New System.Drawing.Point(63, 34)
        Me.TextBox_Typ.Name = "TextBox_Typ"
        Me.TextBox_Typ.ReadOnly = True
        Me.TextBox_Typ.Size = New System.Drawing.Size(110, 20)
        Me.TextBox_Typ.TabIndex = 113
        '
        'TextBox_IDDok
        '
        Me.TextBox_IDDok.BackColor = System.Drawing.Color.White
        Me.TextBox_IDDok.Location = New System.Drawing.Point(63, 60)
        Me.TextBox_IDDok.Name = "TextBox_IDDok"
        Me.TextBox_IDDok.ReadOnly = True
        Me.TextBox_IDDok.Size = New System.Drawing.Size(110, 20)
        Me.TextBox_IDDok.TabIndex = 114
        '
        'TextBox_IDSzabl
        '
        Me.TextBox_IDSzabl.BackColor = System.Drawing.Color.White
        Me.TextBox_IDSzabl.Location = New System.Drawing.Point(63, 86)
        Me.TextBox_IDSzabl.Name = "TextBox_IDSzabl"
        Me.TextBox_IDSzabl.ReadOnly = True
        Me.TextBox_IDSzabl.Size = New System.Drawing.Size(110, 20)
        Me.TextBox_IDSzabl.TabIndex = 115
        '
        'Button_Zamknij
        '
        Me.Button_Zamknij.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Zamknij.BackgroundImage = CType(resources.GetObject("Button_Zamknij.BackgroundImage"), System.Drawing.Image)
        Me.Button_Zamknij.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Zamknij.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Zamknij.Image = CType(Global.JK_OPT_Email.My.Resources.Resources.ZAMKNIJ, System.Drawing.Image)
        Me.Button_Zamknij.Location = New System.Drawing.Point(649, 34)
        Me.Button_Zamknij.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.Button_Zamknij.Name = "Button_Zamknij"
        Me.Button_Zamknij.Size = New System.Drawing.Size(37, 37)
        Me.Button_Zamknij.TabIndex = 116
        Me.Button_Zamknij.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Zamknij.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(12, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 13)
        Me.Label6.TabIndex = 117
        Me.Label6.Text = "Typ:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(12, 63)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 13)
        Me.Label7.TabIndex = 118
        Me.Label7.Text = "ID dok.:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(12, 89)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 13)
        Me.Label8.TabIndex = 119
        Me.Label8.Text = "ID szabl."
        '
        'Button_WyslijPonownie
        '
        Me.Button_WyslijPonownie.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_WyslijPonownie.BackgroundImage = CType(resources.GetObject("Button_WyslijPonownie.BackgroundImage"), System.Drawing.Image)
        Me.Button_WyslijPonownie.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_WyslijPonownie.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_WyslijPonownie.Image = CType(resources.GetObject("Button_WyslijPonownie.Image"), System.Drawing.Image)
        Me.Button_WyslijPonownie.Location = New System.Drawing.Point(649, 74)
        Me.Button_WyslijPonownie.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.Button_WyslijPonownie.Name = "Button_WyslijPonownie"
        Me.Button_WyslijPonownie.Size = New System.Drawing.Size(37, 37)
        Me.Button_WyslijPonownie.TabIndex = 120
        Me.Button_WyslijPonownie.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button_WyslijPonownie, "Wyślij ponownie wiadomość.")
        Me.Button_WyslijPonownie.UseVisualStyleBackColor = True
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(698, 606)
        Me.Controls.Add(Me.Button_WyslijPonownie)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Button_Zamknij)
        Me.Controls.Add(Me.TextBox_IDSzabl)
        Me.Controls.Add(Me.TextBox_IDDok)
        Me.Controls.Add(Me.TextBox_Typ)
        Me.Controls.Add(Me.TextBox_Wynik)
        Me.Controls.Add(Me.TextBox_Koniec)
        Me.Controls.Add(Me.TextBox_Start)
        Me.Controls.Add(Me.CheckBox_Poprawne)
        Me.Controls.Add(Me.CheckBox_Zakonczone)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox_Do)
        Me.Controls.Add(Me.TextBox_Temat)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form3"
        Me.Text = "Podgląd zadania"
        Me.Controls.SetChildIndex(Me.WebBrowser1, 0)
        Me.Controls.SetChildIndex(Me.TextBox_Temat, 0)
        Me.Controls.SetChildIndex(Me.TextBox_Do, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.CheckBox_Zakonczone, 0)
        Me.Controls.SetChildIndex(Me.CheckBox_Poprawne, 0)
        Me.Controls.SetChildIndex(Me.TextBox_Start, 0)
        Me.Controls.SetChildIndex(Me.TextBox_Koniec, 0)
        Me.Controls.SetChildIndex(Me.TextBox_Wynik, 0)
        Me.Controls.SetChildIndex(Me.TextBox_Typ, 0)
        Me.Controls.SetChildIndex(Me.TextBox_IDDok, 0)
        Me.Controls.SetChildIndex(Me.TextBox_IDSzabl, 0)
        Me.Controls.SetChildIndex(Me.Button_Zamknij, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Button_WyslijPonownie, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Button_Zamknij As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents TextBox_Temat As System.Windows.Forms.TextBox
    Public WithEvents TextBox_Do As System.Windows.Forms.TextBox
    Public WithEvents CheckBox_Zakonczone As System.Windows.Forms.CheckBox
    Public WithEvents CheckBox_Poprawne As System.Windows.Forms.CheckBox
    Public WithEvents TextBox_Start As System.Windows.Forms.TextBox
    Public WithEvents TextBox_Koniec As System.Windows.Forms.TextBox
    Public WithEvents TextBox_Wynik As System.Windows.Forms.TextBox
    Public WithEvents TextBox_Typ As System.Windows.Forms.TextBox
    Public WithEvents TextBox_IDDok As System.Windows.Forms.TextBox
    Public WithEvents TextBox_IDSzabl As System.Windows.Forms.TextBox
    Public WithEvents Button_WyslijPonownie As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
