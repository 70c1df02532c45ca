' Builds a product inventory summary for a date range and warehouse, showing per product the
' opening balance, period inbound, period outbound and closing balance, each as quantity and
' amount. Find_sp puts together one nested SQL query from three parts: an opening-balance query
' chosen by LOA_Int_sqjc_comput_mode and the closing date, an inbound aggregate and an outbound
' aggregate. It runs the query through CNmain, loads the rows into Dt and computes the closing
' columns. It then hands the table to CLass_Dgv for a totals row and grid filling, and groups
' header pairs under spanned titles. Printing, charting, drill-down and product lookup all read
' the grid that Find_sp last filled. The optional product filter panel follows
' Find_SP_Window_FLag, which should be changed through its property so the layout is redrawn.
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyVal
Imports lanrinia.MyYgxx

Public Class frmreport_cpkchzb
    '##########################################
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Replaced by a fresh DataTable on every query, so columns added by an earlier run never carry
    ''' over.
    ''' </summary>
    Private Dt As New DataTable
    ''' <summary>
    ''' Whether the product filter panel is shown and its conditions applied; set it through
    ''' Find_SP_Window_FLag_SetAndRet so that Find_SP_Windows_Disp runs.
    ''' </summary>
    Private Find_SP_Window_FLag As Boolean = False
    '##########################################
    Public Sub New()
        InitializeComponent()
        ' When the check for this report's key returns False, the form closes inside its own
        ' constructor and Exit Sub skips any further setup.
        If Not Mdl_相关函数_员工.OC_Check_Ygqx("报表_产品库存汇总表\明细表", True, "") Then
            Close()
            Exit Sub
        Else
        End If
    End Sub

  
    ''' <summary>
    ''' Re-applies the current flag through the setter, so the button caption and panel height are
    ''' refreshed each time the form is activated.
    ''' </summary>
    Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub

    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        ' Each click flips the flag; the setter then redraws the panel.
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub

    Public Property Find_SP_Window_FLag_SetAndRet() As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(ByVal value As Boolean)
            Find_SP_Window_FLag = value
            ' Redraws on every assignment, even when the value is unchanged, which is what the
            ' Activated handler relies on.
            Find_SP_Windows_Disp()
        End Set
    End Property

    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
        ' Keeps the panel tall enough to reach the filter control's bottom edge whenever that
        ' control changes size.
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub
    Private Sub Find_SP_Windows_Disp()
        If Not Find_SP_Window_FLag Then
            btnfind_sp.Text = "增加商品筛选条件▼"
            UC_find_windows_sp1.Visible = False
            ' When collapsed, the panel shrinks to the height of pandj, so only that part stays
            ' visible.
            Pan_find.Height = pandj.Height
        Else
            btnfind_sp.Text = "隐藏商品筛选条件▲"
            UC_find_windows_sp1.Visible = True
            Pan_find.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
        End If
    End Sub

    Private Sub my_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The default range is the current month; Find_sp reads both pickers for every query.
        DTPrq1.Value = Get_CurMonth_First_DateAndTime()
        DTPrq2.Value = Get_CurMonth_End_DateAndTime()
        Fill_Ck(cmbck, "", True, True)
        Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)

    End Sub






    ''' <summary>
    ''' Find_sp gives columns 5 to 12 duplicate captions (数量/金额), so for printing they temporarily
    ''' take their column names and are restored afterwards. For example, with 20 columns columns 5
    ''' to 12 are swapped; with 10 columns the end index is clamped to 9; with fewer than 6 columns
    ''' the loops do nothing.
    ''' </summary>
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim I, Dgv_Col_Cols, Dgv_Col_rows As Integer
        Dgv_Col_rows = 5
        Dgv_Col_Cols = 12
        Dim Sumcol(DGV.Columns.Count - 1) As String
        If Dgv_Col_Cols > DGV.Columns.Count - 1 Then
            Dgv_Col_Cols = DGV.Columns.Count - 1
        End If
        For I = Dgv_Col_rows To Dgv_Col_Cols
            Sumcol(I) = DGV.Columns(I).HeaderText
            DGV.Columns(I).HeaderText = DGV.Columns(I).Name
        Next
        Dim f As frmprndgv = New frmprndgv(DGV, Get_Tab_Dgv_Name(), "产品库存汇总表", "")
        ' If the print form is already disposed after construction, the saved captions are
        ' restored and nothing is shown.
        If f Is Nothing OrElse f.IsDisposed Then
            For I = Dgv_Col_rows To Dgv_Col_Cols
                DGV.Columns(I).HeaderText = Sumcol(I)
            Next
            Exit Sub
        End If
        ' Captions are restored only after the modal print dialog has closed.
        f.ShowDialog()
        f.Dispose()
        For I = Dgv_Col_rows To Dgv_Col_Cols
            DGV.Columns(I).HeaderText = Sumcol(I)
        Next
    End Sub

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Private Sub btnchart_Click(sender As Object, e As EventArgs) Handles btnchart.Click
        ' The chart takes product names as categories and the eight balance columns as series; the
        ' row count passed leaves out one row, since Find_sp makes the last row the totals row.
        Chart_Disp(DGV, LBmain.Text, "产品名称", New String() {"上期结存数量", "上期结存金额", "本期入库数量", "本期入库金额", "本期出库数量", "本期出库金额", "本期结存数量", "本期结存金额"}, DGV.Rows.Count - 1)
    End Sub

    Public Sub Find_sp()
        Dim Jz_date As Date
        Dim SqlStr_SP_JC, Docstr, OutCkTypeStr, InCkTypeStr, BottomMore_SqlStr, SqlStr_ck_kc As String
        Dim SqlStr_sp, SqlStr_Dt, CkStr, LBDocSqlstr As String
        Dim str_sp = "产品编号"
        Dim I As Integer
        Dim Reader_Sp As OleDbDataReader = Nothing

        ' These eight columns are summed into the totals row and also used as the chart series.
        Dim ChartYValuesStr() As String = {"上期结存数量", "上期结存金额", "本期入库数量", "本期入库金额", "本期出库数量", "本期出库金额", "本期结存数量", "本期结存金额"}
        SqlStr_sp = ""
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Filter conditions apply only while the panel is shown. The returned fragment refers
            ' to 产品信息 columns, which is why every query that uses it either selects from 产品信息 or
            ' joins it.
            If Find_SP_Window_FLag Then
                SqlStr_sp = UC_find_windows_sp1.Get_SQLstr()
            End If

            '#############统计结存#################
            '取上发生业务的期期末结帐帐目
            If LOA_Int_sqjc_comput_mode = 0 Then
                ' In mode 0 the opening balance is based on saved closing records in 结帐表_商品; the
                ' closing date returned for the start date picks one of three ways below.
                Jz_date = Get_Jz_Date(DTPrq1.Value)
                ' A closing stamped exactly one second before the start (for example 23:59:59 the
                ' night before a range starting at midnight) already holds the opening balance, so
                ' no movements need to be added.
                If Jz_date = DTPrq1.Value.AddSeconds(-1) Then
                    If cmbck.Text = "所有仓库" Then
                        ' For all warehouses the closing rows are summed per product; for a single
                        ' warehouse its row is used directly, with single quotes doubled so the
                        ' name fits inside the SQL literal.
                        SqlStr_SP_JC = "select 产品编号,sum(结余数量) as 结余数量,sum(结余金额) as 结余金额 from 结帐表_商品 where 结帐日期=###" & Jz_date.ToString(OC_format_DateTime) & "### group by 产品编号"
                    Else
                        SqlStr_SP_JC = "select 产品编号,结余数量,结余金额 from 结帐表_商品 where 结帐日期=###" & Jz_date.ToString(OC_format_DateTime) & "### and 仓库='" & Replace(cmbck.Text, "'", "''") & "'"
                    End If
                    ' The left join keeps every product, including those with no closing row.
                    Docstr = "select 产品信息.产品编号,产品名称, [规格型号],[类别],[供应商],成本单价,[单品重量],[货架号],[产地],[品牌],[材质],[其它属性],产品信息.单位,jzb.结余数量 as 上期结存数量,jzb.结余金额 as 上期结存金额 " _
                                    & " from 产品信息 left join (" & SqlStr_SP_JC & ") jzb on 产品信息.产品编号=jzb.产品编号"
                    If Not SqlStr_sp = "" Then
                        Docstr = Docstr & " where (" & SqlStr_sp & ")"
                    End If
                ElseIf Jz_date <> OC_Min_Date Then


                    ' An earlier closing exists, so the opening balance is that closing plus the
                    ' movements between the closing time and the start.
                    If cmbck.Text = "所有仓库" Then
                        SqlStr_SP_JC = "select 产品编号,sum(结余数量) as 结余数量,sum(结余金额) as 结余金额  "
                        SqlStr_SP_JC = SqlStr_SP_JC & " from 结帐表_商品 "
                        SqlStr_SP_JC = SqlStr_SP_JC & " where 结帐日期=###" & Jz_date.ToString(OC_format_DateTime) & "###  group by 产品编号"
                    Else
                        SqlStr_SP_JC = "select 产品编号, 结余数量, 结余金额  "
                        SqlStr_SP_JC = SqlStr_SP_JC & " from 结帐表_商品 "
                        SqlStr_SP_JC = SqlStr_SP_JC & " where 结帐日期=###" & Jz_date.ToString(OC_format_DateTime) & "###  and 仓库='" & Replace(cmbck.Text, "'", "''") & "'"
                    End If
                    '统计动态数量
                    SqlStr_Dt = "select 产品编号,sum(数量) as 动态数量,sum(成本金额) as 动态成本金额  "
                    ' Both ends of this window are exclusive: movements at the closing time are
                    ' already in the closing, and those at the start belong to the period.
                    SqlStr_Dt = SqlStr_Dt & " from 库存动态表 "
                    '获取上期动态数量，要加上动态中本期起始日期数据
                    SqlStr_Dt = SqlStr_Dt & " where 日期 > ###" & Jz_date.ToString(OC_format_DateTime) & "### and 日期< ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "###"
                    If cmbck.Text <> "所有仓库" Then
                        SqlStr_Dt = SqlStr_Dt & " and 仓库='" & Replace(cmbck.Text, "'", "''") & "'"
                    End If
                    SqlStr_Dt = SqlStr_Dt & " group by 产品编号 "


                    ' Access has only the one-argument ISNULL test, so it needs
                    ' iif(ISNULL(x),0,x); other databases use ISNULL(x,0). The same split recurs
                    ' in every query below.
                    Select Case LOC_Str_DbType
                        Case "access"
                            Docstr = "select 产品信息.产品编号,[产品名称],[规格型号],[类别],[供应商],成本单价,[单品重量],[货架号],[产地],[品牌],[材质],[其它属性],产品信息.单位,iif(ISNULL(jzb.结余数量), 0 ,jzb.结余数量) as 上期结存数量,iif(ISNULL(jzb.结余金额), 0 ,jzb.结余金额) as 上期结存金额 "
                        Case Else
                            Docstr = "select 产品信息.产品编号,[产品名称],[规格型号],[类别],[供应商],成本单价,[单品重量],[货架号],[产地],[品牌],[材质],[其它属性],产品信息.单位,ISNULL(jzb.结余数量,0) as 上期结存数量,ISNULL(jzb.结余金额,0) as 上期结存金额 "
                    End Select
                    Docstr = Docstr & " from 产品信息 left join (" & SqlStr_SP_JC & ") jzb on 产品信息.产品编号=jzb.产品编号"
                    If Not SqlStr_sp = "" Then
                        Docstr = Docstr & " where (" & SqlStr_sp & ")"
                    End If
                    Select Case LOC_Str_DbType
                        Case "access"

                            ' Wraps the previous query as sp and adds the bridging movements. For
                            ' example, a closing quantity of 100 plus movements of +30 and -10
                            ' before the start gives an opening quantity of 120.
                            Docstr = "select sp.产品编号,产品名称,[规格型号],[类别],[供应商],成本单价,[单品重量],[货架号],[产地],[品牌],[材质],[其它属性],sp.单位,(sp.上期结存数量 +  iif(ISNULL(dtb.动态数量), 0 ,dtb.动态数量)) as 上期结存数量,(sp.上期结存金额+    iif(ISNULL(dtb.动态成本金额), 0 ,dtb.动态成本金额)      ) as 上期结存金额  from (" &
                                Docstr & ") as sp left join (" &
                                SqlStr_Dt & ") dtb on sp.产品编号=dtb.产品编号"
                        Case Else
                            '用动态中开始时间前的的数据加上期末结帐中该商品数量和金额信息，得到“上期结存”信息
                            Docstr = "select sp.产品编号,产品名称,[规格型号],[类别],[供应商],成本单价,[单品重量],[货架号],[产地],[品牌],[材质],[其它属性],sp.单位,(sp.上期结存数量 + ISNULL(dtb.动态数量,0)  ) as 上期结存数量,(sp.上期结存金额+   ISNULL(dtb.动态成本金额,0)  ) as 上期结存金额  from (" &
                                 Docstr & ") as sp left join (" &
                                 SqlStr_Dt & ") dtb on sp.产品编号=dtb.产品编号"
                    End Select

                Else
                    '###########################################
                    '查询所有动态数据，获取当前所查询起始时间前的的数据，
                    SqlStr_Dt = "select 产品编号,sum(数量) as 动态数量,sum(成本金额) as 动态成本金额  "
                    ' No closing exists (OC_Min_Date), so the opening balance is the sum of every
                    ' movement before the start.
                    SqlStr_Dt = SqlStr_Dt & " from 库存动态表 "
                    '获取上期动态数量，要加上动态中本期起始日期数据
                    '####################################################################################################
                    SqlStr_Dt = SqlStr_Dt & " where  日期< ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "###"
                    If cmbck.Text <> "所有仓库" Then
                        SqlStr_Dt = SqlStr_Dt & " and 仓库='" & Replace(cmbck.Text, "'", "''") & "'"
                    End If
                    SqlStr_Dt = SqlStr_Dt & " group by 产品编号 "
                    '统计动态
                    Select Case LOC_Str_DbType
                        '######################################################################
                        Case "access"
                            Docstr = "select 产品信息.产品编号,[产品名称], [规格型号],[类别],[供应商],成本单价,[单品重量],[货架号],[产地],[品牌],[材质],[其它属性],产品信息.单位, iif(ISNULL(dtb.动态数量), 0 ,dtb.动态数量)   as 上期结存数量, iif(ISNULL(dtb.动态成本金额), 0 ,dtb.动态成本金额)  as 上期结存金额 "
                        Case Else
                            Docstr = "select 产品信息.产品编号,[产品名称], [规格型号],[类别],[供应商],成本单价,[单品重量],[货架号],[产地],[品牌],[材质],[其它属性],产品信息.单位,ISNULL(dtb.动态数量,0)  as 上期结存数量,ISNULL(dtb.动态成本金额,0) as 上期结存金额 "
                    End Select
                    Docstr = Docstr & " from 产品信息 left join (" & SqlStr_Dt & ") dtb on 产品信息.产品编号=dtb.产品编号"
                    If Not SqlStr_sp = "" Then
                        Docstr = Docstr & " where (" & SqlStr_sp & ")"
                    End If
                    '###########################################
                End If
            Else
                '+++++++++++++++++计算动态库存数据 ,不考虑结帐++++++++++++++++++++++
                SqlStr_Dt = "select 产品编号,sum(数量) as 出入库数量,sum(成本金额) as 出入库成本金额  "
                ' In any other mode the opening balance is worked backwards from current stock,
                ' minus the net movement from the start onward (no upper date bound). For example,
                ' current stock 50 and net movement since the start of +15 gives an opening of 35.
                SqlStr_Dt = SqlStr_Dt & " from 库存动态表 "

                SqlStr_Dt = SqlStr_Dt & " where  日期>= ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "###"

                If Not SqlStr_sp = "" Then
                    ' This query has no join to 产品信息, so the filter is applied through a subselect
                    ' on product codes.
                    SqlStr_Dt = SqlStr_Dt & " and  产品编号 in ( select 产品编号 from 产品信息 where " & SqlStr_sp & " )"
                End If


                If cmbck.Text <> "所有仓库" Then
                    SqlStr_Dt = SqlStr_Dt & " and 库存动态表.仓库='" & Replace(cmbck.Text, "'", "''") & "'"
                End If
                SqlStr_Dt = SqlStr_Dt & " group by 产品编号 "

                If cmbck.Text <> "所有仓库" Then
                    ' For a single warehouse the current quantity comes from the 仓库 table for that
                    ' warehouse; products with no row there get a NULL 仓库库存 through the left join.
                    CkStr = "select 产品编号 , 数量 from    仓库  where 仓库='" & Replace(cmbck.Text, "'", "''") & "'"
                    SqlStr_ck_kc = "select 产品信息.* , ck.数量 as 仓库库存 from  产品信息   left join (" & CkStr & ") ck on 产品信息.产品编号=ck.产品编号  "
                    If Not SqlStr_sp = "" Then
                        SqlStr_ck_kc = SqlStr_ck_kc & " where (" & SqlStr_sp & ")"
                    End If

                    Select Case LOC_Str_DbType
                        Case "access"
                            ' The opening amount is valued as current stock times 成本单价, minus the
                            ' cost amounts of movements since the start.
                            Docstr = "select cp.产品编号,cp.[产品名称], cp.[规格型号],cp.[类别],cp.[供应商],cp.成本单价,cp.[单品重量],cp.[货架号],cp.[产地],cp.[品牌],cp.[材质],cp.[其它属性],cp.单位, " _
                                & " ( cp.仓库库存-  iif(ISNULL(dtb.出入库数量), 0 ,dtb.出入库数量)    ) as 上期结存数量, " _
                                & " ( (cp.仓库库存 * cp.成本单价)-  iif(ISNULL(dtb.出入库成本金额), 0 ,dtb.出入库成本金额)    ) as 上期结存金额  " _
                                & " from (" & SqlStr_ck_kc & ") as cp  left join (" & SqlStr_Dt & ") dtb on cp.产品编号=dtb.产品编号"
                        Case Else
                            Docstr = "select cp.产品编号,cp.[产品名称], cp.[规格型号],cp.[类别],cp.[供应商],cp.成本单价,cp.[单品重量],cp.[货架号],cp.[产地],cp.[品牌],cp.[材质],cp.[其它属性],cp.单位, " _
                               & " ( cp.仓库库存-   ISNULL(dtb.出入库数量, 0 )    ) as 上期结存数量, " _
                               & " ( (cp.仓库库存 * cp.成本单价)-   ISNULL(dtb.出入库成本金额, 0  )    ) as 上期结存金额  " _
                               & " from (" & SqlStr_ck_kc & ") as cp  left join (" & SqlStr_Dt & ") dtb on cp.产品编号=dtb.产品编号"
                    End Select
                Else
                    ' For all warehouses, 产品信息.数量 serves as the current stock.
                    Select Case LOC_Str_DbType
                        Case "access"
                            Docstr = "select 产品信息.产品编号,[产品名称], [规格型号],[类别],[供应商],成本单价,[单品重量],[货架号],[产地],[品牌],[材质],[其它属性],产品信息.单位, " _
                                   & " ( 产品信息.数量-  iif(ISNULL(dtb.出入库数量), 0 ,dtb.出入库数量)    ) as 上期结存数量, " _
                                   & " ( (产品信息.数量 * 产品信息.成本单价)-  iif(ISNULL(dtb.出入库成本金额), 0 ,dtb.出入库成本金额)    ) as 上期结存金额  " _
                                   & " from 产品信息 left join (" & SqlStr_Dt & ") dtb on 产品信息.产品编号=dtb.产品编号"
                        Case Else
                            Docstr = "select 产品信息.产品编号,[产品名称], [规格型号],[类别],[供应商],成本单价,[单品重量],[货架号],[产地],[品牌],[材质],[其它属性],产品信息.单位," _
                                   & " 产品信息.数量-  ISNULL(dtb.出入库数量,0)    as 上期结存数量, " _
                                   & "   (产品信息.数量 * 产品信息.成本单价)- ISNULL(dtb.出入库成本金额,0)   as 上期结存金额  " _
                                   & "from 产品信息 left join (" & SqlStr_Dt & ") dtb on 产品信息.产品编号=dtb.产品编号"
                    End Select
                    ' Here the filter is applied after the join; in the single-warehouse path it
                    ' sits inside SqlStr_ck_kc.
                    If Not SqlStr_sp = "" Then
                        Docstr = Docstr & " where (" & SqlStr_sp & ")"
                    End If
                    '###########################################
                End If
            End If

            '######################计算本期入库数量和金额#######################################
            SqlStr_Dt = "select 库存动态表.产品编号,sum(库存动态表.数量) as 本期入库数量,sum(库存动态表.成本金额) as 本期入库金额 "
            ' Inbound totals cover movements dated from the start to the end, both inclusive.
            SqlStr_Dt = SqlStr_Dt & "  from 库存动态表 "
            If Not SqlStr_sp = "" Then
                ' 产品信息 is joined only when a filter is present, because the filter refers to its
                ' columns.
                SqlStr_Dt = SqlStr_Dt & " left join 产品信息 on 库存动态表.产品编号=产品信息.产品编号"
            End If
            SqlStr_Dt = SqlStr_Dt & " where 日期 >= ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and 日期 <= ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            OutCkTypeStr = "'报废单','领料出库单','外加工出库单','销售出库单','借入还回','借出','其它出库'"
            InCkTypeStr = "'采购入库单','生产入库单','外加工入库单','期初建帐','借入','借出还回','其它入库'"
            '几种单据取值为正为入库，为负出库，如转仓单，盘点单，只要值为正的是入库，为负的是出库
            LBDocSqlstr = "'转仓单','盘点单','形态转换单'"
            ' For example, a 转仓单 row of +8 counts here as inbound, while a row of -8 is picked up
            ' by the outbound query below.
            SqlStr_Dt = SqlStr_Dt & " and (库存动态表.业务类型 in (" & InCkTypeStr & ") or (库存动态表.业务类型 in (" & LBDocSqlstr & ") and 库存动态表.数量>0))"
            If Not SqlStr_sp = "" Then
                SqlStr_Dt = SqlStr_Dt & " and  (" & SqlStr_sp & ")"
            End If
            If cmbck.Text <> "所有仓库" Then
                SqlStr_Dt = SqlStr_Dt & " and 库存动态表.仓库='" & Replace(cmbck.Text, "'", "''") & "'"
            End If
            SqlStr_Dt = SqlStr_Dt & " group by 库存动态表.产品编号"
            ' Adds the inbound pair to the opening query by a left join, so products with no
            ' inbound movement keep their row with NULL values.
            BottomMore_SqlStr = "select sp.*, 本期入库数量,本期入库金额 from   (" _
                 & Docstr & ") as sp left join  (" _
                 & SqlStr_Dt & ") as dtb   on sp.产品编号=dtb.产品编号"
            '####################计算本期出库数量和金额####################################
            SqlStr_Dt = "select 库存动态表.产品编号,sum(库存动态表.数量*-1) as 本期出库数量,sum(库存动态表.成本金额*-1) as 本期出库金额 "
            ' Multiplying by -1 turns negative outgoing quantities into positive totals; for
            ' example, a 盘点单 row of -8 adds 8 to 本期出库数量.
            SqlStr_Dt = SqlStr_Dt & "  from 库存动态表 "
            If Not SqlStr_sp = "" Then
                SqlStr_Dt = SqlStr_Dt & " left join 产品信息 on 库存动态表.产品编号=产品信息.产品编号"
            End If
            SqlStr_Dt = SqlStr_Dt & " where 日期 >= ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and 日期 <= ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            '要加转仓单，盘点单，因为值为正数是入库，为负数是出库
            SqlStr_Dt = SqlStr_Dt & " and ((库存动态表.业务类型 in (" & OutCkTypeStr & ")) or (库存动态表.业务类型 in (" & LBDocSqlstr & ") and 库存动态表.数量<0))"

            If Not SqlStr_sp = "" Then
                SqlStr_Dt = SqlStr_Dt & " and  (" & SqlStr_sp & ")"
            End If
            If cmbck.Text <> "所有仓库" Then
                SqlStr_Dt = SqlStr_Dt & " and 库存动态表.仓库='" & Replace(cmbck.Text, "'", "''") & "'"
            End If
            SqlStr_Dt = SqlStr_Dt & " group by 库存动态表.产品编号"

            ' Fixes the column order. Once 序号 is inserted at index 0 and the closing pair is
            ' placed after 本期出库金额, the opening pair sits at 5–6, inbound at 7–8, outbound at 9–10
            ' and closing at 11–12. The header spans and the print caption swap both depend on
            ' these positions.
            BottomMore_SqlStr = "select sp.产品编号,[产品名称],[规格型号],sp.单位,上期结存数量,上期结存金额,本期入库数量,本期入库金额,本期出库数量,本期出库金额,[类别],[供应商],成本单价,[单品重量],[货架号],[产地],[品牌],[材质],[其它属性] " _
                & " from (" & BottomMore_SqlStr & ") as sp left join (" & SqlStr_Dt & ") as dtb on sp.产品编号=dtb.产品编号"
            ' The progress prompt is closed in Finally, whether the query succeeds or fails.
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(BottomMore_SqlStr, Reader_Sp)


            '############数据库中获得数据表######
            Dt = New DataTable
            ' The reader filled by RunSql is loaded here and closed in Finally.
            Dt.Load(Reader_Sp)

            '###############添加一列序号###########
            Dt.Columns.Add("序号", GetType(Integer)).SetOrdinal(0)
            ' Placing the closing pair directly after 本期出库金额 puts it at indices 11 and 12, where
            ' the last header span expects it.
            Dt.Columns.Add("本期结存数量", GetType(Decimal)).SetOrdinal(Dt.Columns("本期出库金额").Ordinal + 1)
            Dt.Columns.Add("本期结存金额", GetType(Decimal)).SetOrdinal(Dt.Columns("本期出库金额").Ordinal + 2)
            For I = 0 To Dt.Rows.Count - 1
                Dt.Rows(I)("序号") = I + 1
                ' Closing = opening + inbound − outbound; for example 120 + 40 − 25 = 135. Each
                ' value goes through OC_DbFiledVal_Ret_DecimalVal before the arithmetic.
                Dt.Rows(I)("本期结存数量") = OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(I)("上期结存数量")) + OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(I)("本期入库数量")) - OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(I)("本期出库数量"))
                Dt.Rows(I)("本期结存金额") = OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(I)("上期结存金额")) + OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(I)("本期入库金额")) - OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(I)("本期出库金额"))
                ' When the closing quantity is zero, the closing amount is forced to zero so that
                ' a product with no stock shows no value.
                If OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(I)("本期结存数量")) = 0 Then
                    Dt.Rows(I)("本期结存金额") = 0
                End If
            Next
            '################生成datatable和datagridvew ,合计行#############

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = str_sp
            CLass_Dgv.T_Sumcol_hjcols = ChartYValuesStr
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' With these settings, OC_DT_Add_SumRow appends the totals row to Dt. The next step
            ' treats Dt's last row as that row and recomputes its closing amount from the summed
            ' amounts.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            '#####重新计算结合行的结余金额########
            Dt.Rows(Dt.Rows.Count - 1)("本期结存金额") = OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(Dt.Rows.Count - 1)("上期结存金额")) + OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(Dt.Rows.Count - 1)("本期入库金额")) - OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(Dt.Rows.Count - 1)("本期出库金额"))
            '########################
            CLass_Dgv.OC_Dt_To_Dgv()


            '++++++++++++++++++++++++++++++++++++++++++++
            Check_Qx()
            ' A fixed, non-resizable height leaves room for the two-level headers added below.
            DGV.ColumnHeadersHeight = 50
            DGV.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            ' Spans from an earlier query are cleared first, so repeated searches do not stack
            ' them.
            DGV.ClearSpanInfo()

            ' Each pair is grouped only when its columns exist, so a narrower grid never indexes
            ' past its last column.
            If DGV.Columns.Count - 1 >= 6 Then
                DGV.AddSpanHeader(5, 2, "上期结存")
                DGV.Columns(5).HeaderText = "数量"
                DGV.Columns(6).HeaderText = "金额"
            End If
            If DGV.Columns.Count - 1 >= 8 Then
                DGV.AddSpanHeader(7, 2, "本期入库")
                DGV.Columns(7).HeaderText = "数量"
                DGV.Columns(8).HeaderText = "金额"
            End If
            If DGV.Columns.Count - 1 >= 10 Then
                DGV.AddSpanHeader(9, 2, "本期出库")
                DGV.Columns(9).HeaderText = "数量"
                DGV.Columns(10).HeaderText = "金额"
            End If
            If DGV.Columns.Count - 1 >= 12 Then
                DGV.AddSpanHeader(11, 2, "本期结存")
                DGV.Columns(11).HeaderText = "数量"
                DGV.Columns(12).HeaderText = "金额"
            End If
        Catch ex As Exception
            MsgBox("统计出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' The reader is closed and the cursor and prompt are reset whether the query succeeded
            ' or failed.
            If Not IsNothing(Reader_Sp) Then
                Reader_Sp.Close()
            End If
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub Check_Qx()
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Header clicks are passed on to CLass_Dgv, which holds the current table and grid.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Close()
    End Sub

    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        Dim F As frmDgvMenu
        ' Opens the grid settings dialog at the mouse position, using the same key as printing.
        F = New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name(), Nothing, Nothing)
        F.Left = MousePosition.X
        F.Top = MousePosition.Y
        F.ShowDialog()
        F.Dispose()
        Check_Qx()
    End Sub

    Private Function Get_Tab_Dgv_Name() As String
        ' The key is the form name and the grid name, for example "frmreport_cpkchzb.DGV".
        Return Me.Name & "." & Me.DGV.Name
    End Function

    ''' <summary>
    ''' Opens the stock detail report for the same date range, warehouse and product filter, then
    ''' runs its query.
    ''' </summary>
    Private Sub btnlookmx_Click(sender As Object, e As EventArgs) Handles btnlookmx.Click
        Dim DocNumber As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
        Else
            DocNumber = DGV.CurrentRow.Cells("产品编号").Value.ToString
            Dim f As New frmreport_spkcmxb
            If f Is Nothing OrElse f.IsDisposed Then
                Exit Sub
            End If
            f.Show()
            ' Load fires during Show, so these assignments come after anything the detail form
            ' sets while loading.
            f.DTPrq1.Value = DTPrq1.Value
            f.DTPrq2.Value = DTPrq2.Value
            f.cmbck.Text = cmbck.Text
            Copy_UC_find_windows_sp(UC_find_windows_sp1, f.UC_find_windows_sp1)
            f.Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag_SetAndRet
            f.Find_sp()
        End If
    End Sub

    Private Sub DGV_DoubleClick(sender As Object, e As EventArgs) Handles DGV.DoubleClick
        ' A double-click on the grid does the same as the detail button.
        btnlookmx_Click(DGV, e)
    End Sub

    Private Sub btnlooksp_Click(sender As Object, e As EventArgs) Handles btnlooksp.Click
        look_Doc()
    End Sub
    Private Sub look_Doc()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim sp As New Class_SP
        ' Opens the product view for the product code in the selected row.
        sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right-click opens the shared grid context handling at the cursor position.
            proc_dgv_mouse_right(sender, e, MousePosition, "")
        End If
    End Sub


    End Class
