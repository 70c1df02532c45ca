Imports lanrinia.MyYgxx

''' <summary>
''' 员工信息: adds (Load_ygxx("")) or changes one operator: 工号, name, department, user group,
''' password, and the warehouses, supplier categories and customer regions the operator may use
''' ("所有" = every one). Closes with OK once saved.
''' </summary>
Public Class frmygxx
    ''' <summary>
    ''' Empty means a new operator. Otherwise it holds the 工号 being edited, which locates the record
    ''' even if the user types a new 工号.
    ''' </summary>
    Private Old_Gh As String = ""

    Public Sub Load_ygxx(ByVal gh As String)
        Old_Gh = gh
        Fill_Bm(CmbXL, False)
        CmbXL.Text = ""
        Fill_UserGroup(cmbusergroup)
        Fill_Scope(ChkLstCk, SysVal_Ck_Info)
        Fill_Scope(ChkLstGys, SysVal_Gyslb_name)
        ' This combo is never shown: it only collects the region list, whose items become the
        ' choices for the customer scope.
        Dim cmbdq As New ComboBox
        Fill_PQ_DQ(cmbdq, False)
        Fill_Scope(ChkLstKh, (From o As Object In cmbdq.Items Select s = o.ToString).ToArray)
        DTPrzrq.Value = Today
        ' A new operator starts with "所有" ticked in all three scopes.
        If gh = "" Then
            Me.Text = "增加员工"
            ChkLstCk.SetItemChecked(0, True)
            ChkLstGys.SetItemChecked(0, True)
            ChkLstKh.SetItemChecked(0, True)
            Exit Sub
        End If
        Me.Text = "更改员工信息"
        Try
            Dim dt = Mdl_相关函数_员工.Yg_Query("select * from 员工信息 where 工号=?", gh)
            ' When no row is found, the fields keep their defaults, but Old_Gh stays set, so
            ' saving would run an update.
            If dt.Rows.Count = 0 Then
                MessageBox.Show("工号:" & gh & " 不存在（可能已被其它用户删除）！")
                Exit Sub
            End If
            Dim r = dt.Rows(0)
            Txtgh.Text = gh
            Txtxm.Text = OC_DbFiledVal_Ret_StrVal(r("姓名"))
            CmbXL.Text = OC_DbFiledVal_Ret_StrVal(r("学历"))
            cmbusergroup.Text = OC_DbFiledVal_Ret_StrVal(r("用户组"))
            TxtPass.Text = OC_DbFiledVal_Ret_StrVal(r("密码"))
            TxtPass2.Text = TxtPass.Text
            Txtlxdh.Text = OC_DbFiledVal_Ret_StrVal(r("联系电话"))
            ' A date is set only when the stored value is a valid date; otherwise today stays.
            If IsDate(r("入职日期")) Then DTPrzrq.Value = CDate(r("入职日期"))
            ' Any nonzero 有效 counts as active.
            Chkyx.Checked = OC_DbFiledVal_Ret_DecimalVal(r("有效")) <> 0
            Txtjj.Text = OC_DbFiledVal_Ret_StrVal(r("简介"))
            Check_Scope(ChkLstCk, "select 仓库 from 员工仓库 where 工号=?", gh)
            Check_Scope(ChkLstGys, "select 类别 from 员工供应商 where 工号=?", gh)
            Check_Scope(ChkLstKh, "select 地区 from 员工客户 where 工号=?", gh)
        Catch ex As Exception
            MessageBox.Show("读取员工信息出错！" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub Fill_Scope(ByVal lst As CheckedListBox, ByVal vals() As String)
        lst.Items.Clear()
        ' "所有" is always item 0; Scope_Vals and the defaults for a new operator rely on that
        ' index.
        lst.Items.Add("所有")
        If vals Is Nothing Then Exit Sub
        For Each v In vals
            ' Blank values and duplicates are skipped.
            If v <> "" AndAlso Not lst.Items.Contains(v) Then lst.Items.Add(v)
        Next
    End Sub

    Private Sub Check_Scope(ByVal lst As CheckedListBox, ByVal sql As String, ByVal gh As String)
        For Each r As DataRow In Mdl_相关函数_员工.Yg_Query(sql, gh).Rows
            Dim v = OC_DbFiledVal_Ret_StrVal(r(0))
            ' A stored value missing from the current list is added, so the operator's existing
            ' rights still appear ticked.
            If Not lst.Items.Contains(v) Then lst.Items.Add(v)
            lst.SetItemChecked(lst.Items.IndexOf(v), True)
        Next
    End Sub

    Private Function Scope_Vals(ByVal lst As CheckedListBox) As String()
        ' A ticked "所有" overrides every other tick: 所有 plus two warehouses saves only "所有". With
        ' nothing ticked, an empty array is returned and Save_Scope leaves the table without rows
        ' for this operator.
        If lst.GetItemChecked(0) Then Return New String() {"所有"}
        Return (From o As Object In lst.CheckedItems Select s = o.ToString).ToArray
    End Function

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Dim gh = Txtgh.Text.Trim
        If gh = "" OrElse Txtxm.Text.Trim = "" Then
            MessageBox.Show("请先录入工号和姓名！")
            Exit Sub
        End If
        If TxtPass.Text <> TxtPass2.Text Then
            MessageBox.Show("两次录入的密码不一致，请重新录入！")
            Exit Sub
        End If
        ' Existence is checked only when the 工号 differs from the original ignoring case, so
        ' changing "a01" to "A01" skips the check.
        If gh.ToUpper <> Old_Gh.ToUpper AndAlso Mdl_相关函数_员工.Check_Gh_Exist(gh) Then
            MessageBox.Show("工号:" & gh & " 已存在，请换一个工号！")
            Exit Sub
        End If
        Try
            If Old_Gh = "" Then
                Mdl_相关函数_员工.Yg_Exec("insert into 员工信息 (工号,姓名,学历,用户组,密码,联系电话,入职日期,有效,简介) values (?,?,?,?,?,?,?,?,?)",
                    gh, Txtxm.Text.Trim, CmbXL.Text, cmbusergroup.Text, TxtPass.Text, Txtlxdh.Text, DTPrzrq.Value.Date, Chkyx.Checked, Txtjj.Text)
            Else
                ' The WHERE clause uses Old_Gh, so this statement can also change the operator's
                ' 工号.
                Mdl_相关函数_员工.Yg_Exec("update 员工信息 set 工号=?,姓名=?,学历=?,用户组=?,密码=?,联系电话=?,入职日期=?,有效=?,简介=? where 工号=?",
                    gh, Txtxm.Text.Trim, CmbXL.Text, cmbusergroup.Text, TxtPass.Text, Txtlxdh.Text, DTPrzrq.Value.Date, Chkyx.Checked, Txtjj.Text, Old_Gh)
            End If
            ' The scope tables are rewritten after the main row. These statements run one by one,
            ' not in a transaction.
            Save_Scope("员工仓库", "仓库", "", Scope_Vals(ChkLstCk), gh)
            Save_Scope("员工供应商", "类别", "", Scope_Vals(ChkLstGys), gh)
            Save_Scope("员工客户", "地区", ",国别,省份", Scope_Vals(ChkLstKh), gh)
            ' A department typed in that is not in the 部门 list yet is added to 类别 with order
            ' 10000.
            If CmbXL.Text <> "" AndAlso Not Check_arr_samp_strval(Read_info_RetTOarr("部门"), CmbXL.Text) Then
                Mdl_相关函数_员工.Yg_Exec("insert into 类别 (顺序,类别,类别层次,项目) values (10000,?,1,'部门')", CmbXL.Text)
            End If
            Sysrec_Add(Now, OC_Curr_Gh, IIf(Old_Gh = "", "增加员工:", "更改员工:").ToString & gh)
            ' Setting the result closes the dialog with OK only after every statement has
            ' succeeded.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show("保存员工信息失败！" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>Replaces the operator's rows of one scope table; 员工客户 also gets 国别 and 省份 '所有'.</summary>
    Private Sub Save_Scope(ByVal Tab As String, ByVal Col As String, ByVal Extra As String, ByVal vals() As String, ByVal gh As String)
        ' Rows under both the new and the old 工号 are removed, so after a rename no rows stay under
        ' the old number.
        Mdl_相关函数_员工.Yg_Exec("delete from " & Tab & " where 工号=? or 工号=?", gh, Old_Gh)
        ' For example, with Extra ",国别,省份" and vals {"华东"}, the command becomes insert into 员工客户
        ' (工号,地区,国别,省份) values (?,?,'所有','所有').
        Dim ExtraVals = If(Extra = "", "", ",'所有','所有'")
        For Each v In vals
            Mdl_相关函数_员工.Yg_Exec("insert into " & Tab & " (工号," & Col & Extra & ") values (?,?" & ExtraVals & ")", gh, v)
        Next
    End Sub
End Class
