' Caches product records from the 产品信息 table and builds the list of products and quantities that
' the form's yield calculation runs on. Get_CP_Pre_Load_index finds a product in the CP_Pre_Load
' cache, or reads it from the database and appends it. The three public getters return one named
' field of the result as text, Boolean or Decimal. The Btnyl click handler resets the cache,
' collects the grid rows that have a quantity and passes them to Cmp_ZZYL, so lookups made after
' that click start from an empty cache.
Imports System.Math

Imports MyClassLibrary

Imports lanrinia.Mdl_打印
Imports lanrinia.MyProg
Partial Public Class frmzzyl
    Inherits System.Windows.Forms.Form



    Private UClefttree As New UC_LeftTree

    ''' <summary>
    ''' These four parallel arrays each have 101 slots, indexes 0 to 100.
    ''' </summary>
    Dim DGVCOL_name(100) As String
    Dim DGVCOL_Type(100) As Type
    Dim DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String

    Private Class_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String = ""

    Dim Dt As New DataTable
    Dim SP As New Class_SP
    Private WithEvents cmbLB As New ComboBox
    Dim TV_key As Integer = 0 'N   录入新的货架节点时自动累加作为节点的KEY

    Dim QQS_BACKCOLOR As Color = Color.Red '缺货时的行背景颜色

    ''' <summary>
    ''' Holds the highest filled index of CP_Pre_Load, so -1 means the cache is empty and the entry
    ''' count is CP_Pre_Num + 1.
    ''' </summary>
    Dim CP_Pre_Num As Integer = -1 'N 预加载的产品数量

    ''' <summary>
    ''' Returns the cache index for cpbh, loading the row on a miss. It returns -1 when the product
    ''' is not in the table or the query or read fails. For example, from an empty cache the first
    ''' product becomes index 0 and the next new product becomes index 1.
    ''' </summary>
    Private Function Get_CP_Pre_Load_index(cpbh As String) As Integer
        Dim rd As OleDb.OleDbDataReader = Nothing
        Try
            ' This is a linear search. When CP_Pre_Num is -1 the loop body does not run.
            For i = 0 To CP_Pre_Num
                If CP_Pre_Load(i).cpbh = cpbh Then Return i
            Next
            ' Single quotes are doubled so that a product number containing a quote stays inside
            ' the SQL string literal.
            SqlStr = "select 产品编号,产品名称,规格型号,单位,类别,供应商,单品重量,货架号,产地,品牌,材质,其它属性,辅助编号1,辅助编号2,组装,需求数 " & _
                     "from 产品信息 where 产品编号='" & Replace(cpbh, "'", "''") & "'"
            CNmain.RunSql(SqlStr, rd)
            If Not rd.HasRows Then Return -1
            rd.Read()
            ' The counter is raised before ReDim Preserve, so the array grows by exactly one slot
            ' and keeps the earlier entries.
            CP_Pre_Num += 1
            ReDim Preserve CP_Pre_Load(CP_Pre_Num)
            CP_Pre_Load(CP_Pre_Num).cpbh = rd("产品编号")
            CP_Pre_Load(CP_Pre_Num).cpmc = rd("产品名称")
            CP_Pre_Load(CP_Pre_Num).ggxh = rd("规格型号")
            CP_Pre_Load(CP_Pre_Num).dw = rd("单位")
            CP_Pre_Load(CP_Pre_Num).lb = rd("类别")
            CP_Pre_Load(CP_Pre_Num).gys = rd("供应商")
            ' Weight and demand go through the decimal conversion helper; the other columns are
            ' assigned directly.
            CP_Pre_Load(CP_Pre_Num).dpzl = OC_DbFiledVal_Ret_DecimalVal(rd("单品重量"))
            CP_Pre_Load(CP_Pre_Num).hjh = rd("货架号")
            CP_Pre_Load(CP_Pre_Num).cd = rd("产地")
            CP_Pre_Load(CP_Pre_Num).pp = rd("品牌")
            CP_Pre_Load(CP_Pre_Num).cz = rd("材质")
            CP_Pre_Load(CP_Pre_Num).qtsx = rd("其它属性")
            CP_Pre_Load(CP_Pre_Num).fzbh1 = rd("辅助编号1")
            CP_Pre_Load(CP_Pre_Num).fzbh2 = rd("辅助编号2")
            CP_Pre_Load(CP_Pre_Num).zz_flag = rd("组装")
            CP_Pre_Load(CP_Pre_Num).Xql = OC_DbFiledVal_Ret_DecimalVal(rd("需求数"))
            Return CP_Pre_Num
        Catch ex As Exception
            MessageBox.Show("显示产品资料失败!" & vbCrLf & ex.Message)
            Return -1
        Finally
            ' The reader is closed on every path, including the early Return on an empty result.
            If Not IsNothing(rd) Then rd.Close()
        End Try
    End Function
    ''' <summary>
    ''' The field name must match one of the Case labels exactly. An unknown name or an unknown
    ''' product returns an empty string.
    ''' </summary>
    Public Function Get_Cp_Pre_load_Str(cpbh As String, ValName As String) As String
        '给定产品编号，所需的数据库字段名,返回数据库中的数据
        Dim bh As Integer = Get_CP_Pre_Load_index(cpbh)
        If bh = -1 Then Return ""
        Select Case ValName
            Case "产品编号"
                Return CP_Pre_Load(bh).cpbh
            Case "产品名称"
                Return CP_Pre_Load(bh).cpmc
            Case "规格型号"
                Return CP_Pre_Load(bh).ggxh
            Case "单位"
                Return CP_Pre_Load(bh).dw
            Case "类别"
                Return CP_Pre_Load(bh).lb
            Case "供应商"
                Return CP_Pre_Load(bh).gys
            Case "货架号"
                Return CP_Pre_Load(bh).hjh
            Case "产地"
                Return CP_Pre_Load(bh).cd
            Case "品牌"
                Return CP_Pre_Load(bh).pp
            Case "材质"
                Return CP_Pre_Load(bh).cz
            Case "其它属性"
                Return CP_Pre_Load(bh).qtsx
            Case "辅助编号1"
                Return CP_Pre_Load(bh).fzbh1
            Case "辅助编号2"
                Return CP_Pre_Load(bh).fzbh2
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Only the 组装 key is recognised. Any other name or a missing product returns False.
    ''' </summary>
    Public Function Get_Cp_Pre_load_bool(cpbh As String, ValName As String) As Boolean
        '给定产品编号，所需的数据库字段名,返回数据库中的数据
        Dim bh As Integer = Get_CP_Pre_Load_index(cpbh)
        If bh = -1 Then Return False
        Select Case ValName
            Case "组装"
                Return CP_Pre_Load(bh).zz_flag
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' The key 需求量 returns the value that was read from the 需求数 column. A missing product or
    ''' another name returns 0.
    ''' </summary>
    Public Function Get_Cp_Pre_load_Decimal(cpbh As String, ValName As String) As Decimal
        Dim bh As Integer = Get_CP_Pre_Load_index(cpbh)
        If bh = -1 Then Return 0D
        Select Case ValName
            Case "单品重量"
                Return CP_Pre_Load(bh).dpzl
            Case "需求量"
                Return CP_Pre_Load(bh).Xql
            Case Else
                Return 0D
        End Select
    End Function
    Dim DT_tvkcyl_prn As New DataTable

    Public Sub New()
        InitializeComponent()
        txtck.Text = "所有仓库"
        lbhj.Text = "合计："
        DGVCp_init()
        DGVkcyl_init()
        Tab_dgv.Show()
    End Sub

    ''' <summary>
    ''' The button is disabled during the run and re-enabled in Finally, which also covers the early
    ''' Exit Sub.
    ''' </summary>
    Private Sub Btnyl_Click(sender As System.Object, e As System.EventArgs) Handles Btnyl.Click
        Try
            Btnyl.Enabled = False
            ' Resetting the count makes later lookups overwrite the cache from index 0 instead of
            ' reusing stale rows.
            CP_Pre_Num = -1
            Dim cpbhs() As String = Nothing
            Dim xqls() As Decimal = Nothing
            Dim SO As Integer = -1
            For i = 0 To DGVCP.Rows.Count - 1
                ' Rows whose quantity is blank or not numeric are skipped before CDec, so the
                ' conversion does not throw on them.
                If Not IsNumeric(DGVCP.Rows(i).Cells("数量").Value) Then
                    Continue For
                End If
                ' A row is kept only if it has a product number and a positive quantity. For
                ' example, quantity 0 is skipped, while 5 for product A gives SO = 0 and
                ' one-element arrays.
                If DGVCP.Rows(i).Cells("产品编号").Value.ToString <> "" And CDec(DGVCP.Rows(i).Cells("数量").Value.ToString) > 0 Then
                    SO += 1
                    ReDim Preserve cpbhs(SO), xqls(SO)
                    cpbhs(SO) = DGVCP.Rows(i).Cells("产品编号").Value.ToString
                    xqls(SO) = DGVCP.Rows(i).Cells("数量").Value.ToString
                End If
            Next
            If SO = -1 Then
                MessageBox.Show("请先在表格中录入需要核算的产品！")
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            ' cpbhs(i) and xqls(i) refer to the same grid row.
            Cmp_ZZYL(cpbhs, xqls)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show("核算失败!" & vbCrLf & ex.Message)
        Finally
            Btnyl.Enabled = True
        End Try
    End Sub

End Class
