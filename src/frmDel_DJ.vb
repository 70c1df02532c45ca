''' <summary>
''' Deletes business records dated within the range set by two date pickers, across a fixed list of
''' tables. The constructor checks a permission, and the delete button asks for confirmation first.
''' The button then opens a transaction on CNmain and runs Del_Dj, committing only when it returns
''' True and rolling back otherwise. Del_Dj builds each DELETE in the shared Strsql field, runs it
''' with CNmain.RunSql, and reports its own errors instead of rethrowing them.
''' </summary>
Public Class frmDel_DJ
    Dim Strsql As String
    Public Sub New()

        ' 调用设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("系统设置", True, "") = False Then
            ' Without the 系统设置 permission from OC_Check_Ygqx, the form closes right after
            ' initialization.
            Me.Close()
            Return
        End If
    End Sub

#Region "检查数据有效性"
    '检查数据有效性
    Private Function Check_ok() As Boolean


        Return True

    End Function

#End Region

    Private Sub btndel_Click(sender As System.Object, e As System.EventArgs) Handles btndel.Click

        If Check_ok() = False Then Return


        ' Answering No leaves the database untouched.
        If MessageBox.Show("您现在确认要把这个时间范围内的所有业务单据都删除了吗？" & vbCrLf & "删除后是不可以恢复了" & vbCrLf & "建议在删除前先做好备份", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' Every delete runs in this one transaction, so a failure in any table also undoes the
        ' earlier tables. Del_Dj reports failure only through its return value.
        CNmain.BeginTransaction()
        Dim flag As Boolean = Del_Dj(True)
        If flag = True Then
            CNmain.Commit()
        Else
            CNmain.Rollback()
        End If

    End Sub

    ''' <summary>
    ''' The caller owns the transaction, so this method never commits or rolls back. Prompt_Flag
    ''' only decides whether success is logged and announced.
    ''' </summary>
    Private Function Del_Dj(ByVal Prompt_Flag As Boolean) As Boolean

        Try

            '接著把《单据操作历史》
            Strsql = "delete * from 单据操作历史 "
            ' Between includes both ends. Both picker values are formatted with OC_format_DateTime
            ' and wrapped in the ### delimiters that every date filter here uses.
            Strsql = Strsql & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            CNmain.RunSql(Strsql)
            '接著把《工资单总表》
            Strsql = "delete * from 工资单总表 "
            ' Year and month are stored as text and compared as strings; the zero-padded yyyy年MM月
            ' format keeps string order equal to date order. Choosing the 15th of month 03 through
            ' the 5th of month 05 matches months 03, 04 and 05 in full.
            Strsql = Strsql & " where [年月] >= '" & DTPrq1.Value.ToString("yyyy年MM月") & "' and [年月] <= '" & DTPrq2.Value.ToString("yyyy年MM月") & "'"

            CNmain.RunSql(Strsql)
            '接著把《工资单明细》
            Strsql = "delete * from 工资单明细 "
            Strsql = Strsql & " where [年月] >= '" & DTPrq1.Value.ToString("yyyy年MM月") & "' and [年月] <= '" & DTPrq2.Value.ToString("yyyy年MM月") & "'"

            CNmain.RunSql(Strsql)
            '接著把《计件工资明细》
            Strsql = "delete * from 计件工资明细 "
            ' Detail rows are found through their header's date, so each detail table must be
            ' cleared before its header table; deleting the header first would empty the subquery
            ' and leave the details behind.
            Strsql = Strsql & " where [单据编号] in (select  单据编号 from 计件工资总表 where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###)"

            CNmain.RunSql(Strsql)
            '接著把《计件工资总表》
            Strsql = "delete * from 计件工资总表 "
            Strsql = Strsql & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            CNmain.RunSql(Strsql)
            '接著把《金额表》
            Strsql = "delete * from 金额表 "
            Strsql = Strsql & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            CNmain.RunSql(Strsql)
            '接著把《库存动态表》
            Strsql = "delete * from 库存动态表 "
            Strsql = Strsql & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            CNmain.RunSql(Strsql)
            '接著把《收付款单》
            Strsql = "delete * from 收付款单 "
            Strsql = Strsql & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            CNmain.RunSql(Strsql)
            '接著把《收入费用明细》
            Strsql = "delete * from 收入费用明细 "
            Strsql = Strsql & " where [单据编号] in (select  单据编号 from 收入费用 where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###)"

            CNmain.RunSql(Strsql)
            '接著把《收入费用》 
            Strsql = "delete * from 收入费用 "
            Strsql = Strsql & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            CNmain.RunSql(Strsql)
            '接著把《需求量变动表》
            Strsql = "delete * from 需求量变动表 "
            Strsql = Strsql & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            CNmain.RunSql(Strsql)
            '接著把《业务单据明细》
            Strsql = "delete * from 业务单据明细 "
            Strsql = Strsql & " where [单据编号] in (select  单据编号 from 业务单据 where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###)"

            CNmain.RunSql(Strsql)
            '接著把《业务单据生产工序流程》
            Strsql = "delete * from 业务单据生产工序流程 "
            ' This table also depends on 业务单据, which is why 业务单据 is deleted last.
            Strsql = Strsql & " where [单据编号] in (select  单据编号 from 业务单据 where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###)"

            CNmain.RunSql(Strsql)
            '最后是《业务单据》
            Strsql = "delete * from 业务单据 "
            Strsql = Strsql & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            CNmain.RunSql(Strsql)


            If Prompt_Flag = True Then
                Me.Cursor = Cursors.Default
                ' The log entry is written before the caller commits.
                MyProg.Mdl_公共子程序.Sysrec_Add(Now(), OC_Curr_Gh, "删除单据，起始:" & DTPrq1.Value.ToString(OC_format_DateTime) _
                                                                & "  终止:" & DTPrq2.Value.ToString(OC_format_DateTime))
                MessageBox.Show("删除操作完成！")
            End If

            Return True
        Catch ex As Exception

            Me.Cursor = Cursors.Default
            MessageBox.Show("操作失败!" & vbCrLf & ex.Message)
            ' Returning False makes btndel_Click roll back every delete already run.
            Return False
        End Try
    End Function

    Private Sub btnclose_Click(sender As System.Object, e As System.EventArgs) Handles btnclose.Click
        ' Closes a form shown with ShowDialog without deleting anything.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub
End Class
