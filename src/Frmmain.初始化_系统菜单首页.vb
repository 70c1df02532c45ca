Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Security.Cryptography
Imports NPOI.SS
Imports NPOI.XSSF.UserModel
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class Frmmain
    Inherits Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(Frmmain))
        ToolStripMenuItem20.Size = New Size(195, 6)
        公司收支明细表ToolStripMenuItem.Name = "公司收支明细表ToolStripMenuItem"
        公司收支明细表ToolStripMenuItem.Size = New Size(198, 24)
        公司收支明细表ToolStripMenuItem.Text = "公司收支明细表"
        现金银行收支表ToolStripMenuItem.Name = "现金银行收支表ToolStripMenuItem"
        现金银行收支表ToolStripMenuItem.Size = New Size(198, 24)
        现金银行收支表ToolStripMenuItem.Text = "现金银行收支表"
        现金银行收支明细ToolStripMenuItem.Name = "现金银行收支明细ToolStripMenuItem"
        现金银行收支明细ToolStripMenuItem.Size = New Size(198, 24)
        现金银行收支明细ToolStripMenuItem.Text = "现金银行收支明细"
        系统ToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {公司信息ToolStripMenuItem, 系统设置ToolStripMenuItem1, 员工信息与权限ToolStripMenuItem, 更换操作员ToolStripMenuItem, 打印设置ToolStripMenuItem, 结帐ToolStripMenuItem, 工具ToolStripMenuItem, 期初建帐ToolStripMenuItem, 系统日志ToolStripMenuItem, 软件升级ToolStripMenuItem, 使用帮助ToolStripMenuItem, 关于系统ToolStripMenuItem, 退出系统ToolStripMenuItem})
        系统ToolStripMenuItem.Name = "系统ToolStripMenuItem"
        系统ToolStripMenuItem.Size = New Size(51, 24)
        系统ToolStripMenuItem.Text = "系统"
        公司信息ToolStripMenuItem.Name = "公司信息ToolStripMenuItem"
        公司信息ToolStripMenuItem.Size = New Size(183, 24)
        公司信息ToolStripMenuItem.Text = "公司信息"
        系统设置ToolStripMenuItem1.Name = "系统设置ToolStripMenuItem1"
        系统设置ToolStripMenuItem1.Size = New Size(183, 24)
        系统设置ToolStripMenuItem1.Text = "系统设置"
        员工信息与权限ToolStripMenuItem.Name = "员工信息与权限ToolStripMenuItem"
        员工信息与权限ToolStripMenuItem.Size = New Size(183, 24)
        员工信息与权限ToolStripMenuItem.Text = "员工信息与权限"
        更换操作员ToolStripMenuItem.Name = "更换操作员ToolStripMenuItem"
        更换操作员ToolStripMenuItem.Size = New Size(183, 24)
        更换操作员ToolStripMenuItem.Text = "更换操作员"
        打印设置ToolStripMenuItem.Name = "打印设置ToolStripMenuItem"
        打印设置ToolStripMenuItem.Size = New Size(183, 24)
        打印设置ToolStripMenuItem.Text = "打印设置"
        结帐ToolStripMenuItem.Name = "结帐ToolStripMenuItem"
        结帐ToolStripMenuItem.Size = New Size(183, 24)
        结帐ToolStripMenuItem.Text = "结帐"
        工具ToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {清除所有表格的格式设置ToolStripMenuItem, 删除记忆的客户单价ToolStripMenuItem, 删除记忆的供应商单价ToolStripMenuItem, 删除单据ToolStripMenuItem, 系统重建ToolStripMenuItem, 清空所有数据ToolStripMenuItem, ToolStripMenuItem48, 批量导入数据ToolStripMenuItem, 导入旧版软件里的数据ToolStripMenuItem})
        工具ToolStripMenuItem.Name = "工具ToolStripMenuItem"
        工具ToolStripMenuItem.Size = New Size(183, 24)
        工具ToolStripMenuItem.Text = "工具"
        清除所有表格的格式设置ToolStripMenuItem.Name = "清除所有表格的格式设置ToolStripMenuItem"
        清除所有表格的格式设置ToolStripMenuItem.Size = New Size(287, 24)
        清除所有表格的格式设置ToolStripMenuItem.Text = "清除所有表格的格式设置"
        删除记忆的客户单价ToolStripMenuItem.Name = "删除记忆的客户单价ToolStripMenuItem"
        删除记忆的客户单价ToolStripMenuItem.Size = New Size(287, 24)
        删除记忆的客户单价ToolStripMenuItem.Text = "删除记忆的客户销售单价"
        删除记忆的供应商单价ToolStripMenuItem.Name = "删除记忆的供应商单价ToolStripMenuItem"
        删除记忆的供应商单价ToolStripMenuItem.Size = New Size(287, 24)
        删除记忆的供应商单价ToolStripMenuItem.Text = "删除记忆的供应商采购单价"
        删除单据ToolStripMenuItem.Name = "删除单据ToolStripMenuItem"
        删除单据ToolStripMenuItem.Size = New Size(287, 24)
        删除单据ToolStripMenuItem.Text = "删除单据"
        系统重建ToolStripMenuItem.Name = "系统重建ToolStripMenuItem"
        系统重建ToolStripMenuItem.Size = New Size(287, 24)
        系统重建ToolStripMenuItem.Text = "系统重建"
        清空所有数据ToolStripMenuItem.Name = "清空所有数据ToolStripMenuItem"
        清空所有数据ToolStripMenuItem.Size = New Size(287, 24)
        清空所有数据ToolStripMenuItem.Text = "清空所有数据"
        ToolStripMenuItem48.Name = "ToolStripMenuItem48"
        ToolStripMenuItem48.Size = New Size(284, 6)
        批量导入数据ToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {从excel文件导入产品信息ToolStripMenuItem, 从excel文件导入产品组装关系ToolStripMenuItem, ToolStripMenuItem23, 从excel文件导入客户信息ToolStripMenuItem, 从excel文件导入供应商信息ToolStripMenuItem})
        批量导入数据ToolStripMenuItem.Name = "批量导入数据ToolStripMenuItem"
        批量导入数据ToolStripMenuItem.Size = New Size(287, 24)
        批量导入数据ToolStripMenuItem.Text = "批量导入数据"
        从excel文件导入产品信息ToolStripMenuItem.Name = "从excel文件导入产品信息ToolStripMenuItem"
        从excel文件导入产品信息ToolStripMenuItem.Size = New Size(281, 24)
        从excel文件导入产品信息ToolStripMenuItem.Text = "从excel文件导入产品信息"
        从excel文件导入产品组装关系ToolStripMenuItem.Name = "从excel文件导入产品组装关系ToolStripMenuItem"
        从excel文件导入产品组装关系ToolStripMenuItem.Size = New Size(281, 24)
        从excel文件导入产品组装关系ToolStripMenuItem.Text = "从excel文件导入产品组装关系"
        ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        ToolStripMenuItem23.Size = New Size(278, 6)
        从excel文件导入客户信息ToolStripMenuItem.Name = "从excel文件导入客户信息ToolStripMenuItem"
        从excel文件导入客户信息ToolStripMenuItem.Size = New Size(281, 24)
        从excel文件导入客户信息ToolStripMenuItem.Text = "从excel文件导入客户信息"
        从excel文件导入供应商信息ToolStripMenuItem.Name = "从excel文件导入供应商信息ToolStripMenuItem"
        从excel文件导入供应商信息ToolStripMenuItem.Size = New Size(281, 24)
        从excel文件导入供应商信息ToolStripMenuItem.Text = "从excel文件导入供应商信息"
        导入旧版软件里的数据ToolStripMenuItem.Name = "导入旧版软件里的数据ToolStripMenuItem"
        导入旧版软件里的数据ToolStripMenuItem.Size = New Size(287, 24)
        导入旧版软件里的数据ToolStripMenuItem.Text = "导入早期8.xx旧版软件里的数据"
        期初建帐ToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {录入商品的期初库存成本单价ToolStripMenuItem, 录入客户的期初应收款ToolStripMenuItem, 录入供应商的期初应付款ToolStripMenuItem, ToolStripMenuItem43, 结束期初ToolStripMenuItem})
        期初建帐ToolStripMenuItem.Name = "期初建帐ToolStripMenuItem"
        期初建帐ToolStripMenuItem.Size = New Size(183, 24)
        期初建帐ToolStripMenuItem.Text = "期初建帐"
        录入商品的期初库存成本单价ToolStripMenuItem.Name = "录入商品的期初库存成本单价ToolStripMenuItem"
        录入商品的期初库存成本单价ToolStripMenuItem.Size = New Size(288, 24)
        录入商品的期初库存成本单价ToolStripMenuItem.Text = "录入商品的期初库存、成本单价"
        录入客户的期初应收款ToolStripMenuItem.Name = "录入客户的期初应收款ToolStripMenuItem"
        录入客户的期初应收款ToolStripMenuItem.Size = New Size(288, 24)
        录入客户的期初应收款ToolStripMenuItem.Text = "录入客户的期初应收款"
        录入供应商的期初应付款ToolStripMenuItem.Name = "录入供应商的期初应付款ToolStripMenuItem"
        录入供应商的期初应付款ToolStripMenuItem.Size = New Size(288, 24)
        录入供应商的期初应付款ToolStripMenuItem.Text = "录入供应商的期初应付款"
        ToolStripMenuItem43.Name = "ToolStripMenuItem43"
        ToolStripMenuItem43.Size = New Size(285, 6)
        结束期初ToolStripMenuItem.Name = "结束期初ToolStripMenuItem"
        结束期初ToolStripMenuItem.Size = New Size(288, 24)
        结束期初ToolStripMenuItem.Text = "结束期初"
        系统日志ToolStripMenuItem.Name = "系统日志ToolStripMenuItem"
        系统日志ToolStripMenuItem.Size = New Size(183, 24)
        系统日志ToolStripMenuItem.Text = "系统日志"
        软件升级ToolStripMenuItem.Name = "软件升级ToolStripMenuItem"
        软件升级ToolStripMenuItem.Size = New Size(183, 24)
        软件升级ToolStripMenuItem.Text = "软件升级"
        使用帮助ToolStripMenuItem.Name = "使用帮助ToolStripMenuItem"
        使用帮助ToolStripMenuItem.Size = New Size(183, 24)
        使用帮助ToolStripMenuItem.Text = "使用帮助"
        关于系统ToolStripMenuItem.Name = "关于系统ToolStripMenuItem"
        关于系统ToolStripMenuItem.Size = New Size(183, 24)
        关于系统ToolStripMenuItem.Text = "关于系统"
        退出系统ToolStripMenuItem.Name = "退出系统ToolStripMenuItem"
        退出系统ToolStripMenuItem.Size = New Size(183, 24)
        退出系统ToolStripMenuItem.Text = "退出系统"
        增值服务ToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {设置商家编号ToolStripMenuItem, 商家微信小程序ToolStripMenuItem})
        增值服务ToolStripMenuItem.Name = "增值服务ToolStripMenuItem"
        增值服务ToolStripMenuItem.Size = New Size(111, 24)
        增值服务ToolStripMenuItem.Text = "【增值服务】"
        设置商家编号ToolStripMenuItem.Name = "设置商家编号ToolStripMenuItem"
        设置商家编号ToolStripMenuItem.Size = New Size(189, 24)
        设置商家编号ToolStripMenuItem.Text = "设置商家编号"
        商家微信小程序ToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {微信小程序传入的单据ToolStripMenuItem, 微信小程序说明ToolStripMenuItem})
        商家微信小程序ToolStripMenuItem.Name = "商家微信小程序ToolStripMenuItem"
        商家微信小程序ToolStripMenuItem.Size = New Size(189, 24)
        商家微信小程序ToolStripMenuItem.Text = "商家-微信小程序"
        微信小程序传入的单据ToolStripMenuItem.Name = "微信小程序传入的单据ToolStripMenuItem"
        微信小程序传入的单据ToolStripMenuItem.Size = New Size(228, 24)
        微信小程序传入的单据ToolStripMenuItem.Text = "微信小程序传入的单据"
        微信小程序说明ToolStripMenuItem.Name = "微信小程序说明ToolStripMenuItem"
        微信小程序说明ToolStripMenuItem.Size = New Size(228, 24)
        微信小程序说明ToolStripMenuItem.Text = "说明"
        PanMid_report.BackColor = Color.Transparent
        PanMid_report.Controls.Add(llbre_load)
        PanMid_report.Controls.Add(Panel37)
        PanMid_report.Controls.Add(BtnReport_Dsh)
        PanMid_report.Controls.Add(BtnStart_Promt)
        PanMid_report.Controls.Add(Label20)
        PanMid_report.Controls.Add(Btntalk)
        PanMid_report.Controls.Add(btnsoft_update)
        PanMid_report.Dock = DockStyle.Top
        PanMid_report.Location = New Point(185, 94)
        PanMid_report.Margin = New Padding(2)
        PanMid_report.Name = "PanMid_report"
        PanMid_report.Size = New Size(1001, 29)
        PanMid_report.TabIndex = 29
        llbre_load.AutoSize = True
        llbre_load.Dock = DockStyle.Left
        llbre_load.Location = New Point(21, 0)
        llbre_load.Margin = New Padding(2, 0, 2, 0)
        llbre_load.Name = "llbre_load"
        llbre_load.Padding = New Padding(0, 6, 0, 0)
        llbre_load.Size = New Size(53, 18)
        llbre_load.TabIndex = 65
        llbre_load.TabStop = True
        llbre_load.Text = "刷新页面"
        Panel37.BackgroundImage = CType(resources.GetObject("Panel37.BackgroundImage"), Image)
        Panel37.BackgroundImageLayout = ImageLayout.None
        Panel37.Dock = DockStyle.Left
        Panel37.Location = New Point(0, 0)
        Panel37.Name = "Panel37"
        Panel37.Size = New Size(21, 29)
        Panel37.TabIndex = 66
        BtnReport_Dsh.AutoSize = True
        BtnReport_Dsh.BackColor = Color.Transparent
        BtnReport_Dsh.BackgroundImageLayout = ImageLayout.Stretch
        BtnReport_Dsh.Cursor = Cursors.Hand
        BtnReport_Dsh.Dock = DockStyle.Right
        BtnReport_Dsh.FlatAppearance.BorderColor = Color.PowderBlue
        BtnReport_Dsh.FlatAppearance.BorderSize = 0
        BtnReport_Dsh.FlatAppearance.MouseDownBackColor = Color.Transparent
        BtnReport_Dsh.FlatAppearance.MouseOverBackColor = Color.Transparent
        BtnReport_Dsh.FlatStyle = FlatStyle.Flat
        BtnReport_Dsh.Font = New Font("微软雅黑", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        BtnReport_Dsh.ImageAlign = ContentAlignment.MiddleLeft
        BtnReport_Dsh.Location = New Point(673, 0)
        BtnReport_Dsh.Margin = New Padding(0)
        BtnReport_Dsh.Name = "BtnReport_Dsh"
        BtnReport_Dsh.Padding = New Padding(4, 0, 4, 0)
        BtnReport_Dsh.Size = New Size(110, 29)
        BtnReport_Dsh.TabIndex = 63
        BtnReport_Dsh.Text = "待审核业务提醒"
        BtnReport_Dsh.UseVisualStyleBackColor = False
        BtnStart_Promt.AutoSize = True
        BtnStart_Promt.BackColor = Color.Transparent
        BtnStart_Promt.BackgroundImageLayout = ImageLayout.Stretch
        BtnStart_Promt.Cursor = Cursors.Hand
        BtnStart_Promt.Dock = DockStyle.Right
        BtnStart_Promt.FlatAppearance.BorderColor = Color.PowderBlue
        BtnStart_Promt.FlatAppearance.BorderSize = 0
        BtnStart_Promt.FlatAppearance.MouseDownBackColor = Color.Transparent
        BtnStart_Promt.FlatAppearance.MouseOverBackColor = Color.Transparent
        BtnStart_Promt.FlatStyle = FlatStyle.Flat
        BtnStart_Promt.Font = New Font("微软雅黑", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        BtnStart_Promt.ImageAlign = ContentAlignment.MiddleLeft
        BtnStart_Promt.Location = New Point(783, 0)
        BtnStart_Promt.Margin = New Padding(0)
        BtnStart_Promt.Name = "BtnStart_Promt"
        BtnStart_Promt.Padding = New Padding(4, 0, 4, 0)
        BtnStart_Promt.Size = New Size(74, 29)
        BtnStart_Promt.TabIndex = 9
        BtnStart_Promt.Text = "业务进度"
        BtnStart_Promt.UseVisualStyleBackColor = False
        Label20.AutoSize = True
        Label20.Font = New Font("微软雅黑", 12.0!, FontStyle.Bold, GraphicsUnit.Point, CByte(134))
        Label20.Location = New Point(39, 28)
        Label20.Margin = New Padding(2, 0, 2, 0)
        Label20.Name = "Label20"
        Label20.Size = New Size(74, 22)
        Label20.TabIndex = 3
        Label20.Text = "单据查询"
        Btntalk.AutoSize = True
        Btntalk.BackColor = Color.Transparent
        Btntalk.BackgroundImageLayout = ImageLayout.Stretch
        Btntalk.Cursor = Cursors.Hand
        Btntalk.Dock = DockStyle.Right
        Btntalk.FlatAppearance.BorderColor = Color.PowderBlue
        Btntalk.FlatAppearance.BorderSize = 0
        Btntalk.FlatAppearance.MouseDownBackColor = Color.Transparent
        Btntalk.FlatAppearance.MouseOverBackColor = Color.Transparent
        Btntalk.FlatStyle = FlatStyle.Flat
        Btntalk.Font = New Font("微软雅黑", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        Btntalk.ImageAlign = ContentAlignment.MiddleLeft
        Btntalk.Location = New Point(857, 0)
        Btntalk.Margin = New Padding(0)
        Btntalk.Name = "Btntalk"
        Btntalk.Padding = New Padding(4, 0, 4, 0)
        Btntalk.Size = New Size(62, 29)
        Btntalk.TabIndex = 8
        Btntalk.Text = "聊天室"
        Btntalk.UseVisualStyleBackColor = False
        btnsoft_update.AutoSize = True
        btnsoft_update.BackColor = Color.Transparent
        btnsoft_update.BackgroundImageLayout = ImageLayout.Stretch
        btnsoft_update.Cursor = Cursors.Hand
        btnsoft_update.Dock = DockStyle.Right
        btnsoft_update.FlatAppearance.BorderColor = Color.PowderBlue
        btnsoft_update.FlatAppearance.BorderSize = 0
        btnsoft_update.FlatAppearance.MouseDownBackColor = Color.Transparent
        btnsoft_update.FlatAppearance.MouseOverBackColor = Color.Transparent
        btnsoft_update.FlatStyle = FlatStyle.Flat
        btnsoft_update.Font = New Font("微软雅黑", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        btnsoft_update.ForeColor = SystemColors.ControlText
        btnsoft_update.ImageAlign = ContentAlignment.MiddleLeft
        btnsoft_update.Location = New Point(919, 0)
        btnsoft_update.Margin = New Padding(0)
        btnsoft_update.Name = "btnsoft_update"
        btnsoft_update.Padding = New Padding(10, 0, 6, 0)
        btnsoft_update.Size = New Size(82, 29)
        btnsoft_update.TabIndex = 62
        btnsoft_update.Text = "软件升级"
        btnsoft_update.UseVisualStyleBackColor = False
        btncgyw1.AutoSize = True
        btncgyw1.BackColor = Color.Gainsboro
        btncgyw1.BackgroundImageLayout = ImageLayout.Stretch
        btncgyw1.Cursor = Cursors.Hand
        btncgyw1.FlatAppearance.BorderColor = Color.DarkCyan
        btncgyw1.FlatAppearance.BorderSize = 0
        btncgyw1.FlatAppearance.MouseDownBackColor = Color.DimGray
        btncgyw1.FlatAppearance.MouseOverBackColor = Color.DarkGray
        btncgyw1.FlatStyle = FlatStyle.System
        btncgyw1.Font = New Font("微软雅黑", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        btncgyw1.ImageAlign = ContentAlignment.MiddleLeft
        btncgyw1.Location = New Point(62, 59)
        btncgyw1.Margin = New Padding(0)
        btncgyw1.Name = "btncgyw1"
        btncgyw1.Padding = New Padding(10, 0, 6, 0)
        btncgyw1.Size = New Size(120, 57)
        btncgyw1.TabIndex = 0
        btncgyw1.Text = "采购业务▼"
        btncgyw1.UseVisualStyleBackColor = False
        btnscgl1.AutoSize = True
        btnscgl1.BackColor = Color.Gainsboro
        btnscgl1.BackgroundImageLayout = ImageLayout.Stretch
        btnscgl1.Cursor = Cursors.Hand
        btnscgl1.FlatAppearance.BorderColor = Color.DarkCyan
        btnscgl1.FlatAppearance.BorderSize = 0
        btnscgl1.FlatAppearance.MouseDownBackColor = Color.DimGray
        btnscgl1.FlatAppearance.MouseOverBackColor = Color.DarkGray
        btnscgl1.FlatStyle = FlatStyle.System
        btnscgl1.Font = New Font("微软雅黑", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        btnscgl1.ImageAlign = ContentAlignment.MiddleLeft
        btnscgl1.Location = New Point(349, 59)
        btnscgl1.Margin = New Padding(0)
        btnscgl1.Name = "btnscgl1"
        btnscgl1.Padding = New Padding(10, 0, 6, 0)
        btnscgl1.Size = New Size(120, 57)
        btnscgl1.TabIndex = 2
        btnscgl1.Text = "生产管理▼"
        btnscgl1.UseVisualStyleBackColor = False
        btnckgl1.AutoSize = True
        btnckgl1.BackColor = Color.Gainsboro
        btnckgl1.BackgroundImageLayout = ImageLayout.Stretch
        btnckgl1.Cursor = Cursors.Hand
        btnckgl1.FlatAppearance.BorderColor = Color.DarkCyan
        btnckgl1.FlatAppearance.BorderSize = 0
        btnckgl1.FlatAppearance.MouseDownBackColor = Color.DimGray
        btnckgl1.FlatAppearance.MouseOverBackColor = Color.DarkGray
        btnckgl1.FlatStyle = FlatStyle.System
        btnckgl1.Font = New Font("微软雅黑", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        btnckgl1.ImageAlign = ContentAlignment.MiddleLeft
        btnckgl1.Location = New Point(492, 59)
        btnckgl1.Margin = New Padding(0)
        btnckgl1.Name = "btnckgl1"
        btnckgl1.Padding = New Padding(10, 0, 6, 0)
        btnckgl1.Size = New Size(120, 57)
        btnckgl1.TabIndex = 3
        btnckgl1.Text = "仓库管理▼"
        btnckgl1.UseVisualStyleBackColor = False
        btnxsyw1.AutoSize = True
        btnxsyw1.BackColor = Color.Gainsboro
        btnxsyw1.BackgroundImageLayout = ImageLayout.Stretch
        btnxsyw1.Cursor = Cursors.Hand
        btnxsyw1.FlatAppearance.BorderColor = Color.DarkCyan
        btnxsyw1.FlatAppearance.BorderSize = 0
        btnxsyw1.FlatAppearance.MouseDownBackColor = Color.DimGray
        btnxsyw1.FlatAppearance.MouseOverBackColor = Color.DarkGray
        btnxsyw1.FlatStyle = FlatStyle.System
        btnxsyw1.Font = New Font("微软雅黑", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        btnxsyw1.ImageAlign = ContentAlignment.MiddleLeft
        btnxsyw1.Location = New Point(206, 59)
        btnxsyw1.Margin = New Padding(0)
        btnxsyw1.Name = "btnxsyw1"
        btnxsyw1.Padding = New Padding(10, 0, 6, 0)
        btnxsyw1.Size = New Size(120, 57)
        btnxsyw1.TabIndex = 1
        btnxsyw1.Text = "销售业务▼"
        btnxsyw1.UseVisualStyleBackColor = False
        btnyggz1.AutoSize = True
        btnyggz1.BackColor = Color.Gainsboro
        btnyggz1.BackgroundImageLayout = ImageLayout.Stretch
        btnyggz1.Cursor = Cursors.Hand
        btnyggz1.FlatAppearance.BorderColor = Color.DarkCyan
        btnyggz1.FlatAppearance.BorderSize = 0
        btnyggz1.FlatAppearance.MouseDownBackColor = Color.DimGray
        btnyggz1.FlatAppearance.MouseOverBackColor = Color.DarkGray
        btnyggz1.FlatStyle = FlatStyle.System
        btnyggz1.Font = New Font("微软雅黑", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        btnyggz1.ImageAlign = ContentAlignment.MiddleLeft
        btnyggz1.Location = New Point(349, 131)
        btnyggz1.Margin = New Padding(0)
        btnyggz1.Name = "btnyggz1"
        btnyggz1.Padding = New Padding(10, 0, 6, 0)
        btnyggz1.Size = New Size(120, 57)
        btnyggz1.TabIndex = 6
        btnyggz1.Text = "员工工资▼"
        btnyggz1.UseVisualStyleBackColor = False
        ContextMenuStrip_cgyw.Name = "ContextMenuStrip1"
        ContextMenuStrip_cgyw.Size = New Size(61, 4)
        Panbtn_base.BackColor = Color.Transparent
        Panbtn_base.Controls.Add(lkbclzdzzs1)
        Panbtn_base.Controls.Add(lkbbb1)
        Panbtn_base.Controls.Add(lkbcpxshz1)
        Panbtn_base.Controls.Add(lkbcpcghz1)
        Panbtn_base.Controls.Add(lkbkcrbdb1)
        Panbtn_base.Controls.Add(lkbcpkchzb1)
        Panbtn_base.Controls.Add(lkbkcbj1)
        Panbtn_base.Controls.Add(lkbcpbzz1)
        Panbtn_base.Controls.Add(lkbzzcb1)
        Panbtn_base.Controls.Add(lkbkccx1)
        Panbtn_base.Controls.Add(Label18)
        Panbtn_base.Controls.Add(lkbcpcx1)
        Panbtn_base.Controls.Add(Label22)
        Panbtn_base.Controls.Add(Label23)
        Panbtn_base.Controls.Add(lkbckxx1)
        Panbtn_base.Controls.Add(lkbscgx1)
        Panbtn_base.Controls.Add(lkbzzgx1)
        Panbtn_base.Controls.Add(lkbgyszl1)
        Panbtn_base.Controls.Add(lkbcpzl1)
        Panbtn_base.Controls.Add(lkbkhzl1)
        Panbtn_base.Controls.Add(btnzzyl1)
        Panbtn_base.Controls.Add(btncwjs1)
        Panbtn_base.Controls.Add(btnjcsjwh1)
        Panbtn_base.Controls.Add(btncgyw1)
        Panbtn_base.Controls.Add(btnscgl1)
        Panbtn_base.Controls.Add(btnckgl1)
        Panbtn_base.Controls.Add(btnyggz1)
        Panbtn_base.Controls.Add(btnxsyw1)
        Panbtn_base.Location = New Point(192, 191)
        Panbtn_base.Margin = New Padding(2)
        Panbtn_base.Name = "Panbtn_base"
        Panbtn_base.Size = New Size(723, 598)
        Panbtn_base.TabIndex = 48
        Panbtn_base.Visible = False
        lkbclzdzzs1.AutoSize = True
        lkbclzdzzs1.Location = New Point(403, 397)
        lkbclzdzzs1.Margin = New Padding(2, 0, 2, 0)
        lkbclzdzzs1.Name = "lkbclzdzzs1"
        lkbclzdzzs1.Size = New Size(149, 12)
        lkbclzdzzs1.TabIndex = 108
        lkbclzdzzs1.TabStop = True
        lkbclzdzzs1.Text = "计算材料库存最多可组装数"
        lkbbb1.AutoSize = True
        lkbbb1.Location = New Point(290, 430)
        lkbbb1.Margin = New Padding(2, 0, 2, 0)
        lkbbb1.Name = "lkbbb1"
        lkbbb1.Size = New Size(65, 12)
        lkbbb1.TabIndex = 65
        lkbbb1.TabStop = True
        lkbbb1.Text = "所有报表▼"
        lkbcpxshz1.AutoSize = True
        lkbcpxshz1.Location = New Point(180, 430)
        lkbcpxshz1.Margin = New Padding(2, 0, 2, 0)
        lkbcpxshz1.Name = "lkbcpxshz1"
        lkbcpxshz1.Size = New Size(77, 12)
        lkbcpxshz1.TabIndex = 64
        lkbcpxshz1.TabStop = True
        lkbcpxshz1.Text = "产品销售汇总"
        lkbcpcghz1.AutoSize = True
        lkbcpcghz1.Location = New Point(76, 430)
        lkbcpcghz1.Margin = New Padding(2, 0, 2, 0)
        lkbcpcghz1.Name = "lkbcpcghz1"
        lkbcpcghz1.Size = New Size(77, 12)
        lkbcpcghz1.TabIndex = 63
        lkbcpcghz1.TabStop = True
        lkbcpcghz1.Text = "产品采购汇总"
        lkbkcrbdb1.AutoSize = True
        lkbkcrbdb1.Location = New Point(290, 397)
        lkbkcrbdb1.Margin = New Padding(2, 0, 2, 0)
        lkbkcrbdb1.Name = "lkbkcrbdb1"
        lkbkcrbdb1.Size = New Size(77, 12)
        lkbkcrbdb1.TabIndex = 61
        lkbkcrbdb1.TabStop = True
        lkbkcrbdb1.Text = "库存日变动表"
        lkbcpkchzb1.AutoSize = True
        lkbcpkchzb1.Location = New Point(180, 397)
        lkbcpkchzb1.Margin = New Padding(2, 0, 2, 0)
        lkbcpkchzb1.Name = "lkbcpkchzb1"
        lkbcpkchzb1.Size = New Size(89, 12)
        lkbcpkchzb1.TabIndex = 60
        lkbcpkchzb1.TabStop = True
        lkbcpkchzb1.Text = "产品库存汇总表"
        lkbkcbj1.AutoSize = True
        lkbkcbj1.Location = New Point(76, 397)
        lkbkcbj1.Margin = New Padding(2, 0, 2, 0)
        lkbkcbj1.Name = "lkbkcbj1"
        lkbkcbj1.Size = New Size(53, 12)
        lkbkcbj1.TabIndex = 59
        lkbkcbj1.TabStop = True
        lkbkcbj1.Text = "库存报警"
        lkbcpbzz1.AutoSize = True
        lkbcpbzz1.Location = New Point(403, 364)
        lkbcpbzz1.Margin = New Padding(2, 0, 2, 0)
        lkbcpbzz1.Name = "lkbcpbzz1"
        lkbcpbzz1.Size = New Size(113, 12)
        lkbcpbzz1.TabIndex = 58
        lkbcpbzz1.TabStop = True
        lkbcpbzz1.Text = "产品被组装使用情况"
        lkbzzcb1.AutoSize = True
        lkbzzcb1.Location = New Point(290, 364)
        lkbzzcb1.Margin = New Padding(2, 0, 2, 0)
        lkbzzcb1.Name = "lkbzzcb1"
        lkbzzcb1.Size = New Size(53, 12)
        lkbzzcb1.TabIndex = 57
        lkbzzcb1.TabStop = True
        lkbzzcb1.Text = "组装成本"
        lkbkccx1.AutoSize = True
        lkbkccx1.Location = New Point(180, 364)
        lkbkccx1.Margin = New Padding(2, 0, 2, 0)
        lkbkccx1.Name = "lkbkccx1"
        lkbkccx1.Size = New Size(53, 12)
        lkbkccx1.TabIndex = 56
        lkbkccx1.TabStop = True
        lkbkccx1.Text = "库存查询"
        Label18.AutoSize = True
        Label18.Font = New Font("黑体", 10.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        Label18.Location = New Point(40, 334)
        Label18.Margin = New Padding(2, 0, 2, 0)
        Label18.Name = "Label18"
        Label18.Size = New Size(35, 14)
        Label18.TabIndex = 55
        Label18.Text = "报表"
        lkbcpcx1.AutoSize = True
        lkbcpcx1.Location = New Point(76, 364)
        lkbcpcx1.Margin = New Padding(2, 0, 2, 0)
        lkbcpcx1.Name = "lkbcpcx1"
        lkbcpcx1.Size = New Size(53, 12)
        lkbcpcx1.TabIndex = 53
        lkbcpcx1.TabStop = True
        lkbcpcx1.Text = "产品查询"
        Label22.AutoSize = True
        Label22.Font = New Font("黑体", 10.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        Label22.Location = New Point(40, 28)
        Label22.Margin = New Padding(2, 0, 2, 0)
        Label22.Name = "Label22"
        Label22.Size = New Size(63, 14)
        Label22.TabIndex = 52
        Label22.Text = "常用业务"
        Label23.AutoSize = True
        Label23.Font = New Font("黑体", 10.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        Label23.Location = New Point(40, 229)
        Label23.Margin = New Padding(2, 0, 2, 0)
        Label23.Name = "Label23"
        Label23.Size = New Size(91, 14)
        Label23.TabIndex = 51
        Label23.Text = "定义基础资料"
        lkbckxx1.AutoSize = True
        lkbckxx1.Location = New Point(290, 262)
        lkbckxx1.Margin = New Padding(2, 0, 2, 0)
        lkbckxx1.Name = "lkbckxx1"
        lkbckxx1.Size = New Size(53, 12)
        lkbckxx1.TabIndex = 37
        lkbckxx1.TabStop = True
        lkbckxx1.Text = "仓库信息"
        lkbscgx1.AutoSize = True
        lkbscgx1.Location = New Point(290, 290)
        lkbscgx1.Margin = New Padding(2, 0, 2, 0)
        lkbscgx1.Name = "lkbscgx1"
        lkbscgx1.Size = New Size(53, 12)
        lkbscgx1.TabIndex = 36
        lkbscgx1.TabStop = True
        lkbscgx1.Text = "生产工序"
        lkbzzgx1.AutoSize = True
        lkbzzgx1.Location = New Point(76, 290)
        lkbzzgx1.Margin = New Padding(2, 0, 2, 0)
        lkbzzgx1.Name = "lkbzzgx1"
        lkbzzgx1.Size = New Size(53, 12)
        lkbzzgx1.TabIndex = 35
        lkbzzgx1.TabStop = True
        lkbzzgx1.Text = "组装关系"
        lkbgyszl1.AutoSize = True
        lkbgyszl1.Location = New Point(180, 290)
        lkbgyszl1.Margin = New Padding(2, 0, 2, 0)
        lkbgyszl1.Name = "lkbgyszl1"
        lkbgyszl1.Size = New Size(65, 12)
        lkbgyszl1.TabIndex = 34
        lkbgyszl1.TabStop = True
        lkbgyszl1.Text = "供应商资料"
        lkbcpzl1.AutoSize = True
        lkbcpzl1.Location = New Point(76, 262)
        lkbcpzl1.Margin = New Padding(2, 0, 2, 0)
        lkbcpzl1.Name = "lkbcpzl1"
        lkbcpzl1.Size = New Size(53, 12)
        lkbcpzl1.TabIndex = 33
        lkbcpzl1.TabStop = True
        lkbcpzl1.Text = "产品资料"
        lkbkhzl1.AutoSize = True
        lkbkhzl1.Location = New Point(180, 262)
        lkbkhzl1.Margin = New Padding(2, 0, 2, 0)
        lkbkhzl1.Name = "lkbkhzl1"
        lkbkhzl1.Size = New Size(53, 12)
        lkbkhzl1.TabIndex = 32
        lkbkhzl1.TabStop = True
        lkbkhzl1.Text = "客户资料"
        btnzzyl1.AutoSize = True
        btnzzyl1.BackColor = Color.Gainsboro
        btnzzyl1.BackgroundImageLayout = ImageLayout.Stretch
        btnzzyl1.Cursor = Cursors.Hand
        btnzzyl1.FlatAppearance.BorderColor = Color.DarkCyan
        btnzzyl1.FlatAppearance.BorderSize = 0
        btnzzyl1.FlatAppearance.MouseDownBackColor = Color.DimGray
        btnzzyl1.FlatAppearance.MouseOverBackColor = Color.DarkGray
        btnzzyl1.FlatStyle = FlatStyle.System
        btnzzyl1.Font = New Font("微软雅黑", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        btnzzyl1.ImageAlign = ContentAlignment.MiddleLeft
        btnzzyl1.Location = New Point(492, 131)
        btnzzyl1.Margin = New Padding(0)
        btnzzyl1.Name = "btnzzyl1"
        btnzzyl1.Padding = New Padding(10, 0, 6, 0)
        btnzzyl1.Size = New Size(120, 57)
        btnzzyl1.TabIndex = 7
        btnzzyl1.Text = "组装核算"
        btnzzyl1.UseVisualStyleBackColor = False
        btncwjs1.AutoSize = True
        btncwjs1.BackColor = Color.Gainsboro
        btncwjs1.BackgroundImageLayout = ImageLayout.Stretch
        btncwjs1.Cursor = Cursors.Hand
        btncwjs1.FlatAppearance.BorderColor = Color.DarkCyan
        btncwjs1.FlatAppearance.BorderSize = 0
        btncwjs1.FlatAppearance.MouseDownBackColor = Color.DimGray
        btncwjs1.FlatAppearance.MouseOverBackColor = Color.DarkGray
        btncwjs1.FlatStyle = FlatStyle.System
        btncwjs1.Font = New Font("微软雅黑", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        btncwjs1.ImageAlign = ContentAlignment.MiddleLeft
        btncwjs1.Location = New Point(206, 131)
        btncwjs1.Margin = New Padding(0)
        btncwjs1.Name = "btncwjs1"
        btncwjs1.Padding = New Padding(10, 0, 6, 0)
        btncwjs1.Size = New Size(120, 57)
        btncwjs1.TabIndex = 5
        btncwjs1.Text = "财务结算▼"
        btncwjs1.UseVisualStyleBackColor = False
        btnjcsjwh1.AutoSize = True
        btnjcsjwh1.BackColor = Color.Gainsboro
        btnjcsjwh1.BackgroundImageLayout = ImageLayout.Stretch
        btnjcsjwh1.Cursor = Cursors.Hand
        btnjcsjwh1.FlatAppearance.BorderColor = Color.DarkCyan
        btnjcsjwh1.FlatAppearance.BorderSize = 0
        btnjcsjwh1.FlatAppearance.MouseDownBackColor = Color.DimGray
        btnjcsjwh1.FlatAppearance.MouseOverBackColor = Color.DarkGray
        btnjcsjwh1.FlatStyle = FlatStyle.System
        btnjcsjwh1.Font = New Font("微软雅黑", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        btnjcsjwh1.ImageAlign = ContentAlignment.MiddleLeft
        btnjcsjwh1.Location = New Point(62, 131)
        btnjcsjwh1.Margin = New Padding(0)
        btnjcsjwh1.Name = "btnjcsjwh1"
        btnjcsjwh1.Padding = New Padding(10, 0, 6, 0)
        btnjcsjwh1.Size = New Size(120, 57)
        btnjcsjwh1.TabIndex = 4
        btnjcsjwh1.Text = "基础数据▼"
        btnjcsjwh1.UseVisualStyleBackColor = False
        ContextMenuStrip_scgl.Name = "ContextMenuStrip1"
        ContextMenuStrip_scgl.Size = New Size(61, 4)
        ContextMenuStrip_ckgl.Name = "ContextMenuStrip1"
        ContextMenuStrip_ckgl.Size = New Size(61, 4)
        ContextMenuStrip_xsyw.Name = "ContextMenuStrip1"
        ContextMenuStrip_xsyw.Size = New Size(61, 4)
        ContextMenuStrip_jjgz.Name = "ContextMenuStrip1"
        ContextMenuStrip_jjgz.Size = New Size(61, 4)
        ContextMenuStrip_jcsjwh.Name = "ContextMenuStrip1"
        ContextMenuStrip_jcsjwh.Size = New Size(61, 4)
        ContextMenuStrip_cxbb.Name = "ContextMenuStrip1"
        ContextMenuStrip_cxbb.Size = New Size(61, 4)
        ContextMenuStrip_sys.Name = "ContextMenuStrip1"
        ContextMenuStrip_sys.Size = New Size(61, 4)
        TimerAutoBak.Enabled = True
        TimerAutoBak.Interval = 60000
        TimerSoft_update.Interval = 1000
        Panbtn_cgyw.BackColor = Color.Transparent
        Panbtn_cgyw.Controls.Add(Panel33)
        Panbtn_cgyw.Controls.Add(Panel32)
        Panbtn_cgyw.Location = New Point(209, 179)
        Panbtn_cgyw.Margin = New Padding(2)
        Panbtn_cgyw.Name = "Panbtn_cgyw"
        Panbtn_cgyw.Padding = New Padding(15, 16, 0, 0)
        Panbtn_cgyw.Size = New Size(995, 598)
        Panbtn_cgyw.TabIndex = 50
        Panbtn_cgyw.Visible = False
        Panel33.Controls.Add(llbzzyl2)
        Panel33.Controls.Add(llbgysjs2)
        Panel33.Controls.Add(lkbxyfb2)
        Panel33.Controls.Add(lkbywdjbz2)
        Panel33.Controls.Add(lkbclzdzzs2)
        Panel33.Controls.Add(lkbbb2)
        Panel33.Controls.Add(lkbcpcgmx2)
        Panel33.Controls.Add(lkbcpcghz2)
        Panel33.Controls.Add(lkbgysghhz2)
        Panel33.Controls.Add(lkbgysyfzb2)
        Panel33.Controls.Add(lkbkcrbdb2)
        Panel33.Controls.Add(lkbcpkchzb2)
        Panel33.Controls.Add(lkbkcbj2)
        Panel33.Controls.Add(lkbcpbzz2)
        Panel33.Controls.Add(lkbzzcb2)
        Panel33.Controls.Add(lkbkccx2)
        Panel33.Controls.Add(Label5)
        Panel33.Controls.Add(lkbcpcx2)
        Panel33.Controls.Add(Label6)
        Panel33.Controls.Add(Label24)
        Panel33.Controls.Add(lkbckxx2)
        Panel33.Controls.Add(lkbdjzt2)
        Panel33.Controls.Add(lkbzzgx2)
        Panel33.Controls.Add(lkbgyslb2)
        Panel33.Controls.Add(lkbcpzl2)
        Panel33.Controls.Add(lkbgyszl2)
        Panel33.Dock = DockStyle.Top
        Panel33.Location = New Point(15, 324)
        Panel33.Margin = New Padding(2)
        Panel33.Name = "Panel33"
        Panel33.Size = New Size(980, 249)
        Panel33.TabIndex = 127
        llbzzyl2.AutoSize = True
        llbzzyl2.Location = New Point(142, 39)
        llbzzyl2.Margin = New Padding(2, 0, 2, 0)
        llbzzyl2.Name = "llbzzyl2"
        llbzzyl2.Size = New Size(53, 12)
        llbzzyl2.TabIndex = 124
        llbzzyl2.TabStop = True
        llbzzyl2.Text = "组装核算"
        llbgysjs2.AutoSize = True
        llbgysjs2.Location = New Point(38, 39)
        llbgysjs2.Margin = New Padding(2, 0, 2, 0)
        llbgysjs2.Name = "llbgysjs2"
        llbgysjs2.Size = New Size(65, 12)
        llbgysjs2.TabIndex = 123
        llbgysjs2.TabStop = True
        llbgysjs2.Text = "供应商结算"
        lkbxyfb2.AutoSize = True
        lkbxyfb2.Location = New Point(365, 97)
        lkbxyfb2.Margin = New Padding(2, 0, 2, 0)
        lkbxyfb2.Name = "lkbxyfb2"
        lkbxyfb2.Size = New Size(53, 12)
        lkbxyfb2.TabIndex = 113
        lkbxyfb2.TabStop = True
        lkbxyfb2.Text = "协议范本"
        lkbywdjbz2.AutoSize = True
    End Sub
End Class
