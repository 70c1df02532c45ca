' Imports data from an older database, either an Access file or a SQL Server database reached
' through OLE DB, into the current main database CNmain. The shared DataTable dt, bound to the
' grid dgv, is the progress display: each import step adds a row with a total and a live count.
' btnStartIn_Click runs the checks in order: the target must be empty, the source must connect,
' the user must confirm, and the source must have the old schema. It then sets the opening-balance
' flag and calls the IN_ routines in a fixed order, stopping at the first one that returns False.
' In_Proc_SPBH_Chg normalizes product codes across many tables of CNmain and reports progress
' through the same grid.
Imports System.Data.OleDb
Partial Public Class FrmSet_In_old_mdb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appears only in Check_OldDB's error message, naming the old-program version the user should
    ''' upgrade to before importing.
    ''' </summary>
    Dim OldProgramBestNewVer As String = "8.52"

    ''' <summary>
    ''' Holds the progress rows. Each step appends one row, and the code updates the last grid row's
    ''' 进度 cell while that step runs.
    ''' </summary>
    Dim dt As New DataTable
    Dim SP As New Class_SP
    Dim Kh As New Class_Kh
    Dim Gys As New Class_GYS

    Sub New()
        '此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        '先判断人员权限
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("系统设置", True, "") = False Then
            ' Reached when the employee lacks the 系统设置 permission. The rest of the constructor is
            ' skipped.
            Me.Close()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Builds the three read-only progress columns, then sets up the backup and clear-all buttons
    ''' from the database type and whether the target already holds data.
    ''' </summary>
    Private Sub FrmSet_Upoldmdb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dt.Columns.Add("项目", GetType(String))
        dt.Columns.Add("总数", GetType(Integer))
        dt.Columns.Add("进度", GetType(Integer))
        dgv.DataSource = dt
        dgv.Columns("项目").Width = 200
        dgv.Columns("总数").Width = 150
        dgv.Columns("进度").Width = 150
        dgv.Columns("项目").ReadOnly = True
        dgv.Columns("总数").ReadOnly = True
        dgv.Columns("进度").ReadOnly = True

        ' The backup button is shown only for an Access main database, and the no-data branch
        ' below can hide it again.
        If LOC_Str_DbType = "access" Then
            BtnBak.Visible = True
        Else
            BtnBak.Visible = False
        End If
        ' Check_Have_Data_Flag returns True when its queries fail, so a failed check leaves the
        ' clear-all button enabled.
        If Check_Have_Data_Flag() = False Then '没有数据
            BtnBak.Visible = False
            BtnCls_All_Data.Enabled = False
            BtnCls_All_Data.Text = "无数据，已清空"
        Else '有数据
            BtnCls_All_Data.Visible = True
            BtnCls_All_Data.Text = "点击清空所有数据"
        End If
    End Sub

    Private Sub BtnSelectFile_Click_1(sender As System.Object, e As System.EventArgs) Handles BtnSelectFile.Click
        Dim openFileDialog1 As New OpenFileDialog()

        openFileDialog1.InitialDirectory = TxtDbPath.Text
        openFileDialog1.Filter = "主数据库文件、备份文件|kcgldb.mdb;kcgldb.bak|所有文件|*.*"
        openFileDialog1.FilterIndex = 1
        Dim r As Int32 = openFileDialog1.ShowDialog()
        openFileDialog1.Dispose()

        ' A value of 1 is DialogResult.OK. Cancelling leaves the current path in TxtDbPath
        ' unchanged.
        If r = 1 Then
            TxtDbPath.Text = openFileDialog1.FileName
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Tests only the Access file path. The SQL Server fields are tested only when the import
    ''' starts.
    ''' </summary>
    Private Sub Btntestmdb_Click(sender As System.Object, e As System.EventArgs) Handles Btntestmdb.Click
        '打开 access数据库
        If MyProg.Mdl_公共子程序.Test_Link_Mdb(TxtDbPath.Text) = True Then
            MessageBox.Show("打开成功！", "成功", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("打开失败！", "失败", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Any exception from the probe query means the source lacks the table or column the import
    ''' expects, and the user is told to upgrade. Only the query's success is checked, so an empty
    ''' table still passes.
    ''' </summary>
    Private Function Check_OldDB(ByVal olddb As MyDB) As Boolean
        '检测表 生成老的系统，应该要有 
        Dim rs As OleDbDataReader = Nothing
        Try
            Dim sql As String
            sql = "select top 1 成品编号 from 产品替用关系表 "
            olddb.RunSql(sql, rs)
            Check_OldDB = True
        Catch ex As Exception
            MessageBox.Show("当前选中的旧版数据库有误，请先将旧版软件升级到最新的" & OldProgramBestNewVer & "版，再进行导入！")
            Check_OldDB = False
        Finally
            If IsNothing(rs) = False Then rs.Close()
        End Try
    End Function

    ''' <summary>
    ''' Queries the product, customer and supplier tables in that order and returns True at the
    ''' first one with any row. It returns False only when all three are empty.
    ''' </summary>
    Private Function Check_Have_Data_Flag() As Boolean
        '检测一些主要表里面是否有数据
        Dim rs As OleDbDataReader = Nothing
        Try
            CNmain.RunSql("select top 1 产品编号 from 产品信息 ", rs)
            If rs.HasRows Then Return True

            CNmain.RunSql("select top 1 客户编号 from 客户信息 ", rs)
            If rs.HasRows Then Return True

            CNmain.RunSql("select top 1 供应商编号 from 供应商信息 ", rs)
            If rs.HasRows Then Return True

            Return False
        Catch ex As Exception
            MessageBox.Show("检测数据失败！" & vbCrLf & ex.Message)
            ' A failed check counts as "has data". This blocks the import in btnStartIn_Click
            ' instead of letting it run over a database whose contents are unknown.
            Return True
        Finally
            If IsNothing(rs) = False Then rs.Close()
        End Try
    End Function

    Private Sub btnStartIn_Click(sender As System.Object, e As System.EventArgs) Handles btnStartIn.Click
        Dim qcCn As New MyDB
        Dim rs As OleDbDataReader = Nothing
        Try
            ' Refuses to import into a non-empty database, so imported records never mix with
            ' existing ones.
            If Check_Have_Data_Flag() Then '有数据
                MessageBox.Show("当前数据库里已经有数据了，不能再导入！" & vbCrLf & _
                                "您可以使用工具菜单下的【清空所有数据】功能清除之后再导入")
                Exit Sub
            End If

            ' optmdb selects the source kind. The connection is tested before the confirmation
            ' prompt, so the user confirms only a reachable source.
            If Me.optmdb.Checked Then
                If MyProg.Mdl_公共子程序.Test_Link_Mdb(TxtDbPath.Text) = False Then
                    MessageBox.Show("打开mdb数据库失败！", "失败", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            Else
                If MyProg.Mdl_公共子程序.Test_Link_SQL(TxtSQLServerName.Text, TxtSQLDBname.Text, TxtSQLUsername.Text, TxtSQLPassword.Text) = False Then
                    MessageBox.Show("SQL数据库连接失败！", "失败", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If

            If MessageBox.Show("您确认现在开始导入吗？", "提示", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub

            If Me.optmdb.Checked Then
                ' Access sources open as user admin with the password from Mdl_加密. SQL Server
                ' sources pass the server name as the last argument.
                qcCn.OpenDb("access", TxtDbPath.Text, "admin", MyRunTimes.Mdl_加密.Mdb_Pass, "")
            Else
                qcCn.OpenDb("sqlserveroledb", TxtSQLDBname.Text, TxtSQLUsername.Text, TxtSQLPassword.Text, TxtSQLServerName.Text)
            End If

            ' If this returns here after the connection is opened, the Finally block still closes
            ' qcCn.
            If Check_OldDB(qcCn) = False Then Exit Sub '检测旧表

            Me.Cursor = Cursors.WaitCursor '等待鼠标状态
            Me.btnStartIn.Enabled = False

            ' The 期初建帐 flag is set to 1 and stored for the whole import. It is written back to 0
            ' only after every step below returns True.
            LOA_Int_qcjz_flag = 1
            write_sysinfo_simp_para("期初建帐", LOA_Int_qcjz_flag)

            '----------------开始导入--------------------
            '生产工序
            If IN_scgx(qcCn) = False Then
                ' Every step follows the same pattern. A False result ends the import at once and
                ' later steps do not run.
                Exit Sub
            Else
                ' SysVal_read is called with a list's name only after that list imports
                ' successfully and before the steps that follow it.
                SysVal_read("生产工序")
            End If

            '仓库
            If IN_ck(qcCn) = False Then
                Exit Sub
            Else
                SysVal_read("仓库")
            End If

            '产品类别
            If IN_LB(qcCn, "产品类别") = False Then
                Exit Sub
            Else
                SysVal_read("产品类别")
            End If

            '产品信息
            If IN_sp(qcCn) = False Then
                ' Products are imported after the process, warehouse and product-category steps,
                ' and before any business documents.
                Exit Sub
            End If

            '客户类别
            If IN_LB(qcCn, "客户类别") = False Then
                Exit Sub
            Else
                SysVal_read("客户类别")
            End If

            '客户信息
            If IN_kh(qcCn) = False Then
                Exit Sub
            End If

            '供应商类别
            If IN_LB(qcCn, "供应商类别") = False Then
                Exit Sub
            Else
                SysVal_read("供应商类别")
            End If

            '供应商信息
            If IN_gys(qcCn) = False Then
                Exit Sub
            End If

            '期初
            If IN_Yw_Qcjz(qcCn) = False Then
                ' Business documents start here, after all product, customer and supplier master
                ' data are in place.
                Exit Sub
            End If

            '报废单
            If IN_Yw_Bfd(qcCn) = False Then
                Exit Sub
            End If

            '报损单
            If IN_Yw_Bsd(qcCn) = False Then
                Exit Sub
            End If

            '组装单
            If IN_Yw_Zcd(qcCn) = False Then
                Exit Sub
            End If

            '盘点单
            If IN_Yw_Pdd(qcCn) = False Then
                Exit Sub
            End If

            '工序单
            If IN_Yw_chtjd(qcCn) = False Then
                Exit Sub
            End If

            '销售单
            If IN_Yw_xsd(qcCn) = False Then
                Exit Sub
            End If

            '领料单
            If IN_Yw_lld(qcCn) = False Then
                Exit Sub
            End If

            '委加工出库单
            If IN_Yw_wjgckd(qcCn) = False Then
                Exit Sub
            End If

            '借出单
            If IN_Yw_jcd(qcCn) = False Then
                Exit Sub
            End If

            '采购入库单
            If IN_Yw_cgrkd(qcCn) = False Then
                Exit Sub
            End If

            '生产入库单
            If IN_Yw_scrkd(qcCn) = False Then
                Exit Sub
            End If

            '委加工入库单
            If IN_Yw_wjgrkd(qcCn) = False Then
                Exit Sub
            End If

            '借入单
            If IN_Yw_jrd(qcCn) = False Then
                Exit Sub
            End If

            '收款单
            If IN_Yw_skd(qcCn) = False Then
                Exit Sub
            End If

            '付款单
            If IN_Yw_fkd(qcCn) = False Then
                Exit Sub
            End If

            '其它收入单
            If IN_Yw_qtsr(qcCn) = False Then
                Exit Sub
            End If

            '费用支出单
            If IN_Yw_fyzc(qcCn) = False Then
                Exit Sub
            End If

            '销售合同
            If IN_Yw_xsht(qcCn) = False Then
                Exit Sub
            End If

            '销售订单
            If IN_Yw_xsdd(qcCn) = False Then
                Exit Sub
            End If

            '采购合同
            If IN_Yw_cght(qcCn) = False Then
                Exit Sub
            End If

            '采购订单
            If IN_Yw_cgdd(qcCn) = False Then
                Exit Sub
            End If

            '生产任务单
            If IN_Yw_scrwd(qcCn) = False Then
                Exit Sub
            End If

            '产品的最后整理
            If IN_sp(qcCn) = False Then
                ' IN_sp, IN_kh and IN_gys run a second time, with the same connection, after every
                ' document import.
                Exit Sub
            End If

            '客户的最后整理
            If IN_kh(qcCn) = False Then
                Exit Sub
            End If

            '供应商的最后整理
            If IN_gys(qcCn) = False Then
                Exit Sub
            End If


            LOA_Int_qcjz_flag = 0
            write_sysinfo_simp_para("期初建帐", LOA_Int_qcjz_flag)
            SysVal_read("")

            Me.Cursor = Cursors.Default '鼠标状态改回
            ' Shown only when every step returned True.
            MessageBox.Show("导入操作成功！")

        Catch ex As Exception
            ' The cursor is reset here and again in Finally. The message carries the exception
            ' text.
            Me.Cursor = Cursors.Default '鼠标状态改回

            MessageBox.Show("导入操作失败！" & vbCrLf & ex.Message)
        Finally
            Me.Cursor = Cursors.Default '鼠标状态改回
            If IsNothing(rs) = False Then rs.Close()
            ' qcCn is closed on every exit path, including the early Exit Sub returns after the
            ' connection is opened.
            If IsNothing(qcCn) = False Then qcCn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Counts the distinct product codes in 业务单据明细 for the progress row. It then walks them in
    ''' order and renames each code whose normalized form differs, in every table that stores
    ''' product codes.
    ''' </summary>
    Public Function In_Proc_SPBH_Chg() As Boolean
        '整理产品编号
        Dim rs As OleDbDataReader = Nothing
        Dim sql = ""
        Dim Index As Integer = 0
        Dim spbh As String = ""
        Dim spbh_new As String = ""

        Try
            '进度条
            CNmain.RunSql("select count(*) as spnum from " & _
                       " ( select distinct 产品编号 from 业务单据明细 ) " & _
                       "  ", rs)
            rs.Read()
            ' One progress row is added for this step. Its total is the distinct-code count read
            ' just above.
            dr = dt.NewRow '添加行数据
            dr("项目") = "产品编号的整理"
            dr("总数") = rs("spnum")
            dr("进度") = 0
            dt.Rows.Add(dr)
            ' Selecting the new row's first cell makes the grid show the row being updated.
            Me.dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)

            ' The count reader is closed before rs is reused for the code list.
            If IsNothing(rs) = False Then rs.Close()

            '开始
            CNmain.RunSql("select distinct 产品编号 from 业务单据明细 order by 产品编号 " & _
                       "  ", rs)

            While rs.Read()
                Index = Index + 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = Index
                ' Index / 10 equals Int(Index / 10) only when Index is a multiple of 10. For
                ' example, 20/10 = 2 = Int(2), but 25/10 = 2.5 ≠ 2. This lets the UI repaint every
                ' 10 codes.
                If Index / 10 = Int(Index / 10) Then Application.DoEvents()

                '整理
                spbh = rs("产品编号").ToString
                spbh_new = MyProg.Mdl_公共子程序.OC_Str_Rules(spbh)
                ' The comparison ignores case, so a code that differs from its normalized form
                ' only by letter case, such as "ab" against "AB", is left unchanged.
                If spbh.ToUpper <> spbh_new.ToUpper Then

                    ' The renamed code is the normalized code with ".." appended.
                    spbh_new = spbh_new & ".." '不断增加 ..
                    ' Each rename is logged with the current time, the current employee and the
                    ' original code.
                    MyProg.Mdl_公共子程序.Sysrec_Add(Now, Mdl_全局变量.OC_Curr_Gh, "导入旧数据-整理产品编号:" & spbh)

                    '先更新主体文字内容，再更新 明细数据
                    '所有表要更新的
                    Dim tb As String = ""
                    Dim tbap() As String
                    Dim tbnum As Integer
                    tbnum = 0
                    ' The array is sized 100, but filling starts at index 1, so index 0 is unused
                    ' and tbnum ends at 21, the number of tables listed.
                    ReDim tbap(100)
                    tbnum = tbnum + 1
                    tbap(tbnum) = "仓库"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "产品图片"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "产品信息"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "单据"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "记忆价格"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "库存动态表"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "业务单据明细"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "结帐表_商品"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "盘点过产品清单"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "产品文档路径表"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "产品组装表"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "产品工序单价"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "产品批次表"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "产品生产工序流程表"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "序列号清单"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "序列号动态"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "需求量变动表"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "结帐表_外加工数"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "计件工资总表"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "产品借取数"
                    tbnum = tbnum + 1
                    tbap(tbnum) = "产品清单表"

                    For i As Integer = 1 To tbnum
                        tb = tbap(i)
                        ' The table name is bracketed, and single quotes in both codes are doubled
                        ' so they stay inside the SQL string literals.
                        sql = "update [" & tbap(i) & "] set [产品编号]='" & Replace(spbh_new, "'", "''") & "' where [产品编号]='" & Replace(spbh, "'", "''") & "'"
                        CNmain.RunSql(sql.ToString())
                    Next

                    '特殊
                    tb = "产品组装表"
                    ' 产品组装表 also stores codes in 组装产品编号, so that column is renamed in a separate
                    ' statement.
                    sql = "update [" & tb & "] set [组装产品编号]='" & Replace(spbh_new, "'", "''") & "' where [组装产品编号]='" & Replace(spbh, "'", "''") & "'"
                    CNmain.RunSql(sql.ToString())

                End If
            End While

            Return True
        Catch ex As Exception
            ' spbh holds the last code read, so the message names the code being handled when the
            ' failure happened.
            MessageBox.Show("对产品编号:" & spbh & "  的整理失败！" & vbCrLf & vbCrLf & ex.Message)
            Return False
        Finally
            If IsNothing(rs) = False Then rs.Close()
        End Try
    End Function

End Class
