' Handles one type of business document, 形态转换单, on a form with two grids. DGVq holds detail rows
' stored with zero or negative quantity; they are shown negated. DGVh holds rows with positive
' quantity, and its totals go to the 转换后 labels. Check_Qx applies the employee's permission-based
' column hiding to both grids. The two *_Default_Val methods give both grids the same default
' columns and values. CellValidating checks quantity edits, then recalculates the edited row and
' the overall totals. Load_Dj fills the header controls and both grids from the database by
' document number. Cur_Dgv tracks whichever grid last had focus.
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyVal

Partial Public Class frmyw_xtzhd
    Inherits System.Windows.Forms.Form

    '对单据进行添 修 查的时候传入的相关业务号


    '***********************common关于DGV的常规写法**************************
    Private Sub Check_Qx()
        '查询员工权限
        Dim Qxyglb() As String = {"进货价", "最后进货价", "成本单价", "成本金额"}
        ' The price/cost list and the stock-count list are passed unchanged to both grids, so the
        ' two sides hide the same columns for the same employee.
        Dim Qxyglb2() As String = {"总库存数", "当前仓库库存"}
        Set_DGV_YgQx(DGVq, Qxyglb, Qxyglb2)
        Set_DGV_Hide_Dw2_XLH_PC(DGVq, "形态转换单")
        Set_DGV_YgQx(DGVh, Qxyglb, Qxyglb2)
        Set_DGV_Hide_Dw2_XLH_PC(DGVh, "形态转换单")
        '如果具有禁看所有单价金额，则不显示总的成本金额
        If OC_Check_Ygqx("禁看所有单价金额", False, "") Then
            ' These cost total labels sit outside the grids, so the per-grid settings above do not
            ' reach them and they must be hidden here.
            lbhjcbh.Visible = False
            lbhjcbq.Visible = False
        End If
    End Sub
    '初化gvq对象的单据数据类:设置该单据类型的默认录入的列名称（该数组录入了列，防止重复录入同名列）及值
    Private Sub DGVq_Default_Val()
        Dim DefaultColName() As String
        Dim DefaultColVal() As String
        ' The arrays are over-allocated to 101 slots and filled by incrementing nou. They are then
        ' trimmed to nou+1 entries; with the five defaults below, nou ends at 4 and both arrays
        ' have length 5. The numeric 0 values are stored as strings because the arrays are String.
        ReDim DefaultColName(100)
        ReDim DefaultColVal(100)
        Dim nou As Integer = -1
        nou = nou + 1 : DefaultColName(nou) = "数量" : DefaultColVal(nou) = 0
        nou = nou + 1 : DefaultColName(nou) = "数量2" : DefaultColVal(nou) = 0
        nou = nou + 1 : DefaultColName(nou) = "备注" : DefaultColVal(nou) = ""
        nou = nou + 1 : DefaultColName(nou) = "成本金额" : DefaultColVal(nou) = 0
        nou = nou + 1 : DefaultColName(nou) = "重量小计" : DefaultColVal(nou) = 0
        ' Trimming keeps the unused Nothing slots from being passed to Set_Default_ColName_Val as
        ' extra column names.
        ReDim Preserve DefaultColName(nou)
        ReDim Preserve DefaultColVal(nou)

        DGVq.YwDjTable.Set_Default_ColName_Val(DefaultColName, DefaultColVal)
        ' The document type is set after the defaults, and the totals are then recomputed so the
        ' form labels match the current grid contents.
        Me.DGVq.YwDjTable.Ywlx = "形态转换单"
        Re_Cmp_HjVal()
    End Sub
    '初化gvh对象的单据数据类:设置该单据类型的默认录入的列名称（该数组录入了列，防止重复录入同名列）及值
    Private Sub DGVh_Default_Val()
        ' This uses the same column names and defaults as DGVq_Default_Val, so the two grids stay
        ' comparable row for row. A change to one list usually needs the same change in the other.
        Dim DefaultColName() As String
        Dim DefaultColVal() As String
        ReDim DefaultColName(100)
        ReDim DefaultColVal(100)
        Dim nou As Integer = -1
        nou = nou + 1 : DefaultColName(nou) = "数量" : DefaultColVal(nou) = 0
        nou = nou + 1 : DefaultColName(nou) = "数量2" : DefaultColVal(nou) = 0
        nou = nou + 1 : DefaultColName(nou) = "备注" : DefaultColVal(nou) = ""
        nou = nou + 1 : DefaultColName(nou) = "成本金额" : DefaultColVal(nou) = 0
        nou = nou + 1 : DefaultColName(nou) = "重量小计" : DefaultColVal(nou) = 0
        ReDim Preserve DefaultColName(nou)
        ReDim Preserve DefaultColVal(nou)

        DGVh.YwDjTable.Set_Default_ColName_Val(DefaultColName, DefaultColVal)
        Me.DGVh.YwDjTable.Ywlx = "形态转换单"
        Re_Cmp_HjVal()
    End Sub
