' Copies business bills from an older database, read through MyDB and OleDbDataReader, into the
' current bill store through the MyDJ.Mdl_金额_收款单_付款单 routines, covering sales contracts, purchase
' contracts, purchase orders and payment slips. Each import first counts its source table to add a
' progress row to the form's dt table shown in dgv, then walks the headers in order, updating that
' row's 进度 cell as it goes. For bills with lines, each header's detail rows are read into a
' growing array and both are handed to Ywdj_Add. Payment slips are written with Skd_Fkd_Add and
' again, with the sign reversed, through JEB_Add. Each import returns True when its loop finishes,
' or shows a message and returns False on the first exception, closing its readers either way.
' Option Strict Off lets reader values typed Object be assigned straight to the typed struct
' fields.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports lanrinia.MyProg

Partial Public Class FrmSet_In_old_mdb
    Inherits System.Windows.Forms.Form

    '业务单据导入 

    Private Function IN_Yw_xsht(ByVal olddb As MyDB) As Boolean
        ' Imports every 销售合同 header that has at least one 销售合同明细 row as a 销售合同 bill for a 客户. The
        ' two readers are declared before the Try so the Finally block can close whichever is
        ' open.
        Dim rsOld As OleDbDataReader = Nothing
        Dim rsOld_Xsddmx As OleDbDataReader = Nothing
        Dim MxbArr_Xsddmx() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX
        Dim tagYwdj As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
        Dim Cnt_mx As Integer = 0
        Dim I_cont As Integer = 0

        Try
            ' The count query runs only to fill the progress row's 总数. Its reader must be closed
            ' before rsOld is reused for the full select.
            olddb.RunSql("select count(*) as recnum from 销售合同   ", rsOld)
            rsOld.Read()
            dr = dt.NewRow
            dr("项目") = "导入销售合同"
            dr("总数") = rsOld("recnum")
            dr("进度") = 0
            dt.Rows.Add(dr)
            ' Making the new last row current scrolls it into view. The loop below writes progress
            ' into whatever row is last, so no rows may be added to dt while it runs.
            Me.dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)

            I_cont = 0
            If Not IsNothing(rsOld) Then rsOld.Close()

            olddb.RunSql("select * from 销售合同  order by 单据编号 ", rsOld)
            Do While rsOld.Read()
                I_cont = I_cont + 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = I_cont  '进度
                ' True only when I_cont is a multiple of 10: for 20, 20/10 = 2 equals Int(2); for
                ' 23, 2.3 differs from 2. Running the message loop on every tenth record keeps the
                ' grid repainting without doing so for each row.
                If I_cont / 10 = Int(I_cont / 10) Then
                    Application.DoEvents()
                End If

                ' Assigning Nothing resets the structure to default field values, so nothing from
                ' the previous contract survives before Ywdj_Zb_Init is called on it.
                tagYwdj = Nothing
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(tagYwdj)
                ' Erase drops the previous contract's detail array, so each contract's lines start
                ' from an empty array.
                Erase MxbArr_Xsddmx
                ' The previous header's detail reader is closed before the variable is reused for
                ' the new query.
                If Not IsNothing(rsOld_Xsddmx) Then rsOld_Xsddmx.Close()
                ' Doubling single quotes keeps a bill number that contains one inside the quoted
                ' literal of the where clause.
                olddb.RunSql("select * from 销售合同明细 where 单据编号='" & Replace(rsOld("单据编号").ToString(), "'", "''") & "'", rsOld_Xsddmx)
                ' Contracts without detail rows are skipped entirely but are still counted in 进度,
                ' so the final 进度 can exceed the number of bills added.
                If Not rsOld_Xsddmx.HasRows Then
                    Continue Do
                End If

                With tagYwdj
                    .Ywlx = "销售合同"
                    ' The new bill number prefixes the old one, so old number 1005 becomes XH1005.
                    ' Detail rows copy this value to link them to the header.
                    .Djbh = "XH" & rsOld("单据编号")
                    .Dwbh = rsOld("需方")
                    .Dwlx = "客户"
                    .ZF = False
                    .Already_SH_Flag = True
                    ' Only the date part of 日期 is kept, and a fixed time of 00:00:01 is appended
                    ' to it.
                    .rq = CDate(rsOld("日期")).ToString(OC_format_Date) & " 00:00:01"
                    .Yxrq = CDate(rsOld("交货日期")).ToString(OC_format_Date)
                    .Jhrq = CDate(rsOld("交货日期")).ToString(OC_format_Date)
                    .Jsr = ""
                    .Dj_State = ""
                    .Jqbh = OC_Curr_jqbh
                    .Zdr = OC_DbFiledVal_Ret_StrVal(rsOld("制单人"))
                    .djbz = ""
                    .Hjsl = OC_DbFiledVal_Ret_DecimalVal(rsOld("合计数量"))
                    .Hjje = OC_DbFiledVal_Ret_DecimalVal(rsOld("合计金额"))
                    .Hjzl = 0
                    .QDDD = OC_DbFiledVal_Ret_StrVal(rsOld("签订地点"))
                    .Other_ydsx = OC_DbFiledVal_Ret_StrVal(rsOld("其它约定事项"))
                End With
                ' Starting at -1 makes the first detail row index 0. With three rows, ReDim
                ' Preserve grows the array to indices 0, 1 and 2, keeping the rows already filled.
                Cnt_mx = -1
                Do While rsOld_Xsddmx.Read()
                    Cnt_mx = Cnt_mx + 1
                    ReDim Preserve MxbArr_Xsddmx(Cnt_mx)
                    Call MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(MxbArr_Xsddmx(Cnt_mx))
                    MxbArr_Xsddmx(Cnt_mx).djbh = tagYwdj.Djbh
                    MxbArr_Xsddmx(Cnt_mx).Ywlx = tagYwdj.Ywlx
                    MxbArr_Xsddmx(Cnt_mx).Already_SH_Flag = True
                    MxbArr_Xsddmx(Cnt_mx).Cpbh = rsOld_Xsddmx("产品编号")
                    MxbArr_Xsddmx(Cnt_mx).Sl = OC_DbFiledVal_Ret_DecimalVal(rsOld_Xsddmx("数量"))
                    MxbArr_Xsddmx(Cnt_mx).Dj = OC_DbFiledVal_Ret_DecimalVal(rsOld_Xsddmx("单价"))
                    ' 折扣率 is assigned straight from the reader, whereas the neighbouring numeric
                    ' fields go through OC_DbFiledVal_Ret_DecimalVal.
                    MxbArr_Xsddmx(Cnt_mx).ZK = rsOld_Xsddmx("折扣率")
                    MxbArr_Xsddmx(Cnt_mx).SuiLi = 0
                    MxbArr_Xsddmx(Cnt_mx).je = OC_DbFiledVal_Ret_DecimalVal(rsOld_Xsddmx("金额"))
                    ' Both PD_ykje and PD_Qje take the unit price Dj rather than a value from the
                    ' old row.
                    MxbArr_Xsddmx(Cnt_mx).PD_ykje = MxbArr_Xsddmx(Cnt_mx).Dj
                    MxbArr_Xsddmx(Cnt_mx).PD_Qje = MxbArr_Xsddmx(Cnt_mx).Dj
                    MxbArr_Xsddmx(Cnt_mx).Bz = OC_DbFiledVal_Ret_StrVal(rsOld_Xsddmx("备注"))
                    MxbArr_Xsddmx(Cnt_mx).Dpzl = 0
                    MxbArr_Xsddmx(Cnt_mx).Zlxj = 0
                    MxbArr_Xsddmx(Cnt_mx).YqDhRq = ""
                Loop
                ' The header and its collected lines go to Ywdj_Add together, once per contract,
                ' with Nothing as the third argument.
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(tagYwdj, MxbArr_Xsddmx, Nothing)
            Loop

            Return True
        Catch ex As Exception
            ' An exception stops the import at the current header. Bills already passed to
            ' Ywdj_Add are not removed by this method, and the caller gets False.
            MessageBox.Show("导入【销售合同】失败！" & vbNewLine & ex.Message)
            Return False
        Finally
            ' Runs on success and on failure alike, so both readers are closed even when the loop
            ' stops early.
            If Not IsNothing(rsOld) Then rsOld.Close()
            If Not IsNothing(rsOld_Xsddmx) Then rsOld_Xsddmx.Close()
        End Try
    End Function

    ''' <summary>
    ''' Follows the same steps as the sales contract import, applied to 采购合同 and 采购合同明细, and
    ''' produces 采购合同 bills for a 供应商.
    ''' </summary>
    Private Function IN_Yw_cght(ByVal olddb As MyDB) As Boolean
        Dim rsOld As OleDbDataReader = Nothing
        Dim rsOld_Cgddmx As OleDbDataReader = Nothing
        Dim MxbArr_Cgddmx() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX
        Dim tagYwdj As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
        Dim Cnt_mx As Integer = 0
        Dim I_cont As Integer = 0

        Try
            olddb.RunSql("select count(*) as recnum from 采购合同   ", rsOld)
            rsOld.Read()
            dr = dt.NewRow
            dr("项目") = "导入采购合同"
            dr("总数") = rsOld("recnum")
            dr("进度") = 0

            dt.Rows.Add(dr)
            Me.dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)

            I_cont = 0
            If Not IsNothing(rsOld) Then rsOld.Close()
            olddb.RunSql("select * from 采购合同  order by 单据编号 ", rsOld)
            Do While rsOld.Read()
                I_cont = I_cont + 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = I_cont  '进度
                If I_cont / 10 = Int(I_cont / 10) Then
                    Application.DoEvents()
                End If
                tagYwdj = Nothing
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(tagYwdj)

                Erase MxbArr_Cgddmx
                If Not IsNothing(rsOld_Cgddmx) Then rsOld_Cgddmx.Close()
                ' Each header's detail query reuses rsOld_Cgddmx, which is closed just above.
                ' Single quotes in the bill number are doubled.
                olddb.RunSql("select * from 采购合同明细 where 单据编号='" & Replace(rsOld("单据编号").ToString(), "'", "''") & "' ", rsOld_Cgddmx)
                If Not rsOld_Cgddmx.HasRows Then
                    Continue Do
                End If

                With tagYwdj
                    .Ywlx = "采购合同"
                    ' For example, old number 2001 becomes CH2001, and every detail line below
                    ' copies that value.
                    .Djbh = "CH" & rsOld("单据编号")
                    .Dwbh = rsOld("需方")
                    .Dwlx = "供应商"
                    .ZF = False
                    .Already_SH_Flag = True
                    .rq = CDate(rsOld("日期")).ToString(OC_format_Date) & " 00:00:01"
                    .Yxrq = CDate(rsOld("交货日期")).ToString(OC_format_Date)
                    .Jhrq = CDate(rsOld("交货日期")).ToString(OC_format_Date)
                    .Jsr = ""
                    .Dj_State = ""
                    .Jqbh = OC_Curr_jqbh
                    .Zdr = OC_DbFiledVal_Ret_StrVal(rsOld("制单人"))
                    .djbz = ""
                    .Hjsl = OC_DbFiledVal_Ret_DecimalVal(rsOld("合计数量"))
                    .Hjje = OC_DbFiledVal_Ret_DecimalVal(rsOld("合计金额"))
                    .Hjzl = 0
                    .QDDD = OC_DbFiledVal_Ret_StrVal(rsOld("签订地点"))
                    .Other_ydsx = OC_DbFiledVal_Ret_StrVal(rsOld("其它约定事项"))
                End With
                ' The index reaches 0 on the first increment and grows by one for each detail row
                ' read.
                Cnt_mx = -1
                Do While rsOld_Cgddmx.Read()
                    Cnt_mx = Cnt_mx + 1
                    ReDim Preserve MxbArr_Cgddmx(Cnt_mx)
                    Call MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(MxbArr_Cgddmx(Cnt_mx))
                    MxbArr_Cgddmx(Cnt_mx).djbh = tagYwdj.Djbh
                    MxbArr_Cgddmx(Cnt_mx).Ywlx = tagYwdj.Ywlx
                    MxbArr_Cgddmx(Cnt_mx).Already_SH_Flag = True
                    MxbArr_Cgddmx(Cnt_mx).Cpbh = rsOld_Cgddmx("产品编号")
                    MxbArr_Cgddmx(Cnt_mx).Sl = OC_DbFiledVal_Ret_DecimalVal(rsOld_Cgddmx("数量"))
                    MxbArr_Cgddmx(Cnt_mx).Dj = OC_DbFiledVal_Ret_DecimalVal(rsOld_Cgddmx("单价"))
                    MxbArr_Cgddmx(Cnt_mx).ZK = rsOld_Cgddmx("折扣率")
                    MxbArr_Cgddmx(Cnt_mx).SuiLi = 0
                    MxbArr_Cgddmx(Cnt_mx).je = OC_DbFiledVal_Ret_DecimalVal(rsOld_Cgddmx("金额"))
                    MxbArr_Cgddmx(Cnt_mx).PD_ykje = MxbArr_Cgddmx(Cnt_mx).Dj
                    MxbArr_Cgddmx(Cnt_mx).PD_Qje = MxbArr_Cgddmx(Cnt_mx).Dj
                    MxbArr_Cgddmx(Cnt_mx).Bz = OC_DbFiledVal_Ret_StrVal(rsOld_Cgddmx("备注"))
                    MxbArr_Cgddmx(Cnt_mx).Dpzl = 0
                    MxbArr_Cgddmx(Cnt_mx).Zlxj = 0
                    MxbArr_Cgddmx(Cnt_mx).YqDhRq = ""
                Loop

                ' Contracts without detail rows never reach this call because of the Continue Do
                ' above.
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(tagYwdj, MxbArr_Cgddmx, Nothing)
            Loop
            Return True
        Catch ex As Exception
            MessageBox.Show("导入【采购合同】失败！" & vbNewLine & ex.Message)
            Return False
        Finally
            If Not IsNothing(rsOld) Then rsOld.Close()
            If Not IsNothing(rsOld_Cgddmx) Then rsOld_Cgddmx.Close()
        End Try
    End Function

    ''' <summary>
    ''' Imports 采购订单 headers in id order, with their 采购订单明细 rows also in id order, as 采购订单 bills
    ''' numbered with the CD prefix. Unlike the contract imports, it carries 经手人, 在线状态 and 备注 from
    ''' the header, and the received quantity and arrival dates from each line.
    ''' </summary>
    Private Function IN_Yw_cgdd(ByVal olddb As MyDB) As Boolean
        Dim rsOld As OleDbDataReader = Nothing
        Dim rsOld_Cgddmx As OleDbDataReader = Nothing
        Dim MxbArr_Cgddmx() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX
        Dim tagYwdj As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
        Dim Cnt_mx As Integer = 0
        Dim I_cont As Integer = 0

        Try
            olddb.RunSql("select count(*) as recnum from 采购订单   ", rsOld)
            rsOld.Read()
            dr = dt.NewRow
            dr("项目") = "导入采购订单"
            dr("总数") = rsOld("recnum")
            dr("进度") = 0

            dt.Rows.Add(dr)
            Me.dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)

            I_cont = 0
            If Not IsNothing(rsOld) Then rsOld.Close()

            olddb.RunSql("select * from 采购订单  order by id ", rsOld)
            Do While rsOld.Read()
                I_cont = I_cont + 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = I_cont  '进度
                If I_cont / 10 = Int(I_cont / 10) Then
                    Application.DoEvents()
                End If

                tagYwdj = Nothing
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(tagYwdj)
                Erase MxbArr_Cgddmx
                If Not IsNothing(rsOld_Cgddmx) Then rsOld_Cgddmx.Close()
                olddb.RunSql("select * from 采购订单明细 where 单据编号='" & Replace(rsOld("单据编号").ToString(), "'", "''") & "' order by id ", rsOld_Cgddmx)
                If Not rsOld_Cgddmx.HasRows Then
                    Continue Do
                End If

                With tagYwdj
                    .Ywlx = "采购订单"
                    .Djbh = "CD" & rsOld("单据编号")
                    .Dwbh = rsOld("供应商编号")
                    .Dwlx = "供应商"
                    .ZF = False
                    .Already_SH_Flag = True
                    .rq = CDate(rsOld("日期")).ToString(OC_format_Date) & " 00:00:01"
                    ' Only Jhrq is taken from 到货日期. Yxrq is not assigned in this method.
                    .Jhrq = CDate(rsOld("到货日期")).ToString(OC_format_Date)
                    .Jsr = OC_DbFiledVal_Ret_StrVal(rsOld("经手人"))
                    .Dj_State = OC_DbFiledVal_Ret_StrVal(rsOld("在线状态"))
                    .Jqbh = OC_Curr_jqbh
                    .Zdr = OC_DbFiledVal_Ret_StrVal(rsOld("制单人"))
                    .djbz = OC_DbFiledVal_Ret_StrVal(rsOld("备注"))
                    .Hjsl = OC_DbFiledVal_Ret_DecimalVal(rsOld("合计数量"))
                    .Hjje = OC_DbFiledVal_Ret_DecimalVal(rsOld("合计金额"))
                    .Hjzl = 0
                End With
                Cnt_mx = -1
                Do While rsOld_Cgddmx.Read()
                    Cnt_mx = Cnt_mx + 1
                    ReDim Preserve MxbArr_Cgddmx(Cnt_mx)
                    MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(MxbArr_Cgddmx(Cnt_mx))
                    MxbArr_Cgddmx(Cnt_mx).djbh = tagYwdj.Djbh
                    MxbArr_Cgddmx(Cnt_mx).Ywlx = tagYwdj.Ywlx
                    MxbArr_Cgddmx(Cnt_mx).Already_SH_Flag = True
                    MxbArr_Cgddmx(Cnt_mx).Cpbh = rsOld_Cgddmx("产品编号")
                    MxbArr_Cgddmx(Cnt_mx).Sl = OC_DbFiledVal_Ret_DecimalVal(rsOld_Cgddmx("数量"))
                    MxbArr_Cgddmx(Cnt_mx).Dj = OC_DbFiledVal_Ret_DecimalVal(rsOld_Cgddmx("单价"))
                    ' The discount is fixed at 1 for every order line instead of being read from
                    ' the old row.
                    MxbArr_Cgddmx(Cnt_mx).ZK = 1
                    MxbArr_Cgddmx(Cnt_mx).SuiLi = 0
                    MxbArr_Cgddmx(Cnt_mx).je = OC_DbFiledVal_Ret_DecimalVal(rsOld_Cgddmx("金额"))
                    MxbArr_Cgddmx(Cnt_mx).PD_ykje = MxbArr_Cgddmx(Cnt_mx).Dj
                    MxbArr_Cgddmx(Cnt_mx).PD_Qje = MxbArr_Cgddmx(Cnt_mx).Dj
                    MxbArr_Cgddmx(Cnt_mx).Bz = OC_DbFiledVal_Ret_StrVal(rsOld_Cgddmx("备注"))
                    ' 已入库数量 is kept as Already_Cksl, so quantities already received carry over to
                    ' the new order line.
                    MxbArr_Cgddmx(Cnt_mx).Already_Cksl = OC_DbFiledVal_Ret_DecimalVal(rsOld_Cgddmx("已入库数量"))
                    ' Arrival dates are copied as strings through OC_DbFiledVal_Ret_StrVal,
                    ' without the CDate conversion used for header dates.
                    MxbArr_Cgddmx(Cnt_mx).YqDhRq = OC_DbFiledVal_Ret_StrVal(rsOld_Cgddmx("要求到货日期"))
                    MxbArr_Cgddmx(Cnt_mx).SjDhRq = OC_DbFiledVal_Ret_StrVal(rsOld_Cgddmx("实际到货日期"))
                Loop
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(tagYwdj, MxbArr_Cgddmx, Nothing)
            Loop
            Return True
        Catch ex As Exception
            MessageBox.Show("导入【采购订单】失败！" & vbNewLine & ex.Message)
            Return False
        Finally
            If Not IsNothing(rsOld) Then rsOld.Close()
            If Not IsNothing(rsOld_Cgddmx) Then rsOld_Cgddmx.Close()
        End Try
    End Function

    '业务单据导入 
    Private Function IN_Yw_fkd(ByVal olddb As MyDB) As Boolean
        ' Imports each 付款单 row as a 预付款单 numbered with the FK prefix. Each slip is written once
        ' through Skd_Fkd_Add and once, with the sign reversed, through JEB_Add; no detail rows
        ' are involved.
        Dim rsOld As OleDbDataReader = Nothing
        Dim rsOld_Fkd As OleDbDataReader = Nothing
        Dim tagDeleteJeb As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Jeb

        Dim tagDj As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Skd_Fkd
        Dim I_cont As Integer = 0

        Try
            olddb.RunSql("select count(*) as recnum from 付款单   ", rsOld)
            rsOld.Read()
            dr = dt.NewRow
            dr("项目") = "导入付款单"
            dr("总数") = rsOld("recnum")
            dr("进度") = 0
            dt.Rows.Add(dr)
            Me.dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)

            I_cont = 0
            If Not IsNothing(rsOld) Then rsOld.Close()
            olddb.RunSql("select * from 付款单   order by 单据编号 ", rsOld)
            Do While rsOld.Read()
                I_cont = I_cont + 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = I_cont  '进度
                If I_cont / 10 = Int(I_cont / 10) Then
                    Application.DoEvents()
                End If

                ' Resetting tagDj to Nothing clears every field before the next slip is filled,
                ' since only some fields are set below.
                tagDj = Nothing
                tagDj.Ywlx = "预付款单"
                tagDj.Djbh = "FK" & rsOld("单据编号")
                tagDj.DwType = "供应商"
                tagDj.DwType_Dwbh = rsOld("供应商编号")
                ' 付款金额 and 结算方式 are assigned straight from the reader, not through the
                ' OC_DbFiledVal helpers used for 经手人 and 备注.
                tagDj.Je = rsOld("付款金额")
                tagDj.Jqbh = OC_Curr_jqbh
                tagDj.Jsfs = rsOld("结算方式")
                tagDj.Jsr = OC_DbFiledVal_Ret_StrVal(rsOld("经手人"))
                tagDj.Rq = CDate(rsOld("日期")).ToString(OC_format_Date) & " 00:00:01"
                tagDj.Bz = OC_DbFiledVal_Ret_StrVal(rsOld("备注"))

                '2、将收款单、付款单、预收款单、预付款单（包含正常单据、作废的单据）写入业务流水表(除预付款单时负值外，其余都是正值)
                MyDJ.Mdl_金额_收款单_付款单.Skd_Fkd_Add(tagDj)
                '3、加入付款单时，根据类型将金额写入往来金额表(有正负)
                '预付款为借
                tagDeleteJeb.Ywlx = tagDj.Ywlx
                ' The amount-table entry copies the slip's fields one by one. tagDeleteJeb is
                ' declared once outside the loop, so each assignment here overwrites the previous
                ' slip's value.
                tagDeleteJeb.Djbh = tagDj.Djbh
                tagDeleteJeb.Rq = tagDj.Rq
                tagDeleteJeb.DwType = tagDj.DwType
                tagDeleteJeb.DwType_Dwbh = tagDj.DwType_Dwbh
                tagDeleteJeb.Jsfs = tagDj.Jsfs
                tagDeleteJeb.Jsr = tagDj.Jsr
                tagDeleteJeb.Jqbh = tagDj.Jqbh
                tagDeleteJeb.Bz = tagDj.Bz
                ' The amount is negated, so a payment of 500 goes to JEB_Add as -500, while
                ' Skd_Fkd_Add above received the positive amount.
                tagDeleteJeb.Je = tagDj.Je * -1
                MyDJ.Mdl_金额_收款单_付款单.JEB_Add(tagDeleteJeb, True)
            Loop

            Return True
        Catch ex As Exception
            MessageBox.Show("导入【付款单】失败！" & vbNewLine & ex.Message)
            Return False
        Finally
            ' Both readers are closed here, whether the loop ended normally or by an exception.
            If Not IsNothing(rsOld) Then rsOld.Close()
            If Not IsNothing(rsOld_Fkd) Then rsOld_Fkd.Close()
        End Try
    End Function

End Class
