' Records process-material movements and keeps a per-product, per-process stock table in step with
' them. dtb_add inserts a movement row into 工序物料动态表 and then passes ChgSL to kcsl_chg to adjust
' 工序物料库存表. dtb_del reads every row for a document number, deletes each one and reverses its stock
' effect through kcsl_chg. Get_Gx_SL sums stock quantities, while Get_gx_cpbh and Get_gx_cpbh_mult
' list products with nonzero qualified stock in a process and let the user pick one or several in
' a dialog. All SQL is built as text, with SqlStr escaping quotes, and is run through
' CNmain.RunSql.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports lanrinia.MyProg
Public Class class_gxwl
    ''' <summary>
    ''' One movement row. ChgSL is not written to the movement table; it only drives the stock
    ''' change, so the caller sets it separately from hgsl and bhgsl.
    ''' </summary>
    Public Structure dtb
        Dim ywlx As String '业务类型
        Dim djbh As String     '单据编号
        Dim rq As Date         '日期
        Dim zdr As String '制单人
        Dim jsr As String      '经手人
        Dim jqbh As String '机器编号
        Dim gx As String  '工序
        Dim bz As String  '备注
        Dim cpbh As String   '产品编号
        Dim hgsl As Decimal  '合格数量
        Dim bhgsl As Decimal '不合格数量
        Dim ChgSL As Decimal '库存变化的数量
        Dim Scrw_Djbh As String
    End Structure
    ''' <summary>
    ''' Inside dtb_add, the parameter of the same name shadows this field.
    ''' </summary>
    Public gxwldtb As dtb
    Dim Strsql As String = ""
    'SQL 字符串值中的单引号转义
    Private Function SqlStr(ByVal Val As String) As String
        ' Nothing becomes an empty string, so the quoted literal becomes ''. Each quote is
        ' doubled, e.g. O'Neil becomes O''Neil.
        If Val Is Nothing Then Return ""
        Return Val.Replace("'", "''")
    End Function
    '增加
    Function dtb_add(ByVal gxwldtb As dtb) As Boolean
        Try
            Strsql = "insert into 工序物料动态表 (业务类型,单据编号," & _
                "日期,工序,经手人,制单人,机器编号,产品编号,合格数量,不合格数量,备注,生产任务单_单据编号) values ("
            Strsql = Strsql & "'" & SqlStr(gxwldtb.ywlx) & "'"
            Strsql = Strsql & ",'" & SqlStr(gxwldtb.djbh) & "'"
            ' The date is written with the global format string, not the current culture's
            ' default.
            Strsql = Strsql & ",'" & gxwldtb.rq.ToString(Mdl_全局变量.OC_format_DateTime) & "'"
            Strsql = Strsql & ",'" & SqlStr(gxwldtb.gx) & "'"
            Strsql = Strsql & ",'" & SqlStr(gxwldtb.jsr) & "'"
            Strsql = Strsql & ",'" & SqlStr(gxwldtb.zdr) & "'"
            Strsql = Strsql & ",'" & SqlStr(gxwldtb.jqbh) & "'"
            Strsql = Strsql & ",'" & SqlStr(gxwldtb.cpbh) & "'"
            ' Quantities are appended unquoted as numeric literals.
            Strsql = Strsql & "," & gxwldtb.hgsl & ""
            Strsql = Strsql & "," & gxwldtb.bhgsl & ""
            Strsql = Strsql & ",'" & SqlStr(gxwldtb.bz) & "'"
            Strsql = Strsql & ",'" & SqlStr(gxwldtb.Scrw_Djbh) & "'"
            Strsql = Strsql & ")"
            ' The insert runs before the stock update. If kcsl_chg then returns False, the
            ' inserted row remains and this method returns False.
            CNmain.RunSql(Strsql)
            '更新库存
            If kcsl_chg(gxwldtb.cpbh, gxwldtb.gx, gxwldtb.ChgSL) = False Then Return False
            Return True
        Catch ex As Exception
            MessageBox.Show("工序物料动态表 增加失败!")
            Return False
        End Try
    End Function
    Function Get_Gx_SL(cpbh As String, Gx As String, ByRef Ret_Hgsl As Decimal, ByRef Ret_BHgsl As Decimal) As Boolean
        Dim DBR As OleDbDataReader = Nothing

        ' Outputs are zeroed first so that callers see 0 when nothing matches or the query fails.
        Ret_Hgsl = 0
        Ret_BHgsl = 0

        Try
            Dim Strsql As String = ""
            Strsql = "select sum(合格数量) as hgsl,sum(不合格数量) as bhgsl from [工序物料库存表] where [产品编号]='" & SqlStr(cpbh) & "'"
            ' An empty process name or "所有工序" sums across all processes of the product.
            If Gx <> "" And Gx <> "所有工序" Then
                Strsql = Strsql & " and 工序='" & SqlStr(Gx) & "'"
            End If
            CNmain.RunSql(Strsql.ToString, DBR)
            ' When there are no rows, the method returns True with both outputs left at 0.
            If DBR.HasRows = False Then
                Return True
            End If

            DBR.Read()
            Ret_Hgsl = OC_DbFiledVal_Ret_DecimalVal(DBR("hgsl"))
            Ret_BHgsl = OC_DbFiledVal_Ret_DecimalVal(DBR("bhgsl"))
            Return True
        Catch ex As Exception
            MsgBox("得到工序库存数失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If IsNothing(DBR) = False Then DBR.Close()
        End Try
    End Function
    '删除根据单据编号
    Function dtb_del(ByVal djbh As String) As Boolean
        Dim DBR As OleDbDataReader = Nothing

        ' An empty document number is treated as nothing to delete and counts as success.
        If djbh = "" Then Return True

        Try
            Dim Strsql As String = ""
            Dim Ywlx As String = ""
            Strsql = "select id,合格数量,工序,不合格数量,产品编号,业务类型  from [工序物料动态表] where [单据编号]='" & SqlStr(djbh) & "'"
            CNmain.RunSql(Strsql.ToString, DBR)
            If DBR.HasRows = False Then Return True
            Dim Hgsl() As Decimal = Nothing
            Dim Bhgsl() As Decimal = Nothing
            Dim Ids() As Long = Nothing
            Dim gxs() As String = Nothing
            Dim Cpbhs() As String = Nothing

            ' Row_num starts at -1, so the first read fills index 0. The parallel arrays grow by
            ' one element per row with ReDim Preserve.
            Dim Row_num As Integer = -1
            While DBR.Read
                Ywlx = OC_DbFiledVal_Ret_StrVal(DBR("业务类型"))
                Row_num = Row_num + 1
                ReDim Preserve Hgsl(Row_num)
                Hgsl(Row_num) = OC_DbFiledVal_Ret_DecimalVal(DBR("合格数量"))

                ReDim Preserve Bhgsl(Row_num)
                Bhgsl(Row_num) = OC_DbFiledVal_Ret_DecimalVal(DBR("不合格数量"))

                ReDim Preserve Ids(Row_num)
                Ids(Row_num) = OC_DbFiledVal_Ret_IntegetVal(DBR("id"))

                ReDim Preserve gxs(Row_num)
                gxs(Row_num) = OC_DbFiledVal_Ret_StrVal(DBR("工序"))
                ReDim Preserve Cpbhs(Row_num)
                Cpbhs(Row_num) = OC_DbFiledVal_Ret_StrVal(DBR("产品编号"))

            End While
            ' The reader is closed before the loop issues further commands. The Finally block
            ' closes it again only if it is still set.
            If IsNothing(DBR) = False Then DBR.Close()

            For I1 As Integer = 0 To Row_num
                CNmain.RunSql("delete * from [工序物料动态表] where  id=" & Ids(I1))
                '当库存数发生变化时 才设置库存数  增加主要为过账(过帐也可以当作增加处理)
                If Hgsl(I1) <> 0 Or Bhgsl(I1) <> 0 Then
                    Dim TmpNum As Decimal = 0
                    ' This computes the reversal amount. For 领料出库单 and 生产入库单 only the qualified
                    ' quantity is negated; other types negate the sum. Example: hgsl 5 and bhgsl 2
                    ' give -5 for 生产入库单 and -7 otherwise.
                    Select Case Ywlx
                        Case "领料出库单", "生产入库单"
                            TmpNum = Hgsl(I1) * -1
                        Case Else
                            TmpNum = (Hgsl(I1) + Bhgsl(I1)) * -1
                    End Select
                    ' A failure stops the loop, and rows already deleted stay deleted.
                    If kcsl_chg(Cpbhs(I1), gxs(I1), TmpNum) = False Then
                        Return False
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            MsgBox("删除工序物料动态表失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If IsNothing(DBR) = False Then DBR.Close()
        End Try
    End Function
    ''' <summary>
    ''' Adds chgsl to 合格数量 of the row matching product and process. 不合格数量 is never changed here.
    ''' </summary>
    Function kcsl_chg(ByVal cpbh As String, ByVal gx As String, ByVal chgsl As Decimal) As Boolean
        Try
            Dim ReadCount As Integer = 0

            ' A negative chgsl produces text such as "+ -3", which still evaluates as subtraction.
            CNmain.RunSql("update 工序物料库存表 set 合格数量=合格数量 + " & chgsl & " where 产品编号='" & SqlStr(cpbh) & "' and 工序='" & SqlStr(gx) & "'", ReadCount)
            ' ReadCount of 0 means no row matched, so a new row is created with chgsl as its
            ' qualified quantity. Example: no row plus chgsl -3 gives a row holding -3 and 0.
            If ReadCount = 0 Then
                CNmain.RunSql("insert into 工序物料库存表 (产品编号,工序,合格数量,不合格数量) values ('" & SqlStr(cpbh) & "','" & SqlStr(gx) & "'," & chgsl & ",0)")
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("更新工序物料的数量失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    '显示工序内的物料产品
    Function Get_gx_cpbh(ByVal gx As String) As String
        Dim dt1 As New DataTable
        Dim DBR As OleDbDataReader = Nothing
        Try
            ' The left join keeps stock rows that have no product info, leaving name, spec and
            ' unit empty.
            CNmain.RunSql("select gx.产品编号,产品名称,规格型号,单位,gx.合格数量,gx.不合格数量 from 工序物料库存表 gx" & _
                          " left join 产品信息 cp on gx.产品编号=cp.产品编号" & _
                          " where gx.工序='" & SqlStr(gx) & "' and (合格数量<>0  )" & _
                          " order by gx.产品编号", DBR)
            ' DataTable.Load consumes the reader, and the Finally block then closes it.
            dt1.Load(DBR)

            Using frm As New frmselect_dgv_simp_select("选择工序【" & gx & "】内的物料产品", dt1)
                ' Cancel and error both return "", so callers cannot tell them apart.
                If frm.ShowDialog <> Windows.Forms.DialogResult.OK Then Return ""
                ' Returns the 产品编号 of the row that is current when the dialog closes.
                Return frm.DGV.CurrentRow.Cells("产品编号").Value.ToString
            End Using
        Catch ex As Exception
            MessageBox.Show("显示工序内的产品清单失败!" & vbCrLf & ex.Message)
            Return ""
        Finally
            If IsNothing(DBR) = False Then DBR.Close()
        End Try
    End Function

    Function Get_gx_cpbh_mult(ByVal gx As String) As String()
        Dim dt1 As New DataTable
        Dim DBR As OleDbDataReader = Nothing
        Try
            CNmain.RunSql("select gx.产品编号,产品名称,规格型号,单位,gx.合格数量,gx.不合格数量 from 工序物料库存表 gx" & _
                          " left join 产品信息 cp on gx.产品编号=cp.产品编号" & _
                          " where gx.工序='" & SqlStr(gx) & "' and (合格数量<>0  )" & _
                          " order by gx.产品编号", DBR)
            dt1.Load(DBR)

            ' The multi-select variant returns the array from Select_Cpbh, or Nothing on cancel or
            ' error.
            Using frm As New frmselect_dgv_mult_select
                frm.LBmain.Text = "选择工序【" & gx & "】内的物料产品"
                frm.Text = "选择工序【" & gx & "】内的物料产品"
                frm.load_dt(dt1)
                If frm.ShowDialog <> Windows.Forms.DialogResult.OK Then Return Nothing
                Return frm.Select_Cpbh
            End Using
        Catch ex As Exception
            MessageBox.Show("显示工序内的产品清单失败!" & vbCrLf & ex.Message)
            Return Nothing
        Finally
            If IsNothing(DBR) = False Then DBR.Close()
        End Try
    End Function

End Class