#Region "dgvq事件"
    ''' <summary>
    ''' Only 数量, 数量2 and 备注 are handled, and edits to any other column pass through untouched. The
    ''' Finally block recomputes totals on every path, including the Exit Sub lines after a
    ''' cancelled edit, because VB runs Finally on Exit Sub inside Try.
    ''' </summary>
    Private Sub DGVq_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DGVq.CellValidating
        Try
            Dim newVal As Decimal

            '检查单元格值是否有效
            Select Case DGVq.Columns(e.ColumnIndex).Name
                Case Is = "数量", "数量2"
                    Try
                        newVal = 0
                        ' Traced cases: an empty entry becomes 0. "abc" cancels the edit and keeps
                        ' the user in the cell. "12.5" is stored as 12.5. Anything above
                        ' OC_Max_Val is rejected with its own message.
                        If e.FormattedValue.ToString = "" Then
                            newVal = 0
                        Else
                            If Not IsNumeric(e.FormattedValue.ToString) Then
                                e.Cancel = True
                                MsgBox("要求录入数字！", MsgBoxStyle.Information)
                                Exit Sub
                            ElseIf CDec(e.FormattedValue.ToString) > OC_Max_Val Then
                                MsgBox("您录入的数值过大，请检查！")
                                e.Cancel = True
                                Exit Sub
                            Else
                                newVal = CDec(e.FormattedValue.ToString)
                            End If
                        End If

                        ' The parsed value is written into the cell before the grid commits the
                        ' edit, so Re_Cmp_RowVal reads the new quantity rather than the old one.
                        DGVq.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = newVal

                        Re_Cmp_RowVal(DGVq, e.RowIndex, DGVq.Columns(e.ColumnIndex).Name)
                    Catch ex As Exception
                        e.Cancel = True
                        MsgBox("要求录入数字！", MsgBoxStyle.Information)
                    End Try
                ' The remark text is written through unchanged; no length or content check is
                ' made.
                Case Is = "备注"
                    '写入新的单元格值
                    DGVq.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = e.FormattedValue.ToString
            End Select

        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try
    End Sub
    '--------------右键----------------
    Private Sub DGVq_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGVq.GotFocus
        ' Load_Dj also resets this to DGVq after loading, so Cur_Dgv always names the grid the
        ' user last entered.
        Cur_Dgv = DGVq
    End Sub

    Private Sub DGVq_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGVq.MouseUp
        ' The menu opens only on a right click while BtnEdit is enabled. When BtnEdit is hidden,
        ' every item except 查看产品 is hidden. Otherwise every item is made visible again, which
        ' undoes any earlier hiding.
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            If BtnEdit.Visible = False Then
                Dim sItem As ToolStripItem
                For Each sItem In ContextMenuStrip_Edit.Items
                    If sItem.Name <> 查看产品ToolStripMenuItem.Name Then
                        sItem.Visible = False
                    End If
                Next
            Else
                Dim sItem As ToolStripItem
                For Each sItem In ContextMenuStrip_Edit.Items
                    sItem.Visible = True
                Next
            End If
            ' The menu is placed at the screen cursor position, not relative to the grid.
            ContextMenuStrip_Edit.Show(Control.MousePosition.X, Control.MousePosition.Y)
        End If
    End Sub
#End Region
#Region "dgvh事件"
    ''' <summary>
    ''' The validation rules are the same as DGVq_CellValidating, except they target DGVh. A change
    ''' to the accepted range or messages should be made in both.
    ''' </summary>
    Private Sub DGVh_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DGVh.CellValidating
        Try
            Dim newVal As Decimal

            '检查单元格值是否有效
            Select Case DGVh.Columns(e.ColumnIndex).Name
                Case Is = "数量", "数量2"
                    Try
                        newVal = 0
                        If e.FormattedValue.ToString = "" Then
                            newVal = 0
                        Else
                            If Not IsNumeric(e.FormattedValue.ToString) Then
                                e.Cancel = True
                                MsgBox("要求录入数字！", MsgBoxStyle.Information)
                                Exit Sub
                            ElseIf CDec(e.FormattedValue.ToString) > OC_Max_Val Then
                                MsgBox("您录入的数值过大，请检查！")
                                e.Cancel = True
                                Exit Sub
                            Else
                                newVal = CDec(e.FormattedValue.ToString)
                            End If
                        End If

                        DGVh.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = newVal
                        Re_Cmp_RowVal(DGVh, e.RowIndex, DGVh.Columns(e.ColumnIndex).Name)
                    Catch ex As Exception
                        e.Cancel = True
                        MsgBox("要求录入数字！", MsgBoxStyle.Information)
                    End Try
                Case Is = "备注"
                    '写入新的单元格值
                    DGVh.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = e.FormattedValue.ToString
            End Select

        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try
    End Sub
    '--------------右键----------------
    Private Sub DGVh_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGVh.GotFocus
        Cur_Dgv = DGVh
    End Sub
    ''' <summary>
    ''' This mirrors the DGVq right-click handler, so either grid shows the same menu under the same
    ''' BtnEdit conditions.
    ''' </summary>
    Private Sub DGVh_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGVh.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            If BtnEdit.Visible = False Then
                Dim sItem As ToolStripItem
                For Each sItem In ContextMenuStrip_Edit.Items
                    If sItem.Name <> 查看产品ToolStripMenuItem.Name Then
                        sItem.Visible = False
                    End If
                Next
            Else
                Dim sItem As ToolStripItem
                For Each sItem In ContextMenuStrip_Edit.Items
                    sItem.Visible = True
                Next
            End If
            ContextMenuStrip_Edit.Show(Control.MousePosition.X, Control.MousePosition.Y)
        End If
    End Sub
#End Region
#Region "读取单据并装入DGV"

    ''' <summary>
    ''' 根据编号装入单据数据
    ''' </summary>
    ''' <param name="Djbh">单号</param>
    Public Function Load_Dj(ByVal Djbh As String) As Boolean
        ' Nothing is normalised to "" so that one check rejects both. The function then returns
        ' False without any message.
        If Djbh Is Nothing Then Djbh = ""
        If Djbh = "" Then Return False
        ' Each grid is initialised only if it has no DataSource yet, so repeated loads reuse the
        ' existing grid setup.
        If DGVq.DataSource Is Nothing Then Dgvq_init()
        If DGVh.DataSource Is Nothing Then DGVh_init()

        Dim Dr As OleDbDataReader = Nothing
        Dim lie As Integer = -1

        Try
            ' The totals for the DGVh side are stored in the 合计盘点前/合计盈亏 columns and aliased to the
            ' 转换后 names read below. Single quotes in Djbh are doubled before being placed in the
            ' SQL string.
            SqlStr = "select 仓库,退货,单位编号,单据编号,已审核,作废,日期,单据备注,合计数量,合计重量,合计成本金额," &
                    "合计盘点前数量 as 转换后合计数量,合计盘点前金额 as 转换后合计重量,合计盈亏金额 as 转换后合计成本金额" &
                    ",经手人,制单人, 单据状态,领料人,领用车间,生产任务单_单据编号,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人 " &
                                "from 业务单据 where 业务类型='形态转换单' and 单据编号='" & Djbh.Replace("'", "''") & "' " &
                                        "order by id"
            If Not IsNothing(Dr) Then Dr.Close()
            CNmain.RunSql(SqlStr, Dr)
            ' When no header row exists, the user is told and False is returned. The Finally block
            ' still closes the reader and recomputes totals.
            If Not Dr.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If

            Dr.Read()
            Sou_djbh = Dr.Item("单据编号")
            Me.TxtDjbh.Text = Sou_djbh
            Me.DTPrq.Value = Dr.Item("日期")
            Me.cmbck.Text = Dr.Item("仓库")
            Me.CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(Dr.Item("经手人")))  '根据工号定位到指定员工，如果不存在该工号或为空则显示为-1
            Me.cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(Dr.Item("单据备注"))
            Me.Lbgh.Text = OC_DbFiledVal_Ret_StrVal(Dr.Item("制单人"))
            Me.cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(Dr.Item("单据状态"))
            ' The Sou_ flags keep the values as loaded, while Dj_Sh_Flag and Dj_ZF_Flag are the
            ' copies exposed by the form.
            Sou_Dj_Sh_Flag = Dr.Item("已审核") '先罗列，但是是接在另外一个读取函数后面，不另外去查询数据库。
            Dj_Sh_Flag = Sou_Dj_Sh_Flag  '传出的
            Sou_Dj_ZF_Flag = Dr.Item("作废") '先罗列，但是是接在另外一个读取函数后面，不另外去查询数据库。
            Dj_ZF_Flag = Sou_Dj_ZF_Flag  '传出的

            '读取单据的审核日期、审核人、作废日期、及作废人

            Me.cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(Dr.Item("推送给业务"))
            Me.cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(Dr.Item("推送备注"))
            ' The status, receipt, approval and void panels are filled only for approved
            ' documents. The void details are read only when the document is also approved.
            If Me.Dj_Sh_Flag Then
                Me.Pansendstate.Visible = True
                Me.lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(Dr.Item("状态更新日期"))
                Me.lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(Dr.Item("推送接收日期"))
                Me.Pansh.Visible = True
                Me.lbshrq.Text = OC_DbFiledVal_Ret_StrVal(Dr.Item("审核日期"))
                Me.lbshr.Text = OC_DbFiledVal_Ret_StrVal(Dr.Item("审核人"))

                If Me.Dj_ZF_Flag Then
                    Me.Panzf.Visible = True
                    Me.lbzfr.Text = OC_DbFiledVal_Ret_StrVal(Dr.Item("作废人"))
                    Me.lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(Dr.Item("作废日期"))
                End If

                ' Each label is reformatted only if its text parses as a date, so an empty or
                ' non-date value is left as read.
                If IsDate(Me.lbDj_Staterq.Text) Then Me.lbDj_Staterq.Text = CDate(Me.lbDj_Staterq.Text).ToString(OC_format_Date)
                If IsDate(Me.lbrecrq.Text) Then Me.lbrecrq.Text = CDate(Me.lbrecrq.Text).ToString(OC_format_Date)
                If IsDate(Me.lbshrq.Text) Then Me.lbshrq.Text = CDate(Me.lbshrq.Text).ToString(OC_format_Date)
                If IsDate(Me.lbzfrq.Text) Then Me.lbzfrq.Text = CDate(Me.lbzfrq.Text).ToString(OC_format_Date)
            End If

            Me.LBhjslq.Text = OC_DbFiledVal_Ret_DecimalVal(Dr.Item("合计数量")).ToString(OC_format_Num)
            Me.lbhjzlq.Text = OC_DbFiledVal_Ret_DecimalVal(Dr.Item("合计重量")).ToString(OC_format_Num)
            ' Cost totals use LOA_Str_dj_xsd for their decimals, while quantity and weight totals
            ' use OC_format_Num.
            Me.lbhjcbq.Text = OC_DbFiledVal_Ret_DecimalVal(Dr.Item("合计成本金额")).ToString(LOA_Str_dj_xsd)

            Me.LBhjslh.Text = OC_DbFiledVal_Ret_DecimalVal(Dr.Item("转换后合计数量")).ToString(OC_format_Num)
            Me.lbhjzlh.Text = OC_DbFiledVal_Ret_DecimalVal(Dr.Item("转换后合计重量")).ToString(OC_format_Num)
            Me.lbhjcbh.Text = OC_DbFiledVal_Ret_DecimalVal(Dr.Item("转换后合计成本金额")).ToString(LOA_Str_dj_xsd)

            ' Both calls go through DGVq's YwDjTable, one targeting DGVq with 数量<0 and one
            ' targeting DGVh with 数量>=0. The flag passed is Not Sou_Dj_Sh_Flag. Either call
            ' returning False aborts the load.
            If DGVq.YwDjTable.Dgv_Set_Rows_From_Djbh("形态转换单", Djbh, DGVq, True, Not Sou_Dj_Sh_Flag, "数量<0") = False Then
                Return False
            End If
            If DGVq.YwDjTable.Dgv_Set_Rows_From_Djbh("形态转换单", Djbh, DGVh, True, Not Sou_Dj_Sh_Flag, "数量>=0") = False Then
                Return False
            End If

            '。将数据库的数据循环添加到dgv中(减)
            SqlStr = "select 单据编号,产品编号,数量,单品重量,成本单价,备注,批次  " &
                            " from 业务单据明细 where 业务类型='形态转换单' and 单据编号='" & Djbh.Replace("'", "''") & "' and 数量<=0 " &
                                        "order by id"
            If Not IsNothing(Dr) Then Dr.Close()
            CNmain.RunSql(SqlStr, Dr)
            While Dr.Read()
                lie = lie + 1
                ' lie is the target row index. Add_row creates the row for the product, the stored
                ' values are copied in, and Re_Cmp_RowVal recalculates it as if 数量 had just been
                ' edited.
                DGVq.YwDjTable.Add_row(DGVq, Dr.Item("产品编号"), lie, "形态转换单", "")
                DGVq.Rows(lie).Cells("数量").Value = Dr.Item("数量") * -1
                DGVq.Rows(lie).Cells("单品重量").Value = Dr.Item("单品重量")
                DGVq.Rows(lie).Cells("成本单价").Value = Dr.Item("成本单价")
                DGVq.Rows(lie).Cells("备注").Value = Dr.Item("备注")
                DGVq.Rows(lie).Cells("批次").Value = Dr.Item("批次")
                Re_Cmp_RowVal(DGVq, lie, "数量")
            End While

            ' The index is reset so DGVh fills from row 0, independent of how many rows DGVq
            ' received.
            lie = -1
            '。将数据库的数据循环添加到dgv中(加)
            SqlStr = "select 单据编号,产品编号,数量,单品重量,成本单价,备注,批次  " &
                            " from 业务单据明细 where 业务类型='形态转换单' and 单据编号='" & Djbh.Replace("'", "''") & "' and 数量>0 " &
                                "order by id"
            If Not IsNothing(Dr) Then Dr.Close()
            CNmain.RunSql(SqlStr, Dr)
            While Dr.Read()
                lie = lie + 1
                DGVh.YwDjTable.Add_row(DGVh, Dr.Item("产品编号"), lie, "形态转换单", "")
                DGVh.Rows(lie).Cells("数量").Value = Dr.Item("数量")
                DGVh.Rows(lie).Cells("单品重量").Value = Dr.Item("单品重量")
                DGVh.Rows(lie).Cells("成本单价").Value = Dr.Item("成本单价")
                DGVh.Rows(lie).Cells("备注").Value = Dr.Item("备注")
                DGVh.Rows(lie).Cells("批次").Value = Dr.Item("批次")
                Re_Cmp_RowVal(DGVh, lie, "数量")
            End While


            ' A voided document is locked after all rows are loaded, so the grids are fully
            ' populated before editing is disabled.
            If Dj_ZF_Flag Then
                Lock_All()
            End If

            '将光标移动到最上面
            DGVq.CurrentCell = DGVq.Rows(0).Cells("产品编号")
            Cur_Dgv = DGVq
            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' On every exit path, including the early Return False lines, the reader is closed and
            ' the totals are recomputed from the grids.
            If Not IsNothing(Dr) Then Dr.Close()
            Re_Cmp_HjVal()
        End Try
    End Function
#End Region
#Region "打印单据"
    ''' <summary>
    ''' Printing is done by Prn_Dj with empty strings and False as its arguments.
    ''' </summary>
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        If BtnSave.Enabled = True And BtnSave.Visible = True Then
            Prn_Dj("", False, "")
        Else
            Prn_Dj("", False, "")
        End If
    End Sub
#End Region

End Class
