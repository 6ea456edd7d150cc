<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mainform
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Mainform))
        Me.Main_SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.Query_Button = New System.Windows.Forms.Button()
        Me.Readout_Button = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.clear_Button = New System.Windows.Forms.Button()
        Me.upload_button = New System.Windows.Forms.Button()
        Me.description_label = New System.Windows.Forms.Label()
        Me.crosswise_SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.output_textbox = New System.Windows.Forms.TextBox()
        Me.query_TextBox = New System.Windows.Forms.TextBox()
        CType(Me.Main_SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Main_SplitContainer.Panel1.SuspendLayout()
        Me.Main_SplitContainer.Panel2.SuspendLayout()
        Me.Main_SplitContainer.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.crosswise_SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.crosswise_SplitContainer.Panel1.SuspendLayout()
        Me.crosswise_SplitContainer.Panel2.SuspendLayout()
        Me.crosswise_SplitContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'Main_SplitContainer
        '
        Me.Main_SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Main_SplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.Main_SplitContainer.Name = "Main_SplitContainer"
        '
        'Main_SplitContainer.Panel1
        '
        Me.Main_SplitContainer.Panel1.BackColor = System.Drawing.Color.White
        Me.Main_SplitContainer.Panel1.Controls.Add(Me.Query_Button)
        Me.Main_SplitContainer.Panel1.Controls.Add(Me.Readout_Button)
        Me.Main_SplitContainer.Panel1.Controls.Add(Me.PictureBox1)
        Me.Main_SplitContainer.Panel1.Controls.Add(Me.clear_Button)
        Me.Main_SplitContainer.Panel1.Controls.Add(Me.upload_button)
        Me.Main_SplitContainer.Panel1.Controls.Add(Me.description_label)
        '
        'Main_SplitContainer.Panel2
        '
        Me.Main_SplitContainer.Panel2.Controls.Add(Me.crosswise_SplitContainer)
        Me.Main_SplitContainer.Size = New System.Drawing.Size(598, 450)
        Me.Main_SplitContainer.SplitterDistance = 199
        Me.Main_SplitContainer.TabIndex = 0
        '
        'Query_Button
        '
        Me.Query_Button.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Query_Button.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Query_Button.Location = New System.Drawing.Point(13, 248)
        Me.Query_Button.Name = "Query_Button"
        Me.Query_Button.Size = New System.Drawing.Size(178, 43)
        Me.Query_Button.TabIndex = 5
        Me.Query_Button.Text = "Query"
        Me.Query_Button.UseVisualStyleBackColor = True
        '
        'Readout_Button
        '
        Me.Readout_Button.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Readout_Button.Enabled = False
        Me.Readout_Button.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Readout_Button.Location = New System.Drawing.Point(12, 297)
        Me.Readout_Button.Name = "Readout_Button"
        Me.Readout_Button.Size = New System.Drawing.Size(178, 43)
        Me.Readout_Button.TabIndex = 4
        Me.Readout_Button.Text = "Read out"
        Me.Readout_Button.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(14, 54)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(177, 157)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'clear_Button
        '
        Me.clear_Button.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clear_Button.Enabled = False
        Me.clear_Button.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.clear_Button.Location = New System.Drawing.Point(13, 395)
        Me.clear_Button.Name = "clear_Button"
        Me.clear_Button.Size = New System.Drawing.Size(178, 43)
        Me.clear_Button.TabIndex = 2
        Me.clear_Button.Text = "clear"
        Me.clear_Button.UseVisualStyleBackColor = True
        '
        'upload_button
        '
        Me.upload_button.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upload_button.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.upload_button.Location = New System.Drawing.Point(13, 346)
        Me.upload_button.Name = "upload_button"
        Me.upload_button.Size = New System.Drawing.Size(178, 43)
        Me.upload_button.TabIndex = 1
        Me.upload_button.Text = "upload"
        Me.upload_button.UseVisualStyleBackColor = True
        '
        'description_label
        '
        Me.description_label.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.description_label.AutoSize = True
        Me.description_label.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.description_label.ForeColor = System.Drawing.Color.Black
        Me.description_label.Location = New System.Drawing.Point(7, 9)
        Me.description_label.Name = "description_label"
        Me.description_label.Size = New System.Drawing.Size(190, 42)
        Me.description_label.TabIndex = 0
        Me.description_label.Text = "Example Lab Team" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2023/10/20"
        Me.description_label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'crosswise_SplitContainer
        '
        Me.crosswise_SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.crosswise_SplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.crosswise_SplitContainer.Name = "crosswise_SplitContainer"
        Me.crosswise_SplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'crosswise_SplitContainer.Panel1
        '
        Me.crosswise_SplitContainer.Panel1.Controls.Add(Me.output_textbox)
        '
        'crosswise_SplitContainer.Panel2
        '
        Me.crosswise_SplitContainer.Panel2.Controls.Add(Me.query_TextBox)
        Me.crosswise_SplitContainer.Size = New System.Drawing.Size(395, 450)
        Me.crosswise_SplitContainer.SplitterDistance = 170
        Me.crosswise_SplitContainer.TabIndex = 0
        '
        'output_textbox
        '
        Me.output_textbox.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.output_textbox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.output_textbox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.output_textbox.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.output_textbox.ForeColor = System.Drawing.Color.White
        Me.output_textbox.Location = New System.Drawing.Point(0, 0)
        Me.output_textbox.Multiline = True
        Me.output_textbox.Name = "output_textbox"
        Me.output_textbox.ReadOnly = True
        Me.output_textbox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.output_textbox.Size = New System.Drawing.Size(395, 170)
        Me.output_textbox.TabIndex = 1
        Me.output_textbox.Text = "Department of Dental Research, Example Medical College" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please upload the PhenoScanner processed csv on th" & _
    "e left..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'query_TextBox
        '
        Me.query_TextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.query_TextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.query_TextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.query_TextBox.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.query_TextBox.ForeColor = System.Drawing.Color.White
        Me.query_TextBox.Location = New System.Drawing.Point(0, 0)
        Me.query_TextBox.Multiline = True
        Me.query_TextBox.Name = "query_TextBox"
        Me.query_TextBox.ReadOnly = True
        Me.query_TextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.query_TextBox.Size = New System.Drawing.Size(395, 276)
        Me.query_TextBox.TabIndex = 0
        Me.query_TextBox.Text = "Waiting for query...."
        '
        'Mainform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(598, 450)
        Me.Controls.Add(Me.Main_SplitContainer)
        Me.Name = "Mainform"
        Me.Text = "PhenoScanner results processor"
        Me.Main_SplitContainer.Panel1.ResumeLayout(False)
        Me.Main_SplitContainer.Panel1.PerformLayout()
        Me.Main_SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.Main_SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Main_SplitContainer.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.crosswise_SplitContainer.Panel1.ResumeLayout(False)
        Me.crosswise_SplitContainer.Panel1.PerformLayout()
        Me.crosswise_SplitContainer.Panel2.ResumeLayout(False)
        Me.crosswise_SplitContainer.Panel2.PerformLayout()
        CType(Me.crosswise_SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.crosswise_SplitContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Main_SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents output_textbox As System.Windows.Forms.TextBox
    Friend WithEvents description_label As System.Windows.Forms.Label
    Friend WithEvents clear_Button As System.Windows.Forms.Button
    Friend WithEvents upload_button As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Readout_Button As Button
    Friend WithEvents Query_Button As Button
    Friend WithEvents crosswise_SplitContainer As SplitContainer
    Friend WithEvents query_TextBox As TextBox
End Class
