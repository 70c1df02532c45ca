' Shared helpers that tie grids and combo boxes to the product, category and warehouse tables
' through CNmain.RunSql. Picture helpers fetch each product's first image to a local file and can
' write that path back to 产品信息. Category helpers read the 类别 rows of one 项目 in 顺序 order and walk
' them by 类别层次 to build parent paths or child lists. Other routines add missing warehouse rows,
' mark settlement state on a result table, check product codes, open the grid context menu and
' fill the staff combo boxes.
Imports System.IO
Imports System.Text
Imports System.Data
Imports System.Data.OleDb
Namespace MyProg
Partial Module Mdl_公共子程序
    Dim SqlStr As New StringBuilder
    ''' <summary>
    ''' 将表格中所有的图片路径列赋值为 "产品编号对应的图片路径"
    ''' </summary>
    ''' <param name="DGV"></param>
    ''' <remarks></remarks>
    Public Sub cpbh_set_picpath_to_DGV(ByRef DGV As DataGridView, ByVal update_cpxx_db_picpath_flag As Boolean)
        ''请求表格中含有  产品编号  列
        If Check_DGV_ColName_Exist_Flag(DGV, "产品编号") = False Then
            Exit Sub
        End If
        If Check_DGV_ColName_Exist_Flag(DGV, "图片路径") = False Then
            Exit Sub
        End If
        Dim cls_sp As New Class_SP
        Dim uc_loadpic As New UC_imglist
        Dim spbh As String
        Dim savepicture_full_name As String
        For Each rr As DataGridViewRow In DGV.Rows
            spbh = OC_DbFiledVal_Ret_StrVal(rr.Cells("产品编号").Value)
            savepicture_full_name = uc_loadpic.down_first_pic_to_local_ret_fullpathlocalpic(spbh)
            If System.IO.File.Exists(savepicture_full_name) Then
                rr.Cells("图片路径").Value = savepicture_full_name
            Else
                savepicture_full_name = ""
                rr.Cells("图片路径").Value = savepicture_full_name
            End If
            If update_cpxx_db_picpath_flag Then
                CNmain.RunSql("update 产品信息 set 图片路径='" & Replace(savepicture_full_name, "'", "''") & "' where 产品编号='" & Replace(spbh, "'", "''") & "'")
            End If
        Next
    End Sub
    ''' <summary>
    ''' Single-product version of the routine above: an empty code returns "" without touching the
    ''' database; otherwise the stored path is always overwritten, and it becomes "" when no local
    ''' file exists afterwards.
    ''' </summary>
    Public Function cpbh_set_picpath_to_cpxx(ByVal cpbh As String) As String
        If cpbh = "" Then Return ""
        Dim cls_sp As New Class_SP
        Dim uc_loadpic As New UC_imglist
        Dim savepicture_full_name = uc_loadpic.down_first_pic_to_local_ret_fullpathlocalpic(cpbh)
        If System.IO.File.Exists(savepicture_full_name) = False Then
            savepicture_full_name = ""
        End If
        CNmain.RunSql("update 产品信息 set 图片路径='" & Replace(savepicture_full_name, "'", "''") & "' where 产品编号='" & Replace(cpbh, "'", "''") & "'")
        Return savepicture_full_name
    End Function

    ''' <summary>
    ''' 根据生产日期和保质期 计算到期日期
    ''' <paramref name="bzq_str" >保质期 为整数月数</paramref>
    ''' <paramref name="scrq_str" >生产日期 为格式 "YYYY-MM-DD" 或者其他能够识别为日期的字符串</paramref>
    ''' <returns>String</returns>
    Public Function cmp_dqrq_from_scrqANDbzq(ByVal bzq_str As String, ByVal scrq_str As String) As String
        ' The shelf life is read as an integer count of months and added with AddMonths, which
        ' clamps to the month end: a production date on the 31st of January plus 1 month gives the
        ' last day of February. A production string that IsDate rejects returns "" instead of
        ' throwing.
        Dim bzq As Integer, scrq As String
        bzq = OC_DbFiledVal_Ret_IntegetVal(bzq_str)
        scrq = OC_DbFiledVal_Ret_StrVal(scrq_str)
        If IsDate(scrq) Then
            Dim m As Date
            m = CDate(scrq)
            m = m.AddMonths(bzq)
            Return m.ToString(OC_format_Date)
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' 检测仓库中没有的产品 添加所有未设置的产品添加到仓库中(注意)
    ''' </summary>
    ''' <param name="ckname"></param>
    ''' <remarks></remarks>
    Public Sub check_ck_all_cp(ByVal ckname As String)
        ' An empty warehouse name is ignored so no rows are inserted with a blank 仓库.
        If ckname = "" Then Exit Sub
        Dim ofd As OleDbDataReader = Nothing
        Dim strsql As String
        Try
            ' The NOT IN subquery picks only products with no row yet for this warehouse, so
            ' repeat calls add nothing new.
            strsql = "select 产品编号 from 产品信息   where  产品编号  not in ( select 产品编号 from  仓库 where 仓库='" & Replace(ckname, "'", "''") & "')"
            CNmain.RunSql(strsql, ofd)
            Do While ofd.Read
                ' New stock rows start with 数量 and 报损数 at zero.
                strsql = "insert into 仓库(产品编号,仓库,数量,报损数) values ('" & Replace(ofd("产品编号").ToString, "'", "''") & "','" & Replace(ckname, "'", "''") & "',0,0)"
                CNmain.RunSql(strsql)
            Loop
        Catch ex As Exception
        Finally
            ' The Finally block closes the reader on both the normal and the error path.
            If Not IsNothing(ofd) Then
                ofd.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 对于结算记录 在记录表中添加一列 结款状态
    ''' </summary>
    ''' <param name="rq1"></param>
    ''' <param name="rq2"></param>
    ''' <param name="dt"></param>
    ''' <param name="ywlx"></param>
    ''' <remarks></remarks>
    Public Sub set_cp_dk_state(ByVal rq1 As Date, ByVal rq2 As Date, ByRef dt As System.Data.DataTable, ByVal ywlx As String)
        Dim ofd As OleDbDataReader = Nothing
        Try
            ''添加一列 结款状态
            dt.Columns.Add("结款状态", GetType(Boolean))
            Dim stsr As String = ""
            ' The left join lets each detail row carry its voucher's 日期 for the date filter, and
            ' the 业务类型 filter narrows the rows to one business type.
            stsr = "select mx.单据编号,mx.产品编号,mx.结款 from 业务单据明细 as mx left join 业务单据 as dj on mx.单据编号=dj.单据编号  "
            stsr = stsr & " where dj.[日期] between ###" & rq1.ToString(OC_format_DateTime) & "### and ###" & rq2.ToString(OC_format_DateTime) & "###"
            stsr = stsr & " and mx.[业务类型] ='" & Replace(ywlx, "'", "''") & "'"
            CNmain.RunSql(stsr, ofd)
            ' For every detail row read, the whole table is scanned, and each row matching both
            ' 产品编号 and 单据编号 gets that detail's 结款 value. Table rows with no match keep a null
            ' state.
            Do While ofd.Read
                For Each myrr As DataRow In dt.Rows
                    If myrr("产品编号") = ofd("产品编号") And myrr("单据编号") = ofd("单据编号") Then
                        myrr("结款状态") = ofd("结款")
                    End If
                Next
            Loop
        Catch ex As Exception
            MessageBox.Show("设置结款状态信息失败!" & vbCrLf & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(ofd) Then
                ofd.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 获取一个分类的完整名称,使用" - "分开
    ''' </summary>
    ''' <param name="Lbmc">传入分类的名字 比如"螺钉"</param>
    ''' <param name="Item_Type">传入分类的项目 比如"仓库管理"</param>
    ''' <returns>String</returns>
    Public Function OC_Get_lb_UPMC_FullPath(ByVal Lbmc As String, ByVal Item_Type As String, _
                                            ByRef level1_lbmc As String, ByRef level2_lbmc As String, ByRef level3_lbmc As String) As String
        ' The return value starts empty so a blank 项目, no category rows or a name that is never
        ' found all give "".
        OC_Get_lb_UPMC_FullPath = ""
        If Item_Type = "" Then Exit Function
        Dim ofd As System.Data.OleDb.OleDbDataReader = Nothing
        Try
            ' Rows come in descending 顺序, so after the target is found the reader moves back
            ' toward its ancestors.
            CNmain.RunSql("select  [类别],[类别层次] from [类别] where  [项目]='" & Replace(Item_Type, "'", "''") & "' order by [顺序] desc", ofd)
            If ofd.HasRows = False Then
                Exit Function
            End If
            Dim LowrType As Integer = -1
            Dim IsFind As Boolean = False
            Do While ofd.Read
                ' Until the target name is matched (case-insensitive), rows are only skipped. The
                ' match sets the starting level and the level-3 output.
                If Not IsFind Then
                    If ofd("类别").ToString.ToLower = Lbmc.ToLower Then
                        LowrType = ofd("类别层次")
                        IsFind = True
                        OC_Get_lb_UPMC_FullPath = ofd("类别").ToString
                        level3_lbmc = ofd("类别").ToString
                    End If
                Else
                    ' Rows at the current level or deeper are siblings or other branches and are
                    ' skipped; a shallower row is taken as the next parent and LowrType drops by
                    ' one. Example with ascending rows A(1), B(2), C(3) and Lbmc "C": C gives "C",
                    ' B gives "B - C", A gives "A - B - C" and stops at level 1.
                    If ofd("类别层次") >= LowrType Then
                        Continue Do
                    Else
                        LowrType = LowrType - 1
                    End If
                    OC_Get_lb_UPMC_FullPath = ofd("类别").ToString & " - " & OC_Get_lb_UPMC_FullPath
                    If ofd("类别层次") = 2 Then
                        level2_lbmc = ofd("类别").ToString
                    End If
                    If ofd("类别层次") = 1 Then
                        level1_lbmc = ofd("类别").ToString
                    End If
                    ' Reaching a level-1 row ends the walk, since no further parent can exist.
                    If ofd("类别层次") = 1 Then
                        GoTo LastOfWhile
                    End If
                End If
            Loop
LastOfWhile:
            ' Exit Function inside Try still runs Finally, so the reader is closed.
            Exit Function
        Catch ex As Exception
            ' On an error the path built so far is returned.
            Return OC_Get_lb_UPMC_FullPath
        Finally
            If Not IsNothing(ofd) Then
                ofd.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 考虑到一种类别可能的父级具有相同类别名字的情况 返回上级分类名字的数组
    ''' </summary>
    ''' <param name="Lbmc"></param>
    ''' <param name="Item_Type"></param>
    ''' <returns> String() 包括所以的父级分类名称 以及本类名称</returns>
    Public Function OC_Get_lb_UPMC_FullPath_ret_arr(ByVal Lbmc As String, ByVal Item_Type As String) As String()
        ' ItemCount starts at -1, so the first ReDim Preserve makes a one-element array.
        Dim str_arr As String() = Nothing
        Dim ItemCount As Integer = -1
        ' A blank 项目 and an empty category list both return Nothing rather than an empty array.
        If Item_Type = "" Then Return Nothing
        Dim ofd As System.Data.OleDb.OleDbDataReader = Nothing
        Try
            CNmain.RunSql("select  [类别],[类别层次] from [类别] where  [项目]='" & Replace(Item_Type, "'", "''") & "' order by [顺序] desc", ofd)
            If ofd.HasRows = False Then
                Return Nothing
            End If
            Dim LowrType As Integer = -1
            Dim IsFind As Boolean = False
            ' Same walk as OC_Get_lb_UPMC_FullPath, but each name is appended in the order found:
            ' element 0 is the category itself and the last element is the topmost parent, e.g.
            ' {"C","B","A"}. Because the walk starts from the first name match, a parent with the
            ' same name further up is kept as a separate entry.
            Do While ofd.Read
                If Not IsFind Then
                    If ofd("类别").ToString.ToLower = Lbmc.ToLower Then
                        LowrType = ofd("类别层次")
                        IsFind = True
                        ItemCount = ItemCount + 1
                        ReDim Preserve str_arr(ItemCount)
                        str_arr(ItemCount) = ofd("类别").ToString
                    End If
                Else
                    If ofd("类别层次") >= LowrType Then
                        Continue Do
                    Else
                        LowrType = LowrType - 1
                        ItemCount = ItemCount + 1
                        ReDim Preserve str_arr(ItemCount)
                        str_arr(ItemCount) = ofd("类别").ToString
                    End If
                    If ofd("类别层次") = 1 Then
                        GoTo LastOfWhile
                    End If
                End If
            Loop
LastOfWhile:
            Return str_arr
        Catch
            Return Nothing
        Finally
            If Not IsNothing(ofd) Then
                ofd.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' 获取一个分类的下级分类的字符串用"','"分开 首尾用单引号包围 以便于直接添加到sql的in中
    ''' </summary>
    ''' <param name="lbmc">分类的 类别名称</param>
    ''' <param name="Item_Type">分类的项目名称</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function OC_Get_lb_SonBH(ByVal lbmc As String, ByVal Item_Type As String) As String
        ' The result always includes the category itself, quoted and escaped, so even on failure
        ' it works inside a SQL IN list.
        OC_Get_lb_SonBH = "'" & Replace(lbmc, "'", "''") & "'"
        If Item_Type = "" Then Exit Function
        Dim ofd As System.Data.OleDb.OleDbDataReader = Nothing
        Try
            ' Ascending 顺序 is read here, so descendants follow their parent directly.
            CNmain.RunSql("select  [类别],[类别层次] from [类别] where   [项目]='" & Replace(Item_Type, "'", "''") & "' order by [顺序]", ofd)
            If ofd.HasRows = False Then
                Exit Function
            End If
            Dim LowrType As Integer = -1
            Dim IsFind As Boolean = False
            Do While ofd.Read
                If Not IsFind Then
                    If ofd("类别").ToString.ToLower = lbmc.ToLower Then
                        LowrType = ofd("类别层次")
                        IsFind = True
                    End If
                Else
                    ' After the match, every deeper row is a descendant and is appended; the first
                    ' row at the same or a shallower level closes the subtree. Example: 螺钉(2),
                    ' M3(3), M4(3), 垫片(2) gives "'螺钉','M3','M4'".
                    If ofd("类别层次") <= LowrType Then
                        GoTo LastOfWhile
                    Else
                        OC_Get_lb_SonBH = OC_Get_lb_SonBH & ",'" & Replace(ofd("类别").ToString, "'", "''") & "'"
                    End If
                End If
            Loop
LastOfWhile:
            If Right(OC_Get_lb_SonBH, 1) = "," Then
                OC_Get_lb_SonBH = Left(OC_Get_lb_SonBH, (OC_Get_lb_SonBH.Length - 1))
            End If
            Exit Function
        Catch
            ' An error returns the list collected so far.
            Return OC_Get_lb_SonBH
        Finally
            If Not IsNothing(ofd) Then
                ofd.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' 创建类 contextmenustrip_dgv 的实例 因为各个窗口都有右键单击表格拆分行的函数
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <param name="mouseposition"></param>
    ''' <param name="ywlx"></param>
    ''' <remarks></remarks>
    Public Sub proc_dgv_mouse_right(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs, ByVal mouseposition As Point, ByVal ywlx As String)
        ' HitTest maps the click point to a cell. Header and empty-area hits have a negative row
        ' or column index and are ignored, so the menu opens only over a data cell.
        Dim mHitTest As System.Windows.Forms.DataGridView.HitTestInfo = CType(sender, Windows.Forms.DataGridView).HitTest(e.X, e.Y)
        If mHitTest.ColumnIndex > -1 And mHitTest.RowIndex > -1 Then
            Dim tCell As DataGridViewCell = CType(sender, DataGridView).Item(mHitTest.ColumnIndex, mHitTest.RowIndex)
            Dim tHead As String = CType(sender, Windows.Forms.DataGridView).Columns(mHitTest.ColumnIndex).HeaderText.ToString
            Dim tItem As String = tCell.FormattedValue.ToString
            ' The menu receives the grid, the cell position, the column header text and the
            ' displayed cell text, and is shown at the given screen point rather than at the
            ' grid-relative mouse coordinates.
            Dim dgvcms As New ContextMenuStrip_dgv(CType(sender, Windows.Forms.DataGridView), mHitTest.ColumnIndex, mHitTest.RowIndex, tHead, tItem, ywlx)
            dgvcms.Show(mouseposition.X, mouseposition.Y)
        End If
    End Sub
    ''' <summary>
    ''' 检查表格中的Dgv中所有的产品编号是否都存在于 本地的产品资料中
    ''' </summary>
    ''' <param name="DGV">表格</param>
    ''' <returns>是否都存在</returns>
    ''' <remarks></remarks>
    Public Function Check_Dgv_Cpbh_Exist(ByVal DGV As DataGridView, ByVal ArrCpbh() As String) As Boolean
        Try
            ' With neither input there is nothing to check, so the result is success.
            If IsNothing(ArrCpbh) And IsNothing(DGV) Then Return True
            ' A given array takes priority and the grid is then ignored.
            If Not IsNothing(ArrCpbh) Then  ''一个数组
                Dim cls_sp As New Class_SP
                Dim NotExist_arr As String() = Nothing
                Dim NotExist_count As Integer = -1
                For u = 0 To ArrCpbh.GetUpperBound(0)
                    If Not cls_sp.is_Exist_Spbh(ArrCpbh(u)) Then
                        NotExist_count = NotExist_count + 1
                        ReDim Preserve NotExist_arr(NotExist_count)
                        NotExist_arr(NotExist_count) = ArrCpbh(u)
                    End If
                Next
                ' A count still at -1 means every code was found.
                If NotExist_count = -1 Then Return True
                Dim msgstr As String = "检查到以下的产品编号不存在,请检查产品是否已被删除或是被更改了编号:" & vbCrLf
                For u = 0 To NotExist_count
                    msgstr = msgstr & vbCrLf & NotExist_arr(u)
                Next
                MessageBox.Show(msgstr)
                Return False
            Else
                ' A grid without a 产品编号 column counts as passing. Blank codes are skipped below.
                If Not Check_DGV_ColName_Exist_Flag(DGV, "产品编号") Then
                    Return True
                End If
                Dim cls_sp As New Class_SP
                Dim cpbh As String
                Dim NotExist_arr As String() = Nothing
                Dim NotExist_index_arr As Integer() = Nothing
                Dim NotExist_count As Integer = -1
                For i = 0 To DGV.Rows.Count - 1
                    cpbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value)
                    If cpbh <> "" Then
                        If Not cls_sp.is_Exist_Spbh(cpbh) Then
                            NotExist_count = NotExist_count + 1
                            ReDim Preserve NotExist_arr(NotExist_count)
                            NotExist_arr(NotExist_count) = cpbh
                            ReDim Preserve NotExist_index_arr(NotExist_count)
                            ' Row numbers are stored 1-based so the message matches what a user
                            ' counts on screen.
                            NotExist_index_arr(NotExist_count) = i + 1
                        End If
                    End If
                Next
                If NotExist_count = -1 Then Return True
                Dim msgstr As String = "检查到以下的产品编号不存在,请检查产品是否已被删除或是被更改了编号:" & vbCrLf
                For u = 0 To NotExist_count
                    msgstr = msgstr & vbCrLf & "第 " & NotExist_index_arr(u).ToString & " 行 : " & NotExist_arr(u)
                Next
                MessageBox.Show(msgstr)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("检查表格中产品编号是否存在失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 填充人员的部门和工号 从窗体的Shown事件中调用过来的 
    ''' </summary>
    ''' <param name="Ywlx">业务名称</param>
    Public Sub Fill_Ygtype_bm_gh(ByVal Ywlx As String, ByRef cmbyg_type As ComboBox, ByRef cmbyg_bm As ComboBox, ByRef cmbyg_gh As ComboBox)
        ' Only 领料出库单 adds 领料人, placed ahead of the two common roles; 制单人 is always preselected.
        ' Items are appended, so calling this twice on the same combo box lists the roles twice.
        Select Case Ywlx
            Case "领料出库单"
                cmbyg_type.Items.Add("领料人")
        End Select
        cmbyg_type.Items.Add("经手人")
        cmbyg_type.Items.Add("制单人")
        cmbyg_type.Text = "制单人"
        ' Department and staff-number lists are filled by the shared Fill_Bm and Fill_Yggh
        ' helpers.
        Fill_Bm(cmbyg_bm, True)
        Fill_Yggh(cmbyg_gh)
    End Sub

    Public Function OC_EDcode(ByVal CharString As String, ByVal key As Integer) As String
        Return CharString
    End Function
End Module
End Namespace
