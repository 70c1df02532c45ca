Imports System.Data.OleDb
Imports System.Windows
Imports System.Windows.Forms
Imports lanrinia.MyProg
Partial Public Class Class_SP

    ''' <summary>
    ''' Imports products from an MDB or Excel source into 产品信息, then adds any new category names to
    ''' 类别. Returns the number of products added or changed. Returns -1 when reading fails, when the
    ''' user declines the confirmation, when the user answers No after a failed product, or when an
    ''' exception occurs.
    ''' </summary>
    Public Function 从文件导入商品(In_Type As String, In_Have_Dj_Flag As Boolean) As Integer
        Dim odrread As OleDbDataReader = Nothing
        Dim mdr As OleDbDataReader = Nothing
        Dim frmproc1 As frmproc_in = Nothing

        Dim Ljsc_n = 0
        Dim temp_str = "", i As Integer
        ' Resets the shared import array to one element before a reader fills it, so the count
        ' shown later covers only this import.
        ReDim Spxx_From_In_Struct(0)
        Dim temp_lbmc(0) As String
        ' Set by the reader. True means existing product codes are updated, and False means they
        ' are skipped. The Excel reader sets it from the overwrite checkbox.
        Dim Lbmc_Have_flag As Boolean = False
        Try
            Select Case In_Type.ToUpper
                Case "MDB"
                    '读mdb
                    If 导入mdb_读取商品信息与类别与单据(temp_lbmc, Lbmc_Have_flag, In_Have_Dj_Flag) = -1 Then
                        MessageBox.Show("没能读取到商品，导入失败！")
                        Return -1
                    End If

                Case Else
                    '从excel导入商品
                    If 导入excel_读取商品信息与类别(temp_lbmc, Lbmc_Have_flag) <= 0 Then
                        MessageBox.Show("没能读取到商品，导入失败！")
                        Return -1
                    End If
            End Select
            temp_str = ""
            ' After the Excel reader, the array's upper bound is the last filled index, so adding
            ' 1 gives the product count. For example, 3 rows read give an upper bound of 2 and a
            ' count of 3.
            temp_str = "共从导入文件中读取到:" & (Spxx_From_In_Struct.GetUpperBound(0) + 1).ToString & _
                        " 个商品资料，您确认要导入吗？" & vbCrLf & vbCrLf
            If Lbmc_Have_flag Then
                temp_str = temp_str + "注:如果导入的产品编号已存在将会被更新！"
            Else
                temp_str = temp_str + "注:如果导入的产品编号已存在将不会再导入也不会更新！"
            End If
            If MessageBox.Show(temp_str, "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Return -1
            End If

            ' The progress form's range is the product count. Get_End_Flag lets the user stop
            ' early, and DoEvents lets the form respond while the loop runs.
            frmproc1 = New frmproc_in(1, Spxx_From_In_Struct.GetUpperBound(0) + 1)
            frmproc1.Show()
            For i = 0 To Spxx_From_In_Struct.GetUpperBound(0)
                If frmproc1.Get_End_Flag Then Exit For
                frmproc1.Add_1()
                Application.DoEvents()
                ' SP_Chg reads the record to save from the class-level Spxx, so each row is copied
                ' there before the add or change call.
                Spxx = Spxx_From_In_Struct(i)
                ' An existing code is changed only when the overwrite flag is set; otherwise it is
                ' skipped and not counted. Ljsc_n counts only successful adds and changes.
                If is_Exist_Spbh(Spxx.Cpbh) Then
                    If Lbmc_Have_flag Then
                        ' Passing the row's own code as the source means SP_Chg does not treat it
                        ' as a rename. The 导入商品 type also skips Check_info and the related-table
                        ' saves.
                        If Not SP_Chg(Spxx.Cpbh, "导入商品") Then
                            If MessageBox.Show("产品:" & Spxx.Cpbh & " 导入失改，您要继续导入吗？", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                                frmproc1.Dispose()
                                Return -1
                            End If
                        Else
                            Ljsc_n += 1
                        End If
                    End If
                Else
                    If Not SP_Add("导入商品") Then
                        If MessageBox.Show("产品:" & Spxx.Cpbh & " 导入失改，您要继续导入吗？", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                            frmproc1.Dispose()
                            Return -1
                        End If
                    Else
                        Ljsc_n += 1
                    End If
                End If
            Next
            ' Reloads the category list so the comparison below uses the stored categories.
            ' Stopping early through the progress form still reaches this step.
            Call SysVal_read("产品类别") '读取商品类别表
            If Not temp_lbmc Is Nothing Then
                '将导入文件中的类别名称加入到类别表中
                For j = 0 To temp_lbmc.GetUpperBound(0)
                    Dim for_flag As Boolean = False
                    ' Every known category is scanned, and a match on any entry sets the flag.
                    ' Empty names are never inserted.
                    For k = 0 To Mdl_填充.SysVal_Splb_name.GetUpperBound(0)
                        If Mdl_填充.SysVal_Splb_name(k) = temp_lbmc(j) Then
                            for_flag = True
                        End If
                    Next
                    '如果没找到则将类别加入
                    If Not for_flag And temp_lbmc(j) <> "" Then
                        ' The + operations run before &, so the 顺序 value is 10000 plus the sum of
                        ' the current year, month, day, hour, minute and second, not a
                        ' concatenation of them. These inserts run outside any transaction.
                        CNmain.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (" & 10000 + Today.Year + Today.Month + Today.Day + Now.Hour + Now.Minute + Now.Second & _
                                      ",'" & Replace(temp_lbmc(j), "'", "''") & "',1,'产品类别')")
                    End If
                Next
            End If
            ' Reloads again so the in-memory list includes the categories just inserted.
            Call SysVal_read("产品类别") '读取商品类别表
            frmproc1.Dispose()
            MessageBox.Show("导入操作完成，共读取到" & (Spxx_From_In_Struct.GetUpperBound(0) + 1) & " 个商品，导入成功了 " & Ljsc_n.ToString & " 个商品!")
            Return Ljsc_n
        Catch ex As Exception
            MessageBox.Show("导入商品信息有误！" & vbCrLf & ex.Message)
            Return -1
        Finally
            If Not IsNothing(odrread) Then odrread.Close()
            If Not IsNothing(mdr) Then mdr.Close()
            If Not IsNothing(frmproc1) Then frmproc1.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Writes the product in Spxx over the row whose code is Sou_Cpbh, and may rename it to
    ''' Spxx.Cpbh. Chg_Type decides how much is done: 导入商品 updates only the product row, 表格式录入更改商品
    ''' runs without its own transaction, and any other type also saves the related lists.
    ''' </summary>
    Public Function SP_Chg(Sou_Cpbh As String, Chg_Type As String) As Boolean
        Dim Tbname As String = ""
        Dim odrread As OleDbDataReader = Nothing
        If Sou_Cpbh = "" Then Return False
        If Chg_Type <> "导入商品" Then
            If Not Check_info() Then
                Return False
            End If
        End If
        ' The comparison ignores case, so changing a1 to A1 is not treated as a rename and skips
        ' the duplicate check on the new code.
        If Sou_Cpbh.ToUpper <> Spxx.Cpbh.ToUpper Then
            If is_Exist_Spbh(Spxx.Cpbh) Then
                MsgBox("产品编号:" & Spxx.Cpbh & " 已存在，增加失败！", MsgBoxStyle.Information)
                Return False
            End If
        End If
        If Not is_Exist_Spbh(Sou_Cpbh) Then
            MsgBox(Sou_Cpbh & " 不存在（可能已被其它用户删除或修改，操作不成功！", MsgBoxStyle.Information)
            Return False
        End If
        ' A second unit needs a rate above zero. With no second unit, the rate is not checked.
        If Spxx.Dw2 <> "" And Spxx.Dw2_Hs <= 0 Then
            MsgBox("单位2:" & Spxx.Dw2 & " 的换算比率有误，增加失败！", MsgBoxStyle.Information)
            Return False
        End If
        ' Two auxiliary codes are rejected against each other only when both are non-empty and
        ' equal. Each auxiliary code must also differ from the product code.
        If Spxx.Fzbh1 <> "" And Spxx.Fzbh2 <> "" And Spxx.Fzbh1 = Spxx.Fzbh2 Then
            MessageBox.Show("辅助编号1、2不可以设置为相同的值！")
            Return False
        ElseIf Spxx.Fzbh1 = Spxx.Cpbh Then
            MessageBox.Show("辅助编号不可以与产品编号设置为相同的值！")
            Return False
        ElseIf Spxx.Fzbh2 = Spxx.Cpbh Then
            MessageBox.Show("辅助编号不可以与产品编号设置为相同的值！")
            Return False
        Else
            Try
                If Spxx.Fzbh1 <> "" Then
                    ' Looks for any other product, excluding the row being changed, whose code or
                    ' either auxiliary code equals Fzbh1. The first match is named in the message.
                    ' The same check is repeated below for Fzbh2.
                    SqlStr = "select 产品编号 from 产品信息 where 产品编号<>'" & Replace(Sou_Cpbh, "'", "''") & "' and (产品编号='" & Replace(Spxx.Fzbh1, "'", "''") & "' or  辅助编号1='" & Replace(Spxx.Fzbh1, "'", "''") & "' or 辅助编号2='" & Replace(Spxx.Fzbh1, "'", "''") & "')"
                    ' RunSql fills odrread, so a reader left from the previous query is closed
                    ' first.
                    If Not IsNothing(odrread) Then odrread.Close()
                    CNmain.RunSql(SqlStr, odrread)
                    If DirectCast(odrread, OleDb.OleDbDataReader).HasRows Then
                        DirectCast(odrread, OleDb.OleDbDataReader).Read()
                        MessageBox.Show("辅助编号1:【" & Spxx.Fzbh1 & "】 与产品编号:【" & DirectCast(odrread, OleDb.OleDbDataReader)("产品编号") & "】 相同，要求不可以设置为相同的值！")
                        Return False
                    End If
                End If
                If Spxx.Fzbh2 <> "" Then
                    SqlStr = "select 产品编号 from 产品信息 where 产品编号<>'" & Replace(Sou_Cpbh, "'", "''") & "' and (产品编号='" & Replace(Spxx.Fzbh2, "'", "''") & "' or  辅助编号1='" & Replace(Spxx.Fzbh2, "'", "''") & "' or 辅助编号2='" & Replace(Spxx.Fzbh2, "'", "''") & "')"
                    If Not IsNothing(odrread) Then odrread.Close()
                    CNmain.RunSql(SqlStr, odrread)
                    If DirectCast(odrread, OleDb.OleDbDataReader).HasRows Then
                        DirectCast(odrread, OleDb.OleDbDataReader).Read()
                        MessageBox.Show("辅助编号2:【" & Spxx.Fzbh2 & "】 与产品编号:【" & DirectCast(odrread, OleDb.OleDbDataReader)("产品编号") & "】相同，要求不可以设置为相同的值！")
                        Return False
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show("检查辅助编号是否有重复失败！" & vbCrLf & ex.Message)
                Return False
            Finally
                If Not IsNothing(odrread) Then odrread.Close()
            End Try
            ' No transaction is started in 表格式录入更改商品 mode, and each Commit and Rollback below is
            ' guarded by the same test.
            If Chg_Type <> "表格式录入更改商品" Then CNmain.BeginTransaction()
            Try
                ' The picture is kept under the old code when Chg_spbh renames it below; 表格式录入
                ' does not call Chg_spbh, so there it goes under the new code at once.
                Dim Pic_Cpbh As String = IIf(Chg_Type = "表格式录入更改商品", Spxx.Cpbh, Sou_Cpbh)
                Dim img = OC_DbFiledVal_Ret_StrVal(SP_Read_Val(Pic_Cpbh, "图片路径"))
                ' An empty path deletes the stored picture. Otherwise the picture is written only
                ' when no path is stored or the new path differs, ignoring case and surrounding
                ' spaces.
                If Spxx.Pic_Path_Filename.ToString.ToUpper.Trim = "" Then
                    CNmain.RunSql("delete * from [" & "产品图片" & "]" & " where [产品编号]='" & Replace(Pic_Cpbh, "'", "''") & "'")
                Else
                    If img Is Nothing Then
                        SP_Write_Pic(Pic_Cpbh, Spxx.Pic_Path_Filename)
                    Else
                        If Spxx.Pic_Path_Filename.ToString.ToUpper.Trim <> img.ToString.ToUpper.Trim Then
                            SP_Write_Pic(Pic_Cpbh, Spxx.Pic_Path_Filename)
                        End If
                    End If
                End If
                ' Dates that do not parse are stored as empty strings, and valid ones are
                ' reformatted with OC_format_Date.
                If Not IsDate(Spxx.Scrq_str) Then
                    Spxx.Scrq_str = ""
                Else
                    Spxx.Scrq_str = CDate(Spxx.Scrq_str).ToString(OC_format_Date)
                End If
                If Not IsDate(Spxx.Dqrq_str) Then
                    Spxx.Dqrq_str = ""
                Else
                    Spxx.Dqrq_str = CDate(Spxx.Dqrq_str).ToString(OC_format_Date)
                End If
                ' On import, a supplier name that is not found is cleared instead of failing the
                ' row.
                If Chg_Type = "导入商品" And Spxx.GYS <> "" Then
                    Dim Gys_cl As New Class_GYS
                    If Not Gys_cl.Check_Exist_Gysmc(Spxx.GYS) Then Spxx.GYS = ""
                End If

                ' The introduction text is converted by OC_Str_Rules_BZ_to_zy before it is written
                ' below.
                Spxx.SPjj = OC_Str_Rules_BZ_to_zy(Spxx.SPjj)
                Spxx.Zhchgsj = Now.ToString(OC_format_DateTime)
                ' Tbname is shown in the failure message, so an error raised before this point
                ' shows an empty table name.
                Tbname = "产品信息"
                SqlStr = "update [产品信息] set "
                ' SET writes the new code while WHERE matches Sou_Cpbh, which performs the rename
                ' in this table.
                SqlStr = SqlStr & "产品编号='" & Replace(Spxx.Cpbh, "'", "''") & "'"
                SqlStr = SqlStr & " , 辅助编号1='" & Replace(Spxx.Fzbh1, "'", "''") & "'"
                SqlStr = SqlStr & " , 辅助编号2='" & Replace(Spxx.Fzbh2, "'", "''") & "'"
                SqlStr = SqlStr & " , 产品名称='" & Replace(Spxx.Cpmc, "'", "''") & "'"
                SqlStr = SqlStr & " , 拼音编号='" & Replace(Get_Py(Spxx.Cpmc), "'", "''") & "'"
                SqlStr = SqlStr & " , 规格型号='" & Replace(Spxx.Ggxh, "'", "''") & "'"
                SqlStr = SqlStr & " , 类别='" & Replace(Spxx.Lb, "'", "''") & "'"
                SqlStr = SqlStr & " , 材质='" & Replace(Spxx.Cz, "'", "''") & "'"
                SqlStr = SqlStr & " , 品牌='" & Replace(Spxx.Pp, "'", "''") & "'"
                SqlStr = SqlStr & " , 产地='" & Replace(Spxx.Cd, "'", "''") & "'"
                SqlStr = SqlStr & " , 货架号='" & Replace(Spxx.Hjh, "'", "''") & "'"
                SqlStr = SqlStr & " , 产品状态='" & Replace(Spxx.Cpzt, "'", "''") & "'"
                SqlStr = SqlStr & " , 单位='" & Replace(Spxx.Dw, "'", "''") & "'"
                SqlStr = SqlStr & " , 单位2='" & Replace(Spxx.Dw2, "'", "''") & "'"
                SqlStr = SqlStr & " , 单位2_换算=" & Spxx.Dw2_Hs
                SqlStr = SqlStr & " , 进货价=" & Spxx.Jhj
                SqlStr = SqlStr & " , 销售价=" & Spxx.Xsj
                SqlStr = SqlStr & " , 外加工单价=" & Spxx.Wjgdj
                ' 成本单价 is written only when LOA_Int_qcjz_flag is 1; otherwise the stored value is
                ' left as it is.
                If LOA_Int_qcjz_flag = 1 Then
                    SqlStr = SqlStr & " , 成本单价=" & Spxx.Cbj
                End If
                SqlStr = SqlStr & " , 单品重量=" & Spxx.Dpzl
                SqlStr = SqlStr & " , 库存上限=" & Spxx.KcSx
                SqlStr = SqlStr & " , 库存下限=" & Spxx.KcXx
                ' On import these four flags are left out, so the update keeps the stored values
                ' instead of the False values set by the Excel reader.
                If Chg_Type <> "导入商品" Then
                    SqlStr = SqlStr & " , 组装=" & Spxx.Zzsp_Flag
                End If
                If Chg_Type <> "导入商品" Then
                    SqlStr = SqlStr & " , 使用=" & Spxx.Use_Flag
                End If
                If Chg_Type <> "导入商品" Then
                    SqlStr = SqlStr & " , 停用=" & Spxx.Stop_Flag
                End If
                If Chg_Type <> "导入商品" Then
                    SqlStr = SqlStr & " , 外加工产品=" & Spxx.Wjg_Flag
                End If
                SqlStr = SqlStr & " , 图片路径='" & Replace(Spxx.Pic_Path_Filename, "'", "''") & "'"
                SqlStr = SqlStr & " , 产品简介='" & Spxx.SPjj & "'"
                SqlStr = SqlStr & " , 保质期='" & Replace(Spxx.Bzq, "'", "''") & "'"
                SqlStr = SqlStr & " , 最低采购量=" & Spxx.MinCgSL
                ' 最后进货时间 is written only on import, and the Excel reader sets it to an empty
                ' string.
                If Chg_Type = "导入商品" Then
                    SqlStr = SqlStr & " , 最后进货时间='" & Replace(Spxx.Zhjhsj.ToString, "'", "''") & "'"
                End If
                SqlStr = SqlStr & " , 最后变更时间='" & Spxx.Zhchgsj.ToString & "'"
                SqlStr = SqlStr & " , 其它属性='" & Replace(Spxx.Qtsx, "'", "''") & "'"
                SqlStr = SqlStr & " , 质检类别='" & Replace(Spxx.zjlb, "'", "''") & "'"
                SqlStr = SqlStr & " , 供应商='" & Replace(Spxx.GYS, "'", "''") & "'"
                SqlStr = SqlStr & " , 生产日期='" & Spxx.Scrq_str & "'"
                SqlStr = SqlStr & " , 到期日期='" & Spxx.Dqrq_str & "'"
                SqlStr = SqlStr & " , 工艺1='" & Replace(Spxx.Gy1, "'", "''") & "'"
                SqlStr = SqlStr & " , 工艺2='" & Replace(Spxx.Gy2, "'", "''") & "'"
                SqlStr = SqlStr & " , 工艺3='" & Replace(Spxx.Gy3, "'", "''") & "'"
                SqlStr = SqlStr & " , 工艺4='" & Replace(Spxx.Gy4, "'", "''") & "'"
                SqlStr = SqlStr & " , 工艺5='" & Replace(Spxx.Gy5, "'", "''") & "'"

                SqlStr = SqlStr & " where [产品编号]='" & Replace(Sou_Cpbh, "'", "''") & "'"

                CNmain.RunSql(SqlStr.ToString)

                If Chg_Type = "导入商品" Then
                    '只导入商品信息
                Else
                    If Chg_Type = "表格式录入更改商品" Then
                        '只更改商品信息
                    Else
                        ' The related lists are saved in this order. The first one that fails
                        ' rolls back the whole change, including the product row update.
                        If Not Khdj_Chg(Sou_Cpbh, Xsjg) Then
                            If Chg_Type <> "表格式录入更改商品" Then CNmain.Rollback()
                            Return False
                        End If
                        If Not Gysdj_Chg(Sou_Cpbh, Jhjg) Then
                            If Chg_Type <> "表格式录入更改商品" Then CNmain.Rollback()
                            Return False
                        End If
                        If Not Doc_Path_Save(Sou_Cpbh, Doc_Path) Then
                            If Chg_Type <> "表格式录入更改商品" Then CNmain.Rollback()
                            Return False
                        End If
                        If Not Scgx_Save(Sou_Cpbh, Scgx) Then
                            If Chg_Type <> "表格式录入更改商品" Then CNmain.Rollback()
                            Return False
                        End If
                        If Not Zzqd_Save(Sou_Cpbh, Zzqd) Then
                            If Chg_Type <> "表格式录入更改商品" Then CNmain.Rollback()
                            Return False
                        End If
                        If Not Jjgz_Save(Sou_Cpbh, GxJjDj) Then
                            If Chg_Type <> "表格式录入更改商品" Then CNmain.Rollback()
                            Return False
                        End If
                    End If
                    ' Runs for every type except 导入商品, after the product row already carries the
                    ' new code. The shelf-life update also uses the new code.
                    Call Chg_spbh(Sou_Cpbh, Spxx.Cpbh) '更改有商品编号的表的编号
                    Call PC_Chg_sp_chg_bzq(Spxx.Cpbh, Spxx.Bzq) '更改保质期到期日期
                    If LOA_Int_qcjz_flag = 1 Then
                        ' Opening quantities are rewritten under the new product code for each
                        ' KcTable entry that has a code, and only when LOA_Int_qcjz_flag is 1.
                        For N = 0 To KcTable.GetUpperBound(0)
                            If KcTable(N).Cpbh <> "" Then
                                Call SP_Set_QCSL(Spxx.Cpbh, KcTable(N).Ckname, KcTable(N).Sl, False)
                            End If
                        Next
                    End If
                End If
                If Chg_Type <> "表格式录入更改商品" Then CNmain.Commit()
                ' Only the interactive edit types show a success message; import and table entry
                ' return silently.
                If Chg_Type <> "导入商品" And Chg_Type <> "表格式录入更改商品" Then
                    MsgBox("产品更改成功！", MsgBoxStyle.Information)
                End If
                Return True
            Catch ex As Exception
                If Chg_Type <> "表格式录入更改商品" Then CNmain.Rollback()
                MsgBox("更改失败！" & vbCrLf & "表名:" & Tbname & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            Finally
                If Not IsNothing(odrread) Then odrread.Close()
            End Try
        End If
    End Function
End Class
