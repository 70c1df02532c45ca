' Resets the business database to a near-empty starting state after the user confirms. The
' constructor closes the form unless a permission check for system settings passes. The OK handler
' then runs a fixed sequence of SQL statements through CNmain: it zeroes stock and account totals
' and deletes document, payroll, settlement, chat and serial-number tables. Depending on the
' checkboxes, it also resets numbering, deletes remembered prices and clears stock quantities.
' Remaining non-zero stock rows are passed one by one to Class_SP.SP_Set_QCSL, after which all
' quantities are halved.
Imports System.Data.OleDb
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Public Class Frmsys_re_Creat
    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If OC_Check_Ygqx("系统设置", True, "") = False Then Me.Close()
    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click


        ' Answering No leaves the database untouched; only Yes continues and shows the wait
        ' cursor.
        If MessageBox.Show("确认现在要开始重建系统吗？" + vbNewLine + "注:此操作不可撤消，建议先做好备份", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        Else
            Me.Cursor = Cursors.WaitCursor
        End If
        Dim myrd As OleDbDataReader = Nothing
        Try
            LOA_Int_qcjz_flag = 1
            Write_sysinfo()

            ''将所有单据全部删掉
            CNmain.RunSql("update  仓库 set  报损数=0  ")
            CNmain.RunSql("update  产品信息 set  报损数=0,需求数=0,欠缺数=0,可领数=0,外加工数=0  ")

            ' Every product's creation time is stamped with the current moment, formatted by
            ' OC_format_DateTime.
            CNmain.RunSql("update 产品信息 set 最后变更时间='',最后进货时间='',建档时间='" + Now.ToString(OC_format_DateTime) + "',最后进货价=0")

            If optdjbh_cls.Checked = True Then
                CNmain.RunSql("update 单据编号定义 set 当前流水号=1")
            End If

            If optkhdj_cls.Checked = True Then
                CNmain.RunSql("delete * from 记忆价格 where 单位类型='客户'")
            End If
            If optgysdj_cls.Checked = True Then
                CNmain.RunSql("delete * from 记忆价格 where 单位类型='供应商'")

            End If

            CNmain.RunSql("update  供应商信息 set  总金额=0,已付款=0,预付款=0  ")
            CNmain.RunSql("update  客户信息 set  总金额=0,已收款=0,预收款=0  ")
            CNmain.RunSql("update  结算方式 set  金额=0 ")

            CNmain.RunSql("delete * from 产品批次表 ")
            CNmain.RunSql("delete * from 产品需求量变动表 ")
            CNmain.RunSql("delete * from 单据操作历史 ")
            CNmain.RunSql("delete * from 工资单明细 ")
            CNmain.RunSql("delete * from 工资单总表 ")
            CNmain.RunSql("delete * from 计件工资明细 ")
            CNmain.RunSql("delete * from 计件工资总表 ")
            CNmain.RunSql("delete * from 结帐表_供应商 ")
            CNmain.RunSql("delete * from 结帐表_客户 ")
            CNmain.RunSql("delete * from 结帐表_日期 ")
            CNmain.RunSql("delete * from 结帐表_商品 ")
            CNmain.RunSql("delete * from 结帐表_外加工数 ")
            CNmain.RunSql("delete * from 金额表 ")
            CNmain.RunSql("delete * from 库存动态表 ")
            CNmain.RunSql("delete * from 聊天当前ID ")
            CNmain.RunSql("delete * from 聊天记录 ")
            CNmain.RunSql("delete * from 盘点过产品清单 ")
            CNmain.RunSql("delete * from 收付款单 ")
            CNmain.RunSql("delete * from 收入费用 ")
            CNmain.RunSql("delete * from 收入费用明细 ")
            CNmain.RunSql("delete * from 需求量变动表 ")
            CNmain.RunSql("delete * from 序列号动态 ")
            CNmain.RunSql("delete * from 序列号清单 ")
            CNmain.RunSql("delete * from 业务单据 ")
            CNmain.RunSql("delete * from 业务单据明细 ")
            CNmain.RunSql("delete * from 业务单据生产工序流程 ")
            CNmain.RunSql("delete * from 工序物料动态表 ")
            CNmain.RunSql("delete * from 工序物料库存表 ")
            CNmain.RunSql("delete * from 产品借取数 ")
            CNmain.RunSql("delete * from 收付款明细 ")
            CNmain.RunSql("delete * from 单据图片 ")
            CNmain.RunSql("delete * from 单据待处理导入汇总 ")
            CNmain.RunSql("delete * from 单据待处理导入明细 ")
            CNmain.RunSql("delete * from 业务单据生产工序流程计件 ")
            CNmain.RunSql("delete * from 推送消息 ")

            ' With the keep-stock option unchecked, every quantity becomes zero, so the select
            ' below, which keeps only rows with 数量<>0, returns no rows.
            If optkc_save.Checked <> True Then
                CNmain.RunSql("update  仓库 set  数量=0  ")
                CNmain.RunSql("update 产品信息 set 数量=0 ,成本单价=0,最后进货价=0  ")
            End If


            Dim sp1 As New Class_SP
            Dim myprd, myck As String, mysl As Decimal
            ' The left join keeps every 仓库 row even when no matching product exists.
            CNmain.RunSql("select 仓库.产品编号,仓库.数量,仓库.仓库 from 仓库 left join 产品信息 on 仓库.产品编号=产品信息.产品编号 where 仓库.数量<>0 ", myrd)
            While myrd.Read = True
                myprd = myrd("产品编号")
                myck = myrd("仓库")
                mysl = myrd("数量")


                ' The reader's current row supplies product, warehouse and quantity, with False as
                ' the fourth argument.
                sp1.SP_Set_QCSL(myrd("产品编号"), myrd("仓库"), myrd("数量"), False)

            End While
            ' The reader is closed before the next updates run on the same connection.
            myrd.Close()
            ' Every stored quantity is halved here, so a warehouse row holding 10 ends at 5.
            CNmain.RunSql("update 仓库 set 数量=数量/2 ")
            CNmain.RunSql("update 产品信息 set 数量=数量/2 ")

            ' The flag is set and written again once the data changes are done.
            LOA_Int_qcjz_flag = 1
            Write_sysinfo()
            Sysrec_Add(Now, OC_Curr_Gh, "系统重建")
            Me.Cursor = Cursors.Default
            MessageBox.Show("系统重建成功,系统将自动终止，请重新进入！")
            Close_Window_Prompt_Flag = False
            ' Both connections are closed before End ends the whole program, so the user must
            ' start it again.
            CNmain.Close()
            CNsys.Close()
            End

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' The reader is only closed if the failure happened after the select opened it.
            If IsNothing(myrd) = False Then
                myrd.Close()
            End If
            MsgBox("系统重建失败！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        Finally
        End Try

    End Sub

End Class
