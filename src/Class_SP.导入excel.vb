' Imports spreadsheet data into the product module in two flows. One reads product rows into the
' class-level Spxx_From_In_Struct array and collects the distinct categories. The other imports
' assembly relations into 产品组装表. Each flow asks for a file through FrmFrom_Select_file, loads it
' with ReadExcelToDatatable, and skips rows whose key columns are blank. In_cp_zzgx drives the
' assembly flow: it calls 导入excel_读取组装关系, checks the codes, then rewrites the relations inside one
' CNmain transaction.
Imports lanrinia.MyProg
Imports lanrinia.MyVal
Imports lanrinia.ExcelProc

Partial Public Class Class_SP

    ''' <summary>
    ''' Returns the number of product rows stored in Spxx_From_In_Struct. It returns -1 when either
    ''' dialog is cancelled, the sheet has no rows, or reading throws, and 0 when
    ''' ReadExcelToDatatable gives Nothing. SPLB receives the distinct 类别 values and Ret_FGSP_Flag
    ''' the chkfgsp state.
    ''' </summary>
    Private Function 导入excel_读取商品信息与类别(ByRef SPLB() As String, ByRef Ret_FGSP_Flag As Boolean) As Integer

        Dim Filename As String
        Dim Excel_SheetName As String
        Dim isExist_Cp_dgzyh As Boolean

        Dim Excel_dr_temp_dt As DataTable


        Dim F As New FrmFrom_Select_file("")
        F.Find_File_Type = "Excel文件|*.xls;*.xlsx"
        F.LBmain.Text = "选择要导入的Excel文件"
        F.LBfile.Text = "Excel文件:"
        F.Text = F.LBmain.Text
        F.Look_Find_PathFilename = Con_商品信息格式范例文件


        If F.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return -1
        Filename = F.TxtPath_Filename.Text

        Excel_SheetName = ""

        isExist_Cp_dgzyh = False

        Dim ixx As Integer = -1
        Try

            ' The checkboxes of this dialog are read after each row is filled, to clear prices or
            ' the shelf number; chkfgsp becomes Ret_FGSP_Flag.
            Dim tfrmS As New frmdoc_in_out_item_select

            If tfrmS.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Return -1

            Excel_dr_temp_dt = New DataTable
            ' Replaces the New DataTable from the previous line with whatever ReadExcelToDatatable
            ' returns, which may be Nothing.
            Excel_dr_temp_dt = ReadExcelToDatatable(Filename)
            If Excel_dr_temp_dt Is Nothing Then Return 0
            If Excel_dr_temp_dt.Rows.Count = 0 Then Return -1


            Dim Excel_count As Integer = -1

            ' Only 单位2 and its rate column are optional, so their presence is checked once. Every
            ' other column is indexed directly, and a missing heading throws into the Catch,
            ' giving -1.
            Dim isExist_dw2flag As Boolean = Check_Dt_ColName_Exist_Flag(Excel_dr_temp_dt, "单位2")
            Dim isExist_dw2hsflag As Boolean = Check_Dt_ColName_Exist_Flag(Excel_dr_temp_dt, "单位2与主单位的换算率")


            For Each dr As DataRow In Excel_dr_temp_dt.Rows

                ' Rows with a blank code or name are skipped without advancing ixx, so they leave
                ' no gap in the array.
                If OC_DbFiledVal_Ret_StrVal(dr("产品编号")) = "" Or OC_DbFiledVal_Ret_StrVal(dr("产品名称")) = "" Then
                    Continue For
                End If


                ixx = ixx + 1
                ' The array grows one element per accepted row; ixx ends as the last index, hence
                ' the ixx + 1 returned.
                ReDim Preserve Spxx_From_In_Struct(ixx)

                ' SP_Init runs first, so fields not assigned below keep whatever it sets.
                SP_Init(Spxx_From_In_Struct(ixx))

                Spxx_From_In_Struct(ixx).Cpbh = OC_DbFiledVal_Ret_StrVal(dr("产品编号"))
                Spxx_From_In_Struct(ixx).Fzbh1 = OC_DbFiledVal_Ret_StrVal(dr("辅助编号1"))
                Spxx_From_In_Struct(ixx).Fzbh2 = OC_DbFiledVal_Ret_StrVal(dr("辅助编号2"))

                Spxx_From_In_Struct(ixx).Cpmc = OC_DbFiledVal_Ret_StrVal(dr("产品名称"))
                Spxx_From_In_Struct(ixx).Cpmc_Py = ""
                Spxx_From_In_Struct(ixx).Ggxh = OC_DbFiledVal_Ret_StrVal(dr("规格型号"))
                Spxx_From_In_Struct(ixx).Lb = OC_DbFiledVal_Ret_StrVal(dr("类别"))
                Spxx_From_In_Struct(ixx).Cz = OC_DbFiledVal_Ret_StrVal(dr("材质"))
                Spxx_From_In_Struct(ixx).Pp = OC_DbFiledVal_Ret_StrVal(dr("品牌"))
                Spxx_From_In_Struct(ixx).Cd = OC_DbFiledVal_Ret_StrVal(dr("产地"))
                Spxx_From_In_Struct(ixx).Hjh = OC_DbFiledVal_Ret_StrVal(dr("货架号"))
                Spxx_From_In_Struct(ixx).Cpzt = OC_DbFiledVal_Ret_StrVal(dr("产品状态"))

                Spxx_From_In_Struct(ixx).Dw = OC_DbFiledVal_Ret_StrVal(dr("单位"))
                Spxx_From_In_Struct(ixx).Dw2 = ""
                Spxx_From_In_Struct(ixx).Dw2_Hs = 1

                If isExist_dw2flag = True Then Spxx_From_In_Struct(ixx).Dw2 = OC_DbFiledVal_Ret_StrVal(dr("单位2"))
                If isExist_dw2hsflag = True Then Spxx_From_In_Struct(ixx).Dw2_Hs = OC_DbFiledVal_Ret_DecimalVal(dr("单位2与主单位的换算率"))

                ' With no second unit, or a rate of zero or below, the rate becomes 1. For
                ' example, 单位2 "箱" with rate -5 gives 1, and rate 12 with an empty 单位2 also gives
                ' 1.
                If Spxx_From_In_Struct(ixx).Dw2 = "" Then Spxx_From_In_Struct(ixx).Dw2_Hs = 1
                If Spxx_From_In_Struct(ixx).Dw2_Hs <= 0 Then Spxx_From_In_Struct(ixx).Dw2_Hs = 1

                Spxx_From_In_Struct(ixx).Jhj = OC_DbFiledVal_Ret_DecimalVal(dr("进货价"))
                Spxx_From_In_Struct(ixx).Xsj = OC_DbFiledVal_Ret_DecimalVal(dr("销售价"))
                Spxx_From_In_Struct(ixx).Wjgdj = OC_DbFiledVal_Ret_DecimalVal(dr("外加工单价"))

                ' Cost price, last purchase price, stock and demand quantities are not imported
                ' and start at 0.
                Spxx_From_In_Struct(ixx).Cbj = 0
                Spxx_From_In_Struct(ixx).Zhjhj = 0

                Spxx_From_In_Struct(ixx).Dpzl = OC_DbFiledVal_Ret_DecimalVal(dr("单品重量"))

                Spxx_From_In_Struct(ixx).Kcsl = 0
                Spxx_From_In_Struct(ixx).KcSx = OC_DbFiledVal_Ret_DecimalVal(dr("库存上限"))
                Spxx_From_In_Struct(ixx).KcXx = OC_DbFiledVal_Ret_DecimalVal(dr("库存下限"))

                Spxx_From_In_Struct(ixx).Bsl = 0
                Spxx_From_In_Struct(ixx).Xql = 0
                Spxx_From_In_Struct(ixx).Qql = 0
                Spxx_From_In_Struct(ixx).Kll = 0
                Spxx_From_In_Struct(ixx).wjgs = 0

                Spxx_From_In_Struct(ixx).Zzsp_Flag = False
                Spxx_From_In_Struct(ixx).Use_Flag = False
                Spxx_From_In_Struct(ixx).Stop_Flag = False

                Spxx_From_In_Struct(ixx).Wjg_Flag = False
                Spxx_From_In_Struct(ixx).Pic_Path_Filename = OC_DbFiledVal_Ret_StrVal(dr("图片路径"))
                Spxx_From_In_Struct(ixx).SPjj = OC_DbFiledVal_Ret_StrVal(dr("产品简介"))
                Spxx_From_In_Struct(ixx).Zhchgsj = ""
                Spxx_From_In_Struct(ixx).Zhjhsj = ""
                Spxx_From_In_Struct(ixx).Creatsj = ""
                Spxx_From_In_Struct(ixx).Qtsx = OC_DbFiledVal_Ret_StrVal(dr("其它属性"))

                Spxx_From_In_Struct(ixx).zjlb = OC_DbFiledVal_Ret_StrVal(dr("质检类别"))
                Spxx_From_In_Struct(ixx).GYS = OC_DbFiledVal_Ret_StrVal(dr("首选供应商"))
                Spxx_From_In_Struct(ixx).wjgs = 0
                Spxx_From_In_Struct(ixx).Bzq = ""
                Spxx_From_In_Struct(ixx).MinCgSL = 0

                ' Unchecked options clear the imported purchase price, sale price or shelf number.
                ' Zhjhj and Cbj are already 0 here, so those two checks change nothing.
                If tfrmS.chkjhj.Checked = False Then Spxx_From_In_Struct(ixx).Jhj = 0
                If tfrmS.chkxsj.Checked = False Then Spxx_From_In_Struct(ixx).Xsj = 0
                If tfrmS.chkzhjhj.Checked = False Then Spxx_From_In_Struct(ixx).Zhjhj = 0
                If tfrmS.chkcbdj.Checked = False Then Spxx_From_In_Struct(ixx).Cbj = 0
                If tfrmS.chkhjh.Checked = False Then Spxx_From_In_Struct(ixx).Hjh = ""


                ' A 类别 not yet in SPLB goes into the next slot counted by Excel_count, starting at
                ' index 0, so repeated categories appear once. A blank 类别 is collected too.
                If Check_arr_samp_strval(SPLB, OC_DbFiledVal_Ret_StrVal(dr("类别"))) = False Then

                    Excel_count = Excel_count + 1

                    ReDim Preserve SPLB(Excel_count)
                    SPLB(Excel_count) = OC_DbFiledVal_Ret_StrVal(dr("类别"))

                End If

            Next

            ' Assigned only on a full pass; on early returns the caller's value stays.
            Ret_FGSP_Flag = tfrmS.chkfgsp.Checked

            Return ixx + 1

        Catch ex As Exception

            ' Any failure, including a missing column, reports -1, the same code as a cancel.
            MsgBox("读取导入Excel文件的商品信息出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return -1

        End Try

    End Function


    ''' <summary>
    ''' Returns True only after Commit. A failed check, a No answer or a database error returns
    ''' False with nothing written.
    ''' </summary>
    Public Function In_cp_zzgx() As Boolean


        Dim Cp_bh() As String = Nothing, Pj_bh() As String = Nothing, Pj_sl() As Decimal = Nothing, bz() As String

        Dim sql_str As String, need_trans As Boolean

        Dim ret_Imports As Integer
        Dim u1 As Integer, u2 As Integer, u3 As Integer, u4 As Integer

        Dim uniqur_cp_bh() As String, i As Integer, k As Integer, m As Integer
        Dim cp_exist_flag As Boolean

        bz = Nothing

        ret_Imports = -1

        ' The reader returns the last filled index, so -1 covers cancel, an empty sheet and no
        ' usable row alike.
        ret_Imports = 导入excel_读取组装关系(Cp_bh, Pj_bh, Pj_sl, bz)

        If ret_Imports = -1 Then
            MessageBox.Show("没能读取到记录，导入失败！")
            Return False
        End If

        ' Every finished-product and component code must pass is_Exist_Spbh; the first unknown
        ' code stops the import before any write.
        For i = 0 To ret_Imports
            If is_Exist_Spbh(Cp_bh(i)) = False Then
                MessageBox.Show("导入失败！" + vbCrLf + "成品产品编号:" + Cp_bh(i) + " 不存在，请检查")
                Return False
            End If
            If is_Exist_Spbh(Pj_bh(i)) = False Then
                MessageBox.Show("导入失败！" + vbCrLf + "配件产品编号:" + Pj_bh(i) + " 不存在，请检查")
                Return False
            End If
        Next

        uniqur_cp_bh = Nothing
        m = -1

        ' Builds uniqur_cp_bh, the distinct finished-product codes in first-seen order; the m = -1
        ' branch seeds the first entry without a lookup.
        For u1 = 0 To Cp_bh.GetUpperBound(0)
            If m = -1 Then
                m = m + 1
                ReDim Preserve uniqur_cp_bh(m)
                uniqur_cp_bh(m) = Cp_bh(u1)
            Else
                If Check_arr_samp_strval(uniqur_cp_bh, Cp_bh(u1)) = False Then
                    m = m + 1
                    ReDim Preserve uniqur_cp_bh(m)
                    uniqur_cp_bh(m) = Cp_bh(u1)
                End If
            End If
        Next

        Dim temparr_pj() As String

        temparr_pj = Nothing

        ' For each distinct finished product, temparr_pj collects its components; resetting m
        ' reuses the array, so only indexes 0..m count. With rows (A,X),(A,Y),(B,X),(A,X), A
        ' passes X and Y, B passes X, then the second (A,X) fails.
        For u2 = 0 To uniqur_cp_bh.GetUpperBound(0)
            m = -1
            For u3 = 0 To Cp_bh.GetUpperBound(0)
                If Cp_bh(u3) = uniqur_cp_bh(u2) Then
                    cp_exist_flag = False
                    For k = 0 To m
                        If temparr_pj(k) = Pj_bh(u3) Then
                            cp_exist_flag = True
                            Exit For
                        End If
                    Next
                    If cp_exist_flag = True Then
                        MessageBox.Show("相同的成品产品编号:【" + uniqur_cp_bh(u2) + "】 中有两个相同重复的配件产品编号:【" + Pj_bh(u3) + "】 导入失败！")

                        Return False

                    End If

                    m = m + 1
                    ReDim Preserve temparr_pj(m)
                    temparr_pj(m) = Pj_bh(u3)

                End If
            Next
        Next



        ' ret_Imports is an index, so the row count shown adds 1.
        If MessageBox.Show("读取到:" + (ret_Imports + 1).ToString + " 行记录，您现在确认要导入吗？" + vbCrLf + "成品如果已有组装清单，导入后将被替换为新的组装关系，以前的组装关系将被删除！", "导入", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Return False
        End If


        need_trans = False
        ' need_trans marks an open transaction, and Finally rolls back while it is True. That
        ' holds for any exception between BeginTransaction and Commit.
        Try

            CNmain.BeginTransaction()
            need_trans = True

            ' Existing relations of each imported product are deleted first, so the inserts
            ' replace them; products absent from the sheet are untouched.
            For u1 = 0 To uniqur_cp_bh.GetUpperBound(0)
                '删除产品组装表已有组装清单
                sql_str = "delete * from 产品组装表 where 产品编号='" + Replace(uniqur_cp_bh(u1), "'", "''") + "'"

                CNmain.RunSql(sql_str)

            Next


            For u2 = 0 To ret_Imports
                sql_str = "insert into 产品组装表 (产品编号,组装产品编号,组装数量,备注,可替用产品编号) values ("
                ' Single quotes are doubled for the SQL literals, the quantity is written unquoted
                ' via CStr, and 可替用产品编号 is left empty.
                sql_str = sql_str + "'" + Replace(Cp_bh(u2), "'", "''") + "','" + Replace(Pj_bh(u2), "'", "''") + "'," + CStr(Pj_sl(u2)) + ",'" + Replace(bz(u2), "'", "''") + "',''"
                sql_str = sql_str + ")"

                CNmain.RunSql(sql_str)
            Next

            '-----------------------------将产品信息表中的组装字段设置为true---------------------------

            For u4 = 0 To uniqur_cp_bh.GetUpperBound(0)

                ' Flags each imported product as assembled in 产品信息 within the same transaction.
                sql_str = "update 产品信息 set 组装 = true  where 产品编号='" + Replace(uniqur_cp_bh(u4), "'", "''") + "'"

                CNmain.RunSql(sql_str)

            Next

            CNmain.Commit()
            ' Cleared right after Commit so Finally does not roll back committed work; the Return
            ' below still passes through Finally.
            need_trans = False

            MessageBox.Show("导入成功!")
            Return True


        Catch ex As Exception

            MessageBox.Show("导入组装关系失败！" + vbCrLf + ex.Message)
            Return False

        Finally

            If need_trans = True Then
                CNmain.Rollback()

            End If

        End Try

    End Function


    ''' <summary>
    ''' Fills four parallel arrays, one index per accepted row, and returns the last index. It
    ''' returns -1 on cancel, an empty or unreadable sheet, no usable row, or an exception.
    ''' </summary>
    Private Function 导入excel_读取组装关系(ByRef Cp_bh() As String,
                                                        ByRef Pj_bh() As String,
                                                        ByRef Pj_sl() As Decimal,
                                                        ByRef bz() As String) As Integer

        Dim i As Integer = -1

        Dim Filename As String
        Dim Excel_SheetName As String
        Dim isExist_Cp_dgzyh As Boolean

        Dim Ret_xls_dt As DataTable

        Dim F As New FrmFrom_Select_file("")
        F.Find_File_Type = "Excel文件|*.xls;*.xlsx"
        F.LBmain.Text = "选择要导入的Excel文件"
        F.LBfile.Text = "Excel文件:"
        F.Text = F.LBmain.Text
        F.Look_Find_PathFilename = Con_产品组装关系导入格式范例

        If F.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return -1
        Filename = F.TxtPath_Filename.Text

        Excel_SheetName = ""

        isExist_Cp_dgzyh = False

        Dim ixx As Integer = -1

        Try

            Ret_xls_dt = New DataTable
            Ret_xls_dt = ReadExcelToDatatable(Filename)
            If Ret_xls_dt Is Nothing Then Return -1
            If Ret_xls_dt.Rows.Count = 0 Then Return -1

            For Each dr As DataRow In Ret_xls_dt.Rows

                ' A row is kept only if both codes are non-blank and 组装率 is above zero; a row with
                ' 组装率 0 or -2 is dropped silently.
                If OC_DbFiledVal_Ret_StrVal(dr("成品产品编号")) = "" Or OC_DbFiledVal_Ret_StrVal(dr("配件产品编号")) = "" Or OC_DbFiledVal_Ret_DecimalVal(dr("组装率")) <= 0 Then
                    Continue For
                End If

                i = i + 1
                ' All four arrays are resized together, so index i refers to the same sheet row in
                ' each.
                ReDim Preserve Cp_bh(i)
                ReDim Preserve Pj_bh(i)
                ReDim Preserve Pj_sl(i)
                ReDim Preserve bz(i)

                Cp_bh(i) = OC_DbFiledVal_Ret_StrVal(dr("成品产品编号"))
                Pj_bh(i) = OC_DbFiledVal_Ret_StrVal(dr("配件产品编号"))
                Pj_sl(i) = OC_DbFiledVal_Ret_DecimalVal(dr("组装率"))
                bz(i) = OC_DbFiledVal_Ret_StrVal(dr("备注"))

            Next

            Return i

        Catch ex As Exception

            MsgBox("读取导入Excel文件的组装关系出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return -1

        End Try

    End Function


    ''' <summary>
    ''' Case-insensitive match: "Yes", "true" or "是" give True, and anything else, including an
    ''' empty string, gives False. ToUpper on Nothing throws.
    ''' </summary>
    Private Function Get_xls_col_boolean_Val(ByVal temp_str As String) As Boolean

        Select Case temp_str.ToUpper
            Case "是".ToUpper, "yes".ToUpper, "true".ToUpper
                Return True
            Case Else
                Return False
        End Select

    End Function

End Class
