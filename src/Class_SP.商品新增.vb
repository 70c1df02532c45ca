Imports System
Imports System.Data.OleDb
Imports System.IO.File
Imports System.Diagnostics.FileVersionInfo
Imports System.Math
Imports System.DateTime
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.Class_RLZY
Imports lanrinia.MyProg
Imports lanrinia.Class_LXX
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单

Partial Public Class Class_SP

#Region ""

    '产品信息

    'if this product has doc 


#End Region

    Private Shared Function Sql_Text(ByVal Value As String) As String
        If Value Is Nothing Then Return ""
        Return Value.Replace("'", "''")
    End Function

    Private Function Check_info() As Boolean

        If Me.Spxx.Cpbh = "" Then
            MsgBox("产品编号不能为空，操作失败！", MsgBoxStyle.Information)
            Return False
        End If

        If Me.Spxx.Dw = "" Then
            MsgBox("产品的单位不能为空，操作失败！", MsgBoxStyle.Information)
            Return False
        End If
        If Me.Spxx.Cpmc = "" Then
            MsgBox("产品名称不能为空，操作失败！", MsgBoxStyle.Information)
            Return False
        End If
        If Me.Spxx.Lb = "" Then
            MsgBox("产品类别不能为空，操作失败！", MsgBoxStyle.Information)
            Return False
        End If
        If Me.Spxx.GYS <> "" Then
            Dim GYS As New Class_GYS
            If GYS.Check_Exist_Gysmc(Me.Spxx.GYS) = False Then
                MessageBox.Show("产品编号:" + Me.Spxx.Cpbh + " 的首选供应商【" + Me.Spxx.GYS + "】不存在，请重新选择或是先在供应商资料中添加此供应商名称！")
                Return False
            End If
        End If

        Return True
    End Function

    Public Function SP_Add(ByVal Add_Type As String) As Boolean

        Dim Curr_Now As Date
        If Me.is_Exist_Spbh(Me.Spxx.Cpbh) Then
            If Add_Type <> "导入商品" And Add_Type <> "旧版导入" Then
                MsgBox("产品编号:" & Me.Spxx.Cpbh & " 已存在，增加失败！", MsgBoxStyle.Information)
            End If
            Return False

        End If

        If Add_Type <> "导入商品" And Add_Type <> "旧版导入" Then
            If Check_info() = False Then
                Return False
            End If

            If LOA_Int_Cpmcxttx = 1 Then
                If is_Exist_Cpmc(Me.Spxx.Cpmc) Then

                    If MsgBox("产品名称:" & Me.Spxx.Cpmc & " 已存在，您确认要增加这个商品吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Return False
                    End If
                End If
            End If
            If Me.Spxx.Fzbh1 <> "" And Me.Spxx.Fzbh2 <> "" Then
                If Me.Spxx.Fzbh1 = Me.Spxx.Fzbh2 Then
                    MessageBox.Show("辅助编号1、2不可以设置为相同的值！")
                    Return False
                End If
            End If

            If Me.Spxx.Fzbh1 = Me.Spxx.Cpbh Then
                MessageBox.Show("辅助编号不可以与产品编号设置为相同的值！")
                Return False
            End If

            If Me.Spxx.Fzbh2 = Me.Spxx.Cpbh Then
                MessageBox.Show("辅助编号不可以与产品编号设置为相同的值！")
                Return False
            End If

            Dim M As OleDbDataReader = Nothing
            Try
                If Me.Spxx.Fzbh1 <> "" Then
                    Me.SqlStr = "select 产品编号 from 产品信息 where 产品编号='" & Sql_Text(Me.Spxx.Fzbh1) & "' or  辅助编号1='" & Sql_Text(Me.Spxx.Fzbh1) & "' or 辅助编号2='" & Sql_Text(Me.Spxx.Fzbh1) & "'"
                    If Not IsNothing(M) Then M.Close()
                    CNmain.RunSql(Me.SqlStr, M)
                    If M.HasRows Then
                        M.Read()
                        MessageBox.Show("辅助编号1:【" & Me.Spxx.Fzbh1 & "】 与产品编号:【" & M("产品编号") & "】 相同，要求不可以设置为相同的值！")
                        Return False
                    End If
                End If
                If Me.Spxx.Fzbh2 <> "" Then
                    Me.SqlStr = "select 产品编号 from 产品信息 where 产品编号='" & Sql_Text(Me.Spxx.Fzbh2) & "' or  辅助编号1='" & Sql_Text(Me.Spxx.Fzbh2) & "' or 辅助编号2='" & Sql_Text(Me.Spxx.Fzbh2) & "'"
                    If Not IsNothing(M) Then M.Close()
                    CNmain.RunSql(Me.SqlStr, M)
                    If M.HasRows Then
                        M.Read()
                        MessageBox.Show("辅助编号2:【" & Me.Spxx.Fzbh2 & "】 与产品编号:【" & M("产品编号") & "】 相同，要求不可以设置为相同的值！")
                        Return False
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show("检查辅助编号是否有重复失败！" & vbCrLf & ex.Message)
                Return False
            Finally
                If Not IsNothing(M) Then M.Close()
            End Try
        End If



        If Me.Spxx.Dw2 <> "" And Me.Spxx.Dw2_Hs <= 0 Then
            MsgBox("单位2:" & Me.Spxx.Dw2 & " 的换算比率有误，增加失败！", MsgBoxStyle.Information)
            Return False
        End If
        If Add_Type <> "表格式录入增加商品" Then
            CNmain.BeginTransaction()
        End If
        Try

            If Add_Type = "旧版导入" Then

            Else
                If LOA_Int_qcjz_flag = 0 Then
                    Me.Spxx.Cbj = 0
                End If

                Me.Spxx.Zhjhj = 0
                Me.Spxx.Kcsl = 0
                Me.Spxx.Bsl = 0
                Me.Spxx.Qql = 0
                Me.Spxx.Kll = 0
                Me.Spxx.Xql = 0

                Me.Spxx.Zhjhsj = ""
                Me.Spxx.Creatsj = Now.ToString(OC_format_DateTime)
            End If
            Me.Spxx.wjgs = 0
            Me.Spxx.Zhchgsj = Now.ToString(OC_format_DateTime)

            If Add_Type = "导入商品" And Me.Spxx.GYS <> "" Then
                Dim GYS As New Class_GYS
                If GYS.Check_Exist_Gysmc(Me.Spxx.GYS) = False Then
                    Me.Spxx.GYS = ""
                End If
            End If

            Me.Spxx.SPjj = OC_Str_Rules_BZ_to_zy(Me.Spxx.SPjj)

            If IsDate(Me.Spxx.Scrq_str) = False Then
                Me.Spxx.Scrq_str = ""

            Else
                Me.Spxx.Scrq_str = CDate(Me.Spxx.Scrq_str).ToString(OC_format_Date)
            End If

            If IsDate(Me.Spxx.Dqrq_str) = False Then
                Me.Spxx.Dqrq_str = ""

            Else
                Me.Spxx.Dqrq_str = CDate(Me.Spxx.Dqrq_str).ToString(OC_format_Date)
            End If

            Me.SqlStr = "insert into [产品信息] (产品编号,辅助编号1,辅助编号2,产品名称,拼音编号,规格型号,类别,材质,品牌,产地,货架号,产品状态,单位,单位2,单位2_换算"
            Me.SqlStr += ",进货价,销售价,外加工单价,成本单价,最后进货价,单品重量,数量,库存上限,库存下限,报损数,需求数,欠缺数,可领数,组装,使用,停用,外加工产品"
            Me.SqlStr += ",图片路径,产品简介,最后变更时间,最后进货时间,建档时间,其它属性,质检类别,供应商,外加工数,保质期,最低采购量,生产日期,到期日期"
            Me.SqlStr += ",工艺1,工艺2,工艺3,工艺4,工艺5"
            Me.SqlStr += ") Values ("
            Me.SqlStr += "'" & Sql_Text(Me.Spxx.Cpbh) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Fzbh1) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Fzbh2) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Cpmc) & "'"
            Me.SqlStr += ",'" & Sql_Text(Get_Py(Me.Spxx.Cpmc)) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Ggxh) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Lb) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Cz) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Pp) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Cd) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Hjh) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Cpzt) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Dw) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Dw2) & "'"
            Me.SqlStr += "," & Me.Spxx.Dw2_Hs

            Me.SqlStr += "," & Me.Spxx.Jhj
            Me.SqlStr += "," & Me.Spxx.Xsj
            Me.SqlStr += "," & Me.Spxx.Wjgdj
            Me.SqlStr += "," & Me.Spxx.Cbj
            Me.SqlStr += "," & Me.Spxx.Zhjhj
            Me.SqlStr += "," & Me.Spxx.Dpzl
            Me.SqlStr += "," & Me.Spxx.Kcsl
            Me.SqlStr += "," & Me.Spxx.KcSx
            Me.SqlStr += "," & Me.Spxx.KcXx
            Me.SqlStr += "," & Me.Spxx.Bsl
            Me.SqlStr += "," & Me.Spxx.Xql
            Me.SqlStr += "," & Me.Spxx.Qql
            Me.SqlStr += "," & Me.Spxx.Kll
            Me.SqlStr += "," & Me.Spxx.Zzsp_Flag
            Me.SqlStr += "," & Me.Spxx.Use_Flag
            Me.SqlStr += "," & Me.Spxx.Stop_Flag
            Me.SqlStr += "," & Me.Spxx.Wjg_Flag
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Pic_Path_Filename) & "'"
            Me.SqlStr += ",'" & Me.Spxx.SPjj & "'"
            Me.SqlStr += ",'" & Me.Spxx.Zhchgsj.ToString & "'"
            Me.SqlStr += ",'" & Me.Spxx.Zhjhsj.ToString & "'"
            Me.SqlStr += ",'" & Me.Spxx.Creatsj.ToString & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Qtsx) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.zjlb) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.GYS) & "'"
            Me.SqlStr += "," & Me.Spxx.wjgs
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Bzq) & "'"
            Me.SqlStr += "," & Me.Spxx.MinCgSL
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Scrq_str) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Dqrq_str) & "'"

            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Gy1) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Gy2) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Gy3) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Gy4) & "'"
            Me.SqlStr += ",'" & Sql_Text(Me.Spxx.Gy5) & "'"
            Me.SqlStr += ")"

            CNmain.RunSql(Me.SqlStr.ToString)

            '复制产品图片

            Me.SP_Write_Pic(Me.Spxx.Cpbh, Me.Spxx.Pic_Path_Filename)


            For i As Integer = 0 To SysVal_Ck_Info.GetUpperBound(0)

                Me.SqlStr = "insert into [仓库] (产品编号,仓库,数量,报损数) values ("
                Me.SqlStr += "'" & Sql_Text(Me.Spxx.Cpbh) & "'"
                Me.SqlStr += ",'" & Sql_Text(SysVal_Ck_Info(i)) & "'"
                Me.SqlStr += "," & 0
                Me.SqlStr += "," & 0
                Me.SqlStr += ")"

                CNmain.RunSql(Me.SqlStr.ToString)
            Next

            If Add_Type = "旧版导入" Then
                If IsNothing(Me.KcTable) = False Then
                    For N = 0 To KcTable.GetUpperBound(0)
                        Me.SqlStr = "update [仓库] set 数量 = " & KcTable(N).Sl & " ,报损数=" & KcTable(N).Bsl & " where 产品编号='" & Sql_Text(KcTable(N).Cpbh) & "' and 仓库='" & Sql_Text(KcTable(N).Ckname) & "'"
                        CNmain.RunSql(Me.SqlStr)

                    Next
                End If


                If IsNothing(Me.PcTable) = False Then
                    For N = 0 To PcTable.GetUpperBound(0)

                        Dim Dqrq As String
                        Dqrq = cmp_dqrq_from_scrqANDbzq(Me.Spxx.Bzq, PcTable(N).Scrq_str)
                        Me.SqlStr = "insert into [产品批次表] (产品编号,仓库,数量,批次,生产日期,到期日期) values ("
                        Me.SqlStr += "'" & Sql_Text(PcTable(N).Cpbh) & "'"
                        Me.SqlStr += ",'" & Sql_Text(PcTable(N).Ckname) & "'"
                        Me.SqlStr += "," & PcTable(N).Sl
                        Me.SqlStr += ",'" & Sql_Text(PcTable(N).PC) & "'"
                        Me.SqlStr += ",'" & Sql_Text(PcTable(N).Scrq_str) & "'"
                        Me.SqlStr += ",'" & Sql_Text(Dqrq) & "'"
                        Me.SqlStr += ")"
                        CNmain.RunSql(Me.SqlStr.ToString)

                    Next
                End If
            Else
                '修改日期2015-5-31,按230步骤如果需在设定期初数量，增加商品后为0
                If LOA_Int_qcjz_flag = 1 Or Add_Type = "旧版导入" Then
                    If IsNothing(KcTable) = False Then
                        For N = 0 To KcTable.GetUpperBound(0)
                            Dim flag As Integer

                            If KcTable(N).Cpbh = "" Or KcTable(N).Sl = 0 Then
                                flag = 0
                            Else
                                flag = 1
                            End If
                            If flag Then SP_Set_QCSL(Me.Spxx.Cpbh, KcTable(N).Ckname, KcTable(N).Sl, True)
                        Next
                    End If
                End If

            End If

            If Add_Type <> "导入商品" Then

                If Me.Khdj_Save(Me.Xsjg, "商品档案") = False Then
                    If Add_Type <> "表格式录入增加商品" Then
                        CNmain.Rollback()
                    End If

                    Return False

                End If
                If Me.Gysdj_Save(Me.Jhjg, "商品档案") = False Then
                    If Add_Type <> "表格式录入增加商品" Then
                        CNmain.Rollback()
                    End If

                    Return False

                End If

                If Me.Doc_Path_Save(Me.Spxx.Cpbh, Me.Doc_Path) = False Then '文档附件处理
                    If Add_Type <> "表格式录入增加商品" Then
                        CNmain.Rollback()
                    End If

                    Return False

                End If

                If Me.Scgx_Save(Me.Spxx.Cpbh, Me.Scgx) = False Then

                    If Add_Type <> "表格式录入增加商品" Then
                        CNmain.Rollback()
                    End If

                    Return False

                End If

                If Me.Zzqd_Save(Me.Spxx.Cpbh, Me.Zzqd) = False Then

                    If Add_Type <> "表格式录入增加商品" Then
                        CNmain.Rollback()
                    End If
                    Return False

                End If


                If Me.Jjgz_Save(Me.Spxx.Cpbh, Me.GxJjDj) = False Then

                    If Add_Type <> "表格式录入增加商品" Then
                        CNmain.Rollback()
                    End If
                    Return False

                End If

            End If

            If Me.Spxx.Xql <> 0 Then
                Dim tagDj_xqlBdb As _DJStruct_XqlBdb

                tagDj_xqlBdb.Bz = "新增商品"
                tagDj_xqlBdb.Cpbh = Me.Spxx.Cpbh
                tagDj_xqlBdb.Djbh = ""
                tagDj_xqlBdb.Rq = Now
                tagDj_xqlBdb.Scrwd_Djbh = ""
                tagDj_xqlBdb.SL = Me.Spxx.Xql
                tagDj_xqlBdb.Ywlx = ""
                tagDj_xqlBdb.Gh = OC_Curr_Gh

                If MyDJ.Mdl_金额_收款单_付款单.Xql_Add(tagDj_xqlBdb) = False Then

                    If Add_Type <> "表格式录入增加商品" Then
                        CNmain.Rollback()
                    End If
                    Return False
                End If
            End If

            If Add_Type <> "表格式录入增加商品" Then
                CNmain.Commit()
            End If
            If Add_Type <> "导入商品" And Add_Type <> "旧版导入" And Add_Type <> "表格式录入增加商品" Then
                MsgBox("产品增加成功！", MsgBoxStyle.Information)
            End If
            SP_Add = True


        Catch ex As Exception

            If Add_Type <> "表格式录入增加商品" Then
                CNmain.Rollback()
            End If


            MsgBox("产品编号:" & Me.Spxx.Cpbh & " 增加失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try


    End Function


    Public Function PC_ret_list(ByVal cpbh As String, ByVal ck As String) As Integer

        Dim Idx As Integer
        Idx = -1
        PcTable = Nothing

        Dim rd As OleDbDataReader = Nothing
        Dim strSql As String


        Try
            strSql = ""

            strSql = "select * from 产品批次表 where 产品编号='" & Sql_Text(cpbh) & "'"
            If ck <> "" And ck <> "所有仓库" Then
                strSql += " and 仓库='" & Sql_Text(ck) & "'"
            End If
            strSql += " order by 仓库,批次"

            CNmain.RunSql(strSql, rd)


            If rd.HasRows = False Then
                Return 0
            End If

            While rd.Read

                Idx = Idx + 1
                ReDim Preserve PcTable(0 To Idx)

                PcTable(Idx).Cpbh = cpbh
                PcTable(Idx).Ckname = OC_DbFiledVal_Ret_StrVal(rd("仓库"))
                PcTable(Idx).PC = OC_DbFiledVal_Ret_StrVal(rd("批次"))
                PcTable(Idx).Sl = OC_DbFiledVal_Ret_DecimalVal(rd("数量"))
                PcTable(Idx).Scrq_str = OC_DbFiledVal_Ret_StrVal(rd("生产日期"))
                PcTable(Idx).Dqrq_str = OC_DbFiledVal_Ret_StrVal(rd("到期日期"))


            End While

            PC_ret_list = Idx + 1

        Catch ex As Exception
            MessageBox.Show("读取产品:" & cpbh & "  的批次信息失败!" & vbCrLf & ex.Message)

            PC_ret_list = 0

        Finally
            If IsNothing(rd) = False Then rd.Close()
        End Try

    End Function


End Class
