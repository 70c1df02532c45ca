' Handles grid editing, document loading and follow-on actions for a form whose line items sit in
' the DGV grid and whose header sits in separate controls. Load_Dj reads one header row and its
' detail rows by document number, fills the controls, and rebuilds and recalculates each grid row.
' It then sets lock and button state from the approved and void flags. DGV_CellEndEdit turns
' numeric entries into Decimals and recalculates that row, and both paths end in Re_Cmp_HjVal so
' totals follow every change. The export menu item copies the non-empty grid rows into a
' Class_MyInData and passes them to the frmyw_cgdd form returned by Menu_采购订单.
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MainWindow_Menu

Partial Public Class frmyw_cght
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the eight listed numeric columns are converted; an edit in any other column goes
    ''' straight to the Finally block, which still recomputes totals.
    ''' </summary>
    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Select Case DGV.Columns(e.ColumnIndex).Name
                Case "数量", "数量2", "不含税单价", "含税单价", "折扣", "税率", "不含税金额", "含税金额"
                    Dim Sv As String = ""
                    ' A DBNull cell is handled like an empty entry and ends up as 0.
                    If Not IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                        Sv = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    End If
                    Dim Nv As Decimal = 0
                    If Sv = "" Then
                        Nv = 0
                    Else
                        Nv = Mdl_公式计算.CmpGs(Sv)
                        ' Only the upper bound is checked, so negative results are kept. A value
                        ' above OC_Max_Val is replaced by 0 rather than left in the cell.
                        If Nv > MyVal.Mdl_全局常量.OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            Nv = 0
                        End If

                    End If


                    ' The cell now holds a Decimal, and the edited column's name is passed to
                    ' Re_Cmp_RowVal with the row index.
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Nv
                    '-----------------------------
                    '重新计算行的金额，税金等
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)
            End Select
        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            '-----------------------------
            '重新计算汇总以及整单的金额，税金等
            Call Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' Runs on a right click only while BtnEdit is enabled. When BtnEdit is hidden, every item
    ''' except 查看产品 is hidden; otherwise all items are made visible again, so a hidden state from an
    ''' earlier click does not carry over.
    ''' </summary>
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled Then
            If BtnEdit.Visible = False Then
                For Each Cm As ToolStripItem In ContextMenuStrip_Edit.Items
                    If Cm.Name = 查看产品ToolStripMenuItem.Name Then Continue For
                    Cm.Visible = False
                Next
            Else
                For Each Cm As ToolStripItem In ContextMenuStrip_Edit.Items
                    Cm.Visible = True
                Next
            End If
            ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)

        End If

    End Sub

    ''' <summary>
    ''' Returns False for a Nothing or empty number, a missing header row, a False from the detail
    ''' setup, or any exception. It returns True only after the header, rows and pictures are
    ''' loaded.
    ''' </summary>
    Function Load_Dj(ByVal Djbh As String) As Boolean

        ' Nothing is turned into "" so one check covers both cases.
        If Djbh Is Nothing Then Djbh = ""
        If Djbh = "" Then
            Return False
        End If
        ' The grid is set up only when it has no DataSource yet.
        If Me.DGV.DataSource Is Nothing Then
            Call Dgv_init()
        End If
        Dim ir As OleDb.OleDbDataReader = Nothing
        ' ni starts at -1 so the first detail row raises it to row index 0.
        Dim ni As Integer = -1
        Try
            '-------------------------------------------
            '读取单据主表
            '-------------------------------------------
            SqlStr = "select 单位编号,单据编号,已审核,作废,日期,有效日期,交货日期,单据备注,转入仓库,合计数量,合计重量,合计金额,生产状态,经手人,制单人,有效日期,签订地点,单据状态,其它约定事项,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人 from 业务单据 where 业务类型='采购合同' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(ir) Then ir.Close()
            CNmain.RunSql(SqlStr, ir)
            If Not ir.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            ' Only the first matching header row, in id order, is used.
            ir.Read()
            Sou_djbh = ir("单据编号") ' Djbh
            Me.TxtDjbh.Text = Sou_djbh 'Djbh
            Me.Uc_Gys1.SetBh(ir("单位编号").ToString)
            Me.DTPrq.Value = ir("日期")
            Me.DTPjhrq.Value = ir("交货日期")
            Me.DTPyxrq.Value = ir("有效日期")
            Me.CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(ir("经手人")))
            Me.cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(ir("单据备注"))
            Me.cmbcg_type.Text = OC_DbFiledVal_Ret_StrVal(ir("转入仓库"))
            Me.Lbgh.Text = OC_DbFiledVal_Ret_StrVal(ir("制单人"))
            Me.cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(ir("单据状态"))
            Me.LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(ir("合计数量")).ToString(Mdl_全局变量.OC_format_Num)
            Me.lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(ir("合计重量")).ToString(Mdl_全局变量.OC_format_Num)
            Me.lbhjje.Text = OC_DbFiledVal_Ret_DecimalVal(ir("合计金额")).ToString(Mdl_全局变量.LOA_Str_dj_xsd)
            Me.txtQDDD.Text = OC_DbFiledVal_Ret_StrVal(ir("签订地点"))
            Me.TxtOther_ydsx.Text = OC_DbFiledVal_Ret_StrVal(ir("其它约定事项"))
            ' The Sou_ flags keep the state as loaded, and the Dj_ flags start as copies of them.
            ' The Finally block decides on btncreat_dj from the Sou_ pair.
            Sou_Dj_Sh_Flag = ir("已审核")
            Sou_Dj_ZF_Flag = ir("作废")
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Dj_ZF_Flag = Sou_Dj_ZF_Flag
            Me.cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(ir("推送给业务"))
            Me.cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(ir("推送备注"))
            ' Both status panels appear only for approved documents. The void panel also needs the
            ' void flag, so a void document that is not approved shows neither panel.
            If Dj_Sh_Flag Then
                Me.Pansendstate.Visible = True
                Me.lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(ir("状态更新日期"))
                Me.lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(ir("推送接收日期"))

                Me.Pansh.Visible = True
                Me.lbshrq.Text = OC_DbFiledVal_Ret_StrVal(ir("审核日期"))
                Me.lbshr.Text = OC_DbFiledVal_Ret_StrVal(ir("审核人"))
                If Dj_ZF_Flag Then
                    Me.Panzf.Visible = True
                    Me.lbzfr.Text = OC_DbFiledVal_Ret_StrVal(ir("作废人"))
                    Me.lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(ir("作废日期"))

                End If

                ' Dates are reformatted with OC_format_Date only when the text parses as a date;
                ' blank or odd text is shown as stored.
                If IsDate(Me.lbDj_Staterq.Text) Then Me.lbDj_Staterq.Text = CDate(Me.lbDj_Staterq.Text).ToString(OC_format_Date)
                If IsDate(Me.lbrecrq.Text) Then Me.lbrecrq.Text = CDate(Me.lbrecrq.Text).ToString(OC_format_Date)
                If IsDate(Me.lbshrq.Text) Then Me.lbshrq.Text = CDate(Me.lbshrq.Text).ToString(OC_format_Date)
                If IsDate(Me.lbzfrq.Text) Then Me.lbzfrq.Text = CDate(Me.lbzfrq.Text).ToString(OC_format_Date)

            End If
            '----------------------------
            '把明细数据整合到DGV
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("采购合同", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False
            SqlStr = "select 单据编号,产品编号,数量,单价,折扣,税率,金额,单品重量,备注,要求到货日期,税后单价  from 业务单据明细 where 业务类型='采购合同' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(ir) Then ir.Close()
            CNmain.RunSql(SqlStr, ir)
            ' Each detail row is added at index ni, filled, and recalculated twice. The first pass
            ' runs from 数量, with the stored 单价 in 不含税单价. The second runs after the stored 税后单价 is
            ' written to 含税单价, so the row's final values follow from 含税单价.
            Do While ir.Read
                ni += 1
                DGV.YwDjTable.Add_row(DGV, ir("产品编号"), ni, "采购合同", Me.Uc_Gys1.GetBh)
                DGV.Rows(ni).Cells("数量").Value = ir("数量")
                DGV.Rows(ni).Cells("不含税单价").Value = ir("单价")
                DGV.Rows(ni).Cells("折扣").Value = ir("折扣")
                DGV.Rows(ni).Cells("税率").Value = ir("税率")
                DGV.Rows(ni).Cells("备注").Value = ir("备注")
                DGV.Rows(ni).Cells("单品重量").Value = ir("单品重量")
                DGV.Rows(ni).Cells("要求到货日期").Value = ir("要求到货日期")
                Call Re_Cmp_RowVal(ni, "数量")

                DGV.Rows(ni).Cells("含税单价").Value = ir("税后单价")
                Call Re_Cmp_RowVal(ni, "含税单价")
            Loop
            ywdj_pic.load_ywdj_pic("采购合同", Djbh, Me.UC_ywdj_pic_list1)
            ywdj_pic.set_djbh(Me.TxtDjbh.Text, Me.UC_ywdj_pic_list1)
            Me.lbdispic_text()
            '-------------------------------------------------
            If Dj_ZF_Flag = True Then
                Call Lock_All()
            End If
            Me.btnchg.Visible = Dj_Sh_Flag
            Me.DGV.CurrentCell = Me.DGV.Rows(0).Cells("产品编号")
            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Finally runs on every return. If the header row was never read, the Sou_ flags
            ' tested below still hold the values they had before this call.
            If Not IsNothing(ir) Then ir.Close()
            Call Re_Cmp_HjVal()
            ' btncreat_dj is shown only for a document that is approved and not void.
            If Sou_Dj_Sh_Flag = True And Sou_Dj_ZF_Flag = False Then
                Me.btncreat_dj.Visible = True
            End If
        End Try


    End Function

    Private Sub btncreat_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncreat_dj.Click
        Me.ContextMenuStrip_creat_dj.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 导出生成采购订单ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出生成采购订单ToolStripMenuItem.Click
        ' Export needs at least one of the two purchase-order permissions; with neither, it stops
        ' with a message.
        If OC_Check_Ygqx("采购订单_存为待审核单", False, "") = False And OC_Check_Ygqx("采购订单_存为正式单", False, "") = False Then MsgBox("权限不够:您没有采购订单【保存为待审核单、正式单】的权限！") : Exit Sub


        Dim MydataC As New Class_MyInData
        ' Rc counts the kept rows from -1, and the six arrays grow together by one slot for each
        ' one. For example, grid rows with 产品编号 A, empty and B fill indices 0 and 1.
        Dim Rc As Integer = -1
        MydataC.IN_Read_ywlx = "采购合同"
        MydataC.IN_Ret_Djbh = Me.TxtDjbh.Text
        MydataC.IN_Ret_inck = cmbcg_type.Text
        For i As Integer = 0 To Me.DGV.Rows.Count - 1
            Dim c As String = OC_DbFiledVal_Ret_StrVal(Convert.ToString(Me.DGV.Rows(i).Cells("产品编号").Value))
            If c = "" Then Continue For
            Rc += 1
            ReDim Preserve MydataC.IN_spbh(Rc)
            ReDim Preserve MydataC.IN_SL(Rc)
            ReDim Preserve MydataC.IN_DJ(Rc)
            ReDim Preserve MydataC.IN_ZK(Rc)
            ReDim Preserve MydataC.IN_SuiLi(Rc)
            ReDim Preserve MydataC.IN_Mxbz(Rc)
            MydataC.IN_spbh(Rc) = c
            MydataC.IN_SL(Rc) = OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(i).Cells("数量").Value.ToString)
            MydataC.IN_DJ(Rc) = OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(i).Cells("不含税单价").Value.ToString)
            MydataC.IN_ZK(Rc) = OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(i).Cells("折扣").Value.ToString)
            MydataC.IN_SuiLi(Rc) = OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(i).Cells("税率").Value.ToString)
            MydataC.IN_Mxbz(Rc) = OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(i).Cells("备注").Value.ToString)
        Next
        ' IN_Rec_num is the upper bound, one less than the count: two kept rows give 1.
        MydataC.IN_Rec_num = MydataC.IN_spbh.GetUpperBound(0)
        ' IN_Sou_Text is given the same array object as IN_spbh.
        MydataC.IN_Sou_Text = MydataC.IN_spbh
        Dim G As frmyw_cgdd = Menu_采购订单()
        ' When Menu_采购订单 returns Nothing, nothing is exported.
        If Not IsNothing(G) Then
            G.Uc_Gys1.SetBh(Me.Uc_Gys1.GetBh)
            ' The supplier is copied before the rows are imported; the delivery date, type and
            ' remark are copied after.
            G.导入增加行(0, MydataC, False)
            G.DTPjhrq.Value = DTPjhrq.Value
            G.cmbcg_type.Text = Me.cmbcg_type.Text
            G.WindowState = FormWindowState.Normal
            G.cmbdjbz.Text = Me.cmbdjbz.Text
        End If

    End Sub

    ''' <summary>
    ''' Prn_Dj is called with the same arguments whether or not BtnSave is enabled and visible.
    ''' </summary>
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        If Me.BtnSave.Enabled = True And Me.BtnSave.Visible = True Then
            Call Prn_Dj("", False, "")
        Else
            Call Prn_Dj("", False, "")
        End If
    End Sub

End Class
