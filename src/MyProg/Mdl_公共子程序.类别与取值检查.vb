' Shared helpers for the module. Several helpers read the [类别] table of one item type in [顺序]
' order and treat that order as a depth-first listing: each row's [类别层次] level tells whether it
' sits below the row before it. From that listing they build a quoted SQL list of a category and
' everything under it, a list of one level, or a TreeView. The rest turn database values into
' typed defaults, encode or clean strings, step a trailing number in a code, and check grid,
' array, table or TextBox input.
Option Explicit On
Imports System.Data.OleDb
Imports lanrinia.MyVal
Namespace MyProg
Partial Module Mdl_公共子程序

    ''' <summary>
    ''' Returns LbName quoted, then every category after it with a deeper level, stopping at the
    ''' first row at the same or a higher level. With rows A(1), A1(2), A11(3), B(1), asking for "a"
    ''' gives "'a','A1','A11'". An empty Item_Type, no rows, a name not found or any error gives
    ''' just the quoted LbName.
    ''' </summary>
    Public Function OC_Get_lb_Son(LbName As String, Item_Type As String) As String
        Dim ret_Val = "'" & LbName & "'"
        If Item_Type = "" Then
            Return ret_Val
        End If
        Dim rs_lb As OleDbDataReader = Nothing
        Try
            ' Doubling single quotes keeps Item_Type inside its SQL literal; the reader comes back
            ' through the second argument.
            CNmain.RunSql("select [类别],[类别层次] from [类别] where [项目]='" & Item_Type.Replace("'", "''") & "' order by [顺序]", rs_lb)
            If rs_lb.HasRows = False Then
                Return ret_Val
            End If
            Dim lb_cj As Integer = -1
            Dim Find_lb As Boolean = False
            While rs_lb.Read
                If Find_lb = False Then
                    ' Names match without regard to case. Until the match, rows are only scanned,
                    ' so anything listed before the named category is never included.
                    If rs_lb.Item("类别").ToString.ToLower = LbName.ToLower Then
                        lb_cj = CInt(rs_lb("类别层次"))
                        Find_lb = True
                    End If
                Else
                    If CInt(rs_lb.Item("类别层次")) <= lb_cj Then
                        Exit While
                    Else
                        ret_Val = ret_Val & ",'" & rs_lb("类别").ToString & "'"
                    End If
                End If
            End While
            If Right(ret_Val, 1) = "," Then
                ret_Val = Left(ret_Val, ret_Val.Length - 1)
            End If
            Return ret_Val
        Catch ex As Exception
            Return ret_Val
        Finally
            If IsNothing(rs_lb) = False Then
                rs_lb.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns only the direct children of LbName as a quoted list; with an empty LbName, it
    ''' returns every level-1 category instead. With rows A(1), A1(2), A11(3), A2(2), B(1), asking
    ''' for "A" gives "'A1','A2'". No match or no rows gives "".
    ''' </summary>
    Public Function OC_Get_lb_First(LbName As String, Item_Type As String) As String
        Dim ret_Val = ""
        If Item_Type = "" Then
            Return ret_Val
        End If
        Dim rs_lb As OleDbDataReader = Nothing
        Try
            If LbName = "" Then
                CNmain.RunSql("select [类别],[类别层次] from [类别] where [项目]='" & Item_Type.Replace("'", "''") & "' and 类别层次=1 order by [顺序]", rs_lb)
                If rs_lb.HasRows = False Then
                    Return ""
                End If
                While rs_lb.Read
                    ret_Val = ret_Val & ",'" & rs_lb("类别").ToString & "'"
                End While
                ' Each name is added with a leading comma, so trimming commas from both ends
                ' removes the extra one before the first name.
                ret_Val = ret_Val.Trim(CChar(","))
                Return ret_Val
            End If

            CNmain.RunSql("select [类别],[类别层次] from [类别] where [项目]='" & Item_Type.Replace("'", "''") & "' order by [顺序]", rs_lb)
            If rs_lb.HasRows = False Then
                Return ret_Val
            End If
            Dim Find_lb As Boolean = False
            Dim lb_cj As Integer = -1
            While rs_lb.Read
                If Find_lb = False Then
                    If rs_lb.Item("类别").ToString.ToLower = LbName.ToLower Then
                        lb_cj = CInt(rs_lb("类别层次"))
                        ' lb_cj now holds the child level. Deeper rows fall into the empty branch
                        ' and are skipped, and the first shallower row ends the scan.
                        lb_cj = lb_cj + 1
                        Find_lb = True
                    End If
                Else
                    If CInt(rs_lb.Item("类别层次")) < lb_cj Then
                        Exit While
                    ElseIf CInt(rs_lb.Item("类别层次")) > lb_cj Then
                    Else
                        ret_Val = ret_Val & ",'" & rs_lb("类别").ToString & "'"
                    End If
                End If
            End While
            Return ret_Val.Trim(CChar(","))
        Catch ex As Exception
            Return ret_Val
        Finally
            If IsNothing(rs_lb) = False Then
                rs_lb.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Removes quotes, tabs, CR and LF, and swaps ASCII square brackets and parentheses for
    ''' full-width ones, so "a'(b)" becomes "a（b）".
    ''' </summary>
    Public Function OC_Str_Rules(Str As String) As String
        Str = Str.Replace("'", "")
        Str = Str.Replace("""", "")
        Str = Str.Replace(vbTab, "")
        Str = Str.Replace(vbCr, "")
        Str = Str.Replace(vbLf, "")
        Str = Str.Replace(vbTab, "")
        Str = Str.Replace("[", "【")
        Str = Str.Replace("]", "】")
        Str = Str.Replace("(", "（")
        Str = Str.Replace(")", "）")
        Return Str
    End Function
    ''' <summary>
    ''' Encodes the string one character at a time, turning each listed character into an "&amp;xx;"
    ''' token. Working per character means a token is never encoded again: "&amp;" is handled first,
    ''' and no later replacement matches a token's own characters. "a b&amp;" becomes
    ''' "a&amp;20;b&amp;26;". OC_Str_Rules_BZ_to_char reverses it.
    ''' </summary>
    Public Function OC_Str_Rules_BZ_to_zy(Str As String) As String
        Dim ret_Val As String = ""
        Dim LenX = Str.Length
        Dim tmp_Str As String
        For i = 0 To LenX - 1
            tmp_Str = Str.Substring(i, 1)
            tmp_Str = tmp_Str.Replace("&", "&26;")
            tmp_Str = tmp_Str.Replace(vbLf, "&10;")
            tmp_Str = tmp_Str.Replace(vbCr, "&13;")
            ' Backslash gets the named token "&FXG;"; slash uses lowercase "&2f;", which the
            ' decoder matches exactly.
            tmp_Str = tmp_Str.Replace(String.Concat("\"), "&FXG;")
            tmp_Str = tmp_Str.Replace(String.Concat("/"), "&2f;")
            tmp_Str = tmp_Str.Replace(String.Concat(""""), "&22;")
            tmp_Str = tmp_Str.Replace(" ", "&20;")
            tmp_Str = tmp_Str.Replace(">", "&3E;")
            tmp_Str = tmp_Str.Replace("<", "&3C;")
            tmp_Str = tmp_Str.Replace("%", "&25;")
            tmp_Str = tmp_Str.Replace("#", "&23;")
            tmp_Str = tmp_Str.Replace("=", "&3D;")
            tmp_Str = tmp_Str.Replace("!", "&21;")
            tmp_Str = tmp_Str.Replace("?", "&3F;")
            tmp_Str = tmp_Str.Replace("+", "&2B;")
            tmp_Str = tmp_Str.Replace("`", "&60;")
            tmp_Str = tmp_Str.Replace("'", "&27;")
            tmp_Str = tmp_Str.Replace("(", "&28;")
            tmp_Str = tmp_Str.Replace(")", "&29;")
            tmp_Str = tmp_Str.Replace("[", "&5B;")
            tmp_Str = tmp_Str.Replace("]", "&5D;")
            ret_Val = ret_Val & tmp_Str
        Next
        Return ret_Val
    End Function
    ''' <summary>
    ''' Decodes the tokens made by OC_Str_Rules_BZ_to_char's partner. "&amp;26;" is restored last so
    ''' an escaped ampersand cannot join the following text into a new token. "&amp;20;" encodes to
    ''' "&amp;26;20;", which decodes back to "&amp;20;" and not to a space.
    ''' </summary>
    Public Function OC_Str_Rules_BZ_to_char(Str As String) As String
        Dim ret_Val As String = Str

        ret_Val = ret_Val.Replace("&10;", vbLf)
        ret_Val = ret_Val.Replace("&13;", vbCr)
        ret_Val = ret_Val.Replace("&FXG;", String.Concat("\"))
        ret_Val = ret_Val.Replace("&2f;", String.Concat("/"))
        ret_Val = ret_Val.Replace("&22;", String.Concat(""""))
        ret_Val = ret_Val.Replace("&20;", " ")
        ret_Val = ret_Val.Replace("&3E;", ">")
        ret_Val = ret_Val.Replace("&3C;", "<")
        ret_Val = ret_Val.Replace("&25;", "%")
        ret_Val = ret_Val.Replace("&23;", "#")
        ret_Val = ret_Val.Replace("&3D;", "=")
        ret_Val = ret_Val.Replace("&21;", "!")
        ret_Val = ret_Val.Replace("&3F;", "?")
        ret_Val = ret_Val.Replace("&2B;", "+")
        ret_Val = ret_Val.Replace("&60;", "`")
        ret_Val = ret_Val.Replace("&27;", "'")
        ret_Val = ret_Val.Replace("&28;", "(")
        ret_Val = ret_Val.Replace("&29;", ")")
        ret_Val = ret_Val.Replace("&5B;", "[")
        ret_Val = ret_Val.Replace("&5D;", "]")
        ret_Val = ret_Val.Replace("&26;", "&")

        Return ret_Val
    End Function
    ''' <summary>
    ''' Adds one to the run of digits at the end of Bh, keeping its width. For "AB009" the scan
    ''' stops at 'B' with i = 4, leaving three digits; the prefix is "AB", 9 + 1 formatted with
    ''' "000" gives "010", so the result is "AB010". Text with no trailing digit comes back
    ''' unchanged, and an empty string returns as is. Any failure, such as a digit run too large for
    ''' Long, returns "".
    ''' </summary>
    Public Function OC_Bh_Add_1(Bh As String) As String
        Dim ret_Val As String
        Try
            ret_Val = Bh
            If ret_Val = "" Then Return ret_Val
            Dim tmp_Str As String = ""
            Dim i As Long = 1
            Dim II As Long

            ' 找出起始数值 编码
            For i = 1 To Bh.Length
                tmp_Str = Bh.Substring(Bh.Length - i, 1)
                ' Codes 48 to 57 are '0' to '9'. If every character is a digit the loop runs out
                ' with i = Length + 1, so the prefix becomes empty.
                If Asc(tmp_Str) > 57 Or Asc(tmp_Str) < 48 Then Exit For
            Next

            If i > 1 Then
                ' 已有起始数值则进项加一运算
                tmp_Str = ""
                For II = 1 To i - 1
                    ' 拼出分隔符位数
                    tmp_Str = tmp_Str & "0"
                Next
                ret_Val = Bh.Substring(0, Bh.Length - i + 1)
                ' 加完一后的前面部分
                ret_Val = ret_Val & (CLng(Bh.Substring(Bh.Length - i + 1, i - 1)) + 1).ToString(tmp_Str)
                ' 拼接分隔数值番号后面部分
            End If
            Return ret_Val
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Fills TVLB from the item type's categories in [顺序] order. ret_info_mc_arr receives every
    ''' category name in that order; it is left as Nothing when Item_Type is empty or no rows come
    ''' back. An empty Item_Type also returns before the tree is cleared, so the old nodes stay.
    ''' </summary>
    Public Sub OC_Treeview_Load_lb(TVLB As TreeView, Item_Type As String, Optional ByRef ret_info_mc_arr() As String = Nothing)
        ret_info_mc_arr = Nothing
        Dim info_cata_arr_num = -1
        If Item_Type = "" Then
            Exit Sub
        End If
        TVLB.Nodes.Clear() ' 树加载分类
        Dim rs_lb As OleDbDataReader = Nothing
        Try
            ' 查询 指定项目 的类别资料
            CNmain.RunSql("select 类别层次,类别 from [类别] where [项目]='" & Item_Type.Replace("'", "''") & "' order by [顺序]", rs_lb)
            ' t1 to t0 hold the latest node added at levels 1 to 10. A level-n row is attached
            ' under the last level n-1 node, so a child must come after its parent in [顺序]. A
            ' child read before any parent at the level above goes under a placeholder node
            ' outside the view, and a level outside 1 to 10 is kept in the array but not shown.
            Dim t1 = New TreeNode
            Dim t2 = New TreeNode
            Dim t3 = New TreeNode
            Dim t4 = New TreeNode
            Dim t5 = New TreeNode
            Dim t6 = New TreeNode
            Dim t7 = New TreeNode
            Dim t8 = New TreeNode
            Dim t9 = New TreeNode
            Dim t0 = New TreeNode
            While rs_lb.Read()
                info_cata_arr_num = info_cata_arr_num + 1
                ReDim Preserve ret_info_mc_arr(info_cata_arr_num)
                ret_info_mc_arr(info_cata_arr_num) = rs_lb("类别").ToString
                Dim LX = CInt(rs_lb.Item("类别层次"))
                Select Case LX
                    Case 1
                        ' The category name is the node's key, text and Tag; image index 0 is used
                        ' normally and 1 when the node is selected.
                        t1 = TVLB.Nodes.Add(rs_lb("类别").ToString, rs_lb("类别").ToString, 0, 1) : t1.Tag = rs_lb("类别").ToString
                    Case 2
                        t2 = t1.Nodes.Add(rs_lb("类别").ToString, rs_lb("类别").ToString, 0, 1) : t2.Tag = rs_lb("类别").ToString
                    Case 3
                        t3 = t2.Nodes.Add(rs_lb("类别").ToString, rs_lb("类别").ToString, 0, 1) : t3.Tag = rs_lb("类别").ToString
                    Case 4
                        t4 = t3.Nodes.Add(rs_lb("类别").ToString, rs_lb("类别").ToString, 0, 1) : t4.Tag = rs_lb("类别").ToString
                    Case 5
                        t5 = t4.Nodes.Add(rs_lb("类别").ToString, rs_lb("类别").ToString, 0, 1) : t5.Tag = rs_lb("类别").ToString
                    Case 6
                        t6 = t5.Nodes.Add(rs_lb("类别").ToString, rs_lb("类别").ToString, 0, 1) : t6.Tag = rs_lb("类别").ToString
                    Case 7
                        t7 = t6.Nodes.Add(rs_lb("类别").ToString, rs_lb("类别").ToString, 0, 1) : t7.Tag = rs_lb("类别").ToString
                    Case 8
                        t8 = t7.Nodes.Add(rs_lb("类别").ToString, rs_lb("类别").ToString, 0, 1) : t8.Tag = rs_lb("类别").ToString
                    Case 9
                        t9 = t8.Nodes.Add(rs_lb("类别").ToString, rs_lb("类别").ToString, 0, 1) : t9.Tag = rs_lb("类别").ToString
                    Case 10
                        t0 = t9.Nodes.Add(rs_lb("类别").ToString, rs_lb("类别").ToString, 0, 1) : t0.Tag = rs_lb("类别").ToString
                End Select
            End While
        Catch ex As Exception
        Finally
            If IsNothing(rs_lb) = False Then
                rs_lb.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Looks only at top-level nodes and compares text exactly, case included. The first match
    ''' becomes the selected node.
    ''' </summary>
    Public Function OC_Treeview_Select_Text(TVLB As TreeView, Find_Node_Text As String) As Boolean
        For i = 0 To TVLB.Nodes.Count - 1
            If TVLB.Nodes(i).Text = Find_Node_Text Then
                TVLB.SelectedNode = TVLB.Nodes(i)
                Return True
            End If
        Next
        Return False
    End Function
#Region "类别相关"
    ''' <summary>
    ''' Lists every [会员类别] row as a top-level node keyed, labelled and tagged by its 类别名称. Errors
    ''' are ignored and leave whatever nodes were already added.
    ''' </summary>
    Public Sub OC_Treeview_Load_hylb(TVLB As TreeView)
        TVLB.Nodes.Clear()
        Dim rs_lb As OleDbDataReader = Nothing
        Try
            CNmain.RunSql("select * from [会员类别] ", rs_lb)
            Dim t1 = New TreeNode
            While rs_lb.Read
                ' The constant selector always takes Case 1, so every row becomes a top-level
                ' node.
                Select Case 1
                    Case 1
                        t1 = TVLB.Nodes.Add(rs_lb("类别名称").ToString, rs_lb("类别名称").ToString, 0, 1) : t1.Tag = rs_lb("类别名称").ToString
                End Select
            End While
        Catch ex As Exception
        Finally
            If IsNothing(rs_lb) = False Then
                rs_lb.Close()
            End If
        End Try
    End Sub
#End Region
#Region "共用方法"
    ''' <summary>
    ''' The DbFiledVal helpers map DBNull to a default value (an empty string, zero, False or
    ''' OC_Min_Date) in place of an error.
    ''' </summary>
    Public Function OC_DbFiledVal_Ret_StrVal(V As Object) As String
        If IsDBNull(V) Then Return ""
        Return CStr(V)
    End Function
    Public Function OC_DbFiledVal_Ret_IntegetVal(V As Object) As Integer
        If IsDBNull(V) Then
            Return 0
        End If
        Try
            If IsNumeric(V) Then
                ' CInt rounds halves to even, so "2.5" gives 2; an overflow is caught and gives 0.
                Return CInt(V)
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Public Function OC_DbFiledVal_Ret_LongVal(V As Object) As Long
        If IsDBNull(V) Then
            Return 0
        End If
        Try
            If IsNumeric(V) Then
                Return CLng(V)
            Else
                Return CLng(0)
            End If
        Catch ex As Exception
            Return CLng(0)
        End Try
    End Function
    Public Function OC_DbFiledVal_Ret_BooleanVal(V As Object) As Boolean
        If IsDBNull(V) Then Return False
        Try
            ' CBool accepts "True"/"False" text and numbers, with nonzero meaning True; anything
            ' else gives False.
            Return CBool(V)
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function OC_DbFiledVal_Ret_DecimalVal(V As Object) As Decimal
        If IsDBNull(V) Then
            Return 0
        End If
        Try
            If IsNumeric(V) Then
                Return CDec(V)
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Public Function OC_DbFiledVal_Ret_DateVal(V As Object) As Date
        Dim Temp_DateVal As Date
        ' The value is written with OC_format_DateTime and parsed back, so any part the format
        ' leaves out, such as fractions of a second, is dropped.
        If IsDBNull(V) Then Return CDate(OC_Min_Date.ToString(OC_format_DateTime))
        If IsDate(V) Then
            Temp_DateVal = CDate(V)
            Return CDate(Temp_DateVal.ToString(OC_format_DateTime))
        Else
            Return CDate(OC_Min_Date.ToString(OC_format_DateTime))
        End If
    End Function
    ''' <summary>
    ''' Sets the combo text to the first matching item and returns True, or leaves the text as it is
    ''' and returns False.
    ''' </summary>
    Public Function OC_Cmb_val_ExistAndSetValAndRetTrue_NoexistRetFalse(ByRef cmb As ComboBox, Val As String) As Boolean
        For I = 0 To cmb.Items.Count - 1
            ' Matching is against Val, ignoring case; on a match the text takes the item's own
            ' casing.
            If Val.ToUpper = cmb.Items(I).ToString.ToUpper Then
                cmb.Text = cmb.Items(I).ToString
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Compares without regard to case. NoCheck_RowNum lets a caller skip the row being edited; the
    ''' default of -1 matches no row. Empty cells read as "".
    ''' </summary>
    Public Function Is_Exist_Dgv_Have_Val(ByRef Dgv As DataGridView, Colname As String, Val As String, Optional NoCheck_RowNum As Integer = -1) As Boolean
        For Each r As DataGridViewRow In Dgv.Rows
            If r.Index = NoCheck_RowNum Then Continue For
            If Convert.ToString(r.Cells(Colname).Value).ToUpper = Val.ToUpper Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' The four Check_TextBox wrappers differ only in the type key they pass. "单价" matches no named
    ''' case and falls to the LOA_Str_dj_xsd format.
    ''' </summary>
    Public Function Check_TextBox_To_DjJe(ByRef T As TextBox) As Boolean
        Return Check_TextBox_To_DjJe_Or_SL_Or_ZK(T, "单价")
    End Function
    Public Function Check_TextBox_To_Decimal(ByRef T As TextBox) As Boolean
        Return Check_TextBox_To_DjJe_Or_SL_Or_ZK(T, "小数")
    End Function
    Public Function Check_TextBox_To_Integer(ByRef T As TextBox) As Boolean
        Return Check_TextBox_To_DjJe_Or_SL_Or_ZK(T, "整数")
    End Function
    Public Function Check_TextBox_To_ZK(ByRef T As TextBox) As Boolean
        Return Check_TextBox_To_DjJe_Or_SL_Or_ZK(T, "折扣")
    End Function
    ''' <summary>
    ''' If the text is not numeric, it is rewritten once through CmpGs and checked again. The ii
    ''' counter allows only one rewrite, so the jump back cannot loop, and a second failure shows
    ''' the error.
    ''' </summary>
    Private Function Cmp_Val(ByRef T As TextBox) As Boolean
        Dim ii = 0
CheckVal:
        If IsNumeric(T.Text) = False Then
            ii = ii + 1
            If ii = 1 Then
                T.Text = CmpGs(T.Text)
                GoTo CheckVal
            End If
            MsgBox("不是数值，录入有误！", MsgBoxStyle.Critical)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' After the numeric check, the text is turned into Decimal and tested against OC_Max_Val only
    ''' from above, so negative values pass here. On success the TextBox is rewritten in the chosen
    ''' format.
    ''' </summary>
    Private Function Check_TextBox_To_DjJe_Or_SL_Or_ZK(ByRef T As TextBox, Ret_Val_Type As String) As Boolean
        If Cmp_Val(T) = False Then Return False
        Dim Temp_Val = CDec(T.Text)
        If Temp_Val > OC_Max_Val Then
            MsgBox("录入的值过大了，请检查！", MsgBoxStyle.Critical)
            Return False
        End If
        Select Case Ret_Val_Type
            Case "小数"
                T.Text = Temp_Val.ToString(OC_format_Num)
            Case "折扣"
                ' A discount must be between 0 and 1 inclusive: 0.85 passes and 1.2 is rejected.
                If Temp_Val > 1 Or Temp_Val < 0 Then
                    MsgBox("折扣有误，请检查！" & vbCrLf & vbCrLf & "折扣:要求不能大于1，不能小于0，", MsgBoxStyle.Critical)
                    Return False
                End If
                T.Text = Temp_Val.ToString(OC_format_ZK_Xsd)
                Return True
            Case "整数"
                Try
                    Dim lll = 0
                    ' Convert.ToInt32 rounds a Decimal to the nearest even integer, so 2.5 becomes
                    ' 2 and 3.5 becomes 4. An overflow sets the text to "0" and still returns
                    ' True.
                    lll = Convert.ToInt32(Temp_Val)
                    T.Text = lll.ToString
                Catch ex As Exception
                    T.Text = "0"
                End Try
            Case Else
                T.Text = Temp_Val.ToString(LOA_Str_dj_xsd)
        End Select
        Return True

    End Function
    Public Function Check_arr_samp_strval(arr() As String, Find_Strval As String) As Boolean
        If arr Is Nothing Then Return False
        For i = 0 To arr.GetUpperBound(0)
            ' A Nothing entry ends the search with False, so entries after it are never compared.
            If IsNothing(arr(i)) Then Return False
            If arr(i).ToUpper = Find_Strval.ToUpper Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Function Check_arr_samp_Intval(arr() As Integer, Find_Intval As Integer) As Boolean
        If arr Is Nothing Then Return False
        For i = 0 To arr.GetUpperBound(0)
            If IsNothing(arr(i)) Then Return False
            If arr(i) = Find_Intval Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Returns the index of the first row whose column matches without regard to case, or -1.
    ''' DBNull reads as "", so an empty search string matches null cells.
    ''' </summary>
    Public Function Check_DT_samp_StrVal(ByRef DT As DataTable, ColName As String, Find_Strval As String) As Integer
        If DT Is Nothing Then Return -1
        For i = 0 To DT.Rows.Count - 1
            If DT.Rows(i)(ColName).ToString.ToUpper = Find_Strval.ToUpper Then
                Return i
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Checks for duplicates only for the three order types; others always pass with False. Each
    ''' non-empty value is compared, ignoring case, with every row after it. The outer loop stops
    ''' one row early because the last row has nothing after it.
    ''' </summary>
    Public Function Check_DGV_Re_Record(Ywlx As String, ByRef DGV As DataGridView, ColName As String) As Boolean
        Select Case Ywlx
            Case "销售订单", "采购订单", "生产任务单"
            Case Else
                Return False
        End Select
        If DGV.DataSource Is Nothing Then Return False
        Dim Val1 = ""
        Dim Val2 = ""
        For Rowi_1 = 0 To DGV.Rows.Count - 2
            Val1 = DGV.Rows(Rowi_1).Cells(ColName).Value.ToString
            If Val1 = "" Then Continue For
            For Rowi_Next = Rowi_1 + 1 To DGV.Rows.Count - 1
                Val2 = DGV.Rows(Rowi_Next).Cells(ColName).Value.ToString
                If Val1.ToUpper = Val2.ToUpper Then
                    Return True
                End If
            Next
        Next
        Return False
    End Function
#End Region
End Module
End Namespace
