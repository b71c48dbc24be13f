<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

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
        Me.Scintilla1 = New ScintillaNET.Scintilla()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.chkLineWrap = New System.Windows.Forms.CheckBox()
        Me.chkLineNumbers = New System.Windows.Forms.CheckBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.LabelLanguage = New System.Windows.Forms.Label()
        Me.LabelLexer = New System.Windows.Forms.Label()
        Me.LabelStyles = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.Scintilla1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Scintilla1
        '
        Me.Scintilla1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Scintilla1.Location = New System.Drawing.Point(1, 92)
        Me.Scintilla1.Name = "Scintilla1"
        Me.Scintilla1.Size = New System.Drawing.Size(805, 508)
        Me.Scintilla1.Styles.BraceBad.Size = 9.0!
        Me.Scintilla1.Styles.BraceLight.Size = 9.0!
        Me.Scintilla1.Styles.ControlChar.Size = 9.0!
        Me.Scintilla1.Styles.Default.BackColor = System.Drawing.SystemColors.Window
        Me.Scintilla1.Styles.Default.Size = 9.0!
        Me.Scintilla1.Styles.IndentGuide.Size = 9.0!
        Me.Scintilla1.Styles.LastPredefined.Size = 9.0!
        Me.Scintilla1.Styles.LineNumber.Size = 9.0!
        Me.Scintilla1.Styles.Max.Size = 9.0!
        Me.Scintilla1.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(458, 32)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(109, 22)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Show Styles"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'chkLineWrap
        '
        Me.chkLineWrap.AutoSize = True
        Me.chkLineWrap.Location = New System.Drawing.Point(91, 6)
        Me.chkLineWrap.Name = "chkLineWrap"
        Me.chkLineWrap.Size = New System.Drawing.Size(75, 17)
        Me.chkLineWrap.TabIndex = 2
        Me.chkLineWrap.Text = "Line Wrap"
        Me.chkLineWrap.UseVisualStyleBackColor = True
        '
        'chkLineNumbers
        '
        Me.chkLineNumbers.AutoSize = True
        Me.chkLineNumbers.Location = New System.Drawing.Point(91, 27)
        Me.chkLineNumbers.Name = "chkLineNumbers"
        Me.chkLineNumbers.Size = New System.Drawing.Size(91, 17)
        Me.chkLineNumbers.TabIndex = 3
        Me.chkLineNumbers.Text = "Line Numbers"
        Me.chkLineNumbers.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(249, 2)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(188, 21)
        Me.ComboBox1.TabIndex = 4
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(3, 2)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(73, 22)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Zoom In"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(3, 31)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(73, 22)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "Zoom Out"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(3, 60)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(73, 22)
        Me.Button4.TabIndex = 7
        Me.Button4.Text = "Reset Fonts"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(249, 32)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(91, 22)
        Me.Button5.TabIndex = 8
        Me.Button5.Text = "TEST.XML"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(32, 121)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(566, 220)
        Me.ListView1.TabIndex = 9
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(687, 31)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(119, 22)
        Me.Button6.TabIndex = 10
        Me.Button6.Text = "All Styles to XML File"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'LabelLanguage
        '
        Me.LabelLanguage.AutoSize = True
        Me.LabelLanguage.Location = New System.Drawing.Point(88, 47)
        Me.LabelLanguage.Name = "LabelLanguage"
        Me.LabelLanguage.Size = New System.Drawing.Size(81, 13)
        Me.LabelLanguage.TabIndex = 13
        Me.LabelLanguage.Text = "LabelLanguage"
        '
        'LabelLexer
        '
        Me.LabelLexer.AutoSize = True
        Me.LabelLexer.Location = New System.Drawing.Point(88, 65)
        Me.LabelLexer.Name = "LabelLexer"
        Me.LabelLexer.Size = New System.Drawing.Size(59, 13)
        Me.LabelLexer.TabIndex = 14
        Me.LabelLexer.Text = "LabelLexer"
        '
        'LabelStyles
        '
        Me.LabelStyles.AutoSize = True
        Me.LabelStyles.Location = New System.Drawing.Point(573, 37)
        Me.LabelStyles.Name = "LabelStyles"
        Me.LabelStyles.Size = New System.Drawing.Size(61, 13)
        Me.LabelStyles.TabIndex = 15
        Me.LabelStyles.Text = "LabelStyles"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(687, 60)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(119, 22)
        Me.Button7.TabIndex = 16
        Me.Button7.Text = "All Lang to XML File"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(458, 60)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(109, 22)
        Me.Button8.TabIndex = 17
        Me.Button8.Text = "Styles to XML File"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(346, 32)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(91, 22)
        Me.Button9.TabIndex = 18
        Me.Button9.Text = "SQL Lexer"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(249, 59)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(91, 23)
        Me.Button10.TabIndex = 19
        Me.Button10.Text = "MsSQL Lexer"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(458, 4)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(72, 22)
        Me.Button11.TabIndex = 21
        Me.Button11.Text = "Next Style"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(346, 60)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(91, 22)
        Me.Button12.TabIndex = 22
        Me.Button12.Text = "Progress Lexer"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(536, 6)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(31, 20)
        Me.TextBox1.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(573, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Label1"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(808, 602)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.LabelStyles)
        Me.Controls.Add(Me.LabelLexer)
        Me.Controls.Add(Me.LabelLanguage)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.chkLineNumbers)
        Me.Controls.Add(Me.chkLineWrap)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Scintilla1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.Scintilla1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Scintilla1 As ScintillaNET.Scintilla
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents chkLineWrap As System.Windows.Forms.CheckBox
    Friend WithEvents chkLineNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents LabelLanguage As System.Windows.Forms.Label
    Friend WithEvents LabelLexer As System.Windows.Forms.Label
    Friend WithEvents LabelStyles As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
