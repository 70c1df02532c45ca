Partial Class Frmmain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart10()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frmmain))
        '
        'UcLeft_base
        '
        Me.UcLeft_base.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UcLeft_base.Dock = System.Windows.Forms.DockStyle.Top
        Me.UcLeft_base.FlatAppearance.BorderSize = 0
        Me.UcLeft_base.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.UcLeft_base.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.UcLeft_base.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UcLeft_base.Image = CType(resources.GetObject("UcLeft_base.Image"), System.Drawing.Image)
        Me.UcLeft_base.Location = New System.Drawing.Point(0, 17)
        Me.UcLeft_base.Name = "UcLeft_base"
        Me.UcLeft_base.Size = New System.Drawing.Size(185, 44)
        Me.UcLeft_base.TabIndex = 62
        Me.UcLeft_base.UseVisualStyleBackColor = False
        '
        'Panel46
        '
        Me.Panel46.BackColor = System.Drawing.Color.Transparent
        Me.Panel46.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel46.Location = New System.Drawing.Point(0, 12)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(185, 5)
        Me.Panel46.TabIndex = 61
        '
        'Panel39
        '
        Me.Panel39.BackgroundImage = CType(resources.GetObject("Panel39.BackgroundImage"), System.Drawing.Image)
        Me.Panel39.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel39.Location = New System.Drawing.Point(0, 0)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(185, 12)
        Me.Panel39.TabIndex = 60
        '
        'lbver
        '
        Me.lbver.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbver.AutoSize = True
        Me.lbver.BackColor = System.Drawing.Color.Transparent
        Me.lbver.ForeColor = System.Drawing.Color.White
        Me.lbver.Location = New System.Drawing.Point(22, 648)
        Me.lbver.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbver.Name = "lbver"
        Me.lbver.Size = New System.Drawing.Size(101, 12)
        Me.lbver.TabIndex = 5
        Me.lbver.Text = "版本: {0}.{1:00}"
        '
        'lbgstel
        '
        Me.lbgstel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbgstel.AutoSize = True
        Me.lbgstel.BackColor = System.Drawing.Color.Transparent
        Me.lbgstel.ForeColor = System.Drawing.Color.White
        Me.lbgstel.Location = New System.Drawing.Point(22, 674)
        Me.lbgstel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbgstel.Name = "lbgstel"
        Me.lbgstel.Size = New System.Drawing.Size(83, 12)
        Me.lbgstel.TabIndex = 7
        Me.lbgstel.Text = "0000-12345678"
        '
        'lbhttp
        '
        Me.lbhttp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbhttp.AutoSize = True
        Me.lbhttp.BackColor = System.Drawing.Color.Transparent
        Me.lbhttp.LinkColor = System.Drawing.Color.White
        Me.lbhttp.Location = New System.Drawing.Point(22, 700)
        Me.lbhttp.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbhttp.Name = "lbhttp"
        Me.lbhttp.Size = New System.Drawing.Size(137, 12)
        Me.lbhttp.TabIndex = 50
        Me.lbhttp.TabStop = True
        Me.lbhttp.Text = "Http://www.warehouse-soft.example"
        '
        'lbreginfo
        '
        Me.lbreginfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbreginfo.AutoSize = True
        Me.lbreginfo.BackColor = System.Drawing.Color.Transparent
        Me.lbreginfo.ForeColor = System.Drawing.Color.Red
        Me.lbreginfo.Location = New System.Drawing.Point(22, 622)
        Me.lbreginfo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbreginfo.Name = "lbreginfo"
        Me.lbreginfo.Size = New System.Drawing.Size(41, 12)
        Me.lbreginfo.TabIndex = 6
        Me.lbreginfo.Text = "已注册"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.Panel38)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 28)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1186, 66)
        Me.Panel1.TabIndex = 27
        '
        'Panel38
        '
        Me.Panel38.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel38.AutoSize = True
        Me.Panel38.BackColor = System.Drawing.Color.Transparent
        Me.Panel38.BackgroundImage = CType(resources.GetObject("Panel38.BackgroundImage"), System.Drawing.Image)
        Me.Panel38.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel38.Location = New System.Drawing.Point(21, 20)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(462, 36)
        Me.Panel38.TabIndex = 52
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.Lbcurgh)
        Me.Panel3.Controls.Add(Me.PictureBox2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(941, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(245, 66)
        Me.Panel3.TabIndex = 4
        '
        'Lbcurgh
        '
        Me.Lbcurgh.AutoSize = True
        Me.Lbcurgh.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Lbcurgh.ForeColor = System.Drawing.Color.White
        Me.Lbcurgh.Location = New System.Drawing.Point(33, 39)
        Me.Lbcurgh.Name = "Lbcurgh"
        Me.Lbcurgh.Size = New System.Drawing.Size(53, 20)
        Me.Lbcurgh.TabIndex = 3
        Me.Lbcurgh.Text = "DEMO"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.主窗口中间_员工
        Me.PictureBox2.Location = New System.Drawing.Point(-5, 27)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(35, 36)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'Frmmain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1186, 834)
        Me.Controls.Add(Me.Panbtn_base)
        Me.Controls.Add(Me.Panbtn_scgl)
        Me.Controls.Add(Me.Panbtn_cwjs)
        Me.Controls.Add(Me.Panbtn_ygjj)
        Me.Controls.Add(Me.Panbtn_ckkc)
        Me.Controls.Add(Me.Panbtn_cgyw)
        Me.Controls.Add(Me.Panbtn_xsyw)
        Me.Controls.Add(Me.Panbtn_xtgj)
        Me.Controls.Add(Me.Panbtn_exit)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.PanMid_report)
        Me.Controls.Add(Me.Pan_Left)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "Frmmain"
        Me.Text = "lanrinia"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.PanMid_report.ResumeLayout(False)
        Me.PanMid_report.PerformLayout()
        Me.Panbtn_base.ResumeLayout(False)
        Me.Panbtn_base.PerformLayout()
        Me.Panbtn_cgyw.ResumeLayout(False)
        Me.Panel33.ResumeLayout(False)
        Me.Panel33.PerformLayout()
        Me.Panel32.ResumeLayout(False)
        Me.Panel34.ResumeLayout(False)
        Me.GroupBox30.ResumeLayout(False)
        Me.GroupBox30.PerformLayout()
        Me.GroupBox31.ResumeLayout(False)
        Me.GroupBox31.PerformLayout()
        Me.GroupBox32.ResumeLayout(False)
        Me.GroupBox32.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panbtn_scgl.ResumeLayout(False)
        Me.Panbtn_scgl.PerformLayout()
        Me.GroupBox28.ResumeLayout(False)
        Me.GroupBox28.PerformLayout()
        Me.GroupBox27.ResumeLayout(False)
        Me.GroupBox27.PerformLayout()
        Me.GroupBox26.ResumeLayout(False)
        Me.GroupBox26.PerformLayout()
        Me.GroupBox25.ResumeLayout(False)
        Me.GroupBox25.PerformLayout()
        Me.GroupBox24.ResumeLayout(False)
        Me.GroupBox24.PerformLayout()
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        Me.Panbtn_xsyw.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox29.ResumeLayout(False)
        Me.GroupBox29.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.Panbtn_ckkc.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox20.PerformLayout()
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox22.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.Panbtn_ygjj.ResumeLayout(False)
        Me.Panbtn_ygjj.PerformLayout()
        Me.Panbtn_cwjs.ResumeLayout(False)
        Me.Panbtn_cwjs.PerformLayout()
        Me.Panbtn_xtgj.ResumeLayout(False)
        Me.Panbtn_xtgj.PerformLayout()
        Me.ContextMenuStrip_jq.ResumeLayout(False)
        Me.ContextMenuStrip_indata.ResumeLayout(False)
        Me.ContextMenuStrip_qcjz.ResumeLayout(False)
        Me.Pan_Left.ResumeLayout(False)
        Me.Pan_Left.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
