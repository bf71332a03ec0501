<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Main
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Main))
        Me.BTN_INSERT = New System.Windows.Forms.Button()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.LBL_Preview = New System.Windows.Forms.Label()
        Me.TB_Text = New System.Windows.Forms.TextBox()
        Me.LBLH_Preview = New System.Windows.Forms.Label()
        Me.LBLH_Text = New System.Windows.Forms.Label()
        Me.BTN_Font = New System.Windows.Forms.Button()
        Me.TB_Surface = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ToolTip_TB_Surface = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_Combine = New System.Windows.Forms.Button()
        Me.BTN_Fill = New System.Windows.Forms.Button()
        Me.BTN_Extrude = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_INSERT
        '
        Me.BTN_INSERT.BackColor = System.Drawing.SystemColors.Window
        Me.BTN_INSERT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_INSERT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_INSERT.Location = New System.Drawing.Point(297, 267)
        Me.BTN_INSERT.Name = "BTN_INSERT"
        Me.BTN_INSERT.Size = New System.Drawing.Size(75, 23)
        Me.BTN_INSERT.TabIndex = 0
        Me.BTN_INSERT.Text = "INSERT"
        Me.BTN_INSERT.UseVisualStyleBackColor = False
        '
        'LBL_Preview
        '
        Me.LBL_Preview.AutoSize = True
        Me.LBL_Preview.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Preview.Location = New System.Drawing.Point(71, 81)
        Me.LBL_Preview.Name = "LBL_Preview"
        Me.LBL_Preview.Size = New System.Drawing.Size(42, 13)
        Me.LBL_Preview.TabIndex = 2
        Me.LBL_Preview.Text = "Sample"
        '
        'TB_Text
        '
        Me.TB_Text.Font = New System.Drawing.Font("Lucida Sans Unicode", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Text.Location = New System.Drawing.Point(71, 15)
        Me.TB_Text.Multiline = True
        Me.TB_Text.Name = "TB_Text"
        Me.TB_Text.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_Text.Size = New System.Drawing.Size(283, 55)
        Me.TB_Text.TabIndex = 3
        '
        'LBLH_Preview
        '
        Me.LBLH_Preview.AutoSize = True
        Me.LBLH_Preview.Font = New System.Drawing.Font("Lucida Sans Unicode", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLH_Preview.Location = New System.Drawing.Point(6, 78)
        Me.LBLH_Preview.Name = "LBLH_Preview"
        Me.LBLH_Preview.Size = New System.Drawing.Size(59, 16)
        Me.LBLH_Preview.TabIndex = 5
        Me.LBLH_Preview.Text = "Preview:"
        '
        'LBLH_Text
        '
        Me.LBLH_Text.AutoSize = True
        Me.LBLH_Text.Font = New System.Drawing.Font("Lucida Sans Unicode", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLH_Text.Location = New System.Drawing.Point(6, 16)
        Me.LBLH_Text.Name = "LBLH_Text"
        Me.LBLH_Text.Size = New System.Drawing.Size(40, 16)
        Me.LBLH_Text.TabIndex = 7
        Me.LBLH_Text.Text = "Text:"
        '
        'BTN_Font
        '
        Me.BTN_Font.BackColor = System.Drawing.SystemColors.Window
        Me.BTN_Font.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Font.Location = New System.Drawing.Point(297, 238)
        Me.BTN_Font.Name = "BTN_Font"
        Me.BTN_Font.Size = New System.Drawing.Size(75, 23)
        Me.BTN_Font.TabIndex = 9
        Me.BTN_Font.Text = "Font"
        Me.BTN_Font.UseVisualStyleBackColor = False
        '
        'TB_Surface
        '
        Me.TB_Surface.Font = New System.Drawing.Font("Lucida Sans Unicode", 9.75!)
        Me.TB_Surface.Location = New System.Drawing.Point(112, 13)
        Me.TB_Surface.Name = "TB_Surface"
        Me.TB_Surface.ReadOnly = True
        Me.TB_Surface.Size = New System.Drawing.Size(242, 27)
        Me.TB_Surface.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Lucida Sans Unicode", 9.75!)
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Planar Surface:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TB_Surface)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 47)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TB_Text)
        Me.GroupBox2.Controls.Add(Me.LBLH_Text)
        Me.GroupBox2.Controls.Add(Me.LBLH_Preview)
        Me.GroupBox2.Controls.Add(Me.LBL_Preview)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 65)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(360, 167)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        '
        'BTN_Combine
        '
        Me.BTN_Combine.BackColor = System.Drawing.SystemColors.Window
        Me.BTN_Combine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Combine.Location = New System.Drawing.Point(54, 267)
        Me.BTN_Combine.Name = "BTN_Combine"
        Me.BTN_Combine.Size = New System.Drawing.Size(75, 23)
        Me.BTN_Combine.TabIndex = 19
        Me.BTN_Combine.Text = "Combine"
        Me.BTN_Combine.UseVisualStyleBackColor = False
        '
        'BTN_Fill
        '
        Me.BTN_Fill.BackColor = System.Drawing.SystemColors.Window
        Me.BTN_Fill.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Fill.Location = New System.Drawing.Point(135, 267)
        Me.BTN_Fill.Name = "BTN_Fill"
        Me.BTN_Fill.Size = New System.Drawing.Size(75, 23)
        Me.BTN_Fill.TabIndex = 20
        Me.BTN_Fill.Text = "Fill"
        Me.BTN_Fill.UseVisualStyleBackColor = False
        '
        'BTN_Extrude
        '
        Me.BTN_Extrude.BackColor = System.Drawing.SystemColors.Window
        Me.BTN_Extrude.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Extrude.Location = New System.Drawing.Point(216, 267)
        Me.BTN_Extrude.Name = "BTN_Extrude"
        Me.BTN_Extrude.Size = New System.Drawing.Size(75, 23)
        Me.BTN_Extrude.TabIndex = 21
        Me.BTN_Extrude.Text = "Extrude"
        Me.BTN_Extrude.UseVisualStyleBackColor = False
        '
        'F_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 302)
        Me.Controls.Add(Me.BTN_Extrude)
        Me.Controls.Add(Me.BTN_Fill)
        Me.Controls.Add(Me.BTN_Combine)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BTN_Font)
        Me.Controls.Add(Me.BTN_INSERT)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(400, 340)
        Me.MinimumSize = New System.Drawing.Size(400, 340)
        Me.Name = "F_Main"
        Me.Text = "3DText for CATIA"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BTN_INSERT As System.Windows.Forms.Button
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents LBL_Preview As System.Windows.Forms.Label
    Friend WithEvents TB_Text As System.Windows.Forms.TextBox
    Friend WithEvents LBLH_Preview As System.Windows.Forms.Label
    Friend WithEvents LBLH_Text As System.Windows.Forms.Label
    Friend WithEvents BTN_Font As System.Windows.Forms.Button
    Friend WithEvents TB_Surface As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip_TB_Surface As System.Windows.Forms.ToolTip
    Friend WithEvents BTN_Combine As System.Windows.Forms.Button
    Friend WithEvents BTN_Fill As System.Windows.Forms.Button
    Friend WithEvents BTN_Extrude As System.Windows.Forms.Button

End Class
