' Works out, for a list of target products and quantities, how much of each product and its
' sub-parts is short once stock is used. It builds a tree in TVkcyl level by level and sums
' per-product totals into the shared Temp_Table_YyZZS array. Cmp_ZZYL calls ZZYL, which adds the
' root nodes and then calls ZZ_add_zzylsp_qd once per level; each new node is logged through
' ZZ_rec_yyzzs. Each node's text holds the demand, stock and shortage figures that the next level
' parses back with Get_Str_Val, so up_tvkcyl_text may reformat the text only after expansion has
' finished. ZZYL resets TV_key and Temp_Table_YyZZS on every run.
Partial Public Class frmzzyl
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 组装率核算
    ''' </summary>
    ''' <param name="cpbh">待组装产品编号数组</param>
    ''' <param name="SL">数量</param>
    Public Function Cmp_ZZYL(ByVal cpbh() As String, ByVal SL() As Decimal) As DataTable
        ' Any exception, such as SL having fewer elements than cpbh, is reported in a message box
        ' and yields Nothing instead of a table.
        Try
            If cpbh Is Nothing Then Return Nothing
            ' A first code that is empty counts as no input; an empty array fails on the index and
            ' is handled by the Catch below.
            If cpbh(0) = "" Then Return Nothing
            ' ZZYL rebuilds the tree and Temp_Table_YyZZS; the rows below are read from that
            ' array, so this call must come first.
            If Not ZZYL(cpbh, SL) Then Return Nothing
            Call Disp_DGVkcyl()

            Dim zzsp As New DataTable
            zzsp.Columns.Add("产品编号", GetType(String))
            zzsp.Columns.Add("已预组装数量", GetType(Decimal))
            zzsp.Columns.Add("合计组装数量", GetType(Decimal))
            zzsp.Columns.Add("欠缺数量", GetType(Decimal))
            zzsp.Columns.Add("是否组装", GetType(Boolean))
            Dim dr As DataRow

            ' One row per distinct product code, in the order each code was first recorded: roots
            ' first, then sub-parts level by level.
            For i = 0 To Temp_Table_YyZZS.GetUpperBound(0)
                dr = zzsp.NewRow
                dr("产品编号") = Temp_Table_YyZZS(i).cpbh
                dr("已预组装数量") = Temp_Table_YyZZS(i).yyzzsl
                dr("合计组装数量") = Temp_Table_YyZZS(i).hjzzsl
                dr("欠缺数量") = Temp_Table_YyZZS(i).qqs
                dr("是否组装") = Temp_Table_YyZZS(i).zz_flag
                zzsp.Rows.Add(dr)

            Next
            ' Writes the same figures plus zzsl to the console for tracing; the returned table is
            ' not affected.
            For i = 0 To Temp_Table_YyZZS.GetUpperBound(0)
                Dim str As String = ""
                str = "产品编号:" & Temp_Table_YyZZS(i).cpbh
                str = str & ", yyzzsl=" & Temp_Table_YyZZS(i).yyzzsl.ToString
                str = str & ",hjzzsl = " & Temp_Table_YyZZS(i).hjzzsl.ToString
                str = str & ",qqs = " & Temp_Table_YyZZS(i).qqs.ToString
                str = str & ",zzsl = " & Temp_Table_YyZZS(i).zzsl.ToString
                str = str & ",zz_flag = " & Temp_Table_YyZZS(i).zz_flag.ToString
                Console.WriteLine(str)
            Next
            Return zzsp
        Catch ex As Exception
            MessageBox.Show("组装核算失败！" & vbCrLf & ex.Message)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' 记录已预组装的产品
    ''' </summary>
    ''' <param name="cpbh">产品编号</param>
    ''' <param name="xqsl">需求数</param>
    ''' <param name="qqsl">欠缺数</param>
    ''' <param name="kcsl">库存数</param>
    ''' <param name="zzs">组装数</param>
    ''' <param name="Find_son_flag">是否查找子配置</param>
    Private Function ZZ_rec_yyzzs(ByVal cpbh As String, ByVal xqsl As Decimal, ByVal qqsl As Decimal, ByVal kcsl As Decimal, ByVal zzs As Decimal, ByVal Find_son_flag As Boolean) As Boolean

        ' The first record creates a one-element array; later records either add a new slot or
        ' merge into an existing one.
        If Temp_Table_YyZZS Is Nothing Then
            ReDim Preserve Temp_Table_YyZZS(0)
            With Temp_Table_YyZZS(Temp_Table_YyZZS.GetUpperBound(0))
                .cpbh = cpbh
                .yyzzsl = xqsl		'需求数
                ' Assembled quantity is demand capped by stock and never negative, e.g. stock 3,
                ' demand 5 gives 3; stock 8, demand 5 gives 5; stock -2 gives 0.
                .hjzzsl = IIf(kcsl > 0, IIf(kcsl > xqsl, xqsl, kcsl), 0)	'最多和库存一样多
                .qqs = IIf(qqsl > 0, qqsl, 0)		'没有时为零
                .zz_flag = IIf(Find_son_flag, Get_Cp_Pre_load_bool(cpbh, "组装"), False)		'是否组装
                .zzsl = zzs							'组装数
            End With
        Else
            Dim Find_Flag As Boolean = False
            Dim Index As Integer = -1
            ' The scan does not stop at a match, so if a code ever appeared twice the last index
            ' found would be used.
            For i = 0 To Temp_Table_YyZZS.GetUpperBound(0)
                If Temp_Table_YyZZS(i).cpbh = cpbh Then
                    Index = i
                    Find_Flag = True
                Else
                End If
            Next
            If Find_Flag = False Then
                ReDim Preserve Temp_Table_YyZZS(Temp_Table_YyZZS.GetUpperBound(0) + 1)
                With Temp_Table_YyZZS(Temp_Table_YyZZS.GetUpperBound(0))
                    .cpbh = cpbh
                    .yyzzsl = xqsl
                    .hjzzsl = IIf(kcsl > 0, IIf(kcsl > xqsl, xqsl, kcsl), 0)	'最多和库存一样多
                    .qqs = IIf(qqsl > 0, qqsl, 0)
                    .zz_flag = IIf(Find_son_flag, Get_Cp_Pre_load_bool(cpbh, "组装"), False)		'是否组装
                    .zzsl = zzs
                    Console.WriteLine(cpbh & "zz_Flag=" & .zz_flag.ToString)
                End With
            Else
                ' When a code is reached again through another parent, the demand, assembled
                ' quantity and zzsl are added up. The shortage and the assemble flag are replaced
                ' by the latest call's values.
                With Temp_Table_YyZZS(Index)
                    .yyzzsl += xqsl
                    .hjzzsl += IIf(kcsl > 0, IIf(kcsl > xqsl, xqsl, kcsl), 0)
                    .qqs = IIf(qqsl > 0, qqsl, 0)	'2017-9-21 改
                    .zz_flag = IIf(Find_son_flag, Get_Cp_Pre_load_bool(cpbh, "组装"), 0)		'是否组装
                    Console.WriteLine(cpbh & "zz_Flag2=" & .zz_flag.ToString)
                    .zzsl += zzs
                End With
            End If
        End If
        ' Always returns True; callers ignore the result.
        Return True

    End Function
    ''' <summary>
    ''' 组装率核算  得到 全局变量 Temp_Table_yyzzs:已组装产品  zzsl:组装数
    ''' </summary>
    ''' <param name="cpbh">目标产品编号</param>
    ''' <param name="SL">数量</param>
    Private Function ZZYL(ByVal cpbh() As String _
                           , ByVal SL() As Decimal) As Boolean
        Dim NN As New TreeNode
        Dim TNtemp As String = ""
        Try
            Dim ret_cpbh() As String = Nothing        '本层节点 KEY
            Dim RetSLGXArr() As String = Nothing       '返回的下一层节点 KEY

            ' Node keys are K1, K2, … across the whole tree, so restarting the counter here keeps
            ' them unique for this run only.
            TV_key = 0
            ' Clearing the shared array makes ZZ_rec_yyzzs start a fresh list rather than merge
            ' into figures from a previous run.
            Temp_Table_YyZZS = Nothing       '已预组装的数量
            Console.WriteLine("")
            Console.WriteLine("")
            Console.WriteLine("")
            Console.WriteLine("")
            With TVkcyl
                .Nodes.Clear()  '清空节点
                .ShowLines = True   '设置TreeNode节点之间是否用线连接表示TreeNode间的父子关系。
                .ShowPlusMinus = True
            End With

            ret_cpbh = Nothing
            With TVkcyl.Nodes
                '---------------------------------------本层处理
                If cpbh Is Nothing Then Return False
                ' Each target product becomes a root node. Its assembly rate is fixed at 1 and its
                ' shortage is demand minus stock, floored at 0; e.g. demand 10, stock 4 gives
                ' shortage 6.
                For i = 0 To cpbh.GetUpperBound(0)
                    Dim zzl As Decimal = 1		'组装率
                    Dim kc_sl As Decimal = Get_SL(cpbh(i), True)
                    Dim xq_sl As Decimal = SL(i)     '需求数
                    Dim qq_sl As Decimal = xq_sl - kc_sl
                    If qq_sl < 0 Then qq_sl = 0
                    TNtemp = "产品编号=" & cpbh(i) & ":产品名称=" & Get_Cp_Pre_load_Str(cpbh(i), "产品名称")
                    ' The "name=value" pairs joined by ":" are the format Get_Str_Val parses, so
                    ' ZZ_add_zzylsp_qd depends on these labels and this order.
                    TNtemp += ":组装率=" & zzl.ToString(OC_format_Num) & ":库存=" & kc_sl.ToString(OC_format_Num)
                    TNtemp += ":需求=" & xq_sl.ToString(OC_format_Num) & ":欠缺=" & qq_sl.ToString(OC_format_Num)
                    '----------------保存入树形表--------------------------
                    TV_key += 1     '键值归1：即在该父级节点的键值
                    ' The key is stored so the next level can find this node again through
                    ' Get_Node_From_key.
                    NN = .Add("K" & TV_key.ToString, TNtemp, 1, 2)
                    If ret_cpbh Is Nothing Then
                        ReDim ret_cpbh(0)       '为空的  定义1个元素
                    Else
                        ReDim Preserve ret_cpbh(ret_cpbh.GetUpperBound(0) + 1) 	'有的就加一个
                    End If
                    ret_cpbh(ret_cpbh.GetUpperBound(0)) = "K" & TV_key.ToString     '子节点值
                    Console.WriteLine("第一级:" & ret_cpbh(ret_cpbh.GetUpperBound(0)))   '当前父级
                    If qq_sl > 0 Then NN.ForeColor = QQS_BACKCOLOR	'只设置有欠缺的颜色
                    ' Roots are recorded with a zzsl of 0 and with the sub-configuration lookup
                    ' enabled for the assemble flag.
                    ZZ_rec_yyzzs(cpbh(i), xq_sl, qq_sl, kc_sl, 0, True)     '全局变量 Temp_table_yyzzs 已经组装一个

                Next
                '-----------------------------------
                If ret_cpbh Is Nothing Then Return True
                ' Each pass expands all nodes of the current level and takes the newly added child
                ' keys as the next level. The loop ends when a pass adds no node.
                Do While True
                    Call ZZ_add_zzylsp_qd(ret_cpbh, RetSLGXArr, True)	'向树里加
                    If RetSLGXArr Is Nothing Then Return True   '所有零件都是没有子配置清单的，则返回
                    ' The copy is needed because ZZ_add_zzylsp_qd resets its output array to
                    ' Nothing on the next call.
                    ReDim ret_cpbh(RetSLGXArr.GetUpperBound(0))
                    For i = 0 To RetSLGXArr.GetUpperBound(0)
                        ret_cpbh(i) = RetSLGXArr(i)
                    Next
                    ' With chkyl_level checked, only one level below the roots is expanded.
                    If chkyl_level.Checked Then Exit Do  '只展开一层：直接结束
                Loop
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show("组装核算失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Runs on every exit, including early returns and errors, so the tree text is always
            ' reformatted after expansion stops.
            up_tvkcyl_text(TVkcyl.Nodes)    '设置显示项
        End Try
    End Function
    ''' <summary>
    ''' 更新第二级下的子属性
    ''' </summary>
    ''' <param name="a">节点集合</param>
    Private Sub up_tvkcyl_text(ByVal a As TreeNodeCollection)
        Try
            ' Recurses through the whole subtree and rebuilds each node's text from figures parsed
            ' out of its current text, plus product attributes for each checked menu item.
            For Each TNE As TreeNode In a
                Dim NodeValue As String = TNE.Text
                Dim Prn_Str As String = ""

                ' Figures are read back from the text itself, so a later call can only recover the
                ' fields that the previous formatting kept.
                Dim CpbhStr As String = Get_Str_Val(NodeValue, "产品编号")
                Dim XuqiuStr As String = Get_Str_Val(NodeValue, "需求")
                Dim ZuzhuangLvStr As String = Get_Str_Val(NodeValue, "组装率")
                Dim KucunStr As String = Get_Str_Val(NodeValue, "库存")
                Dim QqsStr As String = Get_Str_Val(NodeValue, "欠缺")
                Prn_Str = "产品编号=" & CpbhStr

                If 产品名称ToolStripMenuItem.Checked Then Prn_Str += ":品名=" & Get_Cp_Pre_load_Str(CpbhStr, "产品名称")
                If 规格型号ToolStripMenuItem.Checked Then Prn_Str += ":规格=" & Get_Cp_Pre_load_Str(CpbhStr, "规格型号")
                If 单位ToolStripMenuItem.Checked Then Prn_Str += ":单位=" & Get_Cp_Pre_load_Str(CpbhStr, "单位")
                If 类别ToolStripMenuItem.Checked Then Prn_Str += ":类别=" & Get_Cp_Pre_load_Str(CpbhStr, "类别")
                If 供应商ToolStripMenuItem.Checked Then Prn_Str += ":供应商=" & Get_Cp_Pre_load_Str(CpbhStr, "供应商")
                If 单品重量ToolStripMenuItem.Checked Then Prn_Str += ":单品重量=" & Get_Cp_Pre_load_Decimal(CpbhStr, "单品重量").ToString(OC_format_Num)
                If 货架号ToolStripMenuItem.Checked Then Prn_Str += ":货架号=" & Get_Cp_Pre_load_Str(CpbhStr, "货架号")
                If 产地ToolStripMenuItem.Checked Then Prn_Str += ":产地=" & Get_Cp_Pre_load_Str(CpbhStr, "产地")
                If 品牌ToolStripMenuItem.Checked Then Prn_Str += ":品牌=" & Get_Cp_Pre_load_Str(CpbhStr, "品牌")
                If 材质ToolStripMenuItem.Checked Then Prn_Str += ":材质=" & Get_Cp_Pre_load_Str(CpbhStr, "材质")
                If 其它属性ToolStripMenuItem.Checked Then Prn_Str += ":其它属性=" & Get_Cp_Pre_load_Str(CpbhStr, "其它属性")
                If 辅助编号1ToolStripMenuItem.Checked Then Prn_Str += ":辅助编号1=" & Get_Cp_Pre_load_Str(CpbhStr, "辅助编号1")
                If 辅助编号2ToolStripMenuItem.Checked Then Prn_Str += ":辅助编号2=" & Get_Cp_Pre_load_Str(CpbhStr, "辅助编号2")
                If 组装率ToolStripMenuItem.Checked Then Prn_Str += ":组装率=" & ZuzhuangLvStr
                If 库存ToolStripMenuItem.Checked Then Prn_Str += ":库存=" & KucunStr
                If 需求ToolStripMenuItem.Checked Then Prn_Str += ":需求=" & XuqiuStr
                If 欠缺ToolStripMenuItem.Checked Then Prn_Str += ":欠缺=" & QqsStr

                ' Any exception during the walk is swallowed, leaving the remaining nodes with
                ' their previous text.
                TNE.Text = Prn_Str
                up_tvkcyl_text(TNE.Nodes)
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' 在字符串中取得参数的值 ***:值 类型字符串
    ''' </summary>
    ''' <param name="Str">在这个字符串中取参数</param>
    ''' <param name="ValName">取的参数</param>
    Private Function Get_Str_Val(ByVal Str As String, ByVal ValName As String) As String
        Dim FKey As Integer
        Dim FKey1 As Integer
        ' Each label is found by its first occurrence. The value runs from just after "label=" up
        ' to the next ":" or to the end of the string.
        Select Case ValName
            Case "需求"
                FKey = Str.IndexOf("需求")
                If FKey = -1 Then Return ""   '没有找到
                FKey1 = Str.IndexOf(":", FKey + 1)
                If FKey1 = -1 Then FKey1 = Str.Length
                ' The offset of 3 is the two-character label plus "="; e.g. in "库存=12:需求=5:欠缺=0"
                ' the label starts at 6, the next colon is at 10, and Substring(9, 1) gives "5".
                Return Str.Substring(FKey + 3, FKey1 - FKey - 3)   '包括标志位
            Case "库存"
                FKey = Str.IndexOf("库存")
                If FKey = -1 Then Return ""   '没有找到
                FKey1 = Str.IndexOf(":", FKey + 1)
                If FKey1 = -1 Then FKey1 = Str.Length
                Return Str.Substring(FKey + 3, FKey1 - FKey - 3)   '包括标志位
            Case "产品编号"
                FKey = Str.IndexOf("产品编号")
                If FKey = -1 Then Return ""   '没有找到
                FKey1 = Str.IndexOf(":", FKey + 1)
                If FKey1 = -1 Then FKey1 = Str.Length
                '也要跳过冒号 
                Return Str.Substring(FKey + 5, FKey1 - FKey - 5)   '包括标志位
            Case "欠缺"
                FKey = Str.IndexOf("欠缺")
                If FKey = -1 Then Return ""   '没有找到
                FKey1 = Str.IndexOf(":", FKey + 1)
                If FKey1 = -1 Then FKey1 = Str.Length
                '也要跳过冒号 
                Return Str.Substring(FKey + 3, FKey1 - FKey - 3)   '包括标志位
            Case "组装率"
                FKey = Str.IndexOf("组装率")
                If FKey = -1 Then Return ""   '没有找到
                FKey1 = Str.IndexOf(":", FKey + 1)
                If FKey1 = -1 Then FKey1 = Str.Length
                '也要跳过冒号 
                Return Str.Substring(FKey + 4, FKey1 - FKey - 4)   '包括标志位
        End Select
        ' An unknown label name yields an empty string.
        Return ""
    End Function
    ''' <summary>
    ''' 由Key取得树结构的 Node名
    ''' </summary>
    ''' <param name="key">键值 如K1</param>
    Private Function Get_Node_From_key(ByVal key As String) As TreeNode
        Dim TNA() As TreeNode = Nothing
        ' The search covers the whole tree. Because keys are unique within a run, normally at most
        ' one node matches.
        TNA = TVkcyl.Nodes.Find(key, True) '包括所有子节点搜索
        If TNA Is Nothing Then Return Nothing
        ' When several nodes share a key, the last one found is returned.
        If TNA.GetUpperBound(0) > 0 Then Return TNA(TNA.GetUpperBound(0))
        Return TNA(0)
    End Function
    ''' <summary>
    ''' 零件 添加到 清单 反向 (按照子配置表一层一层配置)
    ''' </summary>
    ''' <param name="TN_KEY_Key">父节点 KEY数组</param>
    ''' <param name="Ret_TN_KEY_Key">添加后的  节点 KEY数组</param>
    ''' <param name="Find_son_flag">True:查找子配置 False:不查找子配置</param>
    Private Function ZZ_add_zzylsp_qd(ByVal TN_KEY_Key() As String _
                                      , ByRef Ret_TN_KEY_Key() As String _
                                      , ByVal Find_son_flag As Boolean) As Boolean
        Try
            Dim Ret_cpbh() As String = Nothing  '返回的零件编号
            Dim Ret_SL() As Decimal = Nothing    '返回的零件所用数
            Dim Ret_Br_No_Son() As Boolean = Nothing    '返回的零件没有被子配置 标志， 对应供货状况。虽然根据零件流程可以者可以知道，但是有的零件流程不长而且流程不完整

            Dim TMPTN_KEY As String
            Dim TN_Father_Node As New TreeNode	'父节点
            Dim Father_cpbh As String	'父节点产品编号
            Dim TN_Son_Node As New TreeNode	'子节点
            Dim QQys As Decimal
            Dim XuQiusl As Decimal
            Dim Kcsl As Decimal
            Dim No_zzyl_Sl As Decimal		'没有组装的数量  需求可能不为整数。所以必须这样。
            ' A Nothing input is treated as no parents left to expand.
            If TN_KEY_Key Is Nothing Then Return True   '所有零件没有子配置清单，返回
            ' Starts empty; if no child node is added below, the caller sees Nothing and stops
            ' expanding.
            Ret_TN_KEY_Key = Nothing
            Console.WriteLine("")
            With TVkcyl
                For i = 0 To TN_KEY_Key.GetUpperBound(0)
                    '------------------------find kcyl
                    TN_Father_Node = New TreeNode
                    TN_Father_Node = Get_Node_From_key(TN_KEY_Key(i))   '父节点
                    Console.WriteLine("上级:" & TN_KEY_Key(i))
                    If TN_Father_Node Is Nothing Then Continue For
                    TMPTN_KEY = TN_Father_Node.Text '第二级的父级
                    ' Demand and stock are converted from the parent's node text, so the parent's
                    ' text must still be in the unformatted layout built by ZZYL or by this
                    ' function.
                    XuQiusl = Get_Str_Val(TMPTN_KEY, "需求")
                    Kcsl = Get_Str_Val(TMPTN_KEY, "库存")
                    Father_cpbh = Get_Str_Val(TN_Father_Node.Text, "产品编号")
                    ' A parent with zero demand adds no children, so its branch ends here.
                    If XuQiusl = 0 Then Continue For    '父级需求是零则不计算

                    '------------------------------------
                    If Find_son_flag Then
                        ' The child codes and per-unit quantities read below come from this call.
                        ' When Find_son_flag is False, every parent is skipped.
                        SP.ZZ_get_zzsp_son(Father_cpbh, Ret_cpbh, Ret_SL, False, Ret_Br_No_Son) '得到子类产品清单 ret_sl 需要的数量
                    Else
                        Continue For
                    End If
                    If Ret_cpbh Is Nothing Then Continue For
                    For ii = 0 To Ret_cpbh.GetUpperBound(0)     '2级孙子
                        '---------------------------------------------
                        Dim zzsl As Decimal = Ret_SL(ii)
                        ' Child stock is read with False, as the comment says, whereas root stock
                        ' in ZZYL is read with True.
                        Dim kc_sl As Decimal = Get_SL(Ret_cpbh(ii), False)       '产品库存时，是不需要去掉他下面的在制数的

                        TMPTN_KEY = Get_Str_Val(TN_Father_Node.Text, "欠缺")

                        ' A child's demand is the parent's shortage times the per-unit quantity.
                        ' When the parent has no positive stock, the parent's demand is used
                        ' instead. E.g. parent demand 10, stock 4, shortage 6, usage 2 gives 12;
                        ' with stock -3 (shortage 13) it gives 10 × 2 = 20.
                        No_zzyl_Sl = IIf(Kcsl <= 0, XuQiusl * zzsl, Val(TMPTN_KEY) * zzsl)   '如果小于零，则有多少组装多少


                        ' E.g. a child demand of 12 with child stock 5 gives a shortage of 7; with
                        ' stock 15 the shortage is floored to 0.
                        QQys = No_zzyl_Sl - kc_sl '没有组装的数量：需求 - 库存
                        If QQys < 0 Then QQys = 0
                        ' With chkOnlyDispQQCP checked, children with no shortage are neither
                        ' added to the tree nor recorded, so their own sub-parts are never
                        ' expanded.
                        If QQys <= 0 And chkOnlyDispQQCP.Checked Then Continue For
                        TMPTN_KEY = "产品编号=" & Ret_cpbh(ii) & ":产品名称=" & Get_Cp_Pre_load_Str(Ret_cpbh(ii), "产品名称")
                        TMPTN_KEY += ":组装率=" & zzsl.ToString(OC_format_Num) & ":库存=" & kc_sl.ToString(OC_format_Num)
                        TMPTN_KEY += ":需求=" & No_zzyl_Sl.ToString(OC_format_Num) & ":欠缺=" & QQys.ToString(OC_format_Num)
                        '----------------保存入树形表--------------------------
                        TV_key += 1     '键值归1：即在该父级节点的键值
                        ' The new node carries the same "label=value" layout as the roots, so the
                        ' next pass can parse it as a parent.
                        TN_Son_Node = TN_Father_Node.Nodes.Add("K" & TV_key.ToString, TMPTN_KEY, 1, 2)
                        ' The returned array collects the child keys in insertion order across all
                        ' parents; it becomes the next level for ZZYL.
                        If Ret_TN_KEY_Key Is Nothing Then
                            ReDim Ret_TN_KEY_Key(0)
                        Else
                            ReDim Preserve Ret_TN_KEY_Key(Ret_TN_KEY_Key.GetUpperBound(0) + 1)
                        End If
                        Ret_TN_KEY_Key(Ret_TN_KEY_Key.GetUpperBound(0)) = "K" & TV_key.ToString  '子节点值
                        Console.WriteLine("子一级:" & "K" & TV_key.ToString)
                        If QQys > 0 Then TN_Son_Node.ForeColor = QQS_BACKCOLOR	'只设置有欠缺的颜色

                        ' Children are logged with a zzsl of 0. The assemble-flag lookup is
                        ' disabled only when YL_level is 1.
                        ZZ_rec_yyzzs(Ret_cpbh(ii), _
                                     No_zzyl_Sl, _
                                     QQys, _
                                     kc_sl, _
                                     0, _
                                     IIf(YL_level = 1, False, True)) '是否组装


                    Next		'---------------------------------------------
                Next
                '----------------------------------
            End With
            ' True is returned even when no child was added; callers use Ret_TN_KEY_Key, not this
            ' result, to decide whether to continue.
            Return True
        Catch ex As Exception
            MessageBox.Show("zz_add_zzylsp_qd err" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
End Class
