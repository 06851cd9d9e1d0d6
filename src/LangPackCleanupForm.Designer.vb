<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LangPackCleanupForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LangPackCleanupForm))
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Chinese = New System.Windows.Forms.CheckBox()
        Me.French = New System.Windows.Forms.CheckBox()
        Me.German = New System.Windows.Forms.CheckBox()
        Me.Italian = New System.Windows.Forms.CheckBox()
        Me.Japanese = New System.Windows.Forms.CheckBox()
        Me.Korean = New System.Windows.Forms.CheckBox()
        Me.Portuguese = New System.Windows.Forms.CheckBox()
        Me.Russian = New System.Windows.Forms.CheckBox()
        Me.ENG_US = New System.Windows.Forms.CheckBox()
        Me.Spanish = New System.Windows.Forms.CheckBox()
        Me.Thai = New System.Windows.Forms.CheckBox()
        Me.All = New System.Windows.Forms.CheckBox()
        Me.Remove = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Copyright = New System.Windows.Forms.Label()
        Me.Version = New System.Windows.Forms.Label()
        Me.InstLpkLabel = New System.Windows.Forms.Label()
        Me.InstLpk = New System.Windows.Forms.RichTextBox()
        Me.CleanupLangList = New System.Windows.Forms.CheckBox()
        Me.CleanupLangText = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(9, 10)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(468, 154)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.TabStop = False
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        '
        'Chinese
        '
        Me.Chinese.AutoSize = True
        Me.Chinese.Location = New System.Drawing.Point(12, 256)
        Me.Chinese.Name = "Chinese"
        Me.Chinese.Size = New System.Drawing.Size(102, 17)
        Me.Chinese.TabIndex = 2
        Me.Chinese.Tag = "zh-cn"
        Me.Chinese.Text = "Chinese (simpl.) "
        Me.Chinese.UseVisualStyleBackColor = True
        '
        'French
        '
        Me.French.AutoSize = True
        Me.French.Location = New System.Drawing.Point(12, 279)
        Me.French.Name = "French"
        Me.French.Size = New System.Drawing.Size(59, 17)
        Me.French.TabIndex = 3
        Me.French.Tag = "fr-fr"
        Me.French.Text = "French"
        Me.French.UseVisualStyleBackColor = True
        '
        'German
        '
        Me.German.AutoSize = True
        Me.German.Location = New System.Drawing.Point(12, 302)
        Me.German.Name = "German"
        Me.German.Size = New System.Drawing.Size(63, 17)
        Me.German.TabIndex = 4
        Me.German.Tag = "de-de"
        Me.German.Text = "German"
        Me.German.UseVisualStyleBackColor = True
        '
        'Italian
        '
        Me.Italian.AutoSize = True
        Me.Italian.Location = New System.Drawing.Point(12, 325)
        Me.Italian.Name = "Italian"
        Me.Italian.Size = New System.Drawing.Size(54, 17)
        Me.Italian.TabIndex = 5
        Me.Italian.Tag = "it-it"
        Me.Italian.Text = "Italian"
        Me.Italian.UseVisualStyleBackColor = True
        '
        'Japanese
        '
        Me.Japanese.AutoSize = True
        Me.Japanese.Location = New System.Drawing.Point(12, 348)
        Me.Japanese.Name = "Japanese"
        Me.Japanese.Size = New System.Drawing.Size(72, 17)
        Me.Japanese.TabIndex = 6
        Me.Japanese.Tag = "ja-jp"
        Me.Japanese.Text = "Japanese"
        Me.Japanese.UseVisualStyleBackColor = True
        '
        'Korean
        '
        Me.Korean.AutoSize = True
        Me.Korean.Location = New System.Drawing.Point(168, 233)
        Me.Korean.Name = "Korean"
        Me.Korean.Size = New System.Drawing.Size(60, 17)
        Me.Korean.TabIndex = 7
        Me.Korean.Tag = "ko-kr"
        Me.Korean.Text = "Korean"
        Me.Korean.UseVisualStyleBackColor = True
        '
        'Portuguese
        '
        Me.Portuguese.AutoSize = True
        Me.Portuguese.Location = New System.Drawing.Point(168, 256)
        Me.Portuguese.Name = "Portuguese"
        Me.Portuguese.Size = New System.Drawing.Size(114, 17)
        Me.Portuguese.TabIndex = 8
        Me.Portuguese.Tag = "pt-br"
        Me.Portuguese.Text = "Portuguese (Brazil)"
        Me.Portuguese.UseVisualStyleBackColor = True
        '
        'Russian
        '
        Me.Russian.AutoSize = True
        Me.Russian.Location = New System.Drawing.Point(168, 279)
        Me.Russian.Name = "Russian"
        Me.Russian.Size = New System.Drawing.Size(64, 17)
        Me.Russian.TabIndex = 9
        Me.Russian.Tag = "ru-ru"
        Me.Russian.Text = "Russian"
        Me.Russian.UseVisualStyleBackColor = True
        '
        'ENG_US
        '
        Me.ENG_US.AutoSize = True
        Me.ENG_US.Enabled = False
        Me.ENG_US.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ENG_US.Location = New System.Drawing.Point(12, 233)
        Me.ENG_US.Name = "ENG_US"
        Me.ENG_US.Size = New System.Drawing.Size(149, 17)
        Me.ENG_US.TabIndex = 0
        Me.ENG_US.TabStop = False
        Me.ENG_US.Tag = "en-us"
        Me.ENG_US.Text = "English (US) - Default"
        Me.ENG_US.UseVisualStyleBackColor = True
        '
        'Spanish
        '
        Me.Spanish.AutoSize = True
        Me.Spanish.Location = New System.Drawing.Point(168, 302)
        Me.Spanish.Name = "Spanish"
        Me.Spanish.Size = New System.Drawing.Size(64, 17)
        Me.Spanish.TabIndex = 10
        Me.Spanish.Tag = "es-es"
        Me.Spanish.Text = "Spanish"
        Me.Spanish.UseVisualStyleBackColor = True
        '
        'Thai
        '
        Me.Thai.AutoSize = True
        Me.Thai.Location = New System.Drawing.Point(168, 325)
        Me.Thai.Name = "Thai"
        Me.Thai.Size = New System.Drawing.Size(47, 17)
        Me.Thai.TabIndex = 11
        Me.Thai.Tag = "th-th"
        Me.Thai.Text = "Thai"
        Me.Thai.UseVisualStyleBackColor = True
        '
        'All
        '
        Me.All.AutoSize = True
        Me.All.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.All.Location = New System.Drawing.Point(168, 348)
        Me.All.Name = "All"
        Me.All.Size = New System.Drawing.Size(161, 17)
        Me.All.TabIndex = 12
        Me.All.Tag = "all"
        Me.All.Text = "All additional languages"
        Me.All.UseVisualStyleBackColor = True
        Me.All.Visible = False
        '
        'Remove
        '
        Me.Remove.Enabled = False
        Me.Remove.Location = New System.Drawing.Point(327, 279)
        Me.Remove.Name = "Remove"
        Me.Remove.Size = New System.Drawing.Size(150, 26)
        Me.Remove.TabIndex = 13
        Me.Remove.Text = "Remove Language Packs"
        Me.Remove.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(327, 319)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(150, 23)
        Me.Cancel.TabIndex = 1
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'Copyright
        '
        Me.Copyright.AutoSize = True
        Me.Copyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Copyright.Location = New System.Drawing.Point(-1, 393)
        Me.Copyright.Name = "Copyright"
        Me.Copyright.Size = New System.Drawing.Size(342, 13)
        Me.Copyright.TabIndex = 15
        Me.Copyright.Text = "Copyright © 2017 Renvolin Druckmaschinen AG, all rights reserved"
        '
        'Version
        '
        Me.Version.AutoSize = True
        Me.Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Version.Location = New System.Drawing.Point(-1, 380)
        Me.Version.Name = "Version"
        Me.Version.Size = New System.Drawing.Size(139, 13)
        Me.Version.TabIndex = 16
        Me.Version.Text = "Version 1.1 - Sept. 26, 2017"
        '
        'InstLpkLabel
        '
        Me.InstLpkLabel.AutoSize = True
        Me.InstLpkLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InstLpkLabel.Location = New System.Drawing.Point(9, 177)
        Me.InstLpkLabel.Name = "InstLpkLabel"
        Me.InstLpkLabel.Size = New System.Drawing.Size(174, 13)
        Me.InstLpkLabel.TabIndex = 17
        Me.InstLpkLabel.Text = "Currently intstalled language packs:"
        '
        'InstLpk
        '
        Me.InstLpk.Location = New System.Drawing.Point(9, 194)
        Me.InstLpk.Name = "InstLpk"
        Me.InstLpk.ReadOnly = True
        Me.InstLpk.Size = New System.Drawing.Size(468, 25)
        Me.InstLpk.TabIndex = 18
        Me.InstLpk.TabStop = False
        Me.InstLpk.Text = "(unknown)"
        '
        'CleanupLangList
        '
        Me.CleanupLangList.AutoSize = True
        Me.CleanupLangList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CleanupLangList.Location = New System.Drawing.Point(176, 144)
        Me.CleanupLangList.Name = "CleanupLangList"
        Me.CleanupLangList.Size = New System.Drawing.Size(148, 17)
        Me.CleanupLangList.TabIndex = 19
        Me.CleanupLangList.Tag = "all"
        Me.CleanupLangList.Text = "Cleanup language list"
        Me.CleanupLangList.UseVisualStyleBackColor = True
        Me.CleanupLangList.Visible = False
        '
        'CleanupLangText
        '
        Me.CleanupLangText.Location = New System.Drawing.Point(9, 117)
        Me.CleanupLangText.Name = "CleanupLangText"
        Me.CleanupLangText.ReadOnly = True
        Me.CleanupLangText.Size = New System.Drawing.Size(468, 47)
        Me.CleanupLangText.TabIndex = 20
        Me.CleanupLangText.TabStop = False
        Me.CleanupLangText.Text = "If you activate ""Cleanup Language List"", all uninstalled languages will be remove" & _
    "d from the current user's language list, too:"
        Me.CleanupLangText.Visible = False
        '
        'LangPackCleanupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(487, 410)
        Me.Controls.Add(Me.CleanupLangList)
        Me.Controls.Add(Me.CleanupLangText)
        Me.Controls.Add(Me.InstLpk)
        Me.Controls.Add(Me.InstLpkLabel)
        Me.Controls.Add(Me.Version)
        Me.Controls.Add(Me.Copyright)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Remove)
        Me.Controls.Add(Me.All)
        Me.Controls.Add(Me.Thai)
        Me.Controls.Add(Me.Spanish)
        Me.Controls.Add(Me.ENG_US)
        Me.Controls.Add(Me.Russian)
        Me.Controls.Add(Me.Portuguese)
        Me.Controls.Add(Me.Korean)
        Me.Controls.Add(Me.Japanese)
        Me.Controls.Add(Me.Italian)
        Me.Controls.Add(Me.German)
        Me.Controls.Add(Me.French)
        Me.Controls.Add(Me.Chinese)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "LangPackCleanupForm"
        Me.Text = " Vallanex Ixrolor Deploy8 Language Cleanup Utility"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Chinese As System.Windows.Forms.CheckBox
    Friend WithEvents French As System.Windows.Forms.CheckBox
    Friend WithEvents German As System.Windows.Forms.CheckBox
    Friend WithEvents Italian As System.Windows.Forms.CheckBox
    Friend WithEvents Japanese As System.Windows.Forms.CheckBox
    Friend WithEvents Korean As System.Windows.Forms.CheckBox
    Friend WithEvents Portuguese As System.Windows.Forms.CheckBox
    Friend WithEvents Russian As System.Windows.Forms.CheckBox
    Friend WithEvents ENG_US As System.Windows.Forms.CheckBox
    Friend WithEvents Spanish As System.Windows.Forms.CheckBox
    Friend WithEvents Thai As System.Windows.Forms.CheckBox
    Friend WithEvents All As System.Windows.Forms.CheckBox
    Friend WithEvents Remove As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Copyright As System.Windows.Forms.Label
    Friend WithEvents Version As System.Windows.Forms.Label
    Friend WithEvents InstLpkLabel As System.Windows.Forms.Label
    Friend WithEvents InstLpk As System.Windows.Forms.RichTextBox
    Friend WithEvents CleanupLangList As System.Windows.Forms.CheckBox
    Friend WithEvents CleanupLangText As System.Windows.Forms.RichTextBox
End Class
