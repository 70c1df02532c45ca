Partial Class Frmmain
    Inherits System.Windows.Forms.Form

    Friend WithEvents 收款单查询ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 付款单查询ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 库存日变动表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 产品被组装使用情况ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 产品查询ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem53 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 计件工资ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 工资结算项目ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 增加工资的项目ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 减少工资的项目ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 工资单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 录入工资单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 查询工资单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 公司信息ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 员工信息与权限ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 产品需求量变动表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 外加工报表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 客户应收帐簿ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 外加工产品统计表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 外加工产品明细表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 委托外加工单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 工序单价表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 计件工资ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 录入计件工资ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 查询计件工资ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 员工工资统计ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 业务进度表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btncgyw1 As System.Windows.Forms.Button
    Friend WithEvents btnscgl1 As System.Windows.Forms.Button
    Friend WithEvents btnckgl1 As System.Windows.Forms.Button
    Friend WithEvents btnxsyw1 As System.Windows.Forms.Button
    Friend WithEvents btnyggz1 As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip_cgyw As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Panbtn_base As System.Windows.Forms.Panel
    Friend WithEvents ContextMenuStrip_scgl As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip_ckgl As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip_xsyw As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip_jjgz As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip_jcsjwh As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip_cxbb As System.Windows.Forms.ContextMenuStrip
End Class
