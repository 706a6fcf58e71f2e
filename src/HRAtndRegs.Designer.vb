<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HRAtndRegs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HRAtndRegs))
        Me.Cntr = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.brandesc = New System.Windows.Forms.ComboBox()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.yearid = New System.Windows.Forms.TextBox()
        Me.monthds = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.txtMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage0 = New System.Windows.Forms.TabPage()
        Me.MarkAbsent = New System.Windows.Forms.Button()
        Me.UnMarkAll = New System.Windows.Forms.Button()
        Me.MarkPresent = New System.Windows.Forms.Button()
        Me.cmdSav = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.empcode = New System.Windows.Forms.TextBox()
        Me.empname = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.findname = New System.Windows.Forms.TextBox()
        Me.Find_Now = New System.Windows.Forms.Button()
        Me.GridFind = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.isCancel = New System.Windows.Forms.Label()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.cmdExt = New System.Windows.Forms.ToolStripButton()
        Me.Cntr.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage0.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.GridFind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cntr
        '
        Me.Cntr.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Cntr.Controls.Add(Me.Panel3)
        Me.Cntr.Controls.Add(Me.Panel1)
        Me.Cntr.Controls.Add(Me.Panel2)
        Me.Cntr.Controls.Add(Me.Label5)
        Me.Cntr.Controls.Add(Me.isCancel)
        Me.Cntr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cntr.Location = New System.Drawing.Point(0, 0)
        Me.Cntr.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Cntr.Name = "Cntr"
        Me.Cntr.Size = New System.Drawing.Size(1467, 706)
        Me.Cntr.TabIndex = 3
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.brandesc)
        Me.Panel3.Controls.Add(Me.btnRefresh)
        Me.Panel3.Controls.Add(Me.yearid)
        Me.Panel3.Controls.Add(Me.monthds)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1467, 126)
        Me.Panel3.TabIndex = 171
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(70, 54)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 20)
        Me.Label1.TabIndex = 407
        Me.Label1.Text = "Branch :"
        '
        'brandesc
        '
        Me.brandesc.FormattingEnabled = True
        Me.brandesc.Location = New System.Drawing.Point(20, 79)
        Me.brandesc.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.brandesc.Name = "brandesc"
        Me.brandesc.Size = New System.Drawing.Size(219, 28)
        Me.brandesc.TabIndex = 406
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.Location = New System.Drawing.Point(502, 72)
        Me.btnRefresh.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(56, 42)
        Me.btnRefresh.TabIndex = 405
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'yearid
        '
        Me.yearid.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.yearid.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.yearid.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.yearid.Location = New System.Drawing.Point(404, 78)
        Me.yearid.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.yearid.MaxLength = 15
        Me.yearid.Name = "yearid"
        Me.yearid.Size = New System.Drawing.Size(88, 30)
        Me.yearid.TabIndex = 302
        '
        'monthds
        '
        Me.monthds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.monthds.FormattingEnabled = True
        Me.monthds.Location = New System.Drawing.Point(248, 79)
        Me.monthds.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.monthds.Name = "monthds"
        Me.monthds.Size = New System.Drawing.Size(151, 28)
        Me.monthds.TabIndex = 301
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(350, 54)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 20)
        Me.Label9.TabIndex = 300
        Me.Label9.Text = "Month / Year"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.StatusStrip1)
        Me.Panel1.Controls.Add(Me.TabControl2)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.empcode)
        Me.Panel1.Controls.Add(Me.empname)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(525, 132)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(938, 560)
        Me.Panel1.TabIndex = 168
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 530)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 21, 0)
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(938, 30)
        Me.StatusStrip1.TabIndex = 243
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'txtMessage
        '
        Me.txtMessage.ForeColor = System.Drawing.Color.Red
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(82, 25)
        Me.txtMessage.Text = "Message"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage0)
        Me.TabControl2.Location = New System.Drawing.Point(12, 86)
        Me.TabControl2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(916, 435)
        Me.TabControl2.TabIndex = 171
        '
        'TabPage0
        '
        Me.TabPage0.Controls.Add(Me.MarkAbsent)
        Me.TabPage0.Controls.Add(Me.UnMarkAll)
        Me.TabPage0.Controls.Add(Me.MarkPresent)
        Me.TabPage0.Controls.Add(Me.cmdSav)
        Me.TabPage0.Controls.Add(Me.DataGridView1)
        Me.TabPage0.Location = New System.Drawing.Point(4, 29)
        Me.TabPage0.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabPage0.Name = "TabPage0"
        Me.TabPage0.Size = New System.Drawing.Size(908, 402)
        Me.TabPage0.TabIndex = 4
        Me.TabPage0.Text = "Attendance"
        Me.TabPage0.UseVisualStyleBackColor = True
        '
        'MarkAbsent
        '
        Me.MarkAbsent.AutoSize = True
        Me.MarkAbsent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MarkAbsent.Location = New System.Drawing.Point(507, 305)
        Me.MarkAbsent.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MarkAbsent.Name = "MarkAbsent"
        Me.MarkAbsent.Size = New System.Drawing.Size(246, 46)
        Me.MarkAbsent.TabIndex = 408
        Me.MarkAbsent.Text = "Mark ALL Absent"
        Me.MarkAbsent.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.MarkAbsent.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.MarkAbsent.UseVisualStyleBackColor = True
        '
        'UnMarkAll
        '
        Me.UnMarkAll.AutoSize = True
        Me.UnMarkAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnMarkAll.Location = New System.Drawing.Point(321, 308)
        Me.UnMarkAll.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.UnMarkAll.Name = "UnMarkAll"
        Me.UnMarkAll.Size = New System.Drawing.Size(177, 46)
        Me.UnMarkAll.TabIndex = 407
        Me.UnMarkAll.Text = "UnMark All"
        Me.UnMarkAll.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.UnMarkAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.UnMarkAll.UseVisualStyleBackColor = True
        '
        'MarkPresent
        '
        Me.MarkPresent.AutoSize = True
        Me.MarkPresent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MarkPresent.Location = New System.Drawing.Point(135, 308)
        Me.MarkPresent.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MarkPresent.Name = "MarkPresent"
        Me.MarkPresent.Size = New System.Drawing.Size(256, 46)
        Me.MarkPresent.TabIndex = 406
        Me.MarkPresent.Text = "Mark ALL Present"
        Me.MarkPresent.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.MarkPresent.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.MarkPresent.UseVisualStyleBackColor = True
        '
        'cmdSav
        '
        Me.cmdSav.BackColor = System.Drawing.Color.LightSteelBlue
        Me.cmdSav.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSav.Image = CType(resources.GetObject("cmdSav.Image"), System.Drawing.Image)
        Me.cmdSav.Location = New System.Drawing.Point(844, 305)
        Me.cmdSav.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdSav.Name = "cmdSav"
        Me.cmdSav.Size = New System.Drawing.Size(50, 42)
        Me.cmdSav.TabIndex = 181
        Me.cmdSav.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdSav.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdSav.UseVisualStyleBackColor = False
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 6)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(882, 292)
        Me.DataGridView1.TabIndex = 185
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(186, 14)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 20)
        Me.Label8.TabIndex = 170
        Me.Label8.Text = "Code"
        '
        'empcode
        '
        Me.empcode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.empcode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.empcode.BackColor = System.Drawing.Color.WhiteSmoke
        Me.empcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.empcode.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.empcode.ForeColor = System.Drawing.Color.Black
        Me.empcode.Location = New System.Drawing.Point(243, 9)
        Me.empcode.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.empcode.MaxLength = 50
        Me.empcode.Name = "empcode"
        Me.empcode.ReadOnly = True
        Me.empcode.Size = New System.Drawing.Size(185, 28)
        Me.empcode.TabIndex = 169
        Me.empcode.TabStop = False
        '
        'empname
        '
        Me.empname.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.empname.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.empname.BackColor = System.Drawing.Color.WhiteSmoke
        Me.empname.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.empname.ForeColor = System.Drawing.Color.Black
        Me.empname.Location = New System.Drawing.Point(243, 52)
        Me.empname.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.empname.MaxLength = 50
        Me.empname.Name = "empname"
        Me.empname.ReadOnly = True
        Me.empname.Size = New System.Drawing.Size(526, 28)
        Me.empname.TabIndex = 171
        Me.empname.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(177, 58)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 20)
        Me.Label2.TabIndex = 168
        Me.Label2.Text = "Name:"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.findname)
        Me.Panel2.Controls.Add(Me.Find_Now)
        Me.Panel2.Controls.Add(Me.GridFind)
        Me.Panel2.Location = New System.Drawing.Point(10, 135)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(513, 557)
        Me.Panel2.TabIndex = 167
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 478)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 20)
        Me.Label7.TabIndex = 237
        Me.Label7.Text = "Name"
        '
        'findname
        '
        Me.findname.Location = New System.Drawing.Point(64, 474)
        Me.findname.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.findname.Name = "findname"
        Me.findname.Size = New System.Drawing.Size(330, 26)
        Me.findname.TabIndex = 234
        '
        'Find_Now
        '
        Me.Find_Now.Location = New System.Drawing.Point(362, 511)
        Me.Find_Now.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Find_Now.Name = "Find_Now"
        Me.Find_Now.Size = New System.Drawing.Size(96, 37)
        Me.Find_Now.TabIndex = 166
        Me.Find_Now.Text = "Find_Now"
        Me.Find_Now.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Find_Now.UseVisualStyleBackColor = True
        '
        'GridFind
        '
        Me.GridFind.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridFind.Location = New System.Drawing.Point(9, 9)
        Me.GridFind.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GridFind.Name = "GridFind"
        Me.GridFind.Size = New System.Drawing.Size(492, 454)
        Me.GridFind.TabIndex = 163
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Enabled = False
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(70, 20)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 20)
        Me.Label5.TabIndex = 154
        Me.Label5.Text = "A/c Id :"
        '
        'isCancel
        '
        Me.isCancel.AutoSize = True
        Me.isCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isCancel.ForeColor = System.Drawing.Color.DarkRed
        Me.isCancel.Location = New System.Drawing.Point(546, 9)
        Me.isCancel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.isCancel.Name = "isCancel"
        Me.isCancel.Size = New System.Drawing.Size(154, 26)
        Me.isCancel.TabIndex = 143
        Me.isCancel.Text = "CANCELLED"
        Me.isCancel.Visible = False
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdExt})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStrip.Size = New System.Drawing.Size(1467, 48)
        Me.ToolStrip.TabIndex = 89
        Me.ToolStrip.TabStop = True
        Me.ToolStrip.Text = "ToolStrip"
        '
        'cmdExt
        '
        Me.cmdExt.Image = CType(resources.GetObject("cmdExt.Image"), System.Drawing.Image)
        Me.cmdExt.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdExt.Name = "cmdExt"
        Me.cmdExt.Size = New System.Drawing.Size(59, 45)
        Me.cmdExt.Tag = "F01-03"
        Me.cmdExt.Text = "&Close"
        Me.cmdExt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'HRAtndRegs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1467, 706)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.Cntr)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "HRAtndRegs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Attendance Register"
        Me.Cntr.ResumeLayout(False)
        Me.Cntr.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage0.ResumeLayout(False)
        Me.TabPage0.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.GridFind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cntr As System.Windows.Forms.Panel
    Friend WithEvents isCancel As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdExt As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Find_Now As System.Windows.Forms.Button
    Friend WithEvents GridFind As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents empcode As System.Windows.Forms.TextBox
    Friend WithEvents empname As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents yearid As System.Windows.Forms.TextBox
    Friend WithEvents monthds As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents txtMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents findname As System.Windows.Forms.TextBox
    Friend WithEvents cmdSav As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents MarkPresent As System.Windows.Forms.Button
    Friend WithEvents MarkAbsent As System.Windows.Forms.Button
    Friend WithEvents UnMarkAll As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents brandesc As System.Windows.Forms.ComboBox
End Class
