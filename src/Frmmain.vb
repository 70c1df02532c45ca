Imports System.Management
Imports Microsoft.Win32
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frmmain
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every field below is declared WithEvents. VB attaches any method whose Handles clause names
    ''' the field to the object the field currently holds. Storing a different instance detaches
    ''' those handlers from the old object and attaches them to the new one, and storing Nothing
    ''' leaves them attached to nothing. Friend scope lets any code in the same assembly read or
    ''' replace these controls directly, not just this form.
    ''' </summary>
    Friend WithEvents 系统日志ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 软件升级ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 使用帮助ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 关于系统ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 退出系统ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Panel is a container. Controls added to its Controls collection are positioned relative to
    ''' the panel, and hiding, moving or disposing the panel does the same to every child. Setting
    ''' the panel's Visible to False therefore hides all its child controls, even those whose own
    ''' Visible is True.
    ''' </summary>
    Friend WithEvents PanMid_report As System.Windows.Forms.Panel
    Friend WithEvents Btntalk As System.Windows.Forms.Button
    Friend WithEvents BtnStart_Promt As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A LinkLabel raises LinkClicked when its link area is activated by mouse or keyboard. The
    ''' control itself never opens a browser or follows its text as an address, so anything that
    ''' happens on activation depends entirely on a LinkClicked handler.
    ''' </summary>
    Friend WithEvents lbhttp As System.Windows.Forms.LinkLabel
    Friend WithEvents lbgstel As System.Windows.Forms.Label
    Friend WithEvents lbreginfo As System.Windows.Forms.Label
    Friend WithEvents lbver As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Lbcurgh As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents 产品组装关系ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 产品状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 产品材质ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 生产工艺ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 生产工序ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 采购询价ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 采购合同ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 采购订单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 采购验收ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 采购入库ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 销售报价ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 销售合同ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 销售订单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 销售出库ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 领料出库ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripSeparator only draws a divider between neighbouring menu items and cannot be
    ''' selected or raise Click. Removing or moving one changes how items are grouped on screen, not
    ''' what any command does.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 生产入库ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 存货调价ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 外加工ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 外加工出库ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 外加工入库ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem52 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 组装预览ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 生产管理ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 生产任务管理ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 协议范本ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 单据状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 预收款单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ContextMenuStrip appears only when some control's ContextMenuStrip property refers to it
    ''' or code calls its Show method. Declaring this field on its own attaches the menu to no
    ''' control.
    ''' </summary>
    Friend WithEvents ContextMenuStrip_sys As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btncwjs1 As System.Windows.Forms.Button
    Friend WithEvents btnjcsjwh1 As System.Windows.Forms.Button
    Friend WithEvents 工具ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 借取ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 产品借取数统计表ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 设置生产工序所需的产品清单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 产品组装清单查询ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 产品组装成本查询ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' TimerAutoBak, Timer_dsh and TimerSoft_update are System.Windows.Forms timers. Their Tick
    ''' events run on the thread that owns the form, so a slow Tick handler freezes the whole
    ''' window. Tick handlers do not overlap one another unless a handler pumps messages while it
    ''' runs. No tick fires while Enabled is False, and setting Interval to zero or less throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents TimerAutoBak As System.Windows.Forms.Timer
    Friend WithEvents Timer_dsh As System.Windows.Forms.Timer
    Friend WithEvents 待审核业务提醒ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 产品生产流程表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 其它出库业务类型ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 其它入库业务类型ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 其它出库ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 其它入库ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 工序物流管理ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 员工操作业务查询ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 产品形态转换ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 批量导入数据ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 从excel文件导入产品信息ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 从excel文件导入产品组装关系ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 从excel文件导入客户信息ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 从excel文件导入供应商信息ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnzzyl1 As System.Windows.Forms.Button
    Friend WithEvents 采购到货ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnsoft_update As System.Windows.Forms.Button
    Friend WithEvents TimerSoft_update As System.Windows.Forms.Timer
    Friend WithEvents BtnReport_Dsh As System.Windows.Forms.Button
    Friend WithEvents 交货日期提醒ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 只录入不计算的项目ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Pan_Left holds the nested Panbtn_ panels, and each of those in turn holds its own buttons
    ''' and labels. Showing, hiding or moving one panel acts on everything inside it, and a child's
    ''' Location is measured from its parent panel's corner, not from the form's.
    ''' </summary>
    Friend WithEvents Pan_Left As System.Windows.Forms.Panel
    Friend WithEvents Panbtn_cgyw As System.Windows.Forms.Panel
    Friend WithEvents Panbtn_scgl As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lkbscgl3 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbckclxql3 As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' ToolStripMenuItem raises Click for both mouse and keyboard activation, including a shortcut
    ''' key if ShortcutKeys is set. An item whose Enabled is False raises no Click at all, so
    ''' disabling an item is enough to block its handler.
    ''' </summary>
    Friend WithEvents 付款ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 生产到货ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 生产验收ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 外加工到货ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 外加工验收ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 发票类型ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 质检类别ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The lkb link labels are fields separate from these menu items. Clicking a link does not
    ''' trigger the menu item's Click, and the reverse is also true, unless a handler lists both
    ''' events in its Handles clause or one handler calls the other.
    ''' </summary>
    Friend WithEvents 公司收支明细表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 现金银行收支表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 现金银行收支明细ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btngysjs8 As System.Windows.Forms.Button
    Friend WithEvents btnkhjs8 As System.Windows.Forms.Button
    Friend WithEvents lkbgsszmxb As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbxjyhszmx As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbxjyhszb As System.Windows.Forms.LinkLabel
    Friend WithEvents 增值服务ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 设置商家编号ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 商家微信小程序ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 微信小程序传入的单据ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 微信小程序说明ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 单据中产品的到货日期提醒ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 销售业务类型ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The order of these declarations does not decide where an item appears in a menu. That order
    ''' comes from the sequence in which items are added to a parent's DropDownItems or Items
    ''' collection, so rearranging fields here changes nothing on screen.
    ''' </summary>
    Friend WithEvents 采购业务类型ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' A class-level Dim is Private, and a Boolean starts as False. This flag therefore reads False
    ''' until the form's own code sets it, and no other class can read or reset it.
    ''' </summary>
    Dim First_Run_Flag As Boolean
    ''' <summary>
    ''' Both names fall under the single As String clause, so both are String. Until code assigns
    ''' them they hold Nothing. VB's = operator treats that as equal to an empty string, but a
    ''' method call such as .Length or .Equals on either one throws NullReferenceException.
    ''' </summary>
    Dim Btn_left_Click_Name, Btn_left_Click_Pan_Name As String
End Class
