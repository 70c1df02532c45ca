Partial Class Frmmain
    Inherits System.Windows.Forms.Form

    Friend WithEvents 查询报表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 综合报表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 采购报表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 商品采购汇总表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 商品采购明细表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 供应商供货汇总表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 供应商供货明细表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 销售报表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 产品销售汇总表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 产品销售明细表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 客户销售汇总表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 客户销售明细表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 库存报表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 库存查询ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 库存报警ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 商品库存汇总表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 商品库存明细表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 财务报表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 客户往来明细帐ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 供应商应付帐簿ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 供应商往来明细帐ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 清除所有表格的格式设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除记忆的客户单价ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除记忆的供应商单价ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除单据ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 系统重建ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 清空所有数据ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem48 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 导入旧版软件里的数据ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 系统ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 更换操作员ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 打印设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 系统设置ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 结帐ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 期初建帐ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 录入商品的期初库存成本单价ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 录入客户的期初应收款ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 录入供应商的期初应付款ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 结束期初ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
