' Implements an employee lookup and maintenance dialog over the [员工信息] table, in one of three
' modes chosen by the constructor string: "单选" (pick one), "多选" (pick several) or maintenance (any
' other value). Disp_yg_list rebuilds the grid from the filter controls and is called after every
' action that can change the table. The picking modes hand results back through the public
' Select_* fields and close the dialog with DialogResult OK. On close, the shared current-user
' values are reloaded, because maintenance may have changed or removed the logged-in employee.
Imports System.Data.OleDb
Imports System.Text
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg

Public Class FrmYgxx_Find
    ''' <summary>
    ''' Shared by Disp_yg_list, which binds the grid through it, and by the sort and delete
    ''' handlers, which renumber rows through it.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV '自定义的DGV类

    Private SqlStr As New StringBuilder
    Private Dt As New DataTable

    Public Select_gh As String = ""
    Public Select_xm As String = ""
    Public Select_mutl_gh As String() = Nothing
    Public Select_mutl_Xm As String() = Nothing
    Public Select_mutl_Bm As String() = Nothing

    ''' <summary>
    ''' An empty bm leaves CmbXL untouched so Fill_Bm decides its text. Later code reads button
    ''' visibility to tell which mode is active, so the visibility settings here also serve as the
    ''' mode flag.
    ''' </summary>
    Public Sub New(ByVal _Work_State_str As String, Optional ByVal bm As String = "")
        InitializeComponent()

        If bm <> "" Then
            CmbXL.Text = bm
        End If

        Select Case _Work_State_str '设置查询窗体工作状态:单选、多选、系统维护（缺省）
            Case "单选"
                BtnSelect_Mult.Visible = False '多选按钮
                BtnSelect_Sp.Visible = True '单选按钮
                Btnadd.Visible = False
                Btnchg.Visible = False
                Btndel.Visible = False

                DGV.MultiSelect = False '为准备单选

                btnbm.Visible = False
                btnusergroup.Visible = False

                btnin.Visible = False

            Case "多选"
                BtnSelect_Mult.Visible = True '多选按钮
                BtnSelect_Sp.Visible = False '单选按钮
                Btnadd.Visible = False
                Btnchg.Visible = False
                Btndel.Visible = False

                DGV.MultiSelect = True '为准备多选

                btnbm.Visible = False
                btnusergroup.Visible = False

                btnin.Visible = False
            Case Else

                '取得窗体操作的权限
                If OC_Check_Ygqx("系统设置", True, "") = False Then
                    Me.Close()
                    Exit Sub
                End If


                BtnSelect_Sp.Visible = False
                BtnSelect_Mult.Visible = False
        End Select
    End Sub

    Private Sub FrmYgxx_find_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Fill_Bm(CmbXL, True)
        Fill_UserGroup(cmbusergroup)
        ' The blank entry filters for an empty [用户组], because Disp_yg_list adds a filter for any
        ' text other than "所有".
        cmbusergroup.Items.Add("")
        cmbusergroup.Items.Add("所有")
        cmbusergroup.Text = "所有"

        Disp_yg_list()

    End Sub

    Private Sub FrmYgxx_Find_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Reloads shared lookups and permission flags in this order. The existence check runs
        ' first, so the flags below are read only for a 工号 still present in the table.
        SysVal_read("员工")
        SysVal_read("员工姓名")
        SysVal_read("部门")

        Check_Curr_Gh_Exist()

        OC_Curr_Gh_Qx = OC_Read_Ygqx("")
        OC_Curr_Gh_Khqx_ALL_Flag = KHQX_ALL_FLAG_get_From_gh(OC_Curr_Gh)
        OC_Curr_Gh_Ckqx_ALL_Flag = CKQX_ALL_FLAG_get_From_gh(OC_Curr_Gh)
        OC_Curr_Gh_Gysqx_ALL_Flag = GysQX_ALL_FLAG_get_From_gh(OC_Curr_Gh)


    End Sub

    ''' <summary>
    ''' 刷新员工列表
    ''' </summary>
    ''' <remarks></remarks>
    Sub Disp_yg_list()
        Dim MyDataReader As OleDbDataReader = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor

            SqlStr = New StringBuilder

            ' [学历] is aliased as 部门, and Ret_Mult reads it under that name, so the alias must
            ' stay.
            SqlStr.Append("select 工号,姓名,用户组, 有效 as 有效10 ,学历 as 部门, 联系电话,入职日期, [简介] from [员工信息] ")
            If Txtgh.Text <> "" Then
                ' Single quotes in user input are doubled so they stay inside the SQL string
                ' literal.
                SqlStr.Append(" where [工号] like '%").Append(Replace(Txtgh.Text, "'", "''")).Append("%'") '这里的单引号和%要仔细考虑！
            Else
                ' A match-all WHERE clause is always present, so each optional filter below can
                ' start with " and".
                SqlStr.Append(" where [工号] like '%'")
            End If

            If Txtxm.Text <> "" Then
                SqlStr.Append(" and [姓名] like '%").Append(Replace(Txtxm.Text, "'", "''")).Append("%'") '这里的单引号和%要仔细考虑！
            End If

            If CmbXL.Text <> "" And CmbXL.Text <> "所有" Then
                SqlStr.Append(" and [学历] = '").Append(Replace(CmbXL.Text, "'", "''")).Append("'") '这里的单引号和%要仔细考虑！
            End If

            If cmbusergroup.Text <> "所有" Then
                SqlStr.Append(" and [用户组] = '").Append(Replace(cmbusergroup.Text, "'", "''")).Append("'") '这里的单引号和%要仔细考虑！
            End If

            SqlStr.Append("order by  [工号]")

            CNmain.RunSql(SqlStr.ToString, MyDataReader)

            ' The table is recreated, not cleared, because Load would otherwise merge the new rows
            ' into the old columns.
            Dt = New DataTable
            Dt.Load(MyDataReader)

            ' A Boolean 有效 column is inserted at ordinal 3 to take the place of the numeric 有效10.
            ' Zero becomes False and any other value becomes True; for example, -1 gives True.
            Dt.Columns.Add("有效", GetType(Boolean)).SetOrdinal(3)
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("有效") = IIf(OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i)("有效10")) = 0, False, True)
            Next
            Dt.Columns.Remove("有效10")


            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = ""
            CLass_Dgv.T_Sumcol_hjcols = New String() {}

            CLass_Dgv.T_RowHeadersVisible = False

            ' The same key, without the ".员工信息" suffix that Get_Tab_Dgv_Name adds for printing.
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name

            CLass_Dgv.OC_Dt_To_Dgv()

        Catch ex As Exception
            MsgBox("查询失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        Finally
            ' Runs on both success and failure, so the reader is closed and the cursor restored
            ' even after the error message.
            If Not IsNothing(MyDataReader) Then
                MyDataReader.Close()
            End If
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click


        Disp_yg_list()

    End Sub

    Private Sub Btnadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnadd.Click

        ' As named, bm carries the user group and usp carries CmbXL. Both carry the last saved
        ' values into the next blank form, which speeds up entering several employees in a row.
        Dim bm As String = ""
        Dim usp As String = ""

        Do
            Dim frm = New frmygxx

            frm.Load_ygxx("")

            frm.cmbusergroup.Text = bm
            frm.CmbXL.Text = usp

            Dim ret = frm.ShowDialog()
            ' Any result other than OK (for example Cancel) ends the loop; the list is refreshed
            ' once afterwards, not after each save.
            If ret <> Windows.Forms.DialogResult.OK Then
                frm.Dispose()
                Exit Do
            Else
                bm = frm.cmbusergroup.Text
                usp = frm.CmbXL.Text
            End If

            frm.Dispose()
        Loop


        Disp_yg_list()

    End Sub

    Private Sub Btnchg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnchg.Click

        Chg_ygxx()

    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.OC_Dgv_XH_rewrite()
    End Sub

    Private Sub DGV_DoubleClick(sender As Object, e As EventArgs) Handles DGV.DoubleClick
        '如果是选择员工，则双击返回单个员工
        If BtnSelect_Sp.Visible = True Then
            Ret_sp()
        End If

        '如果是系统性维护则为：修改员工信息
        If BtnSelect_Sp.Visible = False AndAlso BtnSelect_Mult.Visible = False Then
            Chg_ygxx()
        End If
    End Sub


    Private Sub Ret_sp()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先选择表格中的员工！", MsgBoxStyle.Information)
            Exit Sub

        Else
            Select_gh = DGV.Rows(DGV.CurrentRow.Index).Cells("工号").Value.ToString
            Select_xm = DGV.Rows(DGV.CurrentRow.Index).Cells("姓名").Value.ToString

            ' Setting DialogResult on a modal form closes it and returns OK to the caller.
            DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub Chg_ygxx()

        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选取一个员工！")
            Exit Sub
        Else

            Dim ygh As String = ""
            ygh = DGV.CurrentRow.Cells("工号").Value.ToString

            Dim frm = New frmygxx
            frm.Load_ygxx(ygh)
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Disp_yg_list()
            End If
            frm.Dispose()
        End If

    End Sub

    Private Sub Btndel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btndel.Click

        If MsgBox("您确认要删除这些选中的员工吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        '至少要保留一个管理员用户组员工
        Dim glyFlag As Boolean = False
        ' Only rows that are not selected are checked. Deletion is allowed only if at least one
        ' remaining row is in the 管理员 group. For example, if one admin is left unselected,
        ' deletion can go ahead, even when other admins are selected.
        For Each row As DataGridViewRow In DGV.Rows
            If row.Selected = False Then
                If row.Cells("用户组").Value.ToString = "管理员" Then
                    glyFlag = True '未选中的行里已有的记录有 管理员用户组
                    Exit For
                End If
            End If
        Next


        If glyFlag = False Then
            MessageBox.Show("不可以删除所有【管理员】用户组的员工,必须至少有一个管理员！")
            Exit Sub
        End If

        ' Going from the last row back to the first means RemoveAt never shifts rows that have not
        ' been checked yet.
        For i As Integer = DGV.Rows.Count - 1 To 0 Step -1
            If DGV.Rows(i).Selected = True Then
                CNmain.RunSql("delete * from [员工信息] where [工号]='" & Replace(DGV.Rows(i).Cells("工号").Value.ToString, "'", "''") & "'")
                DGV.Rows.RemoveAt(i)
            End If
        Next
        ' Renumbers the remaining rows after removals.
        CLass_Dgv.OC_Dgv_XH_rewrite()

        MsgBox("删除操作完成！", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' 在员工表中检查当前登录的员工工号是否存在，否则程序终止
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Check_Curr_Gh_Exist()
        Dim MyDataReader As OleDbDataReader = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor

            SqlStr = New StringBuilder

            SqlStr.Append("select 工号,用户组 from [员工信息] ")
            ' LIKE without wildcards acts as an equality match on 工号, except for any wildcard
            ' characters in OC_Curr_Gh.
            SqlStr.Append(" where [工号] like '").Append(Replace(OC_Curr_Gh, "'", "''")).Append("'") '这里的单引号和%要仔细考虑！


            CNmain.RunSql(SqlStr.ToString, MyDataReader)

            If MyDataReader.HasRows = False Then
                MsgBox("当前登录的工号不存在，软件将被终止，请重新打开软件!")
                End
            End If

            MyDataReader.Read()

            ' This value is replaced straight after by OC_Read_Ygqx in the FormClosed handler.
            OC_Curr_Gh_Qx = Get_QX_From_usergroupName(OC_DbFiledVal_Ret_StrVal(MyDataReader("用户组"))) '更新用户组权限

        Catch ex As Exception
            MsgBox("查询失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        Finally
            If Not IsNothing(MyDataReader) Then
                MyDataReader.Close()
            End If
            Me.Cursor = Cursors.Default
        End Try
    End Sub



    Private Sub btnusergroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnusergroup.Click

        Dim myfrm As New frmYgusergroup_Find
        myfrm.ShowDialog()
        myfrm.Dispose()

        Disp_yg_list()

    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.Close()

    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        ' The menu opens at the cursor position on screen.
        Dim frmDgvMenu As New frmDgvMenu(Me, DGV, "", Nothing, Nothing)

        frmDgvMenu.Left = MousePosition.X
        frmDgvMenu.Top = MousePosition.Y

        frmDgvMenu.ShowDialog()
        frmDgvMenu.Dispose()

    End Sub


    Private Sub btnbm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbm.Click
        Set_info("部门")
        ' Refills the combo because Set_info may have changed the 部门 entries.
        Fill_Bm(CmbXL, True)

    End Sub

    Private Sub BtnSelect_Sp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_Sp.Click
        Ret_sp()
    End Sub

    Private Sub btnin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnin.Click
        从文件导入员工(True)


        ' Repeats the FormClosed reload and the Load combo setup, so the lookups and the list
        ' reflect the imported employees.
        SysVal_read("员工")
        SysVal_read("员工姓名")
        SysVal_read("部门")

        Fill_UserGroup(cmbusergroup)
        cmbusergroup.Items.Add("")
        cmbusergroup.Items.Add("所有")
        cmbusergroup.Text = "所有"
        Disp_yg_list()


    End Sub


    Private Sub BtnSelect_Mult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_Mult.Click

        Ret_Mult()

    End Sub

    Private Sub Ret_Mult()

        ' Does not use CurrentRow as the result. It only blocks an empty grid; the selection is
        ' read from SelectedRows.
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先选择表格中的员工！", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim k As Integer = -1
        ' ReDim Preserve grows the three arrays by one each time, so they stay the same length.
        ' Because k starts from -1 on every call, a new pick replaces any earlier result.
        For Each rw As DataGridViewRow In DGV.SelectedRows

            k += 1
            ReDim Preserve Select_mutl_gh(k)
            Select_mutl_gh(k) = rw.Cells("工号").Value.ToString

            ReDim Preserve Select_mutl_Xm(k)
            Select_mutl_Xm(k) = rw.Cells("姓名").Value.ToString

            ReDim Preserve Select_mutl_Bm(k)
            Select_mutl_Bm(k) = rw.Cells("部门").Value.ToString

        Next

        ' CurrentRow can exist while no row is selected. In that case k is still -1 and the dialog
        ' stays open.
        If k = -1 Then
            MessageBox.Show("请先选择表格中的员工！")
            Exit Sub
        Else
            DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Function Get_Tab_Dgv_Name() As String
        Get_Tab_Dgv_Name = Me.Name & "." & DGV.Name & ".员工信息"
    End Function 'Get_Tab_Dgv_Name


    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim FRM As frmPrnDgv
        FRM = New frmPrnDgv(DGV, Get_Tab_Dgv_Name, "员工信息", "")

        ' If the print form is already disposed when its constructor returns, it is not shown.
        If (FRM Is Nothing) OrElse FRM.IsDisposed Then Exit Sub

        FRM.ShowDialog()
        FRM.Dispose()


    End Sub

    Private Sub btnhelp_Click(sender As Object, e As EventArgs) Handles btnhelp.Click
        Show_Help("员工信息权限")
    End Sub
End Class
