Partial Class Frmmain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Me.产品辅助信息ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.产品类别ToolStripMenuItem, Me.ToolStripMenuItem9, Me.单位ToolStripMenuItem, Me.产品产地ToolStripMenuItem, Me.产品品牌ToolStripMenuItem, Me.货架号ToolStripMenuItem, Me.产品状态ToolStripMenuItem, Me.产品材质ToolStripMenuItem, Me.生产工艺ToolStripMenuItem, Me.其它属性ToolStripMenuItem, Me.质检类别ToolStripMenuItem, Me.ToolStripMenuItem11, Me.生产工序ToolStripMenuItem, Me.设置生产工序所需的产品清单ToolStripMenuItem})
        Me.产品辅助信息ToolStripMenuItem.Name = "产品辅助信息ToolStripMenuItem"
        Me.产品辅助信息ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.产品辅助信息ToolStripMenuItem.Text = "产品辅助信息"
        '
        '产品类别ToolStripMenuItem
        '
        Me.产品类别ToolStripMenuItem.Name = "产品类别ToolStripMenuItem"
        Me.产品类别ToolStripMenuItem.Size = New System.Drawing.Size(273, 24)
        Me.产品类别ToolStripMenuItem.Text = "产品类别"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(270, 6)
        '
        '单位ToolStripMenuItem
        '
        Me.单位ToolStripMenuItem.Name = "单位ToolStripMenuItem"
        Me.单位ToolStripMenuItem.Size = New System.Drawing.Size(273, 24)
        Me.单位ToolStripMenuItem.Text = "产品单位"
        '
        '产品产地ToolStripMenuItem
        '
        Me.产品产地ToolStripMenuItem.Name = "产品产地ToolStripMenuItem"
        Me.产品产地ToolStripMenuItem.Size = New System.Drawing.Size(273, 24)
        Me.产品产地ToolStripMenuItem.Text = "产品产地"
        '
        '产品品牌ToolStripMenuItem
        '
        Me.产品品牌ToolStripMenuItem.Name = "产品品牌ToolStripMenuItem"
        Me.产品品牌ToolStripMenuItem.Size = New System.Drawing.Size(273, 24)
        Me.产品品牌ToolStripMenuItem.Text = "产品品牌"
        '
        '货架号ToolStripMenuItem
        '
        Me.货架号ToolStripMenuItem.Name = "货架号ToolStripMenuItem"
        Me.货架号ToolStripMenuItem.Size = New System.Drawing.Size(273, 24)
        Me.货架号ToolStripMenuItem.Text = "货架号"
        '
        '产品状态ToolStripMenuItem
        '
        Me.产品状态ToolStripMenuItem.Name = "产品状态ToolStripMenuItem"
        Me.产品状态ToolStripMenuItem.Size = New System.Drawing.Size(273, 24)
        Me.产品状态ToolStripMenuItem.Text = "产品状态"
        '
        '产品材质ToolStripMenuItem
        '
        Me.产品材质ToolStripMenuItem.AutoSize = False
        Me.产品材质ToolStripMenuItem.Name = "产品材质ToolStripMenuItem"
        Me.产品材质ToolStripMenuItem.Size = New System.Drawing.Size(160, 30)
        Me.产品材质ToolStripMenuItem.Text = "产品材质"
        '
        '生产工艺ToolStripMenuItem
        '
        Me.生产工艺ToolStripMenuItem.Name = "生产工艺ToolStripMenuItem"
        Me.生产工艺ToolStripMenuItem.Size = New System.Drawing.Size(273, 24)
        Me.生产工艺ToolStripMenuItem.Text = "生产工艺"
        '
        '其它属性ToolStripMenuItem
        '
        Me.其它属性ToolStripMenuItem.Name = "其它属性ToolStripMenuItem"
        Me.其它属性ToolStripMenuItem.Size = New System.Drawing.Size(273, 24)
        Me.其它属性ToolStripMenuItem.Text = "其它属性"
        '
        '质检类别ToolStripMenuItem
        '
        Me.质检类别ToolStripMenuItem.Name = "质检类别ToolStripMenuItem"
        Me.质检类别ToolStripMenuItem.Size = New System.Drawing.Size(273, 24)
        Me.质检类别ToolStripMenuItem.Text = "质检类别"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(270, 6)
        '
        '生产工序ToolStripMenuItem
        '
        Me.生产工序ToolStripMenuItem.Name = "生产工序ToolStripMenuItem"
        Me.生产工序ToolStripMenuItem.Size = New System.Drawing.Size(273, 24)
        Me.生产工序ToolStripMenuItem.Text = "生产工序"
        '
        '设置生产工序所需的产品清单ToolStripMenuItem
        '
        Me.设置生产工序所需的产品清单ToolStripMenuItem.Name = "设置生产工序所需的产品清单ToolStripMenuItem"
        Me.设置生产工序所需的产品清单ToolStripMenuItem.Size = New System.Drawing.Size(273, 24)
        Me.设置生产工序所需的产品清单ToolStripMenuItem.Text = "设置生产工序所属的产品清单"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(240, 6)
        '
        '客户信息ToolStripMenuItem
        '
        Me.客户信息ToolStripMenuItem.Name = "客户信息ToolStripMenuItem"
        Me.客户信息ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.客户信息ToolStripMenuItem.Text = "客户信息"
        '
        '供应商信息ToolStripMenuItem
        '
        Me.供应商信息ToolStripMenuItem.Name = "供应商信息ToolStripMenuItem"
        Me.供应商信息ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.供应商信息ToolStripMenuItem.Text = "供应商信息"
        '
        '往来单位辅助信息ToolStripMenuItem
        '
        Me.往来单位辅助信息ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.客户类别ToolStripMenuItem, Me.客户片区ToolStripMenuItem, Me.供应商类别ToolStripMenuItem, Me.ToolStripMenuItem8, Me.信用等级ToolStripMenuItem, Me.经营范围ToolStripMenuItem, Me.货款结算方式ToolStripMenuItem, Me.发货方式ToolStripMenuItem})
        Me.往来单位辅助信息ToolStripMenuItem.Name = "往来单位辅助信息ToolStripMenuItem"
        Me.往来单位辅助信息ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.往来单位辅助信息ToolStripMenuItem.Text = "客户、供应商的辅助信息"
        '
        '客户类别ToolStripMenuItem
        '
        Me.客户类别ToolStripMenuItem.Name = "客户类别ToolStripMenuItem"
        Me.客户类别ToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.客户类别ToolStripMenuItem.Text = "客户类别"
        '
        '客户片区ToolStripMenuItem
        '
        Me.客户片区ToolStripMenuItem.Name = "客户片区ToolStripMenuItem"
        Me.客户片区ToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.客户片区ToolStripMenuItem.Text = "客户片区"
        '
        '供应商类别ToolStripMenuItem
        '
        Me.供应商类别ToolStripMenuItem.Name = "供应商类别ToolStripMenuItem"
        Me.供应商类别ToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.供应商类别ToolStripMenuItem.Text = "供应商类别"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(165, 6)
        '
        '信用等级ToolStripMenuItem
        '
        Me.信用等级ToolStripMenuItem.Name = "信用等级ToolStripMenuItem"
        Me.信用等级ToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.信用等级ToolStripMenuItem.Text = "信用等级"
        '
        '经营范围ToolStripMenuItem
        '
        Me.经营范围ToolStripMenuItem.Name = "经营范围ToolStripMenuItem"
        Me.经营范围ToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.经营范围ToolStripMenuItem.Text = "经营范围"
        '
        '货款结算方式ToolStripMenuItem
        '
        Me.货款结算方式ToolStripMenuItem.Name = "货款结算方式ToolStripMenuItem"
        Me.货款结算方式ToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.货款结算方式ToolStripMenuItem.Text = "货款结算方式"
        '
        '发货方式ToolStripMenuItem
        '
        Me.发货方式ToolStripMenuItem.Name = "发货方式ToolStripMenuItem"
        Me.发货方式ToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.发货方式ToolStripMenuItem.Text = "发货方式"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(240, 6)
        '
        '仓库信息ToolStripMenuItem
        '
        Me.仓库信息ToolStripMenuItem.Name = "仓库信息ToolStripMenuItem"
        Me.仓库信息ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.仓库信息ToolStripMenuItem.Text = "仓库信息"
        '
        '结算方式ToolStripMenuItem
        '
        Me.结算方式ToolStripMenuItem.Name = "结算方式ToolStripMenuItem"
        Me.结算方式ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.结算方式ToolStripMenuItem.Text = "结算方式"
        '
        '协议范本ToolStripMenuItem
        '
        Me.协议范本ToolStripMenuItem.Name = "协议范本ToolStripMenuItem"
        Me.协议范本ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.协议范本ToolStripMenuItem.Text = "协议范本"
        '
        '单据状态ToolStripMenuItem
        '
        Me.单据状态ToolStripMenuItem.Name = "单据状态ToolStripMenuItem"
        Me.单据状态ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.单据状态ToolStripMenuItem.Text = "单据状态"
        '
        '业务单据的备注ToolStripMenuItem
        '
        Me.业务单据的备注ToolStripMenuItem.Name = "业务单据的备注ToolStripMenuItem"
        Me.业务单据的备注ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.业务单据的备注ToolStripMenuItem.Text = "业务单据的备注"
        '
        '其它出库业务类型ToolStripMenuItem
        '
        Me.其它出库业务类型ToolStripMenuItem.Name = "其它出库业务类型ToolStripMenuItem"
        Me.其它出库业务类型ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.其它出库业务类型ToolStripMenuItem.Text = "其它出库业务类型"
        '
        '其它入库业务类型ToolStripMenuItem
        '
        Me.其它入库业务类型ToolStripMenuItem.Name = "其它入库业务类型ToolStripMenuItem"
        Me.其它入库业务类型ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.其它入库业务类型ToolStripMenuItem.Text = "其它入库业务类型"
        '
        '销售业务类型ToolStripMenuItem
        '
        Me.销售业务类型ToolStripMenuItem.Name = "销售业务类型ToolStripMenuItem"
        Me.销售业务类型ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.销售业务类型ToolStripMenuItem.Text = "销售业务类型"
        '
        '采购业务类型ToolStripMenuItem
        '
        Me.采购业务类型ToolStripMenuItem.Name = "采购业务类型ToolStripMenuItem"
        Me.采购业务类型ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.采购业务类型ToolStripMenuItem.Text = "采购业务类型"
        '
        '物流公司ToolStripMenuItem
        '
        Me.物流公司ToolStripMenuItem.Name = "物流公司ToolStripMenuItem"
        Me.物流公司ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.物流公司ToolStripMenuItem.Text = "物流公司"
        '
        '发票类型ToolStripMenuItem
        '
        Me.发票类型ToolStripMenuItem.Name = "发票类型ToolStripMenuItem"
        Me.发票类型ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.发票类型ToolStripMenuItem.Text = "发票类型"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(240, 6)
        '
        '收入类别ToolStripMenuItem
        '
        Me.收入类别ToolStripMenuItem.Name = "收入类别ToolStripMenuItem"
        Me.收入类别ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.收入类别ToolStripMenuItem.Text = "收入类别"
        '
        '费用类别ToolStripMenuItem
        '
        Me.费用类别ToolStripMenuItem.Name = "费用类别ToolStripMenuItem"
        Me.费用类别ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.费用类别ToolStripMenuItem.Text = "费用类别"
        '
        '采购业务ToolStripMenuItem
        '
        Me.采购业务ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.采购询价ToolStripMenuItem, Me.采购合同ToolStripMenuItem, Me.采购订单ToolStripMenuItem, Me.采购到货ToolStripMenuItem, Me.采购验收ToolStripMenuItem, Me.ToolStripMenuItem12, Me.采购入库ToolStripMenuItem})
        Me.采购业务ToolStripMenuItem.Name = "采购业务ToolStripMenuItem"
        Me.采购业务ToolStripMenuItem.Size = New System.Drawing.Size(81, 24)
        Me.采购业务ToolStripMenuItem.Text = "采购业务"
        '
        '采购询价ToolStripMenuItem
        '
        Me.采购询价ToolStripMenuItem.Name = "采购询价ToolStripMenuItem"
        Me.采购询价ToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.采购询价ToolStripMenuItem.Text = "采购询价"
        '
        '采购合同ToolStripMenuItem
        '
        Me.采购合同ToolStripMenuItem.Name = "采购合同ToolStripMenuItem"
        Me.采购合同ToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.采购合同ToolStripMenuItem.Text = "采购合同"
        '
        '采购订单ToolStripMenuItem
        '
        Me.采购订单ToolStripMenuItem.Name = "采购订单ToolStripMenuItem"
        Me.采购订单ToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.采购订单ToolStripMenuItem.Text = "采购订单"
        '
        '采购到货ToolStripMenuItem
        '
        Me.采购到货ToolStripMenuItem.Name = "采购到货ToolStripMenuItem"
        Me.采购到货ToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.采购到货ToolStripMenuItem.Text = "采购到货"
        '
        '采购验收ToolStripMenuItem
        '
        Me.采购验收ToolStripMenuItem.Name = "采购验收ToolStripMenuItem"
        Me.采购验收ToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.采购验收ToolStripMenuItem.Text = "采购验收"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(171, 6)
        '
        '采购入库ToolStripMenuItem
        '
        Me.采购入库ToolStripMenuItem.Name = "采购入库ToolStripMenuItem"
        Me.采购入库ToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.采购入库ToolStripMenuItem.Text = "采购入库\退货"
        '
        '销售业务ToolStripMenuItem
        '
        Me.销售业务ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.销售报价ToolStripMenuItem, Me.销售合同ToolStripMenuItem, Me.销售订单ToolStripMenuItem, Me.ToolStripMenuItem7, Me.销售出库ToolStripMenuItem})
        Me.销售业务ToolStripMenuItem.Name = "销售业务ToolStripMenuItem"
        Me.销售业务ToolStripMenuItem.Size = New System.Drawing.Size(81, 24)
        Me.销售业务ToolStripMenuItem.Text = "销售业务"
        '
        '销售报价ToolStripMenuItem
        '
        Me.销售报价ToolStripMenuItem.Name = "销售报价ToolStripMenuItem"
        Me.销售报价ToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.销售报价ToolStripMenuItem.Text = "销售报价"
        '
        '销售合同ToolStripMenuItem
        '
        Me.销售合同ToolStripMenuItem.Name = "销售合同ToolStripMenuItem"
        Me.销售合同ToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.销售合同ToolStripMenuItem.Text = "销售合同"
        '
        '销售订单ToolStripMenuItem
        '
        Me.销售订单ToolStripMenuItem.Name = "销售订单ToolStripMenuItem"
        Me.销售订单ToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.销售订单ToolStripMenuItem.Text = "销售订单"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(171, 6)
        '
        '销售出库ToolStripMenuItem
        '
        Me.销售出库ToolStripMenuItem.Name = "销售出库ToolStripMenuItem"
        Me.销售出库ToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.销售出库ToolStripMenuItem.Text = "销售出库\退货"
        '
        '生产管理ToolStripMenuItem
        '
        Me.生产管理ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.生产任务管理ToolStripMenuItem, Me.ToolStripMenuItem14, Me.产品生产流程表ToolStripMenuItem, Me.ToolStripMenuItem22, Me.工序物流管理ToolStripMenuItem})
        Me.生产管理ToolStripMenuItem.Name = "生产管理ToolStripMenuItem"
        Me.生产管理ToolStripMenuItem.Size = New System.Drawing.Size(81, 24)
        Me.生产管理ToolStripMenuItem.Text = "生产管理"
        '
        '生产任务管理ToolStripMenuItem
        '
        Me.生产任务管理ToolStripMenuItem.Name = "生产任务管理ToolStripMenuItem"
        Me.生产任务管理ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.生产任务管理ToolStripMenuItem.Text = "生产任务管理"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(240, 6)
        '
        '产品生产流程表ToolStripMenuItem
        '
        Me.产品生产流程表ToolStripMenuItem.Name = "产品生产流程表ToolStripMenuItem"
        Me.产品生产流程表ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.产品生产流程表ToolStripMenuItem.Text = "产品生产流程表"
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(240, 6)
        '
        '工序物流管理ToolStripMenuItem
        '
        Me.工序物流管理ToolStripMenuItem.Name = "工序物流管理ToolStripMenuItem"
        Me.工序物流管理ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.工序物流管理ToolStripMenuItem.Text = "车间工序的在线物料管理"
        '
        '仓库管理ToolStripMenuItem
        '
        Me.仓库管理ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.库存盘点ToolStripMenuItem, Me.库存转仓ToolStripMenuItem, Me.库存报损ToolStripMenuItem, Me.库存报废ToolStripMenuItem, Me.存货调价ToolStripMenuItem, Me.产品形态转换ToolStripMenuItem, Me.ToolStripMenuItem41, Me.领料出库ToolStripMenuItem, Me.ToolStripMenuItem1, Me.生产到货ToolStripMenuItem, Me.生产验收ToolStripMenuItem, Me.生产入库ToolStripMenuItem, Me.ToolStripMenuItem15, Me.其它出库ToolStripMenuItem, Me.其它入库ToolStripMenuItem, Me.ToolStripMenuItem10, Me.外加工ToolStripMenuItem, Me.ToolStripMenuItem52, Me.借取ToolStripMenuItem, Me.组装预览ToolStripMenuItem})
        Me.仓库管理ToolStripMenuItem.Name = "仓库管理ToolStripMenuItem"
        Me.仓库管理ToolStripMenuItem.Size = New System.Drawing.Size(81, 24)
        Me.仓库管理ToolStripMenuItem.Text = "仓库管理"
        '
        '库存盘点ToolStripMenuItem
        '
        Me.库存盘点ToolStripMenuItem.Name = "库存盘点ToolStripMenuItem"
        Me.库存盘点ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.库存盘点ToolStripMenuItem.Text = "库存盘点"
        '
        '库存转仓ToolStripMenuItem
        '
        Me.库存转仓ToolStripMenuItem.Name = "库存转仓ToolStripMenuItem"
        Me.库存转仓ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.库存转仓ToolStripMenuItem.Text = "库存转仓"
        '
        '库存报损ToolStripMenuItem
        '
        Me.库存报损ToolStripMenuItem.Name = "库存报损ToolStripMenuItem"
        Me.库存报损ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.库存报损ToolStripMenuItem.Text = "库存报损"
        '
        '库存报废ToolStripMenuItem
        '
        Me.库存报废ToolStripMenuItem.Name = "库存报废ToolStripMenuItem"
        Me.库存报废ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.库存报废ToolStripMenuItem.Text = "库存报废"
        '
        '存货调价ToolStripMenuItem
        '
        Me.存货调价ToolStripMenuItem.Name = "存货调价ToolStripMenuItem"
        Me.存货调价ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.存货调价ToolStripMenuItem.Text = "存货调价"
        '
        '产品形态转换ToolStripMenuItem
        '
        Me.产品形态转换ToolStripMenuItem.Name = "产品形态转换ToolStripMenuItem"
        Me.产品形态转换ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.产品形态转换ToolStripMenuItem.Text = "产品形态转换"
        '
        'ToolStripMenuItem41
        '
        Me.ToolStripMenuItem41.Name = "ToolStripMenuItem41"
        Me.ToolStripMenuItem41.Size = New System.Drawing.Size(210, 6)
        '
        '领料出库ToolStripMenuItem
        '
        Me.领料出库ToolStripMenuItem.Name = "领料出库ToolStripMenuItem"
        Me.领料出库ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.领料出库ToolStripMenuItem.Text = "领料出库\退货"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(210, 6)
        '
        '生产到货ToolStripMenuItem
        '
        Me.生产到货ToolStripMenuItem.Name = "生产到货ToolStripMenuItem"
        Me.生产到货ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.生产到货ToolStripMenuItem.Text = "生产到货"
        '
        '生产验收ToolStripMenuItem
        '
        Me.生产验收ToolStripMenuItem.Name = "生产验收ToolStripMenuItem"
        Me.生产验收ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.生产验收ToolStripMenuItem.Text = "生产验收"
        '
        '生产入库ToolStripMenuItem
        '
        Me.生产入库ToolStripMenuItem.Name = "生产入库ToolStripMenuItem"
        Me.生产入库ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.生产入库ToolStripMenuItem.Text = "生产入库\退货"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(210, 6)
        '
        '其它出库ToolStripMenuItem
        '
        Me.其它出库ToolStripMenuItem.Name = "其它出库ToolStripMenuItem"
        Me.其它出库ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.其它出库ToolStripMenuItem.Text = "其它出库"
        '
        '其它入库ToolStripMenuItem
        '
        Me.其它入库ToolStripMenuItem.Name = "其它入库ToolStripMenuItem"
        Me.其它入库ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.其它入库ToolStripMenuItem.Text = "其它入库"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(210, 6)
        '
        '外加工ToolStripMenuItem
        '
        Me.外加工ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.委托外加工单ToolStripMenuItem, Me.外加工出库ToolStripMenuItem, Me.ToolStripMenuItem19, Me.外加工到货ToolStripMenuItem, Me.外加工验收ToolStripMenuItem, Me.外加工入库ToolStripMenuItem})
        Me.外加工ToolStripMenuItem.Name = "外加工ToolStripMenuItem"
        Me.外加工ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.外加工ToolStripMenuItem.Text = "外加工"
        '
        '委托外加工单ToolStripMenuItem
        '
        Me.委托外加工单ToolStripMenuItem.Name = "委托外加工单ToolStripMenuItem"
        Me.委托外加工单ToolStripMenuItem.Size = New System.Drawing.Size(189, 24)
        Me.委托外加工单ToolStripMenuItem.Text = "委托外加工单"
        '
        '外加工出库ToolStripMenuItem
        '
        Me.外加工出库ToolStripMenuItem.Name = "外加工出库ToolStripMenuItem"
        Me.外加工出库ToolStripMenuItem.Size = New System.Drawing.Size(189, 24)
        Me.外加工出库ToolStripMenuItem.Text = "外加工出库\退货"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(186, 6)
        '
        '外加工到货ToolStripMenuItem
        '
        Me.外加工到货ToolStripMenuItem.Name = "外加工到货ToolStripMenuItem"
        Me.外加工到货ToolStripMenuItem.Size = New System.Drawing.Size(189, 24)
        Me.外加工到货ToolStripMenuItem.Text = "外加工到货"
        '
        '外加工验收ToolStripMenuItem
        '
        Me.外加工验收ToolStripMenuItem.Name = "外加工验收ToolStripMenuItem"
        Me.外加工验收ToolStripMenuItem.Size = New System.Drawing.Size(189, 24)
        Me.外加工验收ToolStripMenuItem.Text = "外加工验收"
        '
        '外加工入库ToolStripMenuItem
        '
        Me.外加工入库ToolStripMenuItem.Name = "外加工入库ToolStripMenuItem"
        Me.外加工入库ToolStripMenuItem.Size = New System.Drawing.Size(189, 24)
        Me.外加工入库ToolStripMenuItem.Text = "外加工入库\退货"
        '
        'ToolStripMenuItem52
        '
        Me.ToolStripMenuItem52.Name = "ToolStripMenuItem52"
        Me.ToolStripMenuItem52.Size = New System.Drawing.Size(210, 6)
        '
        '借取ToolStripMenuItem
        '
        Me.借取ToolStripMenuItem.Name = "借取ToolStripMenuItem"
        Me.借取ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.借取ToolStripMenuItem.Text = "借取"
        '
        '组装预览ToolStripMenuItem
        '
        Me.组装预览ToolStripMenuItem.Name = "组装预览ToolStripMenuItem"
        Me.组装预览ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.组装预览ToolStripMenuItem.Text = "组装预览、组装产品"
        '
        '计件工资ToolStripMenuItem
        '
        Me.计件工资ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.工序单价表ToolStripMenuItem, Me.计件工资ToolStripMenuItem1, Me.ToolStripMenuItem29, Me.工资结算项目ToolStripMenuItem, Me.工资单ToolStripMenuItem, Me.ToolStripMenuItem30, Me.员工工资统计ToolStripMenuItem})
        Me.计件工资ToolStripMenuItem.Name = "计件工资ToolStripMenuItem"
        Me.计件工资ToolStripMenuItem.Size = New System.Drawing.Size(81, 24)
        Me.计件工资ToolStripMenuItem.Text = "员工工资"
        '
        '工序单价表ToolStripMenuItem
        '
        Me.工序单价表ToolStripMenuItem.Name = "工序单价表ToolStripMenuItem"
        Me.工序单价表ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.工序单价表ToolStripMenuItem.Text = "定义产品工序单价表"
        '
        '计件工资ToolStripMenuItem1
        '
        Me.计件工资ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.录入计件工资ToolStripMenuItem, Me.查询计件工资ToolStripMenuItem})
        Me.计件工资ToolStripMenuItem1.Name = "计件工资ToolStripMenuItem1"
        Me.计件工资ToolStripMenuItem1.Size = New System.Drawing.Size(213, 24)
        Me.计件工资ToolStripMenuItem1.Text = "计件工资"
        '
        '录入计件工资ToolStripMenuItem
        '
        Me.录入计件工资ToolStripMenuItem.Name = "录入计件工资ToolStripMenuItem"
        Me.录入计件工资ToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.录入计件工资ToolStripMenuItem.Text = "录入计件工资"
        '
        '查询计件工资ToolStripMenuItem
        '
        Me.查询计件工资ToolStripMenuItem.Name = "查询计件工资ToolStripMenuItem"
        Me.查询计件工资ToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.查询计件工资ToolStripMenuItem.Text = "查询计件工资"
        '
        'ToolStripMenuItem29
        '
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        Me.ToolStripMenuItem29.Size = New System.Drawing.Size(210, 6)
        '
        '工资结算项目ToolStripMenuItem
        '
        Me.工资结算项目ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.增加工资的项目ToolStripMenuItem, Me.减少工资的项目ToolStripMenuItem, Me.只录入不计算的项目ToolStripMenuItem})
        Me.工资结算项目ToolStripMenuItem.Name = "工资结算项目ToolStripMenuItem"
        Me.工资结算项目ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.工资结算项目ToolStripMenuItem.Text = "定义工资结算项目"
        '
        '增加工资的项目ToolStripMenuItem
        '
        Me.增加工资的项目ToolStripMenuItem.Name = "增加工资的项目ToolStripMenuItem"
        Me.增加工资的项目ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.增加工资的项目ToolStripMenuItem.Text = "增加工资的项目"
        '
        '减少工资的项目ToolStripMenuItem
        '
        Me.减少工资的项目ToolStripMenuItem.Name = "减少工资的项目ToolStripMenuItem"
        Me.减少工资的项目ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.减少工资的项目ToolStripMenuItem.Text = "减少工资的项目"
        '
        '只录入不计算的项目ToolStripMenuItem
        '
        Me.只录入不计算的项目ToolStripMenuItem.Name = "只录入不计算的项目ToolStripMenuItem"
        Me.只录入不计算的项目ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.只录入不计算的项目ToolStripMenuItem.Text = "只录入不计算的项目"
        '
        '工资单ToolStripMenuItem
        '
        Me.工资单ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.录入工资单ToolStripMenuItem, Me.查询工资单ToolStripMenuItem})
        Me.工资单ToolStripMenuItem.Name = "工资单ToolStripMenuItem"
        Me.工资单ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.工资单ToolStripMenuItem.Text = "基本工资"
        '
        '录入工资单ToolStripMenuItem
        '
        Me.录入工资单ToolStripMenuItem.Name = "录入工资单ToolStripMenuItem"
        Me.录入工资单ToolStripMenuItem.Size = New System.Drawing.Size(183, 24)
        Me.录入工资单ToolStripMenuItem.Text = "录入基本工资单"
        '
        '查询工资单ToolStripMenuItem
        '
        Me.查询工资单ToolStripMenuItem.Name = "查询工资单ToolStripMenuItem"
        Me.查询工资单ToolStripMenuItem.Size = New System.Drawing.Size(183, 24)
        Me.查询工资单ToolStripMenuItem.Text = "查询基本工资单"
        '
        'ToolStripMenuItem30
        '
        Me.ToolStripMenuItem30.Name = "ToolStripMenuItem30"
        Me.ToolStripMenuItem30.Size = New System.Drawing.Size(210, 6)
        '
        '员工工资统计ToolStripMenuItem
        '
        Me.员工工资统计ToolStripMenuItem.Name = "员工工资统计ToolStripMenuItem"
        Me.员工工资统计ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.员工工资统计ToolStripMenuItem.Text = "员工工资统计"
        '
        '其它业务ToolStripMenuItem
        '
        Me.其它业务ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.其它收入ToolStripMenuItem, Me.费用支出ToolStripMenuItem, Me.ToolStripMenuItem18, Me.收款ToolStripMenuItem, Me.预收款单ToolStripMenuItem, Me.ToolStripMenuItem17, Me.付款ToolStripMenuItem, Me.预付款单ToolStripMenuItem})
        Me.其它业务ToolStripMenuItem.Name = "其它业务ToolStripMenuItem"
        Me.其它业务ToolStripMenuItem.Size = New System.Drawing.Size(81, 24)
        Me.其它业务ToolStripMenuItem.Text = "财务结算"
        '
        '其它收入ToolStripMenuItem
        '
        Me.其它收入ToolStripMenuItem.Name = "其它收入ToolStripMenuItem"
        Me.其它收入ToolStripMenuItem.Size = New System.Drawing.Size(138, 24)
        Me.其它收入ToolStripMenuItem.Text = "其它收入"
        '
        '费用支出ToolStripMenuItem
        '
        Me.费用支出ToolStripMenuItem.Name = "费用支出ToolStripMenuItem"
        Me.费用支出ToolStripMenuItem.Size = New System.Drawing.Size(138, 24)
        Me.费用支出ToolStripMenuItem.Text = "费用支出"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(135, 6)
        '
        '收款ToolStripMenuItem
        '
        Me.收款ToolStripMenuItem.Name = "收款ToolStripMenuItem"
        Me.收款ToolStripMenuItem.Size = New System.Drawing.Size(138, 24)
        Me.收款ToolStripMenuItem.Text = "按单收款"
        '
        '预收款单ToolStripMenuItem
        '
        Me.预收款单ToolStripMenuItem.Name = "预收款单ToolStripMenuItem"
        Me.预收款单ToolStripMenuItem.Size = New System.Drawing.Size(138, 24)
        Me.预收款单ToolStripMenuItem.Text = "预收款"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(135, 6)
        '
        '付款ToolStripMenuItem
        '
        Me.付款ToolStripMenuItem.Name = "付款ToolStripMenuItem"
        Me.付款ToolStripMenuItem.Size = New System.Drawing.Size(138, 24)
        Me.付款ToolStripMenuItem.Text = "按单付款"
        '
        '预付款单ToolStripMenuItem
        '
        Me.预付款单ToolStripMenuItem.Name = "预付款单ToolStripMenuItem"
        Me.预付款单ToolStripMenuItem.Size = New System.Drawing.Size(138, 24)
        Me.预付款单ToolStripMenuItem.Text = "预付款"
        '
        '查询报表ToolStripMenuItem
        '
        Me.查询报表ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.综合报表ToolStripMenuItem, Me.库存报表ToolStripMenuItem, Me.采购报表ToolStripMenuItem, Me.销售报表ToolStripMenuItem, Me.外加工报表ToolStripMenuItem, Me.财务报表ToolStripMenuItem})
        Me.查询报表ToolStripMenuItem.Name = "查询报表ToolStripMenuItem"
        Me.查询报表ToolStripMenuItem.Size = New System.Drawing.Size(81, 24)
        Me.查询报表ToolStripMenuItem.Text = "查询报表"
        '
        '综合报表ToolStripMenuItem
        '
        Me.综合报表ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.产品查询ToolStripMenuItem, Me.产品被组装使用情况ToolStripMenuItem, Me.产品组装清单查询ToolStripMenuItem, Me.产品组装成本查询ToolStripMenuItem, Me.产品需求量变动表ToolStripMenuItem, Me.ToolStripMenuItem53, Me.业务进度表ToolStripMenuItem, Me.待审核业务提醒ToolStripMenuItem, Me.员工操作业务查询ToolStripMenuItem, Me.交货日期提醒ToolStripMenuItem, Me.单据中产品的到货日期提醒ToolStripMenuItem})
        Me.综合报表ToolStripMenuItem.Name = "综合报表ToolStripMenuItem"
        Me.综合报表ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.综合报表ToolStripMenuItem.Text = "综合报表"
        '
        '产品查询ToolStripMenuItem
        '
        Me.产品查询ToolStripMenuItem.Name = "产品查询ToolStripMenuItem"
        Me.产品查询ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.产品查询ToolStripMenuItem.Text = "产品查询"
        '
        '产品被组装使用情况ToolStripMenuItem
        '
        Me.产品被组装使用情况ToolStripMenuItem.Name = "产品被组装使用情况ToolStripMenuItem"
        Me.产品被组装使用情况ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.产品被组装使用情况ToolStripMenuItem.Text = "产品被组装使用情况"
        '
        '产品组装清单查询ToolStripMenuItem
        '
        Me.产品组装清单查询ToolStripMenuItem.Name = "产品组装清单查询ToolStripMenuItem"
        Me.产品组装清单查询ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.产品组装清单查询ToolStripMenuItem.Text = "产品组装清单查询"
        '
        '产品组装成本查询ToolStripMenuItem
        '
        Me.产品组装成本查询ToolStripMenuItem.Name = "产品组装成本查询ToolStripMenuItem"
        Me.产品组装成本查询ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.产品组装成本查询ToolStripMenuItem.Text = "产品组装成本查询"
        '
        '产品需求量变动表ToolStripMenuItem
        '
        Me.产品需求量变动表ToolStripMenuItem.Name = "产品需求量变动表ToolStripMenuItem"
        Me.产品需求量变动表ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.产品需求量变动表ToolStripMenuItem.Text = "产品需求量变动表"
        '
        'ToolStripMenuItem53
        '
        Me.ToolStripMenuItem53.Name = "ToolStripMenuItem53"
        Me.ToolStripMenuItem53.Size = New System.Drawing.Size(240, 6)
        '
        '业务进度表ToolStripMenuItem
        '
        Me.业务进度表ToolStripMenuItem.Name = "业务进度表ToolStripMenuItem"
        Me.业务进度表ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.业务进度表ToolStripMenuItem.Text = "业务进度表"
        '
        '待审核业务提醒ToolStripMenuItem
        '
        Me.待审核业务提醒ToolStripMenuItem.Name = "待审核业务提醒ToolStripMenuItem"
        Me.待审核业务提醒ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.待审核业务提醒ToolStripMenuItem.Text = "待审核业务提醒"
        '
        '员工操作业务查询ToolStripMenuItem
        '
        Me.员工操作业务查询ToolStripMenuItem.Name = "员工操作业务查询ToolStripMenuItem"
        Me.员工操作业务查询ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.员工操作业务查询ToolStripMenuItem.Text = "员工操作业务查询"
        '
        '交货日期提醒ToolStripMenuItem
        '
        Me.交货日期提醒ToolStripMenuItem.Name = "交货日期提醒ToolStripMenuItem"
        Me.交货日期提醒ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.交货日期提醒ToolStripMenuItem.Text = "交货日期提醒"
        '
        '单据中产品的到货日期提醒ToolStripMenuItem
        '
        Me.单据中产品的到货日期提醒ToolStripMenuItem.Name = "单据中产品的到货日期提醒ToolStripMenuItem"
        Me.单据中产品的到货日期提醒ToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.单据中产品的到货日期提醒ToolStripMenuItem.Text = "订单产品的到货日期提醒"
        '
        '库存报表ToolStripMenuItem
        '
        Me.库存报表ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.生产入库单查询ToolStripMenuItem, Me.领料出库单查询ToolStripMenuItem, Me.盘点单查询ToolStripMenuItem, Me.报损单查询ToolStripMenuItem, Me.报废单查询ToolStripMenuItem, Me.转仓单查询ToolStripMenuItem, Me.存货调价单查询ToolStripMenuItem, Me.产品形态转换单查询ToolStripMenuItem, Me.借取单查询ToolStripMenuItem, Me.其它出库查询ToolStripMenuItem, Me.其它入库查询ToolStripMenuItem, Me.ToolStripMenuItem5, Me.库存查询ToolStripMenuItem, Me.库存报警ToolStripMenuItem, Me.商品库存汇总表ToolStripMenuItem, Me.商品库存明细表ToolStripMenuItem, Me.库存日变动表ToolStripMenuItem, Me.产品借取数统计表ToolStripMenuItem1})
        Me.库存报表ToolStripMenuItem.Name = "库存报表ToolStripMenuItem"
        Me.库存报表ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.库存报表ToolStripMenuItem.Text = "库存报表"
        '
        '生产入库单查询ToolStripMenuItem
        '
        Me.生产入库单查询ToolStripMenuItem.Name = "生产入库单查询ToolStripMenuItem"
        Me.生产入库单查询ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.生产入库单查询ToolStripMenuItem.Text = "生产入库单查询"
        '
        '领料出库单查询ToolStripMenuItem
        '
        Me.领料出库单查询ToolStripMenuItem.Name = "领料出库单查询ToolStripMenuItem"
        Me.领料出库单查询ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.领料出库单查询ToolStripMenuItem.Text = "领料出库单查询"
        '
        '盘点单查询ToolStripMenuItem
        '
        Me.盘点单查询ToolStripMenuItem.Name = "盘点单查询ToolStripMenuItem"
        Me.盘点单查询ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.盘点单查询ToolStripMenuItem.Text = "盘点单查询"
        '
        '报损单查询ToolStripMenuItem
        '
        Me.报损单查询ToolStripMenuItem.Name = "报损单查询ToolStripMenuItem"
        Me.报损单查询ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.报损单查询ToolStripMenuItem.Text = "报损单查询"
        '
        '报废单查询ToolStripMenuItem
        '
        Me.报废单查询ToolStripMenuItem.Name = "报废单查询ToolStripMenuItem"
        Me.报废单查询ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.报废单查询ToolStripMenuItem.Text = "报废单查询"
        '
        '转仓单查询ToolStripMenuItem
        '
        Me.转仓单查询ToolStripMenuItem.Name = "转仓单查询ToolStripMenuItem"
        Me.转仓单查询ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.转仓单查询ToolStripMenuItem.Text = "转仓单查询"
        '
        '存货调价单查询ToolStripMenuItem
        '
        Me.存货调价单查询ToolStripMenuItem.Name = "存货调价单查询ToolStripMenuItem"
        Me.存货调价单查询ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.存货调价单查询ToolStripMenuItem.Text = "存货调价单查询"
        '
        '产品形态转换单查询ToolStripMenuItem
        '
        Me.产品形态转换单查询ToolStripMenuItem.Name = "产品形态转换单查询ToolStripMenuItem"
        Me.产品形态转换单查询ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.产品形态转换单查询ToolStripMenuItem.Text = "产品形态转换单查询"
        '
        '借取单查询ToolStripMenuItem
        '
        Me.借取单查询ToolStripMenuItem.Name = "借取单查询ToolStripMenuItem"
        Me.借取单查询ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.借取单查询ToolStripMenuItem.Text = "借取单查询"
        '
        '其它出库查询ToolStripMenuItem
        '
        Me.其它出库查询ToolStripMenuItem.Name = "其它出库查询ToolStripMenuItem"
        Me.其它出库查询ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.其它出库查询ToolStripMenuItem.Text = "其它出库查询"
        '
        '其它入库查询ToolStripMenuItem
        '
        Me.其它入库查询ToolStripMenuItem.Name = "其它入库查询ToolStripMenuItem"
        Me.其它入库查询ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.其它入库查询ToolStripMenuItem.Text = "其它入库查询"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(210, 6)
        '
        '库存查询ToolStripMenuItem
        '
        Me.库存查询ToolStripMenuItem.Name = "库存查询ToolStripMenuItem"
        Me.库存查询ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.库存查询ToolStripMenuItem.Text = "库存查询"
        '
        '库存报警ToolStripMenuItem
        '
        Me.库存报警ToolStripMenuItem.Name = "库存报警ToolStripMenuItem"
        Me.库存报警ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.库存报警ToolStripMenuItem.Text = "库存报警"
        '
        '商品库存汇总表ToolStripMenuItem
        '
        Me.商品库存汇总表ToolStripMenuItem.Name = "商品库存汇总表ToolStripMenuItem"
        Me.商品库存汇总表ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.商品库存汇总表ToolStripMenuItem.Text = "产品库存汇总表"
        '
        '商品库存明细表ToolStripMenuItem
        '
        Me.商品库存明细表ToolStripMenuItem.Name = "商品库存明细表ToolStripMenuItem"
        Me.商品库存明细表ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.商品库存明细表ToolStripMenuItem.Text = "产品库存明细表"
        '
        '库存日变动表ToolStripMenuItem
        '
        Me.库存日变动表ToolStripMenuItem.Name = "库存日变动表ToolStripMenuItem"
        Me.库存日变动表ToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.库存日变动表ToolStripMenuItem.Text = "库存日变动表"
        '
        '产品借取数统计表ToolStripMenuItem1
        '
        Me.产品借取数统计表ToolStripMenuItem1.Name = "产品借取数统计表ToolStripMenuItem1"
        Me.产品借取数统计表ToolStripMenuItem1.Size = New System.Drawing.Size(213, 24)
        Me.产品借取数统计表ToolStripMenuItem1.Text = "产品借取数统计表"
        '
        '采购报表ToolStripMenuItem
        '
        Me.采购报表ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.采购询价单查询ToolStripMenuItem, Me.采购合同查询ToolStripMenuItem, Me.采购订单查询ToolStripMenuItem, Me.采购到货单查询ToolStripMenuItem, Me.采购验收单查询ToolStripMenuItem, Me.采购入库单查询ToolStripMenuItem, Me.ToolStripMenuItem6, Me.商品采购汇总表ToolStripMenuItem, Me.商品采购明细表ToolStripMenuItem, Me.供应商供货汇总表ToolStripMenuItem, Me.供应商供货明细表ToolStripMenuItem})
        Me.采购报表ToolStripMenuItem.Name = "采购报表ToolStripMenuItem"
        Me.采购报表ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.采购报表ToolStripMenuItem.Text = "采购报表"
        '
        '采购询价单查询ToolStripMenuItem
        '
        Me.采购询价单查询ToolStripMenuItem.Name = "采购询价单查询ToolStripMenuItem"
        Me.采购询价单查询ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.采购询价单查询ToolStripMenuItem.Text = "采购询价单查询"
        '
        '采购合同查询ToolStripMenuItem
        '
        Me.采购合同查询ToolStripMenuItem.Name = "采购合同查询ToolStripMenuItem"
        Me.采购合同查询ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.采购合同查询ToolStripMenuItem.Text = "采购合同查询"
        '
        '采购订单查询ToolStripMenuItem
        '
        Me.采购订单查询ToolStripMenuItem.Name = "采购订单查询ToolStripMenuItem"
        Me.采购订单查询ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.采购订单查询ToolStripMenuItem.Text = "采购订单查询"
        '
        '采购到货单查询ToolStripMenuItem
        '
        Me.采购到货单查询ToolStripMenuItem.Name = "采购到货单查询ToolStripMenuItem"
        Me.采购到货单查询ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.采购到货单查询ToolStripMenuItem.Text = "采购到货单查询"
        '
        '采购验收单查询ToolStripMenuItem
        '
        Me.采购验收单查询ToolStripMenuItem.Name = "采购验收单查询ToolStripMenuItem"
        Me.采购验收单查询ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.采购验收单查询ToolStripMenuItem.Text = "采购验收单查询"
        '
        '采购入库单查询ToolStripMenuItem
        '
        Me.采购入库单查询ToolStripMenuItem.Name = "采购入库单查询ToolStripMenuItem"
        Me.采购入库单查询ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.采购入库单查询ToolStripMenuItem.Text = "采购入库单查询"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(195, 6)
        '
        '商品采购汇总表ToolStripMenuItem
        '
        Me.商品采购汇总表ToolStripMenuItem.Name = "商品采购汇总表ToolStripMenuItem"
        Me.商品采购汇总表ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.商品采购汇总表ToolStripMenuItem.Text = "产品采购汇总表"
        '
        '商品采购明细表ToolStripMenuItem
        '
        Me.商品采购明细表ToolStripMenuItem.Name = "商品采购明细表ToolStripMenuItem"
        Me.商品采购明细表ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.商品采购明细表ToolStripMenuItem.Text = "产品采购明细表"
        '
        '供应商供货汇总表ToolStripMenuItem
        '
        Me.供应商供货汇总表ToolStripMenuItem.Name = "供应商供货汇总表ToolStripMenuItem"
        Me.供应商供货汇总表ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.供应商供货汇总表ToolStripMenuItem.Text = "供应商供货汇总表"
        '
        '供应商供货明细表ToolStripMenuItem
        '
        Me.供应商供货明细表ToolStripMenuItem.Name = "供应商供货明细表ToolStripMenuItem"
        Me.供应商供货明细表ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.供应商供货明细表ToolStripMenuItem.Text = "供应商供货明细表"
        '
        '销售报表ToolStripMenuItem
        '
        Me.销售报表ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.销售报价查询ToolStripMenuItem, Me.销售合同查询ToolStripMenuItem, Me.销售订单查询ToolStripMenuItem, Me.销售出库单查询ToolStripMenuItem, Me.ToolStripMenuItem13, Me.产品销售汇总表ToolStripMenuItem, Me.产品销售明细表ToolStripMenuItem, Me.客户销售汇总表ToolStripMenuItem, Me.客户销售明细表ToolStripMenuItem})
        Me.销售报表ToolStripMenuItem.Name = "销售报表ToolStripMenuItem"
        Me.销售报表ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.销售报表ToolStripMenuItem.Text = "销售报表"
        '
        '销售报价查询ToolStripMenuItem
        '
        Me.销售报价查询ToolStripMenuItem.Name = "销售报价查询ToolStripMenuItem"
        Me.销售报价查询ToolStripMenuItem.Size = New System.Drawing.Size(183, 24)
        Me.销售报价查询ToolStripMenuItem.Text = "销售报价查询"
        '
        '销售合同查询ToolStripMenuItem
        '
        Me.销售合同查询ToolStripMenuItem.Name = "销售合同查询ToolStripMenuItem"
        Me.销售合同查询ToolStripMenuItem.Size = New System.Drawing.Size(183, 24)
        Me.销售合同查询ToolStripMenuItem.Text = "销售合同查询"
        '
        '销售订单查询ToolStripMenuItem
        '
        Me.销售订单查询ToolStripMenuItem.Name = "销售订单查询ToolStripMenuItem"
        Me.销售订单查询ToolStripMenuItem.Size = New System.Drawing.Size(183, 24)
        Me.销售订单查询ToolStripMenuItem.Text = "销售订单查询"
        '
        '销售出库单查询ToolStripMenuItem
        '
        Me.销售出库单查询ToolStripMenuItem.Name = "销售出库单查询ToolStripMenuItem"
        Me.销售出库单查询ToolStripMenuItem.Size = New System.Drawing.Size(183, 24)
        Me.销售出库单查询ToolStripMenuItem.Text = "销售出库单查询"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(180, 6)
        '
        '产品销售汇总表ToolStripMenuItem
        '
        Me.产品销售汇总表ToolStripMenuItem.Name = "产品销售汇总表ToolStripMenuItem"
        Me.产品销售汇总表ToolStripMenuItem.Size = New System.Drawing.Size(183, 24)
        Me.产品销售汇总表ToolStripMenuItem.Text = "产品销售汇总表"
        '
        '产品销售明细表ToolStripMenuItem
        '
        Me.产品销售明细表ToolStripMenuItem.Name = "产品销售明细表ToolStripMenuItem"
        Me.产品销售明细表ToolStripMenuItem.Size = New System.Drawing.Size(183, 24)
        Me.产品销售明细表ToolStripMenuItem.Text = "产品销售明细表"
        '
        '客户销售汇总表ToolStripMenuItem
        '
        Me.客户销售汇总表ToolStripMenuItem.Name = "客户销售汇总表ToolStripMenuItem"
        Me.客户销售汇总表ToolStripMenuItem.Size = New System.Drawing.Size(183, 24)
        Me.客户销售汇总表ToolStripMenuItem.Text = "客户销售汇总表"
        '
        '客户销售明细表ToolStripMenuItem
        '
        Me.客户销售明细表ToolStripMenuItem.Name = "客户销售明细表ToolStripMenuItem"
        Me.客户销售明细表ToolStripMenuItem.Size = New System.Drawing.Size(183, 24)
        Me.客户销售明细表ToolStripMenuItem.Text = "客户销售明细表"
        '
        '外加工报表ToolStripMenuItem
        '
        Me.外加工报表ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.委托外加工单查询ToolStripMenuItem, Me.外加工入库单查询ToolStripMenuItem, Me.外加工出库单查询ToolStripMenuItem, Me.ToolStripMenuItem16, Me.外加工产品统计表ToolStripMenuItem, Me.外加工产品明细表ToolStripMenuItem})
        Me.外加工报表ToolStripMenuItem.Name = "外加工报表ToolStripMenuItem"
        Me.外加工报表ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.外加工报表ToolStripMenuItem.Text = "外加工报表"
        '
        '委托外加工单查询ToolStripMenuItem
        '
        Me.委托外加工单查询ToolStripMenuItem.Name = "委托外加工单查询ToolStripMenuItem"
        Me.委托外加工单查询ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.委托外加工单查询ToolStripMenuItem.Text = "委托外加工单查询"
        '
        '外加工入库单查询ToolStripMenuItem
        '
        Me.外加工入库单查询ToolStripMenuItem.Name = "外加工入库单查询ToolStripMenuItem"
        Me.外加工入库单查询ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.外加工入库单查询ToolStripMenuItem.Text = "外加工入库单查询"
        '
        '外加工出库单查询ToolStripMenuItem
        '
        Me.外加工出库单查询ToolStripMenuItem.Name = "外加工出库单查询ToolStripMenuItem"
        Me.外加工出库单查询ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.外加工出库单查询ToolStripMenuItem.Text = "外加工出库单查询"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(195, 6)
        '
        '外加工产品统计表ToolStripMenuItem
        '
        Me.外加工产品统计表ToolStripMenuItem.Name = "外加工产品统计表ToolStripMenuItem"
        Me.外加工产品统计表ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.外加工产品统计表ToolStripMenuItem.Text = "外加工产品统计表"
        '
        '外加工产品明细表ToolStripMenuItem
        '
        Me.外加工产品明细表ToolStripMenuItem.Name = "外加工产品明细表ToolStripMenuItem"
        Me.外加工产品明细表ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.外加工产品明细表ToolStripMenuItem.Text = "外加工产品明细表"
        '
        '财务报表ToolStripMenuItem
        '
        Me.财务报表ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.其它收入查询ToolStripMenuItem, Me.费用支出查询ToolStripMenuItem, Me.收款单查询ToolStripMenuItem2, Me.付款单查询ToolStripMenuItem2, Me.ToolStripMenuItem25, Me.客户应收帐簿ToolStripMenuItem, Me.客户往来明细帐ToolStripMenuItem, Me.供应商应付帐簿ToolStripMenuItem, Me.供应商往来明细帐ToolStripMenuItem, Me.ToolStripMenuItem20, Me.公司收支明细表ToolStripMenuItem, Me.现金银行收支表ToolStripMenuItem, Me.现金银行收支明细ToolStripMenuItem})
        Me.财务报表ToolStripMenuItem.Name = "财务报表ToolStripMenuItem"
        Me.财务报表ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.财务报表ToolStripMenuItem.Text = "财务报表"
        '
        '其它收入查询ToolStripMenuItem
        '
        Me.其它收入查询ToolStripMenuItem.Name = "其它收入查询ToolStripMenuItem"
        Me.其它收入查询ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.其它收入查询ToolStripMenuItem.Text = "其它收入查询"
        '
        '费用支出查询ToolStripMenuItem
        '
        Me.费用支出查询ToolStripMenuItem.Name = "费用支出查询ToolStripMenuItem"
        Me.费用支出查询ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.费用支出查询ToolStripMenuItem.Text = "费用支出查询"
        '
        '收款单查询ToolStripMenuItem2
        '
        Me.收款单查询ToolStripMenuItem2.Name = "收款单查询ToolStripMenuItem2"
        Me.收款单查询ToolStripMenuItem2.Size = New System.Drawing.Size(198, 24)
        Me.收款单查询ToolStripMenuItem2.Text = "收款单查询"
        '
        '付款单查询ToolStripMenuItem2
        '
        Me.付款单查询ToolStripMenuItem2.Name = "付款单查询ToolStripMenuItem2"
        Me.付款单查询ToolStripMenuItem2.Size = New System.Drawing.Size(198, 24)
        Me.付款单查询ToolStripMenuItem2.Text = "付款单查询"
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Size = New System.Drawing.Size(195, 6)
        '
        '客户应收帐簿ToolStripMenuItem
        '
        Me.客户应收帐簿ToolStripMenuItem.Name = "客户应收帐簿ToolStripMenuItem"
        Me.客户应收帐簿ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.客户应收帐簿ToolStripMenuItem.Text = "客户应收帐簿"
        '
        '客户往来明细帐ToolStripMenuItem
        '
        Me.客户往来明细帐ToolStripMenuItem.Name = "客户往来明细帐ToolStripMenuItem"
        Me.客户往来明细帐ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.客户往来明细帐ToolStripMenuItem.Text = "客户往来明细帐"
        '
        '供应商应付帐簿ToolStripMenuItem
        '
        Me.供应商应付帐簿ToolStripMenuItem.Name = "供应商应付帐簿ToolStripMenuItem"
        Me.供应商应付帐簿ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.供应商应付帐簿ToolStripMenuItem.Text = "供应商应付帐簿"
        '
        '供应商往来明细帐ToolStripMenuItem
        '
        Me.供应商往来明细帐ToolStripMenuItem.Name = "供应商往来明细帐ToolStripMenuItem"
        Me.供应商往来明细帐ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.供应商往来明细帐ToolStripMenuItem.Text = "供应商往来明细帐"
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
    End Sub

End Class
