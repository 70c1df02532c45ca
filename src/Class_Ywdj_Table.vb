' Supports the editable line-item grids of business document windows, where each DataGridView is
' bound to a DataTable and most rows describe one product from the 产品信息 table. DGV_CellEnter
' stores the cell's starting text in Sou_Dgv_Val and places a picker button or combo box over the
' cell. DGV_CellLeave compares the committed text with that stored text. For product columns it
' resolves the text through Get_Sp_Cpbh. It then hands the codes to 批量增加行, which fills rows
' through Add_row: Add_row queries with Get_Select_fields, copies fields with filed_SP_DR_ADD, and
' adds defaults and document-type prices or stock. Ywlx, Dwbh, Cur_CK, the 转仓单 warehouse fields
' and the defaults from Set_Default_ColName_Val are read at fill time, so they must be set before
' rows are added. The remaining routines insert, delete, move and merge rows on the bound table
' and renumber 序号.
Imports System.Data.OleDb
Imports System.Text
Imports Newtonsoft.Json.Linq
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MyYgxx

''' <summary>
''' The public fields and properties below are not passed into the row-filling methods but read from
''' the instance when rows are filled. One instance therefore carries the state of one grid, and
''' changing a field between calls changes which extra cells later rows receive.
''' </summary>
Public Class Class_Ywdj_Table
    ''' <summary>
    ''' Holds the text of the current cell when DGV_CellEnter ran. Every DGV_CellLeave branch exits
    ''' without a lookup when the committed text equals it, ignoring case, so "ab12" after "AB12"
    ''' counts as unchanged. A single field serves every column, so each leave relies on the enter
    ''' that came just before it on the same grid.
    ''' </summary>
    Public Sou_Dgv_Val As String = ""
    ''' <summary>
    ''' These hold the outgoing and incoming warehouse names for a 转仓单. When either is non-empty,
    ''' Add_row writes that warehouse's stock into 转出仓库当前库存数 or 转入仓库当前库存数. When one is empty, its
    ''' cell is left as it was.
    ''' </summary>
    Public ZCD_OutCK As String = ""
    Public ZCD_InCK As String = ""
    ''' <summary>
    ''' Add_row uses this warehouse name to fill 当前仓库库存 for the stock-moving document types it
    ''' lists. An empty value leaves that cell untouched, which in turn affects the 盘点单 quantities
    ''' that are copied from it.
    ''' </summary>
    Public Cur_CK As String = ""
    Public Cur_GX As String = ""

    ''' <summary>
    ''' Get_Select_fields replaces this builder with a fresh one on each call, so the select list
    ''' never accumulates text across calls. Get_Sp_Cpbh declares its own local SqlStr string, which
    ''' hides this field inside that method.
    ''' </summary>
    Dim SqlStr As New StringBuilder
    Dim SP As New Class_SP


    ''' <summary>
    ''' ColName and Col_Default_Val are parallel arrays. The text at Col_Default_Val(a) is written
    ''' into the cell named ColName(a) after every product fill in Add_row. Until
    ''' Set_Default_ColName_Val is called, all 101 slots are Nothing, so Add_row's default loop
    ''' skips every slot.
    ''' </summary>
    Dim ColName(100) As String
    Dim Col_Default_Val(100) As String
    ''' <summary>
    ''' Both arrays are kept by reference, so later edits the caller makes to them affect Add_row.
    ''' Add_row indexes Col_Default_Val over ColName's upper bound, so the default array must be at
    ''' least as long as the name array, or Add_row fails at its default step.
    ''' </summary>
    Public Sub Set_Default_ColName_Val(ByVal _ColName() As String, ByVal _Col_Default_Val() As String)
        ColName = _ColName
        Col_Default_Val = _Col_Default_Val
    End Sub
    Private _FrmObject As Form
    ''' <summary>
    ''' When this is set, the 采购订单编号 and 销售订单编号 picker branches compare the form's Name,
    ''' upper-cased, with specific window names. On a match they cast the form to that window type
    ''' and call its 导入增加行 to import the order lines. When it is Nothing, only the order number is
    ''' written into the cell. A set form whose name matches none of the cases gets nothing written
    ''' at all.
    ''' </summary>
    Public Property FrmObject As Form
        Get
            Return _FrmObject
        End Get
        Set(ByVal value As Form)
            _FrmObject = value
        End Set
    End Property

    Private _Ywlx As String = ""
    ''' <summary>
    ''' Holds the document type. filed_SP_DR_ADD skips 成本单价 when it is 生产入库单, BtnSelect_spbh passes
    ''' it to InData_From_Djbh, and 批量增加行 forwards it to Add_row, whose Select Case branches decide
    ''' which extra cells a new row gets.
    ''' </summary>
    Public Property Ywlx() As String
        Get
            Return _Ywlx
        End Get
        Set(value As String)
            _Ywlx = value
        End Set
    End Property

    Private _Dwbh As String = ""
    ''' <summary>
    ''' Holds the counterpart unit code. 批量增加行 forwards it to Add_row, where it goes with the
    ''' product code into the supplier, customer and outsourcing price lookups.
    ''' </summary>
    Public Property Dwbh() As String
        Get
            Return _Dwbh
        End Get
        Set(value As String)
            _Dwbh = value
        End Set
    End Property


    ''' <summary>
    ''' Copies one product record from an already-positioned reader into an existing grid row. Every
    ''' fixed cell named below must exist in the grid, and every field must be present in the
    ''' reader, or the assignment throws. The optional fields at the end are copied only for names
    ''' listed in ColName. Add_row passes the grid's own column names, so these optional cells are
    ''' filled exactly when the grid has such a column.
    ''' </summary>
    Public Sub filed_SP_DR_ADD(ByRef DR As DataGridViewRow, ByRef SQLrd As OleDbDataReader, ByVal ColName() As String)
        ' The line number comes from the grid position, so row index 4 shows 5 no matter which
        ' product it holds.
        DR.Cells("序号").Value = DR.Index + 1 '序号
        DR.Cells("产品编号").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("产品编号")) '商品编号

        DR.Cells("产品名称").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("产品名称")) '商品全称
        DR.Cells("规格型号").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("规格型号")) '规格
        DR.Cells("类别").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("类别"))

        DR.Cells("单位").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("单位")) '单位
        DR.Cells("单位2").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("单位2"))
        DR.Cells("单位2_换算").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("单位2_换算"))
        DR.Cells("总库存数").Value = OC_DbFiledVal_Ret_DecimalVal(SQLrd("总库存数"))
        DR.Cells("单品重量").Value = OC_DbFiledVal_Ret_DecimalVal(SQLrd("单品重量")) '重量
        DR.Cells("产地").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("产地")) '产地
        DR.Cells("品牌").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("品牌")) '品牌
        DR.Cells("材质").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("材质")) '材质
        DR.Cells("库存下限").Value = OC_DbFiledVal_Ret_DecimalVal(SQLrd("库存下限")) '库存下限

        DR.Cells("货架号").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("货架号")) '货架号

        DR.Cells("销售价").Value = OC_DbFiledVal_Ret_DecimalVal(SQLrd("销售价")) '销售价
        DR.Cells("进货价").Value = OC_DbFiledVal_Ret_DecimalVal(SQLrd("进货价")) '进货价 
        DR.Cells("最后进货价").Value = OC_DbFiledVal_Ret_DecimalVal(SQLrd("最后进货价")) '最后进货价 
        ' For 生产入库单 the reader's 成本单价 is not put into a cell here. Add_row instead copies it into
        ' 入库单价 for that type.
        Select Case (Ywlx)
            Case "生产入库单"
            Case Else
                DR.Cells("成本单价").Value = OC_DbFiledVal_Ret_DecimalVal(SQLrd("成本单价")) '成本单价
        End Select

        DR.Cells("建档时间").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("建档时间")) '建档时间
        DR.Cells("最后变更时间").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("最后变更时间"))
        DR.Cells("最后进货时间").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("最后进货时间")) '最后进货时间 

        DR.Cells("产品简介").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("产品简介")) '产品简介
        DR.Cells("图片路径").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("图片路径")) '图片路径

        DR.Cells("需求数").Value = OC_DbFiledVal_Ret_DecimalVal(SQLrd("需求数")) '需求数
        DR.Cells("报损数").Value = OC_DbFiledVal_Ret_DecimalVal(SQLrd("报损数")) '报损数

        DR.Cells("其它属性").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("其它属性")) '其它属性 
        ' When ColName is Nothing, no optional field is copied. Each listed name is matched once
        ' against the fixed set below, and names outside the set are ignored. The 质检 cell is the
        ' one case where the cell name differs from the field it reads, 质检类别.
        If Not IsNothing(ColName) Then
            For a As Integer = 0 To ColName.GetUpperBound(0)
                Select Case (ColName(a))
                    Case "辅助编号1"
                        DR.Cells("辅助编号1").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("辅助编号1")) '辅助编号1 
                    Case "辅助编号2"
                        DR.Cells("辅助编号2").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("辅助编号2")) '辅助编号2
                    Case "保质期"
                        DR.Cells("保质期").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("保质期"))
                    Case "生产日期"
                        DR.Cells("生产日期").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("生产日期"))
                    Case "到期日期"
                        DR.Cells("到期日期").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("到期日期"))
                    Case "质检"
                        DR.Cells("质检").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("质检类别"))
                    Case "工艺1"
                        DR.Cells("工艺1").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("工艺1"))
                    Case "工艺2"
                        DR.Cells("工艺2").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("工艺2"))
                    Case "工艺3"
                        DR.Cells("工艺3").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("工艺3"))
                    Case "工艺4"
                        DR.Cells("工艺4").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("工艺4"))
                    Case "工艺5"
                        DR.Cells("工艺5").Value = OC_DbFiledVal_Ret_StrVal(SQLrd("工艺5"))
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the stock columns of every row that has a product code. It does nothing when the
    ''' global switch is 0, when the grid or its DataSource is Nothing, when there is no 产品编号
    ''' column, or when neither stock column exists. 当前仓库库存 is looked up for CkName, and 总库存数 is
    ''' looked up with the name "所有仓库". Every row's 产品编号 cell must hold a value, such as the "" that
    ''' Dt_New_Dr puts in blank rows, because ToString is called on it.
    ''' </summary>
    Public Sub Re_Fill_Kcsl(ByVal CkName As String, ByRef DGV As DataGridView)
        If LOC_Int_Ywdj_Save_ZSD_Kcsl_Re_Fill = 0 Then Exit Sub
        Dim spc As New Class_SP
        Dim Cur_KCSL As Decimal = 0
        Dim All_KCSL As Decimal = 0
        If DGV Is Nothing Then Exit Sub
        If DGV.DataSource Is Nothing Then Exit Sub
        Dim Chk_Cpbh_Flag As Boolean = False
        Dim Chk_Cur_Kcsl_Flag As Boolean = False
        Dim Chk_All_Kcsl_Flag As Boolean = False
        ' Column names are checked once, before the row loop, so the loop can skip a stock lookup
        ' for a column the grid does not have.
        For a As Integer = 0 To DGV.Columns.Count - 1
            If DGV.Columns(a).Name = "产品编号" Then Chk_Cpbh_Flag = True
            If DGV.Columns(a).Name = "当前仓库库存" Then Chk_Cur_Kcsl_Flag = True
            If DGV.Columns(a).Name = "总库存数" Then Chk_All_Kcsl_Flag = True
        Next
        If Chk_Cpbh_Flag = False Then Exit Sub
        If Chk_Cur_Kcsl_Flag = False And Chk_All_Kcsl_Flag = False Then Exit Sub
        For a As Integer = 0 To DGV.Rows.Count - 1
            If DGV.Rows(a).Cells("产品编号").Value.ToString <> "" Then
                If Chk_Cur_Kcsl_Flag = True Then
                    Cur_KCSL = spc.Get_SP_KCSL(DGV.Rows(a).Cells("产品编号").Value.ToString, CkName, 0)
                    DGV.Rows(a).Cells("当前仓库库存").Value = Cur_KCSL
                End If
                If Chk_All_Kcsl_Flag = True Then
                    All_KCSL = spc.Get_SP_KCSL(DGV.Rows(a).Cells("产品编号").Value.ToString, "所有仓库", 0)
                    DGV.Rows(a).Cells("总库存数").Value = All_KCSL
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' This DataTable counterpart of filed_SP_DR_ADD sets 序号 from DT.Rows.Count + 1. A DR filled
    ''' before it is added to DT therefore gets the next number: with 3 rows already in DT it gets
    ''' 4. Unlike the grid version, it copies 成本单价 for every document type and copies no optional
    ''' fields.
    ''' </summary>
    Public Sub filed_SP_Datarow_ADD(ByRef DT As DataTable, ByRef DR As DataRow, ByRef SQLrd As OleDbDataReader)
        DR("序号") = DT.Rows.Count + 1 '序号
        DR("产品编号") = OC_DbFiledVal_Ret_StrVal(SQLrd("产品编号")) '商品编号

        DR("产品名称") = OC_DbFiledVal_Ret_StrVal(SQLrd("产品名称")) '商品全称
        DR("规格型号") = OC_DbFiledVal_Ret_StrVal(SQLrd("规格型号")) '规格
        DR("类别") = OC_DbFiledVal_Ret_StrVal(SQLrd("类别"))

        DR("单位") = OC_DbFiledVal_Ret_StrVal(SQLrd("单位")) '单位
        DR("单位2") = OC_DbFiledVal_Ret_StrVal(SQLrd("单位2"))
        DR("单位2_换算") = OC_DbFiledVal_Ret_StrVal(SQLrd("单位2_换算"))

        DR("总库存数") = OC_DbFiledVal_Ret_DecimalVal(SQLrd("总库存数"))
        DR("单品重量") = OC_DbFiledVal_Ret_DecimalVal(SQLrd("单品重量")) '重量
        DR("产地") = OC_DbFiledVal_Ret_StrVal(SQLrd("产地")) '产地
        DR("品牌") = OC_DbFiledVal_Ret_StrVal(SQLrd("品牌")) '品牌
        DR("材质") = OC_DbFiledVal_Ret_StrVal(SQLrd("材质")) '材质

        DR("其它属性") = OC_DbFiledVal_Ret_StrVal(SQLrd("其它属性")) '其它属性 公斤 箱 吨
        DR("库存下限") = OC_DbFiledVal_Ret_DecimalVal(SQLrd("库存下限")) '库存下限

        DR("货架号") = OC_DbFiledVal_Ret_StrVal(SQLrd("货架号")) '货架号

        DR("销售价") = OC_DbFiledVal_Ret_DecimalVal(SQLrd("销售价")) '销售价
        DR("进货价") = OC_DbFiledVal_Ret_DecimalVal(SQLrd("进货价")) '进货价 
        DR("最后进货价") = OC_DbFiledVal_Ret_DecimalVal(SQLrd("最后进货价")) '最后进货价 
        DR("成本单价") = OC_DbFiledVal_Ret_DecimalVal(SQLrd("成本单价")) '成本单价 

        DR("建档时间") = OC_DbFiledVal_Ret_StrVal(SQLrd("建档时间")) '建档时间
        DR("最后变更时间") = OC_DbFiledVal_Ret_StrVal(SQLrd("最后变更时间"))
        DR("最后进货时间") = OC_DbFiledVal_Ret_StrVal(SQLrd("最后进货时间")) '最后进货时间 

        DR("产品简介") = OC_DbFiledVal_Ret_StrVal(SQLrd("产品简介")) '产品简介
        DR("图片路径") = OC_DbFiledVal_Ret_StrVal(SQLrd("图片路径")) '图片路径

        DR("需求数") = OC_DbFiledVal_Ret_DecimalVal(SQLrd("需求数")) '需求数
        DR("报损数") = OC_DbFiledVal_Ret_DecimalVal(SQLrd("报损数")) '报损数
    End Sub

    ''' <summary>
    ''' Returns only the select list, with no FROM clause. Callers append " from 产品信息 where …", as
    ''' Add_row does. [产品信息].[数量] is aliased to 总库存数, the name filed_SP_DR_ADD reads. Every field
    ''' that method reads must stay in this list, or the reader lookup throws at fill time.
    ''' </summary>
    Public Function Get_Select_fields() As String
        SqlStr = New StringBuilder
        SqlStr.Append("select [产品信息].产品编号,辅助编号1,辅助编号2,产品名称,规格型号,类别,单位,[产品信息].[数量] as [总库存数],单位2,单位2_换算,[货架号],[产地],材质,品牌,其它属性,  [库存下限]")
        SqlStr.Append(",单位2,单位2_换算")
        SqlStr.Append(",[销售价],[进货价],[外加工单价],[最后进货价], [成本单价],单品重量")
        SqlStr.Append(",[建档时间],[最后变更时间],[最后进货时间]")
        SqlStr.Append(",[产品简介],[图片路径],[停用],[需求数],[报损数],[供应商],组装,保质期,质检类别")
        SqlStr.Append(",[生产日期],[到期日期],工艺1,工艺2,工艺3,工艺4,工艺5")
        Return SqlStr.ToString
    End Function

    ''' <summary>
    ''' Returns the row just after the last row whose ColName cell is non-empty. Blank rows above
    ''' that last filled row are not considered. It returns -2 when there is no DataSource, the name
    ''' is empty, the column is missing or an error occurs. It returns -1 when no empty row follows.
    ''' Example: with 5 rows where rows 0 and 2 hold text, the backward scan stops at row 2 and
    ''' returns 3.
    ''' </summary>
    Public Function Get_First_Empty_RowIndex(ByVal DGV As DataGridViewYwDj, ByVal ColName As String) As Integer
        Dim First_Empty_Index As Integer = 0
        Try
            If DGV.DataSource Is Nothing Then Return -2
            If ColName = "" Then Return -2
            If Check_DGV_ColName_Exist_Flag(DGV, ColName) = False Then Return -2
            ' The scan runs from the bottom, so it stops at the last filled row. When every row is
            ' empty, First_Empty_Index stays 0.
            For a As Integer = DGV.Rows.Count - 1 To 0 Step -1
                If OC_DbFiledVal_Ret_StrVal(DGV.Rows(a).Cells(ColName).Value.ToString) <> "" Then
                    First_Empty_Index = a + 1
                    Exit For
                End If
            Next
            ' An index past the end means the last row is filled. With 5 rows and row 4 filled, 5
            ' > 4 gives -1. An empty grid also gives -1, because 0 > -1.
            If First_Empty_Index > DGV.Rows.Count - 1 Then
                Return -1
            Else
                Return First_Empty_Index
            End If

        Catch ex As Exception
            MessageBox.Show("得到dgv第一个空行失败！" & vbCrLf & ex.Message)
            Return -2
        End Try
    End Function

    ''' <summary>
    ''' Resolves a typed code and/or name to product codes in up to three stages: an exact match,
    ''' then a LIKE match, then a picker dialog. A stage that finds exactly one product returns it
    ''' as a one-element array. It returns Nothing when the LIKE stage finds nothing, when the
    ''' dialog is cancelled, or on an error. Otherwise it returns whatever the dialog selects. Only
    ''' products with 停用=false are searched.
    ''' </summary>
    Public Function Get_Sp_Cpbh(ByVal find_cpbh As String, _
                                   ByVal find_cpmc As String, _
                                   ByVal Select_Simp_Cpbh_Flag As Boolean) As String()
        Dim SqlStr As String
        Dim SQLrd As OleDbDataReader = Nothing, sp_iCount As Integer = 0

        Dim Cpbh() As String = Nothing
        SqlStr = ""
        sp_iCount = 0
        Try
            ' Single quotes are doubled before the values are pasted into SQL text, so a typed
            ' AB'1 is sent as AB''1 inside the quoted literal.
            find_cpbh = Replace(find_cpbh, "'", "''")
            find_cpmc = Replace(find_cpmc, "'", "''")
            Dim sql2 As String = ""
            ' Builds a subquery that maps a serial number in 序列号清单 to its product code, so a
            ' scanned serial can stand in for a product code in every stage. It is built only when
            ' a code was typed.
            If find_cpbh <> "" Then
                sql2 = "select 产品编号 from 序列号清单 where 序列号 = '" + find_cpbh + "'"
            End If
            ' Stage one uses exact equality. When both inputs are given, a product must match the
            ' code group (产品编号, either 辅助编号 or serial) and also the name group. 拼音编号 and 规格型号 join
            ' the name group only when their global switches equal 1.
            SqlStr = "select 产品编号 from 产品信息 where 停用=false "
            If find_cpbh <> "" And find_cpmc <> "" Then
                SqlStr = SqlStr + " and (产品编号 = '" + find_cpbh + "' or 辅助编号1 = '" + find_cpbh + "' or 辅助编号2 = '" + find_cpbh + "'"
                If sql2 <> "" Then
                    SqlStr = SqlStr + " or  产品编号 in (" + sql2 + ")"
                End If
                SqlStr = SqlStr + ")"
                SqlStr = SqlStr + " and (产品名称 = '" + find_cpmc + "'"
                If LOC_Int_Doc_Find_Py = 1 Then
                    SqlStr = SqlStr + " or 拼音编号 ='" + find_cpmc + "'"
                End If
                If LOC_Int_Doc_Find_Ggxh = 1 Then
                    SqlStr = SqlStr + " or 规格型号 ='" + find_cpmc + "'"
                End If
                SqlStr = SqlStr + ")"
            ElseIf find_cpbh <> "" Then
                SqlStr = SqlStr + " and (产品编号 = '" + find_cpbh + "' or 辅助编号1 = '" + find_cpbh + "' or 辅助编号2 = '" + find_cpbh + "'"
                If sql2 <> "" Then
                    SqlStr = SqlStr + " or  产品编号 in (" + sql2 + ")"
                End If
                SqlStr = SqlStr + ")"
            ElseIf find_cpmc <> "" Then
                SqlStr = SqlStr + " and (产品名称 = '" + find_cpmc + "'"
                If LOC_Int_Doc_Find_Py = 1 Then
                    SqlStr = SqlStr + " or 拼音编号 ='" + find_cpmc + "'"
                End If
                If LOC_Int_Doc_Find_Ggxh = 1 Then
                    SqlStr = SqlStr + " or 规格型号 ='" + find_cpmc + "'"
                End If
                SqlStr = SqlStr + ")"
            End If

            If Not IsNothing(SQLrd) Then
                SQLrd.Close()
            End If
            ' RunSql fills SQLrd through its ByRef argument. The reader is then used directly, so
            ' it must come back open for the HasRows check.
            CNmain.RunSql(SqlStr, SQLrd)
            ' Each matching row is counted, and the array is re-created each time, so it holds
            ' only the last code read. It is returned only when exactly one row matched, which
            ' makes that kept code the single match. Two exact matches fall through to the LIKE
            ' stage.
            If SQLrd.HasRows = True Then
                sp_iCount = 0
                Do While (SQLrd.Read = True)
                    sp_iCount = sp_iCount + 1
                    ReDim Cpbh(0)
                    Cpbh(0) = SQLrd("产品编号")
                Loop
                If sp_iCount = 1 Then Return Cpbh
            End If

            ' Stage two wraps each term in '%…%' wildcards. When both inputs are given, it accepts
            ' a code match OR a name match, which is looser than stage one's AND. For example, a
            ' code of 12 matches 1203 and A120. The serial subquery is ORed in as well.
            SqlStr = "select 产品编号 from 产品信息 where 停用=false "
            SqlStr = SqlStr + " and ("

            If find_cpbh <> "" And find_cpmc <> "" Then
                SqlStr = SqlStr + "  产品编号 like '%" + find_cpbh + "%' or 辅助编号1 like '%" + find_cpbh + "%' or 辅助编号2 like '%" + find_cpbh + "%'"
                SqlStr = SqlStr + " or ( 产品名称 like '%" + find_cpmc + "%'"
                If LOC_Int_Doc_Find_Py = 1 Then
                    SqlStr = SqlStr + " or 拼音编号 like '%" + find_cpmc + "%'"
                End If
                If LOC_Int_Doc_Find_Ggxh = 1 Then
                    SqlStr = SqlStr + " or 规格型号 like '%" + find_cpmc + "%'"
                End If
                SqlStr = SqlStr + ")"
            ElseIf find_cpbh <> "" Then
                SqlStr = SqlStr + "  产品编号 like '%" + find_cpbh + "%' or 辅助编号1 like '%" + find_cpbh + "%' or 辅助编号2 like '%" + find_cpbh + "%'"
            ElseIf find_cpmc <> "" Then
                SqlStr = SqlStr + "  ( 产品名称 like '%" + find_cpmc + "%'"
                If LOC_Int_Doc_Find_Py = 1 Then
                    SqlStr = SqlStr + " or 拼音编号 like '%" + find_cpmc + "%'"
                End If
                If LOC_Int_Doc_Find_Ggxh = 1 Then
                    SqlStr = SqlStr + " or 规格型号 like '%" + find_cpmc + "%'"
                End If
                SqlStr = SqlStr + ")"
            End If
            If sql2 <> "" Then
                SqlStr = SqlStr + " or  产品编号 in (" + sql2 + ")"
            End If
            SqlStr = SqlStr + " )"
            ' The stage-one reader is closed before RunSql reuses the same variable for the second
            ' query.
            If Not IsNothing(SQLrd) Then
                SQLrd.Close()
            End If
            CNmain.RunSql(SqlStr, SQLrd)
            ' When nothing matches even loosely, Nothing is returned without opening the dialog.
            If SQLrd.HasRows = False Then
                Return Nothing
            End If

            ' Counted the same way as stage one. One loose match is accepted without asking the
            ' user.
            sp_iCount = 0
            Do While (SQLrd.Read = True)
                sp_iCount = sp_iCount + 1
                ReDim Cpbh(0)
                Cpbh(0) = SQLrd("产品编号")
            Loop
            If sp_iCount = 1 Then
                Return Cpbh
            End If

            ' Stage three runs when there are several loose matches. The dialog receives the same
            ' condition as a bare filter fragment, without select or where, and the 停用 test is
            ' appended at the end instead of the start.
            Dim frmdc As frmDoc_Find = New frmDoc_Find()
            If frmdc Is Nothing OrElse frmdc.IsDisposed() = True Then
                Return Nothing
            End If
            ' The dialog's pinyin checkbox starts in the state of the global 拼音编号 switch, matching
            ' the conditions built above.
            frmdc.UC_find_windows_sp1.chkFind_py.Checked = IIf(LOC_Int_Doc_Find_Py = 1, True, False)
            SqlStr = " ("
            If find_cpbh <> "" And find_cpmc <> "" Then
                SqlStr = SqlStr + " 产品编号 like '%" + find_cpbh + "%' or 辅助编号1 like '%" + find_cpbh + "%' or 辅助编号2 like '%" + find_cpbh + "%'"
                SqlStr = SqlStr + " or ( 产品名称 like '%" + find_cpmc + "%'"
                If LOC_Int_Doc_Find_Py = 1 Then
                    SqlStr = SqlStr + " or 拼音编号 like '%" + find_cpmc + "%'"
                End If
                If LOC_Int_Doc_Find_Ggxh = 1 Then
                    SqlStr = SqlStr + " or 规格型号 like '%" + find_cpmc + "%'"
                End If
                SqlStr = SqlStr + ")"
            ElseIf find_cpbh <> "" Then
                SqlStr = SqlStr + "  产品编号 like '%" + find_cpbh + "%' or 辅助编号1 like '%" + find_cpbh + "%' or 辅助编号2 like '%" + find_cpbh + "%'"
            ElseIf find_cpmc <> "" Then
                SqlStr = SqlStr + "  ( 产品名称 like '%" + find_cpmc + "%'"
                If LOC_Int_Doc_Find_Py = 1 Then
                    SqlStr = SqlStr + " or 拼音编号 like '%" + find_cpmc + "%'"
                End If
                If LOC_Int_Doc_Find_Ggxh = 1 Then
                    SqlStr = SqlStr + " or 规格型号 like '%" + find_cpmc + "%'"
                End If
                SqlStr = SqlStr + ")"
            End If
            If sql2 <> "" Then
                SqlStr = SqlStr + " or  产品编号 in (" + sql2 + ")"
            End If
            SqlStr = SqlStr + ")"
            SqlStr = SqlStr + " and 停用 = false "
            ' With the flag set, the dialog allows one choice ("单选"). Otherwise it allows several
            ' ("多选"), and DGV_CellLeave passes False for product columns so one typed text can
            ' fill several lines.
            frmdc.Set_Window_Work_State(IIf(Select_Simp_Cpbh_Flag = True, "单选", "多选"))
            frmdc.Set_Window_Findsql(SqlStr, True)
            frmdc.WindowState = FormWindowState.Normal
            ' On OK the dialog's selection is read before the form is disposed. The form is
            ' disposed on both the OK and cancel paths, and the Finally block closes the reader on
            ' every return, early or late.
            If frmdc.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim Sel_Cpbh() As String = frmdc.Select_SP_2
                frmdc.Dispose()
                Return Sel_Cpbh
            Else
                frmdc.Dispose()
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show("获取产品编号失败！" + vbCrLf + ex.Message)
            Return Nothing
        Finally
            If Not IsNothing(SQLrd) Then
                SQLrd.Close()
            End If
        End Try
    End Function

    '清空行
    Public Function Dgv_Row_Clear(ByRef DGV As DataGridView, ByVal RowNum As Integer) As Boolean
        ' Sets every cell except 序号 to DBNull, so the line keeps its number while losing its
        ' product data. DBNull's ToString is "", so the blank checks elsewhere treat the cleared
        ' cells as empty. A Nothing grid or an out-of-range row index returns True with nothing
        ' done; False comes only from an exception.
        Try
            If DGV Is Nothing Then Return True
            If RowNum < 0 Or RowNum > DGV.Rows.Count - 1 Then Return True
            For I = 0 To DGV.Columns.Count - 1
                Select Case (DGV.Columns(I).Name)
                    Case "序号"
                    Case Else
                        DGV.Rows(RowNum).Cells(I).Value = DBNull.Value
                End Select
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show("清空行内容失败！" + vbCrLf + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs when the floating picker button is clicked and dispatches on the name of the current
    ''' column. Product columns open a multi-select finder and send the chosen codes to 批量增加行. Other
    ''' columns open the matching picker and write one value into the current row. Several branches
    ''' then move the current cell with Get_Cur_POS_Row.
    ''' </summary>
    Public Sub BtnSelect_spbh(ByRef DGV As DataGridView)
        Try
            Dim frmdc As frmDoc_Find = New frmDoc_Find()
            If frmdc Is Nothing OrElse frmdc.IsDisposed() = True Then
                Exit Sub
            End If
            Dim FindCpbh As String = ""
            Select Case DGV.Columns(DGV.CurrentCell.ColumnIndex).Name
                Case "产品编号", "产品名称"
                    frmdc.Set_Window_Work_State("多选")
                    frmdc.WindowState = FormWindowState.Normal
                    If frmdc.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' Removes the controls hosted inside the grid, including the button that
                        ' DGV_CellEnter added, and commits any pending edit before rows are
                        ' rewritten.
                        DGV.Controls.Clear()
                        DGV.EndEdit()
                        Dim cur_pos_row As Integer = -1
                        ' 批量增加行 returns the row after the last filled row, or -1 when the
                        ' selection is Nothing.
                        cur_pos_row = 批量增加行(DGV, DGV.CurrentRow.Index, frmdc.Select_SP_2)
                        ' With one code, the cursor moves to the row that Get_Cur_POS_Row picks
                        ' after the filled row. With several codes, it lands on the last filled
                        ' row. Example: starting at row 2 with 3 codes, rows 2–4 are filled, 5 is
                        ' returned, and the current cell moves to row 4.
                        If frmdc.Select_SP_2 Is Nothing Then
                        ElseIf frmdc.Select_SP_2.GetUpperBound(0) = 0 Then
                            cur_pos_row = Get_Cur_POS_Row(DGV, cur_pos_row - 1)
                            If cur_pos_row <> -1 Then
                                DGV.CurrentCell = DGV.Rows(cur_pos_row).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
                            End If
                        Else
                            If cur_pos_row <> -1 Then
                                DGV.CurrentCell = DGV.Rows(cur_pos_row - 1).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
                            End If
                        End If
                    End If
                ' Substitute-product columns allow a single choice and fill only the code and name
                ' cells, not a full product line.
                Case "可替用产品编号", "可替用产品名称"
                    frmdc.Set_Window_Work_State("单选")
                    frmdc.WindowState = FormWindowState.Normal
                    If frmdc.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        DGV.Controls.Clear()
                        DGV.EndEdit()
                        FindCpbh = frmdc.Select_SP_2(0)
                        DGV.CurrentRow.Cells("可替用产品编号").Value = FindCpbh
                        DGV.CurrentRow.Cells("可替用产品名称").Value = SP.Get_Sp_StrField(FindCpbh, "产品名称")
                        Dim Cur_POS_Row As Integer = Get_Cur_POS_Row(DGV, DGV.CurrentRow.Index)
                        If Cur_POS_Row <> -1 Then
                            DGV.CurrentCell = DGV.Rows(Cur_POS_Row).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
                        End If
                    End If
                ' InData_From_Djbh receives this document's type and the source type "采购订单". A
                ' False return aborts without touching the row, and IN_Ret_Djbh then supplies the
                ' chosen order number.
                Case "采购订单编号"
                    Dim frmDjBd As Class_MyInData = New Class_MyInData()
                    If frmDjBd.InData_From_Djbh(Ywlx, "采购订单", "") = False Then
                        Exit Sub
                    End If
                    If IsNothing(FrmObject) Then
                        DGV.CurrentRow.Cells("采购订单编号").Value = frmDjBd.IN_Ret_Djbh
                        Dim Cur_POS_Row As Integer = Get_Cur_POS_Row(DGV, DGV.CurrentRow.Index)
                        If Cur_POS_Row <> -1 Then
                            DGV.CurrentCell = DGV.Rows(Cur_POS_Row).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
                        End If
                    Else
                        ' The form name is compared upper-cased on both sides, so a difference in
                        ' letter case between the window's Name and the literal still matches.
                        Select Case (FrmObject.Name.ToUpper())
                            Case "frmyw_cgdhd".ToUpper()
                                Dim frm As frmyw_cgdhd = FrmObject
                                frm.导入增加行(DGV.CurrentRow.Index, frmDjBd, True)
                            Case "frmyw_cgys".ToUpper()
                                Dim frm As frmyw_cgys = FrmObject
                                frm.导入增加行(DGV.CurrentRow.Index, frmDjBd, True)
                            Case "frmyw_cgrkd".ToUpper()
                                Dim frm As frmyw_cgrkd = FrmObject
                                frm.导入增加行(DGV.CurrentRow.Index, frmDjBd, True)
                        End Select
                    End If

                ' The chosen task number is written into the cell. This branch does not check
                ' FrmObject, so no lines are imported here.
                Case "生产任务单编号"
                    Dim frmDjBd As Class_MyInData = New Class_MyInData()
                    If frmDjBd.InData_From_Djbh(Ywlx, "生产任务单", "") = False Then
                        Exit Sub
                    End If
                    DGV.CurrentRow.Cells("生产任务单编号").Value = frmDjBd.IN_Ret_Djbh
                    Dim Cur_POS_Row As Integer = Get_Cur_POS_Row(DGV, DGV.CurrentRow.Index)
                    If Cur_POS_Row <> -1 Then
                        DGV.CurrentCell = DGV.Rows(Cur_POS_Row).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
                    End If
                ' Works like the purchase-order branch. Only a form named frmyw_xsckd receives
                ' imported lines through 导入增加行.
                Case "销售订单编号"
                    Dim frmDjBd As Class_MyInData = New Class_MyInData()
                    If frmDjBd.InData_From_Djbh(Ywlx, "销售订单", "") = False Then
                        Exit Sub
                    End If
                    If IsNothing(FrmObject) Then
                        DGV.CurrentRow.Cells("销售订单编号").Value = frmDjBd.IN_Ret_Djbh
                        Dim Cur_POS_Row As Integer = Get_Cur_POS_Row(DGV, DGV.CurrentRow.Index)
                        If Cur_POS_Row <> -1 Then
                            DGV.CurrentCell = DGV.Rows(Cur_POS_Row).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
                        End If
                    Else
                        Select Case (FrmObject.Name.ToUpper())
                            Case "frmyw_xsckd".ToUpper()
                                Dim frm As frmyw_xsckd = FrmObject
                                frm.导入增加行(DGV.CurrentRow.Index, frmDjBd, True)

                        End Select
                    End If
                ' The category picker is limited to "收入" items and opened without editing. The
                ' cursor moves even when the dialog is cancelled, because the move follows the OK
                ' test rather than sitting inside it.
                Case "收入类别"
                    Dim frmfind As frmlb = New frmlb(True)
                    If frmfind Is Nothing OrElse frmfind.IsDisposed() = True Then Exit Sub
                    frmfind.Set_Item_Type = "收入"
                    frmfind.Allow_Edit = False
                    If frmfind.ShowDialog = Windows.Forms.DialogResult.OK Then
                        DGV.CurrentRow.Cells("收入类别").Value = frmfind.Get_SelectNode_Text
                    End If
                    frmfind.Dispose()
                    Dim Cur_POS_Row As Integer = Get_Cur_POS_Row(DGV, DGV.CurrentRow.Index)
                    If Cur_POS_Row <> -1 Then
                        DGV.CurrentCell = DGV.Rows(Cur_POS_Row).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
                    End If
                Case "费用类别"
                    Dim frmfind As frmlb = New frmlb(True)
                    If frmfind Is Nothing OrElse frmfind.IsDisposed() = True Then Exit Sub
                    frmfind.Set_Item_Type = "费用"
                    frmfind.Allow_Edit = False
                    If frmfind.ShowDialog = Windows.Forms.DialogResult.OK Then
                        DGV.CurrentRow.Cells("费用类别").Value = frmfind.Get_SelectNode_Text
                    End If
                    frmfind.Dispose()
                    Dim Cur_POS_Row As Integer = Get_Cur_POS_Row(DGV, DGV.CurrentRow.Index)
                    If Cur_POS_Row <> -1 Then
                        DGV.CurrentCell = DGV.Rows(Cur_POS_Row).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
                    End If
                ' An empty return from the shelf or logistics picker is treated as a cancel, and
                ' the cell keeps its old value.
                Case "货架号"
                    Dim HJH As String = Select_Hjh()
                    If HJH = "" Then Exit Sub
                    DGV.CurrentRow.Cells("货架号").Value = HJH
                Case "物流公司"
                    Dim ret_str As String = Select_WLGS()
                    If ret_str = "" Then Exit Sub
                    DGV.CurrentRow.Cells("物流公司").Value = ret_str
                ' The batch picker needs the row's product code, so it refuses to open until 产品编号
                ' is filled.
                Case "批次"
                    Dim ret_str As String = ""
                    Dim Cpbh As String = DGV.CurrentRow.Cells("产品编号").Value.ToString
                    If Cpbh = "" Then
                        MessageBox.Show("请先选择产品,再选择批次!")
                        Exit Sub
                    Else
                        ret_str = Select_pc(Cpbh)
                        If ret_str = "" Then Exit Sub
                        DGV.CurrentRow.Cells("批次").Value = ret_str
                    End If
                ' The chosen date is stored as text in OC_format_Date, the same format cmp_dqrq
                ' writes for 到期日期.
                Case "生产日期"
                    Dim str As String = ""
                    Dim frm As frmselect_rq = New frmselect_rq()
                    frm.lbmc.Text = "生产日期:"
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        DGV.CurrentRow.Cells("生产日期").Value = frm.dtprq.Value.ToString(OC_format_Date)
                    End If
                    frm.Dispose()

                Case "到期日期"
                    Dim str As String = ""
                    Dim frm As frmselect_rq = New frmselect_rq()
                    frm.lbmc.Text = "到期日期:"
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        DGV.CurrentRow.Cells("到期日期").Value = frm.dtprq.Value.ToString(OC_format_Date)
                    End If
                    frm.Dispose()

            End Select
            frmdc.Dispose()
        Catch ex As Exception
            MessageBox.Show("选择产品失败！" + vbCrLf + ex.Message)
        End Try

    End Sub
    '返回DataGridView的下一空行行号
    Private Function Get_Cur_POS_Row(ByRef DGV As DataGridView, ByVal CurRowNum As Integer) As Integer
        ' Picks the row the cursor should move to after CurRowNum is filled: the next row while it
        ' lies before the last row, or the previous row when CurRowNum is the last row. It returns
        ' -1 for input -1, no DataSource, an empty grid, or the second-to-last row. With 10 rows:
        ' 3 gives 4, 8 gives -1, and 9 gives 8. Callers skip the move on -1.
        Dim Pos_RowNum As Integer = -1
        If CurRowNum = -1 Then Return Pos_RowNum
        If DGV.DataSource Is Nothing Then Return Pos_RowNum
        If DGV.Rows.Count = 0 Then Return Pos_RowNum
        ' Rows.Count - 1 = 1 means the grid has exactly two rows, and then row 0 is chosen
        ' whatever CurRowNum is.
        If DGV.Rows.Count - 1 = 1 Then
            Pos_RowNum = 0
        Else
            If CurRowNum + 1 < DGV.Rows.Count - 1 Then
                Pos_RowNum = CurRowNum + 1
            ElseIf CurRowNum = DGV.Rows.Count - 1 Then
                Pos_RowNum = CurRowNum - 1
            End If
        End If
        Return Pos_RowNum
    End Function

    Public Sub DGV_CellEnter(ByRef DGV As DataGridView, _
                             ByRef BtnSelect_cpbh As Button, _
                             ByRef Cmbscgx As ComboBox, _
                             ByRef Cmbsczt As ComboBox, _
                             ByRef e As DataGridViewCellEventArgs)

        ' Header cells (index -1) are ignored. Both combos are hidden first, so only the editor
        ' for the entered column can be visible. The cell's Value must not be Nothing, because
        ' ToString is called to fill Sou_Dgv_Val; DBNull is allowed and yields "".
        If e.ColumnIndex = -1 Or e.RowIndex = -1 Then Exit Sub
        Cmbscgx.Visible = False
        Cmbsczt.Visible = False
        Sou_Dgv_Val = DGV.CurrentCell.Value.ToString
        Select Case DGV.Columns(e.ColumnIndex).Name
            Case "产品编号", "产品名称", "可替用产品编号", "可替用产品名称", "采购订单编号", "生产任务单编号", "销售订单编号", "收入类别", "费用类别", "货架号", "批次", "生产日期"
                ' Read-only cells get no picker button, so locked lines cannot be changed through
                ' the dialogs.
                If DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True Then Exit Sub

                Dim rect As New Rectangle
                ' With cutOverflow True, the rectangle covers only the visible part of the cell.
                ' The button is right-aligned in that area at full cell height. Example: Left 100,
                ' Width 80 and a 20-pixel button give a left edge of 160.
                rect = DGV.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                DGV.Controls.Add(BtnSelect_cpbh)
                BtnSelect_cpbh.SetBounds(rect.Left + rect.Width - BtnSelect_cpbh.Width, rect.Top, BtnSelect_cpbh.Width, rect.Height)
                BtnSelect_cpbh.Show()
            Case "生产工序"
                Dim rect As New Rectangle
                ' The process combo is laid over the whole cell, starts with the cell's text, and
                ' takes focus, so typing goes to the combo. SuggestAppend completes entries from
                ' its list while typing.
                rect = DGV.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                Cmbscgx.DropDownStyle = ComboBoxStyle.DropDown
                Cmbscgx.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                Cmbscgx.Text = DGV.CurrentCell.Value.ToString
                Cmbscgx.SetBounds(rect.Left, rect.Top, rect.Width, rect.Height)
                Cmbscgx.Show()
                Cmbscgx.Focus()
            Case "生产状态"
                Dim rect As New Rectangle
                rect = DGV.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                Cmbsczt.Text = DGV.CurrentCell.Value.ToString
                Cmbsczt.SetBounds(rect.Left, rect.Top, rect.Width, rect.Height)
                Cmbsczt.Show()
                Cmbsczt.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Validates the committed value of the cell being left, per column. Each branch first ends the
    ''' edit and exits when the text matches Sou_Dgv_Val, ignoring case. Each then either clears the
    ''' entry, accepts it, or rejects it with a message and a blank cell. All exceptions are caught
    ''' and shown, so a failed lookup leaves the grid in whatever state it reached.
    ''' </summary>
    Public Sub DGV_CellLeave(ByRef DGV As DataGridView, _
                             ByRef BtnSelect_cpbh As Button, _
                             ByRef cmbscgx As ComboBox, _
                             ByRef cmbsczt As ComboBox, _
                             ByRef e As DataGridViewCellEventArgs)
        Try
            Select Case DGV.Columns(e.ColumnIndex).Name
                Case "产品编号", "产品名称"
                    Dim Val As String = ""
                    Dim Cpbh As String = "", Cpmc As String = ""
                    ' EndEdit commits the typed text into Value before it is read. Without it, the
                    ' check would see the value from before the edit.
                    DGV.EndEdit()
                    If DGV.CurrentCell.Value Is Nothing Then Exit Sub
                    Val = DGV.CurrentCell.Value.ToString
                    If Val.ToUpper = Sou_Dgv_Val.ToUpper Then Exit Sub
                    Dim Col_Name As String = DGV.Columns(e.ColumnIndex).Name
                    If Col_Name = "产品编号" Then
                        Cpbh = Val
                    ElseIf Col_Name = "产品名称" Then
                        Cpmc = Val
                    End If
                    If IsDBNull(Val) Then
                        Dgv_Row_Clear(DGV, e.RowIndex)
                        Exit Sub
                    ElseIf Val = "" Then
                        Dgv_Row_Clear(DGV, e.RowIndex)
                        Exit Sub
                    End If
                    Dim CpRet() As String = Nothing
                    ' Several codes may come back. 批量增加行 fills them downward from this row,
                    ' inserting a blank row wherever the next line already holds a product. When
                    ' no product is found, the same call clears the row before the message is
                    ' shown and the cell is blanked.
                    CpRet = Get_Sp_Cpbh(Cpbh, Cpmc, False)

                    批量增加行(DGV, e.RowIndex, CpRet)
                    If IsNothing(CpRet) Then
                        MessageBox.Show("不能找到产品！")
                        DGV.CurrentCell.Value = ""
                    End If

                Case "可替用产品编号", "可替用产品名称"
                    Dim Val As String = ""
                    Dim Cpbh As String = "", Cpmc As String = ""
                    DGV.EndEdit()
                    Val = DGV.CurrentCell.Value.ToString
                    If Val.ToUpper = Sou_Dgv_Val.ToUpper Then Exit Sub
                    Dim Col_Name As String = DGV.Columns(e.ColumnIndex).Name
                    If Col_Name = "可替用产品编号" Then
                        Cpbh = Val
                    ElseIf Col_Name = "可替用产品名称" Then
                        Cpmc = Val
                    End If
                    If IsDBNull(Val) Then
                        DGV.CurrentRow.Cells("可替用产品编号").Value = ""
                        DGV.CurrentRow.Cells("可替用产品名称").Value = ""
                        Exit Sub
                    ElseIf Val = "" Then
                        DGV.CurrentRow.Cells("可替用产品编号").Value = ""
                        DGV.CurrentRow.Cells("可替用产品名称").Value = ""
                        Exit Sub
                    End If
                    Dim CpRet() As String = Nothing
                    ' Substitute products are limited to a single choice, and only the code and
                    ' the name looked up for CpRet(0) are written. The rest of the line is left
                    ' alone.
                    CpRet = Get_Sp_Cpbh(Cpbh, Cpmc, True)
                    If IsNothing(CpRet) Then
                        MessageBox.Show("不能找到产品！")
                        DGV.CurrentCell.Value = ""
                    Else
                        DGV.CurrentRow.Cells("可替用产品编号").Value = CpRet(0)
                        DGV.CurrentRow.Cells("可替用产品名称").Value = SP.Get_Sp_StrField(CpRet(0), "产品名称")
                    End If
                Case "采购订单编号"
                    Dim Val As String = ""
                    Dim Djbh As String = ""
                    DGV.EndEdit()
                    Val = DGV.CurrentCell.Value.ToString
                    If Val.ToUpper = Sou_Dgv_Val.ToUpper Then Exit Sub
                    Djbh = Val
                    If IsDBNull(Val) Then
                        DGV.CurrentRow.Cells("采购订单编号").Value = ""
                    ElseIf Val = "" Then
                        DGV.CurrentRow.Cells("采购订单编号").Value = ""
                        Exit Sub
                    Else
                        ' An order number is accepted only if Ywdj_Check_Djbh_Exist finds it for
                        ' "采购订单". An unknown number is blanked after the message.
                        If Mdl_金额_收款单_付款单.Ywdj_Check_Djbh_Exist(Djbh, "采购订单") = False Then
                            MessageBox.Show("不能找到订单！")
                            DGV.CurrentCell.Value = ""
                        Else
                            DGV.CurrentRow.Cells("采购订单编号").Value = Djbh
                        End If
                    End If
                Case "销售订单编号"
                    Dim Val As String = ""
                    Dim Djbh As String = ""
                    DGV.EndEdit()
                    Val = DGV.CurrentCell.Value.ToString
                    If Val.ToUpper = Sou_Dgv_Val.ToUpper Then Exit Sub
                    Djbh = Val
                    If IsDBNull(Val) Then
                        DGV.CurrentRow.Cells("销售订单编号").Value = ""
                    ElseIf Val = "" Then
                        DGV.CurrentRow.Cells("销售订单编号").Value = ""
                        Exit Sub
                    Else
                        ' Uses the same existence check with "销售订单". Unlike the picker branch,
                        ' typing a number here writes only the number and imports no lines.
                        If Mdl_金额_收款单_付款单.Ywdj_Check_Djbh_Exist(Djbh, "销售订单") = False Then
                            MessageBox.Show("不能找到订单！")
                            DGV.CurrentCell.Value = ""
                        Else
                            DGV.CurrentRow.Cells("销售订单编号").Value = Djbh
                        End If
                    End If
                Case "收入类别"
                    Dim Val As String = ""

                    DGV.EndEdit()
                    Val = DGV.CurrentCell.Value.ToString
                    If Val.ToUpper = Sou_Dgv_Val.ToUpper Then Exit Sub
                    If IsDBNull(Val) Then
                        DGV.CurrentRow.Cells("收入类别").Value = ""
                    ElseIf Val = "" Then
                        DGV.CurrentRow.Cells("收入类别").Value = ""
                        Exit Sub
                    Else
                        ' The typed category must exist under the "收入" item type in
                        ' Check_LB_Exist. The comparison with the old text is case-insensitive,
                        ' but the stored value keeps the case as typed.
                        If Check_LB_Exist(Val, "收入") = False Then
                            MessageBox.Show("不能找到类别！")
                            DGV.CurrentCell.Value = ""
                        Else
                            DGV.CurrentRow.Cells("收入类别").Value = Val
                        End If
                    End If
                Case "费用类别"
                    Dim Val As String = ""

                    DGV.EndEdit()
                    Val = DGV.CurrentCell.Value.ToString
                    If Val.ToUpper = Sou_Dgv_Val.ToUpper Then Exit Sub
                    If IsDBNull(Val) Then
                        DGV.CurrentRow.Cells("费用类别").Value = ""
                    ElseIf Val = "" Then
                        DGV.CurrentRow.Cells("费用类别").Value = ""
                        Exit Sub
                    Else
                        If Check_LB_Exist(Val, "费用") = False Then
                            MessageBox.Show("不能找到类别！")
                            DGV.CurrentCell.Value = ""
                        Else
                            DGV.CurrentRow.Cells("费用类别").Value = Val
                        End If
                    End If
                ' The process name is kept in the cell before it is checked. If it is not in the
                ' combo's list, users without the "管理产品辅助信息" right get a message and a blank cell.
                ' Other users are asked whether to add the name as a new process.
                Case "生产工序"
                    Dim Val As String = ""

                    DGV.EndEdit()
                    Val = DGV.CurrentRow.Cells("生产工序").Value.ToString
                    If Val.ToUpper = Sou_Dgv_Val.ToUpper Then Exit Sub
                    If IsDBNull(Val) Then
                        DGV.CurrentRow.Cells("生产工序").Value = ""
                    ElseIf Val = "" Then
                        DGV.CurrentRow.Cells("生产工序").Value = ""
                        Exit Sub
                    Else
                        DGV.CurrentRow.Cells("生产工序").Value = Val
                        If Check_CMB_samp_strval(cmbscgx, Val) = False Then
                            If OC_Check_Ygqx("管理产品辅助信息", False, "") = False Then
                                MessageBox.Show("不能找到工序！")
                                DGV.CurrentRow.Cells("生产工序").Value = ""
                            ElseIf MessageBox.Show("不能找到此工序,是否要新增加此工序?", "新工序", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                                ' A new process becomes a [类别] row with 顺序 0, 类别层次 1 and 项目
                                ' "生产工序". SysVal_read and Fill_scgx then reload the list, so the
                                ' combo offers the name from then on.
                                Dim SqlStr As String = "insert into [类别] (顺序,类别,类别层次,项目) values (0,'" + Replace(Val, "'", "''") + "',1,'生产工序')"
                                CNmain.RunSql(SqlStr)
                                Call SysVal_read("生产工序")
                                Call Fill_scgx(cmbscgx, False)
                            Else
                                DGV.CurrentRow.Cells("生产工序").Value = ""
                            End If
                        End If
                    End If
                    ' The combo is hidden once the value is handled, except on the early exits
                    ' above, where it stays visible until the next DGV_CellEnter hides it.
                    cmbscgx.Visible = False
                Case "生产状态"
                    Dim Val As String = ""

                    DGV.EndEdit()
                    Val = DGV.CurrentRow.Cells("生产状态").Value.ToString
                    If Val.ToUpper = Sou_Dgv_Val.ToUpper Then Exit Sub
                    If IsDBNull(Val) Then
                        DGV.CurrentRow.Cells("生产状态").Value = ""
                    ElseIf Val = "" Then
                        DGV.CurrentRow.Cells("生产状态").Value = ""
                        Exit Sub
                    Else
                        ' A production state must already exist in the combo's list. Unlike
                        ' processes, no new state can be added here.
                        If Check_CMB_samp_strval(cmbsczt, Val) = False Then
                            MessageBox.Show("不能找到生产状态！")
                            DGV.CurrentRow.Cells("生产状态").Value = ""
                        End If
                    End If
                    cmbsczt.Visible = False
                Case "货架号"
                    Dim Val As String = ""

                    DGV.EndEdit()
                    Val = DGV.CurrentCell.Value.ToString
                    If Val.ToUpper = Sou_Dgv_Val.ToUpper Then Exit Sub
                    If IsDBNull(Val) Then
                        DGV.CurrentRow.Cells("货架号").Value = ""
                    ElseIf Val = "" Then
                        DGV.CurrentRow.Cells("货架号").Value = ""
                        Exit Sub
                    Else
                        ' A shelf number must appear in the SysVal_Hjh_name array. Any other text
                        ' is rejected and the cell is blanked.
                        If Check_arr_samp_strval(SysVal_Hjh_name, Val) = False Then
                            MessageBox.Show("不能找到货架号！")
                            DGV.CurrentCell.Value = ""
                        Else
                            DGV.CurrentRow.Cells("货架号").Value = Val
                        End If
                    End If

            End Select
        Catch ex As Exception
            MessageBox.Show("选择失败！" + vbCrLf + ex.Message)
        End Try

    End Sub

    Public Sub DGV_Scroll(ByRef BtnSelect_cpbh As Button)
        ' The button's position was computed from the cell rectangle at enter time. Hiding it on
        ' scroll keeps it from sitting over a different cell after the rows shift.
        BtnSelect_cpbh.Hide()
    End Sub
    '批量增加 返回 批量增加后 下一行 
    Public Function 批量增加行(ByRef DGV As DataGridView, ByVal Start_Row As Integer, ByVal Select_Cpbh() As String) As Integer
        ' A Nothing selection clears Start_Row and returns -1. The first code always overwrites
        ' Start_Row. Each later code appends a blank row when it runs past the end, and inserts a
        ' blank row at j when row j already has a product, so existing lines move down instead of
        ' being overwritten. Example: rows [A, B, blank], start 0, codes X and Y: X replaces A, a
        ' blank is inserted at 1 for Y, B moves to 2, and 2 is returned.
        If Select_Cpbh Is Nothing Then
            Dgv_Row_Clear(DGV, Start_Row)
            Return -1
        End If
        Dim i As Integer = 0
        Dim j As Integer = Start_Row
        For i = 0 To Select_Cpbh.GetUpperBound(0)
            If i = 0 Then
                Add_row(DGV, Select_Cpbh(i), j, Ywlx, Dwbh)
            Else
                If j > DGV.Rows.Count - 1 Then
                    Dgv_Insert_Empty_Row(DGV, -1, 1)
                End If
                ' The 产品编号 cell of row j must hold a value, because ToString is called on it.
                ' Blank rows made by Dt_New_Dr hold "".
                If DGV.Rows(j).Cells("产品编号").Value.ToString <> "" Then
                    Dgv_Insert_Empty_Row(DGV, j, 1)
                End If
                Add_row(DGV, Select_Cpbh(i), j, Ywlx, Dwbh)
            End If
            j = j + 1
        Next
        Return j
    End Function
    Public Function Dt_New_Dr(ByRef Dt As DataTable) As DataRow
        ' Starts each column with a typed empty value: 0 for numeric and Boolean columns, DBNull
        ' for dates, and "" for everything else. Text columns such as 产品编号 therefore read as ""
        ' instead of DBNull, which the blank-row tests and ToString calls elsewhere depend on.
        Dim Dr As DataRow = Dt.NewRow
        For Each dc As DataColumn In Dt.Columns
            Select Case dc.DataType
                Case GetType(Integer), GetType(Int64), GetType(Decimal), GetType(Single), GetType(Double)
                    Dr.Item(dc.ColumnName) = 0
                Case GetType(Boolean)
                    Dr.Item(dc.ColumnName) = 0
                Case GetType(Date)
                    Dr.Item(dc.ColumnName) = DBNull.Value
                Case Else
                    Dr.Item(dc.ColumnName) = ""
            End Select
        Next
        Return Dr
    End Function
    '插入空行
    Public Function Dgv_Insert_Empty_Row(ByRef DGV As DataGridView, ByVal RowPos As Integer, Optional ByVal Insert_RowNum As Integer = 1) As Integer
        ' A count of 0 or less asks the user for one. Non-numeric input, values below 1 and values
        ' above 1000 are rejected, and RowPos is returned unchanged. CInt is used only after the
        ' value is known to be between 1 and 1000.
        If Insert_RowNum <= 0 Then
            Dim str As String = InputBox("录入插入的行数:", "插入行数", "1")
            If IsNumeric(str) = False Then
                MessageBox.Show("请录入数字!")
                Return RowPos
            Else
                If CLng(str) < 1 Then
                    MessageBox.Show("至少1行")
                    Return RowPos
                ElseIf CLng(str) > 1000 Then
                    MessageBox.Show("单次复制行数不能超过1000行!")
                    Return RowPos
                Else
                    Insert_RowNum = CInt(str)
                End If
            End If
        End If
        ' RowPos -1 appends at the end. Any other position inserts every new row at that same
        ' index, so the batch stacks there. It returns the index of the last row added. Example:
        ' with 5 rows, RowPos 2 and 3 rows, the blank rows are 2–4, the old rows 2–4 move to 5–7,
        ' and 2 is returned.
        Dim Cur_Add_RowPos = -1
        Dim dr As DataRow
        Dim Dt As New DataTable
        ' The grid's DataSource must be a DataTable, because rows are added to the table rather
        ' than to the grid.
        Dt = DGV.DataSource
        For i As Integer = 1 To Insert_RowNum
            dr = Dt_New_Dr(Dt)
            If RowPos = -1 Then
                Dt.Rows.Add(dr)
                Cur_Add_RowPos = Dt.Rows.Count - 1
            Else
                Dt.Rows.InsertAt(dr, RowPos)
                Cur_Add_RowPos = RowPos
            End If
        Next
        DGV.DataSource = Dt
        ' The column is looked up on the grid, but numbers are written into the table, so the grid
        ' column and the table column must both be named 序号.
        If Check_DGV_ColName_Exist_Flag(DGV, "序号") = True Then
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("序号") = i + 1
            Next
        End If

        Return Cur_Add_RowPos
    End Function
    '删除所有为空的行，
    Public Function Dgv_Del_ALL_Empty_Row(ByRef DGV As DataGridView, ByVal Empty_Val_Col_Name As String, ByVal Prompt_Flag As Boolean) As Boolean
        ' With Prompt_Flag set, answering No returns False before anything is removed. Rows whose
        ' check-column text is empty, including DBNull cells, are collected from the bottom up.
        ' They are removed through Dgv_Remove_Rows, and then 序号 is renumbered.
        If Prompt_Flag = True Then
            If MessageBox.Show("您确认要所有空行吗？", "删除提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Return False
            End If
        End If
        Try
            ' The grid is disabled while rows are removed, so the user cannot edit or click it in
            ' the meantime.
            DGV.Enabled = False
            Dim Dels As New List(Of DataGridViewRow)
            For I As Integer = DGV.Rows.Count - 1 To 0 Step -1
                If DGV.Rows(I).Cells(Empty_Val_Col_Name).Value.ToString = "" Then
                    Dels.Add(DGV.Rows(I))
                End If
            Next
            Dgv_Remove_Rows(DGV, Dels)
            DGV.Enabled = True
            Dgv_XH_rewrite(DGV)
            Return True
        Catch ex As Exception
            MessageBox.Show("删除所有空行失败！" + vbCrLf + ex.Message)
            Return False
        End Try
    End Function
    '删除所有为空的行，
    Public Function Datatable_Del_ALL_Empty_Row(ByRef DT As DataTable, ByVal Empty_Val_Col_Name As String, ByVal Prompt_Flag As Boolean) As Boolean
        ' Works like the grid version but directly on a table. Rows are removed by index from the
        ' end, so the indexes still to be checked keep pointing at the same rows while earlier
        ' ones remain. DBNull values count as empty.
        If Prompt_Flag = True Then
            If MessageBox.Show("您确认要所有空行吗？", "删除提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Return False
            End If
        End If
        Try
            For I As Integer = DT.Rows.Count - 1 To 0 Step -1
                If DT.Rows(I)(Empty_Val_Col_Name).ToString = "" Then
                    DT.Rows.RemoveAt(I)
                End If
            Next
            Datatable_XH_rewrite(DT)
            Return True
        Catch ex As Exception
            MessageBox.Show("删除所有空行失败！" + vbCrLf + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the column's text for every selected row, in bottom-to-top order: rows 1 and 3
    ''' selected give {row 3, row 1}. With no selection it falls back to the current row. With
    ''' neither, it shows a message and returns Nothing. The array grows by one slot for each hit.
    ''' </summary>
    Public Function Dgv_Get_Select_Row_ret_colname_arr_string(ByRef DGV As DataGridView, ByVal colname As String) As String()
        Try
            Dim Temp_Select_Row_Cpbh() As String = Nothing
            Dim Row_Num As Integer = -1 '已选择的行数
            Dim Selectflag As Boolean = False
            For i = DGV.Rows.Count - 1 To 0 Step -1
                If DGV.Rows(i).Selected = True Then
                    Row_Num = Row_Num + 1
                    ReDim Preserve Temp_Select_Row_Cpbh(Row_Num)
                    Temp_Select_Row_Cpbh(Row_Num) = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells(colname).Value.ToString)
                    Selectflag = True
                End If
            Next
            If Selectflag = False Then
                If DGV.CurrentRow Is Nothing = False Then
                    Row_Num = Row_Num + 1
                    ReDim Preserve Temp_Select_Row_Cpbh(Row_Num)
                    Temp_Select_Row_Cpbh(Row_Num) = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells(colname).Value.ToString)
                    Selectflag = True
                End If

            End If
            If Selectflag = True Then
                Return Temp_Select_Row_Cpbh
            End If
            MsgBox("您还没有选中表格行，请点击表格选择")
            Return Nothing
        Catch ex As Exception
            MessageBox.Show("选中行失败!" + vbCrLf + ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same selection rules as the string version, but it passes the raw cell value, not its text,
    ''' to OC_DbFiledVal_Ret_LongVal and returns Longs.
    ''' </summary>
    Public Function Dgv_Get_Select_Row_ret_colname_arr_long(ByRef DGV As DataGridView, ByVal colname As String) As Long()
        Try
            Dim Temp_Select_Row_ColVal_Long() As Long = Nothing
            Dim Row_Num As Integer = -1 '已选择的行数
            Dim Selectflag As Boolean = False
            For i = DGV.Rows.Count - 1 To 0 Step -1
                If DGV.Rows(i).Selected = True Then
                    Row_Num = Row_Num + 1
                    ReDim Preserve Temp_Select_Row_ColVal_Long(Row_Num)
                    Temp_Select_Row_ColVal_Long(Row_Num) = OC_DbFiledVal_Ret_LongVal(DGV.Rows(i).Cells(colname).Value)
                    Selectflag = True
                End If
            Next
            If Selectflag = False Then
                If DGV.CurrentRow Is Nothing = False Then
                    Row_Num = Row_Num + 1
                    ReDim Preserve Temp_Select_Row_ColVal_Long(Row_Num)
                    Temp_Select_Row_ColVal_Long(Row_Num) = OC_DbFiledVal_Ret_LongVal(DGV.CurrentRow.Cells(colname).Value)
                    Selectflag = True
                End If
            End If
            If Selectflag = True Then
                Return Temp_Select_Row_ColVal_Long
            End If
            MsgBox("您还没有选中表格行，请点击表格选择")
            Return Nothing
        Catch ex As Exception
            MessageBox.Show("选中行失败!" + vbCrLf + ex.Message)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Removes Rows from DGV. Where the grid is bound to a table, the rows go from the table while
    ''' no cell is current and the grid's view shows no rows, so that Mono's grid moves no cell (nor
    ''' raises its cell events) over rows that no longer match the table.
    ''' </summary>
    Private Sub Dgv_Remove_Rows(ByVal DGV As DataGridView, ByVal Rows As List(Of DataGridViewRow))
        ' Every row must map to a DataRowView. If any row is unbound, or the list is empty, the
        ' grid removes the rows itself and the table path is skipped.
        Dim Drvs As List(Of DataRowView) = Rows.Select(Function(R) TryCast(R.DataBoundItem, DataRowView)).ToList
        If Drvs.Count = 0 OrElse Drvs.Contains(Nothing) Then Rows.ForEach(AddressOf DGV.Rows.Remove) : Exit Sub
        DGV.CurrentCell = Nothing
        ' All rows are taken to belong to the view of the first row. Its RowStateFilter is saved
        ' so the view can be put back as it was.
        Dim View As DataView = Drvs(0).DataView, State As DataViewRowState = View.RowStateFilter
        View.RowStateFilter = DataViewRowState.None
        ' DataRow.Delete removes a newly added row outright. A loaded row is instead kept in
        ' Deleted state, which the restored filter then hides.
        Drvs.ForEach(Sub(D) D.Row.Delete())
        View.RowStateFilter = State
    End Sub
    '删除所有选中的行，
    Public Function Dgv_Del_Select_Row(ByRef DGV As DataGridView) As Boolean
        ' Rows are taken from the selection, or from the current row when nothing is selected.
        ' Both come from before the removal, so the removal cannot change which rows are picked.
        ' An empty list removes nothing and leads to the "not selected" message.
        If MessageBox.Show("您确认要删除产品吗？", "删除提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Return False
        End If
        Try
            Dim Selectflag As Boolean = False
            Dim Dels As New List(Of DataGridViewRow)
            For i = DGV.Rows.Count - 1 To 0 Step -1
                If DGV.Rows(i).Selected = True Then
                    Dels.Add(DGV.Rows(i))
                    Selectflag = True
                End If
            Next
            If Selectflag = False Then
                If DGV.CurrentRow Is Nothing = False Then
                    Dels.Add(DGV.CurrentRow)
                    Selectflag = True
                End If

            End If
            ' 序号 is renumbered only when something was removed, so the numbers follow the
            ' remaining rows in order.
            Dgv_Remove_Rows(DGV, Dels)
            If Selectflag = True Then
                Dgv_XH_rewrite(DGV)
                Return True
            Else
                MsgBox("您还没有选中商品，请点击表格选择商品")
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("删除选中行失败!" + vbCrLf + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes only the blank rows above the last filled row, leaving the trailing blank rows for
    ''' further entry. Example: [A, blank, B, blank, blank] finds B at row 2, removes row 1, and
    ''' becomes [A, B, blank, blank]. It returns False when no row is filled.
    ''' </summary>
    Public Function Dgv_Del_Cp_Bettwen_Empty_Row(ByRef DGV As DataGridView, ByVal Empty_Val_Col_Name As String) As Boolean
        If MessageBox.Show("您确认要删除产品间的空行吗？", "删除提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Return False
        End If
        Try
            Dim Start_Row_Index As Integer = -1
            For i As Integer = DGV.Rows.Count - 1 To 0 Step -1
                If DGV.Rows(i).Cells(Empty_Val_Col_Name).Value.ToString <> "" Then
                    Start_Row_Index = i
                    Exit For
                End If
            Next
            If Start_Row_Index = -1 Then
                Return False
            Else
                DGV.Enabled = False
                Dim Dels As New List(Of DataGridViewRow)
                For i As Integer = Start_Row_Index To 0 Step -1
                    If DGV.Rows(i).Cells(Empty_Val_Col_Name).Value.ToString = "" Then
                        Dels.Add(DGV.Rows(i))
                    End If
                Next
                Dgv_Remove_Rows(DGV, Dels)
                DGV.Enabled = True
                Dgv_XH_rewrite(DGV)
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show("删除产品间的空行失败！" + vbCrLf + ex.Message)
            Return False
        End Try
    End Function

    Public Sub Dgv_Set_Allow_Edit_Col_BackColor(ByRef Dgv As DataGridView)
        ' Only editable columns are painted, and read-only columns keep whatever color they
        ' already had, so calling it again after changing a column's ReadOnly does not undo an
        ' earlier tint.
        For I = 0 To Dgv.Columns.Count - 1
            If Dgv.Columns(I).ReadOnly = False Then Dgv.Columns(I).DefaultCellStyle.BackColor = Color.Wheat
        Next
    End Sub
    '增加一行   
    Public Function Add_row(ByRef DGV As DataGridView, _
                            ByVal cpbh As String, _
                            ByVal Dgv_Row_Index As Integer, _
                            ByVal Ywlx As String, _
                            ByVal Dwbh As String) As Boolean
        ' A Nothing or empty code clears the row and returns True. The product is then read by
        ' exact code. An unknown code returns False and leaves the row untouched. Every cell named
        ' in the branch for this Ywlx must exist in the grid, or the fill stops at that cell with
        ' an error. The reader is closed in Finally on every path.
        If cpbh Is Nothing Then
            Dgv_Row_Clear(DGV, Dgv_Row_Index)
            Return True
        End If
        If cpbh = "" Then
            Dgv_Row_Clear(DGV, Dgv_Row_Index)
            Return True
        End If

        Dim cmd As OleDbDataReader = Nothing
        Try
            ' The select list from Get_Select_fields is combined with a FROM and a code filter,
            ' with quotes doubled in the code. The columns filed_SP_DR_ADD reads therefore all
            ' come from this one query.
            CNmain.RunSql(Get_Select_fields() & "  from 产品信息 where 产品编号='" & Replace(cpbh, "'", "''") & "'", cmd)
            If cmd.HasRows() = False Then
                If Not IsNothing(cmd) Then
                    cmd.Close()
                End If
                Return False
            End If
            ' Only the first returned row is used.
            cmd.Read()
            Dim DR As New DataGridViewRow
            ' DR refers to the existing grid row, so every write below lands directly in the bound
            ' table row at Dgv_Row_Index.
            DR = DGV.Rows(Dgv_Row_Index)
            Dim Dz_FieldNameArr() As String = Nothing
            ' The grid's own column names are passed as the optional-column list, so
            ' filed_SP_DR_ADD copies exactly the optional fields this grid shows.
            ReDim Dz_FieldNameArr(DGV.Columns.Count - 1)
            For a As Integer = 0 To DGV.Columns.Count - 1
                Dz_FieldNameArr(a) = DGV.Columns(a).Name()
            Next
            filed_SP_DR_ADD(DR, cmd, Dz_FieldNameArr)
            ' Defaults run after the product fields and override any value those fields put in the
            ' same column. The text is converted according to the cell's FormattedValueType: a
            ' default of "1" in a Decimal column becomes 1D. Text that cannot convert to a numeric
            ' column's type throws, and the fill stops there.
            For a As Integer = 0 To ColName.GetUpperBound(0)
                If Not IsNothing(ColName(a)) Then
                    Select Case (DR.Cells(ColName(a)).FormattedValueType)
                        Case GetType(Decimal)
                            DR.Cells(ColName(a)).Value = CDec(Col_Default_Val(a))
                        Case GetType(Integer)
                            DR.Cells(ColName(a)).Value = CInt(Col_Default_Val(a))
                        Case Else
                            DR.Cells(ColName(a)).Value = Col_Default_Val(a)
                    End Select
                End If
            Next
            Select Case (Ywlx)
                Case "生产入库单"
                    ' A production receipt takes the product's cost price as its receipt unit
                    ' price, which filed_SP_DR_ADD skipped for this type.
                    DR.Cells("入库单价").Value = cmd("成本单价")
                Case "采购入库单", "采购订单", "采购询价", "采购合同"
                    Dim Dj_buhs As Decimal = 0
                    Dim Dj_shuil As Decimal = 0
                    ' The lookup returns the untaxed price and the tax rate through ByRef
                    ' arguments. 含税单价 is derived as untaxed × (1 + rate): 100 with 0.13 gives 113,
                    ' so the rate is a fraction rather than a percent.
                    SP.Get_Gys_dj(cpbh, Dwbh, Dj_buhs, Dj_shuil)
                    DR.Cells("不含税单价").Value = Dj_buhs
                    DR.Cells("税率").Value = Dj_shuil
                    DR.Cells("含税单价").Value = Dj_buhs * (1 + Dj_shuil)
                    Dim Djbh As String = ""
                    Dim Gys_Dwmc As String = ""
                    Dim Dj As String = 0
                    Dim rq As String = ""
                    ' The latest purchase counterpart, price and date come back through ByRef
                    ' arguments and are written as they are. Dj is a String here, so no number
                    ' formatting is applied.
                    SP.Get_sp_lastrq_cg_dwmc_and_dj_rq(cpbh, Djbh, Gys_Dwmc, Dj, rq)
                    DR.Cells("最新采购供货商").Value = Gys_Dwmc
                    DR.Cells("最新采购单价").Value = Dj
                    DR.Cells("最新采购日期").Value = rq
                    DR.Cells("辅助编号1").Value = cmd("辅助编号1")
                    DR.Cells("辅助编号2").Value = cmd("辅助编号2")
                Case "采购到货单", "采购验收"
                    DR.Cells("辅助编号1").Value = cmd("辅助编号1")
                    DR.Cells("辅助编号2").Value = cmd("辅助编号2")
                Case "销售出库单", "销售报价", "销售订单", "销售合同"
                    Dim dj_buhs As Decimal = 0, dj_shuil As Decimal = 0
                    ' Customer pricing uses the same ByRef pair and the same 含税单价 = untaxed × (1 +
                    ' rate) rule as the purchase branch.
                    SP.Get_kh_dj(cpbh, Dwbh, dj_buhs, dj_shuil)
                    DR.Cells("不含税单价").Value = dj_buhs
                    DR.Cells("税率").Value = dj_shuil
                    DR.Cells("含税单价").Value = dj_buhs * (1 + dj_shuil)
                    DR.Cells("辅助编号1").Value = cmd("辅助编号1")
                    DR.Cells("辅助编号2").Value = cmd("辅助编号2")
                    ' When the tax rate comes back 0, the window's autofill_suili is asked to fill
                    ' this row. DGV.Parent must be that window type directly, or the cast fails
                    ' and Add_row returns False through its Catch.
                    If dj_shuil = 0 Then
                        Select Case (Ywlx)
                            Case "销售出库单"
                                Dim frm As frmyw_xsckd = DGV.Parent
                                frm.autofill_suili(DR.Index)
                            Case "销售订单"
                                Dim frm As frmyw_xsdd = DGV.Parent
                                frm.autofill_suili(DR.Index)
                        End Select
                    End If
                    Dim Djbh As String = ""
                    Dim Khmc As String = ""
                    Dim Dj As String = 0
                    Dim rq As String = ""
                    SP.Get_sp_lastrq_sale_dwmc_and_dj_rq(cpbh, Djbh, Khmc, Dj, rq)
                    DR.Cells("最新销售客户").Value = Khmc
                    DR.Cells("最新销售单价").Value = Dj
                    DR.Cells("最新销售日期").Value = rq
                Case "外加工出库单"
                    ' Outsourcing prices are looked up by unit, product and document type
                    ' together, so issue and receipt lines may get different prices for the same
                    ' product.
                    DR.Cells("出库单价").Value = SP.Get_WjgDj(Dwbh, cpbh, Ywlx)
                    If Cur_CK <> "" Then
                        DR.Cells("当前仓库库存").Value = SP.Get_SP_KCSL(cpbh, Cur_CK, 0)
                    End If
                Case "外加工入库单"
                    If Cur_CK <> "" Then
                        DR.Cells("当前仓库库存").Value = SP.Get_SP_KCSL(cpbh, Cur_CK, 0)
                    End If
                    DR.Cells("加工单价").Value = SP.Get_WjgDj(Dwbh, cpbh, Ywlx)
                Case "调价单"

                Case "转仓单"
                    If ZCD_InCK <> "" Then
                        DR.Cells("转入仓库当前库存数").Value = SP.Get_SP_KCSL(cpbh, ZCD_InCK, 0)
                    End If
                    If ZCD_OutCK <> "" Then
                        DR.Cells("转出仓库当前库存数").Value = SP.Get_SP_KCSL(cpbh, ZCD_OutCK, 0)
                    End If
            End Select
            ' A second pass fills 当前仓库库存 for every stock-moving type in the list, whenever Cur_CK
            ' is set, and the 转仓单 pair as well.
            Select Case (Ywlx)
                Case "采购入库单", "销售出库单", "外加工出库单", "外加工入库单", "报废单", "报损单", _
                    "领料出库单", "形态转换单", "盘点单", "生产入库单", "其它入库", "其它出库"
                    If Cur_CK <> "" Then
                        DR.Cells("当前仓库库存").Value = SP.Get_SP_KCSL(cpbh, Cur_CK, 0)
                    End If
                Case "转仓单"
                    If ZCD_InCK <> "" Then
                        DR.Cells("转入仓库当前库存数").Value = SP.Get_SP_KCSL(cpbh, ZCD_InCK, 0)
                    End If
                    If ZCD_OutCK <> "" Then
                        DR.Cells("转出仓库当前库存数").Value = SP.Get_SP_KCSL(cpbh, ZCD_OutCK, 0)
                    End If
            End Select

            ' Stock counts start with the counted quantity equal to the current stock, so an
            ' untouched line shows no difference. Price adjustments start with the new cost equal
            ' to the old one. Both copy the cells filled above, so an empty Cur_CK leaves the 盘点
            ' cells with whatever value 当前仓库库存 held.
            Select Case (Ywlx)
                Case "盘点单"
                    DR.Cells("盘点前数量").Value = DR.Cells("当前仓库库存").Value
                    DR.Cells("盘点数量").Value = DR.Cells("当前仓库库存").Value
                Case "调价单"
                    DR.Cells("原成本单价").Value = DR.Cells("成本单价").Value
                    DR.Cells("新成本单价").Value = DR.Cells("成本单价").Value
            End Select
            ' An empty column name makes cell_val_format reformat every standard column this grid
            ' has, for this row only.
            Call cell_val_format(DGV, "", Dgv_Row_Index)

            Return True

        Catch ex As Exception
            ' Any failure, such as a cell name missing from the grid, ends up here and returns
            ' False. Cells written before the failing step keep their new values.
            MsgBox("表格增加新记录失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(cmd) Then
                cmd.Close()
            End If
        End Try
    End Function
    'dgv 某行上移
    Public Function Dgv_Row_Move_Up(ByRef DGV As DataGridView) As Boolean
        Try
            ' The row is taken from the first selected row. The inner Try falls back to the
            ' current row when SelectedRows(0) throws because nothing is selected.
            Dim I As Integer = -1
            If DGV.SelectedRows Is Nothing Then
                If DGV.CurrentRow Is Nothing = True Then
                    MessageBox.Show("请先选择表格中要上移的行!")
                    Return False
                End If
                I = DGV.CurrentRow.Index
            Else
                Try
                    I = DGV.SelectedRows(0).Index
                Catch ex As Exception
                    I = DGV.CurrentRow.Index
                End Try
            End If
            If I = 0 Then
                MessageBox.Show("已经到最顶行！")
                Return False
            End If
            ' The values are copied into a new DataRow before the original row is removed. The
            ' copy is then inserted one position higher. Example: row 3 moves to 2, and the old
            ' row 2 becomes 3.
            Dim Dt As New DataTable
            Dim Tmp() As Object = Nothing
            Dt = DGV.DataSource
            ReDim Tmp(Dt.Columns.Count - 1)
            For a As Integer = 0 To Dt.Columns.Count - 1
                Tmp(a) = Dt.Rows(I).Item(a)
            Next
            Dim Dr As DataRow = Dt.NewRow
            For a As Integer = 0 To Dt.Columns.Count - 1
                Dr.Item(a) = Tmp(a)
            Next
            ' Mono's grid would end its edit on the removed row, and the window's totals would read a
            ' cell with no value.
            DGV.CurrentCell = Nothing
            Dt.Rows.RemoveAt(I)
            Dt.Rows.InsertAt(Dr, I - 1)
            DGV.DataSource = Dt
            ' The moved row becomes both the current and the only selected row, so repeated clicks
            ' keep moving the same line.
            DGV.ClearSelection()
            DGV.CurrentCell = DGV.Rows(I - 1).Cells(0)
            DGV.Rows(I - 1).Selected = True
            Dgv_XH_rewrite(DGV)
            Return True
        Catch ex As Exception
            MessageBox.Show("表格的行上移失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds the quantities of later rows with the same product code into the first such row. Each
    ''' merged row is cleared, and Dgv_Del_Cp_Bettwen_Empty_Row then removes it. Example: A 2, B 1,
    ''' A 3 becomes A 5, B 1. That removal asks for confirmation, and answering No leaves the
    ''' cleared rows in place.
    ''' </summary>
    Public Function Dgv_SampCpbh_Megre(ByRef DGV As DataGridView, ByVal ColName_SL As String) As Boolean
        Try
            DGV.Enabled = False
            Dim sp_Cpbh() As String = Nothing
            Dim sp_sl() As Decimal = Nothing

            ReDim sp_Cpbh(DGV.Rows.Count - 1)
            ReDim sp_sl(DGV.Rows.Count - 1)
            ' Codes and quantities are copied into arrays first, so the pairwise comparison works
            ' on those copies while rows are being cleared.
            For a As Integer = 0 To DGV.Rows.Count - 1
                sp_Cpbh(a) = OC_DbFiledVal_Ret_StrVal(DGV.Rows(a).Cells("产品编号").Value.ToString)
                sp_sl(a) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(a).Cells(ColName_SL).Value.ToString)
            Next
            For a As Integer = 0 To sp_Cpbh.GetUpperBound(0) - 1
                For b As Integer = a + 1 To sp_Cpbh.GetUpperBound(0)

                    ' A merged slot's code is overwritten with the marker string, so it never
                    ' matches again as a base or a partner. Blank codes are skipped, so empty rows
                    ' are never merged.
                    If sp_Cpbh(a) = sp_Cpbh(b) And sp_Cpbh(a) <> "" And sp_Cpbh(a) <> "-987654321" Then
                        sp_sl(a) += sp_sl(b)
                        sp_sl(b) = 0
                        sp_Cpbh(b) = "-987654321"
                        Dgv_Row_Clear(DGV, b)
                        DGV.Rows(a).Cells(ColName_SL).Value = sp_sl(a)
                    End If
                Next
            Next
            Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号")
            DGV.Enabled = True
            Return True
        Catch ex As Exception
            MessageBox.Show("表格相同产品合并失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Public Function Dgv_Row_Move_Down(ByRef DGV As DataGridView) As Boolean
        Try
            ' Uses the same row choice as the move-up method. The last row cannot move down, so
            ' RowCount - 1 is rejected.
            Dim I As Integer = -1
            If DGV.SelectedRows Is Nothing Then
                If DGV.CurrentRow Is Nothing = True Then
                    MessageBox.Show("请先选择表格中要上移的行!")
                    Return False
                End If
                I = DGV.CurrentRow.Index

            Else
                Try
                    I = DGV.SelectedRows(0).Index
                Catch ex As Exception
                    I = DGV.CurrentRow.Index
                End Try
            End If
            If I = DGV.RowCount - 1 Then
                MessageBox.Show("已经到最末尾行！")
                Return False
            End If

            Dim Dt As New DataTable
            Dim Tmp() As Object = Nothing
            Dt = DGV.DataSource
            ReDim Tmp(Dt.Columns.Count - 1)
            For a As Integer = 0 To Dt.Columns.Count - 1
                Tmp(a) = Dt.Rows(I).Item(a)
            Next
            ' Same copy, remove and reinsert sequence as moving up, inserted at I + 1. Example:
            ' row 3 moves to 4, and the old row 4 becomes 3.
            Dim Dr As DataRow = Dt.NewRow
            For a As Integer = 0 To Dt.Columns.Count - 1
                Dr.Item(a) = Tmp(a)
            Next
            DGV.CurrentCell = Nothing
            Dt.Rows.RemoveAt(I)
            Dt.Rows.InsertAt(Dr, I + 1)
            DGV.DataSource = Dt
            DGV.ClearSelection()
            DGV.CurrentCell = DGV.Rows(I + 1).Cells(0)
            DGV.Rows(I + 1).Selected = True
            Dgv_XH_rewrite(DGV)
            Return True
        Catch ex As Exception
            MessageBox.Show("表格的行下移失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Sub Datatable_XH_rewrite(ByRef Dt As DataTable)
        ' Renumbers the table's rows 1..n, and only when a 序号 column exists. It stops after the
        ' first match.
        For a As Integer = 0 To Dt.Columns.Count - 1
            If Dt.Columns(a).ColumnName = "序号" Then
                For i As Integer = 0 To Dt.Rows.Count - 1
                    Dt.Rows(i).Item("序号") = i + 1
                Next
                Exit Sub
            End If
        Next
    End Sub

    '按照dgv的序号列，重新编序号
    Private Sub Dgv_XH_rewrite(ByRef Dgv As DataGridView)
        ' The grid counterpart numbers the grid's rows in display order, so it follows any sort
        ' the grid currently shows.
        For a As Integer = 0 To Dgv.Columns.Count - 1
            If Dgv.Columns(a).Name.ToString = "序号" Then
                For i As Integer = 0 To Dgv.Rows.Count - 1
                    Dgv.Rows(i).Cells("序号").Value = i + 1
                Next
                Exit Sub
            End If
        Next
    End Sub
    '检查dgv 中是否有录入
    Public Function Dgv_Have_Input_Flag(ByRef Dgv As DataGridView, ByVal ColName As String) As Boolean
        ' Returns True when any row has non-empty text in ColName. It scans every row without
        ' stopping at the first hit. A missing DataSource, or an error such as an unknown column,
        ' gives False.
        Try
            If Dgv.DataSource Is Nothing Then Return False
            Dim Have_Input_Flag As Boolean = False
            For i As Integer = 0 To Dgv.Rows.Count - 1
                If Dgv.Rows(i).Cells(ColName).Value.ToString <> "" Then
                    Have_Input_Flag = True
                End If
            Next
            Return Have_Input_Flag
        Catch ex As Exception
            MessageBox.Show("检测表格是否有录入失败！" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function

    Public Function DGV_Prn_Proc(ByVal SouDGVDataTable As DataTable) As DataGridView
        Dim _DGV As New DataGridView
        Dim Prn_Dt As New DataTable
        ' The print preparation works on a copy, so removing blank lines for printing leaves the
        ' entry grid's own table unchanged.
        Prn_Dt = SouDGVDataTable.Copy()
        If LOC_Int_Prn_Emp_Row = 0 Then Datatable_Del_ALL_Empty_Row(Prn_Dt, "产品编号", False)

        Return _DGV
    End Function

    Public Function Dgv_Set_Rows_From_Djbh(ByVal Ywlx As String, _
                                     ByVal Djbh As String, _
                                     ByRef DGV As DataGridView, _
                                     ByVal Fill_XH_Flag As Boolean, _
                                     ByVal Fill_Emp_Row_Flag As Boolean, _
                                    Optional ByVal Other_Sql_condtion As String = "") As Object
        ' Counts the detail lines stored for this document type and number, then replaces the
        ' bound table's rows with that many new blank rows. With Fill_Emp_Row_Flag set,
        ' LOC_Int_Dgv_Row_Num extra rows are added: 4 lines plus 10 gives 14. It returns True or
        ' False boxed as Object.
        Dim SQLrd As OleDbDataReader = Nothing
        Dim Sqlstr As String = ""
        Dim iCount As Integer = 0
        Try
            Sqlstr = "select count(单据编号) as hjrows " + _
                    "  from 业务单据明细 where 业务类型='" + Replace(Ywlx, "'", "''") + _
                    "' and 单据编号='" + Replace(Djbh, "'", "''") + "'"
            If Other_Sql_condtion <> "" Then
                ' The extra condition is appended verbatim after "and". It must already be valid,
                ' escaped SQL text for 业务单据明细.
                Sqlstr = Sqlstr + " and " + Other_Sql_condtion
            End If
            If Not IsNothing(SQLrd) Then
                SQLrd.Close()
            End If
            CNmain.RunSql(Sqlstr, SQLrd)

            If SQLrd.HasRows = False Then Return False
            SQLrd.Read()
            iCount = SQLrd("hjrows")
            If Fill_Emp_Row_Flag = True Then
                iCount = iCount + LOC_Int_Dgv_Row_Num
            End If

            Dim Dt As New DataTable
            Dim dr As DataRow
            Dt = DGV.DataSource
            ' Mono's grid would keep its current cell on a cleared row, and the next CurrentCell throws.
            DGV.CurrentCell = Nothing
            Dt.Rows.Clear()
            For a As Integer = 1 To iCount
                ' These rows come from Dt.NewRow, not Dt_New_Dr, so their cells hold the table's
                ' own column defaults instead of "" or 0.
                dr = Dt.NewRow
                If Fill_XH_Flag = True Then
                    dr("序号") = a
                End If
                Dt.Rows.Add(dr)
            Next
            DGV.DataSource = Dt
            Return True
        Catch ex As Exception
            MessageBox.Show("表格设置行数失败！" + vbCrLf + ex.Message)
            Return False
        Finally
            If Not IsNothing(SQLrd) Then
                SQLrd.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Shared, so it can be called without an instance. It rewrites each known column's value as
    ''' formatted text: quantities with OC_format_Num, amounts and prices with LOA_Str_dj_xsd,
    ''' discount and tax with OC_format_ZK_Xsd, and dates and codes through OC_Str_Rules. A rowindex
    ''' of -1 covers every row. An empty colname covers every listed column the grid has; otherwise
    ''' only the named column is used.
    ''' </summary>
    Public Shared Sub cell_val_format(ByRef dgv As DataGridView, ByVal colname As String, ByVal rowindex As Integer) 'rowindex==-1全部
        Dim str(), cols() As String
        Dim i As Integer = 0, j As Integer = 0
        Dim cols_len As Integer = -1
        If rowindex = -1 Then
            i = 0
            j = dgv.Rows.Count - 1
        Else
            i = rowindex
            j = rowindex
        End If
        cols = Nothing
        cols_len = -1
        ' Only the listed names present in the grid are kept. A grid with just 数量 and 税率 yields
        ' {数量, 税率}. When none are present, cols_len stays -1 and the inner loop never runs.
        If colname = "" Then

            str = New String() {"到达合格数量", "到达不合格数量", _
                                "完成合格数量", "完成不合格数量", "已生产入库数", "已生产入库数2", _
                                "总数量", "总数量2", "合格数量", "合格数量2", "不合格数量", _
                                "不合格数量2", "数量", "数量2", "盘点数量", "盘点数量2", "已采购入库数", "已采购入库数2", _
                                "到货数", "验收合格数", "验收不合格数", "已销售出库数", "已销售出库数2", _
                                "金额", "出库单价", "入库单价", "入库金额", "含税金额", "不含税金额", _
                                "加工单价", "单价", "含税单价", "不含税单价", "新成本单价", "折扣", "税率", _
                                "备注", "要求到货日期", "实际到货日期", "采购订单编号", "批次", "货架号"}
            For a As Integer = 0 To str.GetUpperBound(0)
                If Check_DGV_ColName_Exist_Flag(dgv, str(a)) = True Then
                    cols_len = cols_len + 1
                    ReDim Preserve cols(cols_len)
                    cols(cols_len) = str(a)
                End If
            Next
        Else
            cols_len = 0
            ReDim cols(0)
            cols(0) = colname
        End If
        For a As Integer = i To j

            For b As Integer = 0 To cols_len


                Dim cn As String = cols(b)
                Select Case (cn)
                    Case "到达合格数量", "到达不合格数量", _
                        "完成合格数量", "完成不合格数量", "已生产入库数", "已生产入库数2", _
                        "总数量", "总数量2", "合格数量", "合格数量2", "不合格数量", _
                        "不合格数量2", "数量", "数量2", "盘点数量", "盘点数量2", "已采购入库数", "已采购入库数2", _
                        "到货数", "验收合格数", "验收不合格数", "已销售出库数", "已销售出库数2"
                        ' Each cell's Value must not be Nothing, because ToString is called on it.
                        ' A DBNull value becomes "" and is parsed by OC_DbFiledVal_Ret_DecimalVal
                        ' before formatting.
                        dgv.Rows(a).Cells(cols(b)).Value = OC_DbFiledVal_Ret_DecimalVal(dgv.Rows(a).Cells(cols(b)).Value.ToString).ToString(OC_format_Num)
                    Case "金额", "含税金额", "不含税金额", _
                        "加工单价", "单价", "含税单价", "不含税单价", "新成本单价", "出库单价"

                        ' 出库单价 gets the price format here, while 入库单价 and 入库金额 fall to the
                        ' quantity format further down.
                        dgv.Rows(a).Cells(cols(b)).Value = OC_DbFiledVal_Ret_DecimalVal(dgv.Rows(a).Cells(cols(b)).Value.ToString).ToString(LOA_Str_dj_xsd)
                    Case "折扣", "税率"
                        dgv.Rows(a).Cells(cols(b)).Value = OC_DbFiledVal_Ret_DecimalVal(dgv.Rows(a).Cells(cols(b)).Value.ToString).ToString(OC_format_ZK_Xsd)
                    Case "备注"
                        dgv.Rows(a).Cells(cols(b)).Value = dgv.Rows(a).Cells(cols(b)).Value.ToString
                    Case "要求到货日期", "实际到货日期", "采购订单编号", "批次", "货架号"
                        ' Dates, order numbers, batches and shelf numbers are passed through
                        ' OC_Str_Rules as text, with no number parsing.
                        dgv.Rows(a).Cells(cols(b)).Value = OC_Str_Rules(dgv.Rows(a).Cells(cols(b)).Value.ToString)
                    Case "入库单价", "入库金额"
                        dgv.Rows(a).Cells(cols(b)).Value = OC_DbFiledVal_Ret_DecimalVal(dgv.Rows(a).Cells(cols(b)).Value.ToString).ToString(OC_format_Num)
                End Select
            Next
        Next
    End Sub
    '根据dgv的保质期，生产日期，计算到期日期
    Public Sub cmp_dqrq(ByRef DGV As DataGridView, ByVal r As Integer) 'r=行号
        ' The expiry date is computed from the integer 保质期 and the 生产日期 text. Only a result that
        ' parses as a date is written, in OC_format_Date. Anything else, such as a missing
        ' production date, blanks 到期日期.
        Dim t As String
        t = cmp_dqrq_from_scrqANDbzq(OC_DbFiledVal_Ret_IntegetVal(DGV.Rows(r).Cells("保质期").Value), OC_DbFiledVal_Ret_StrVal(DGV.Rows(r).Cells("生产日期").Value))
        If IsDate(t) = True Then
            DGV.Rows(r).Cells("到期日期").Value = CDate(t).ToString(OC_format_Date)
        Else
            DGV.Rows(r).Cells("到期日期").Value = ""
        End If
    End Sub
    '在dgv上，不改变当前产品的生产日期，根据保质期，计算到期日期
    Public Sub disp_scrq_dqrq(ByRef DGV As DataGridView, ByVal ckname As String, ByVal r As Integer) 'r=行号
        Dim cpbh As String = OC_DbFiledVal_Ret_IntegetVal(DGV.Rows(r).Cells("产品编号").Value)
        Dim t As String
        ' Uses the same computation as cmp_dqrq and writes only 到期日期, leaving 生产日期 as the user
        ' entered it.
        t = cmp_dqrq_from_scrqANDbzq(OC_DbFiledVal_Ret_IntegetVal(DGV.Rows(r).Cells("保质期").Value), OC_DbFiledVal_Ret_StrVal(DGV.Rows(r).Cells("生产日期").Value))
        If IsDate(t) = True Then
            DGV.Rows(r).Cells("到期日期").Value = CDate(t).ToString(OC_format_Date)
        Else
            DGV.Rows(r).Cells("到期日期").Value = ""
        End If
    End Sub

End Class
