<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form20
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form20))
        Me.Button_DodajNowy = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button_Edytuj = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Form_Opcje
        '
        Me._Form_Opcje.Location = New System.Drawing.Point(66, 66)
        '
        'Button_DodajNowy
        '
        Me.Button_DodajNowy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_DodajNowy.BackgroundImage = CType(resources.GetObject("Button_DodajNowy.BackgroundImage"), System.Drawing.Image)
        Me.Button_DodajNowy.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_DodajNowy.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_DodajNowy.Image = CType(resources.GetObject("Button_DodajNowy.Image"), System.Drawing.Image)
        Me.Button_DodajNowy.Location = New System.Drawing.Point(472, 51)
        Me.Button_DodajNowy.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.Button_DodajNowy.Name = "Button_DodajNowy"
        Me.Button_DodajNowy.Size = New System.Drawing.Size(37, 37)
        Me.Button_DodajNowy.TabIndex = 120
        Me.Button_DodajNowy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button_DodajNowy, "Dodaj szablon")
        Me.Button_DodajNowy.UseVisualStyleBackColor = True
        '
        'Button_Edytuj
        '
        Me.Button_Edytuj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Edytuj.BackgroundImage = CType(resources.GetObject("Button_Edytuj.BackgroundImage"), System.Drawing.Image)
        Me.Button_Edytuj.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Edytuj.Enabled = False
        Me.Button_Edytuj.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Edytuj.Image = CType(resources.GetObject("Button_Edytuj.Image"), System.Drawing.Image)
        Me.Button_Edytuj.Location = New System.Drawing.Point(472, 91)
        Me.Button_Edytuj.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.Button_Edytuj.Name = "Button_Edytuj"
        Me.Button_Edytuj.Size = New System.Drawing.Size(37, 37)
        Me.Button_Edytuj.TabIndex = 123
        Me.Button_Edytuj.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button_Edytuj, "Edytuj szablon")
        Me.Button_Edytuj.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(12, 51)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(449, 290)
        Me.ListBox1.TabIndex = 121
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 122
        Me.Label1.Text = "Lista szablonów:"
        '
        'Form20
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(518, 352)
        Me.Controls.Add(Me.Button_Edytuj)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Button_DodajNowy)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form20"
        Me.Text = "Lista szablonów"
        Me.Controls.SetChildIndex(Me.Button_DodajNowy, 0)
        Me.Controls.SetChildIndex(Me.ListBox1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Button_Edytuj, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Button_DodajNowy As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Button_Edytuj As System.Windows.Forms.Button
End Class
