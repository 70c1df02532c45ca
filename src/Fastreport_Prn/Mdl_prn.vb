' Builds the DataTables that FastReport prints from, with every column named in Chinese so report
' templates can bind to those names. Company, supplier and customer details each go into a
' single-row table: the columns are created first, then one positional Rows.Add whose argument
' order must match the column order exactly. Prn_Fill_Dgv_To_DataTable copies a DataGridView row
' by row into an empty table and reformats money, price and rate columns with shared format
' strings. The two Dt_Add helpers add one extra named value to row 0 of a table. Columns.Add
' throws on a duplicate name, so each fill method expects a table that does not already hold its
' columns.
Imports FastReport
Imports lanrinia.MyProg
Namespace Fastreport_Prn
Module Mdl_prn

    Public Sub Prn_Fill_Gsxx(ByVal Dt_Hz As DataTable)
        ' Switches FastReport's own interface text to the Chinese locale file before the company
        ' table is built.
        FastReport.Utils.Res.LoadLocale("Chinese (Simplified).frl")

        With Dt_Hz

            .Columns.Add("公司名称", GetType(String))
            .Columns.Add("公司联系人", GetType(String))
            .Columns.Add("公司电话", GetType(String))
            .Columns.Add("公司手机", GetType(String))
            .Columns.Add("公司传真", GetType(String))
            .Columns.Add("公司地址", GetType(String))
            .Columns.Add("公司邮箱", GetType(String))
            .Columns.Add("公司网址", GetType(String))
            .Columns.Add("公司开户行", GetType(String))
            .Columns.Add("公司帐号", GetType(String))
            .Columns.Add("公司税号", GetType(String))

            ' Values come from module-level company settings. Each argument lands in the column at
            ' the same position, so inserting a column above without adding its value here shifts
            ' every later field.
            .Rows.Add(LOC_Str_gsmc, LOC_Str_gslxr, LOC_Str_gsdh, LOC_Str_gssj, LOC_Str_gscz, LOC_Str_gsdz, LOC_Str_gse_mail, LOC_Str_gshttp, _
                      LOC_Str_gskhh, LOC_Str_gszh, LOC_Str_gssh)


        End With
    End Sub

    Public Sub Prn_Fill_Gysxx(ByVal Dt_Hz As DataTable, ByVal gysbh As String)
        Dim gysxx As New Class_GYS
        ' Loads the supplier record into gysxx.Gysxx, which the row below then reads field by
        ' field.
        gysxx.Gys_Read(gysbh, "")


        With Dt_Hz
            .Columns.Add("供应商编号", GetType(String))
            .Columns.Add("供应商名称", GetType(String))
            .Columns.Add("供应商类别", GetType(String))
            .Columns.Add("供应商电话", GetType(String))
            .Columns.Add("供应商手机", GetType(String))
            .Columns.Add("供应商传真", GetType(String))
            .Columns.Add("供应商邮箱", GetType(String))
            .Columns.Add("供应商网址", GetType(String))
            .Columns.Add("供应商邮编", GetType(String))
            .Columns.Add("供应商QQ", GetType(String))
            .Columns.Add("供应商地址", GetType(String))
            .Columns.Add("开户行1", GetType(String))
            .Columns.Add("帐号1", GetType(String))
            .Columns.Add("开户行2", GetType(String))
            .Columns.Add("帐号2", GetType(String))
            .Columns.Add("税号", GetType(String))
            .Columns.Add("货款结算方式", GetType(String))
            .Columns.Add("发货方式", GetType(String))
            .Columns.Add("经营范围", GetType(String))
            .Columns.Add("信用等级", GetType(String))
            .Columns.Add("付款期限", GetType(String))
            .Columns.Add("备注", GetType(String))
            .Columns.Add("总采购额", GetType(String))
            .Columns.Add("总计付款", GetType(String))
            .Columns.Add("总欠款", GetType(String))


            .Columns.Add("供应商联系人", GetType(String))
            .Columns.Add("供应商联系人职务1", GetType(String))
            .Columns.Add("供应商联系人电话1", GetType(String))
            .Columns.Add("供应商联系人手机1", GetType(String))
            .Columns.Add("供应商联系人qq1", GetType(String))
            .Columns.Add("供应商联系人email1", GetType(String))

            .Columns.Add("供应商联系人2", GetType(String))
            .Columns.Add("供应商联系人职务2", GetType(String))
            .Columns.Add("供应商联系人电话2", GetType(String))
            .Columns.Add("供应商联系人手机2", GetType(String))
            .Columns.Add("供应商联系人qq2", GetType(String))
            .Columns.Add("供应商联系人email2", GetType(String))

            .Columns.Add("供应商联系人3", GetType(String))
            .Columns.Add("供应商联系人职务3", GetType(String))
            .Columns.Add("供应商联系人电话3", GetType(String))
            .Columns.Add("供应商联系人手机3", GetType(String))
            .Columns.Add("供应商联系人qq3", GetType(String))
            .Columns.Add("供应商联系人email3", GetType(String))


            ' Contact slots Lxr(0) to Lxr(2) are read unconditionally, so the record must expose
            ' at least three contacts. The three totals are formatted with the unit-price format
            ' string LOA_Str_dj_xsd, while Fkqx uses plain ToString.
            .Rows.Add(gysxx.Gysxx.gysbh, gysxx.Gysxx.gysmc, gysxx.Gysxx.Lb, gysxx.Gysxx.Dh, gysxx.Gysxx.Sj, gysxx.Gysxx.Cz, _
                      gysxx.Gysxx.Email, gysxx.Gysxx.Http, gysxx.Gysxx.Yb, gysxx.Gysxx.qq, gysxx.Gysxx.Dz, gysxx.Gysxx.Khh0, _
                      gysxx.Gysxx.Zh0, gysxx.Gysxx.Khh1, gysxx.Gysxx.Zh1, _
                      gysxx.Gysxx.Sh, gysxx.Gysxx.Jsfs, gysxx.Gysxx.Fhfs, gysxx.Gysxx.Jyfw, gysxx.Gysxx.Xydj, _
                      gysxx.Gysxx.Fkqx.ToString, _
                      gysxx.Gysxx.Bz, _
                      gysxx.Gysxx.Zje.ToString(LOA_Str_dj_xsd), gysxx.Gysxx.Zfk.ToString(LOA_Str_dj_xsd), gysxx.Gysxx.Zqk.ToString(LOA_Str_dj_xsd), _
           gysxx.Gysxx.Lxr(0).Xm, gysxx.Gysxx.Lxr(0).Zw, gysxx.Gysxx.Lxr(0).Dh, gysxx.Gysxx.Lxr(0).Sj, gysxx.Gysxx.Lxr(0).Qq, gysxx.Gysxx.Lxr(0).Email, _
           gysxx.Gysxx.Lxr(1).Xm, gysxx.Gysxx.Lxr(1).Zw, gysxx.Gysxx.Lxr(1).Dh, gysxx.Gysxx.Lxr(1).Sj, gysxx.Gysxx.Lxr(1).Qq, gysxx.Gysxx.Lxr(1).Email, _
           gysxx.Gysxx.Lxr(2).Xm, gysxx.Gysxx.Lxr(2).Zw, gysxx.Gysxx.Lxr(2).Dh, gysxx.Gysxx.Lxr(2).Sj, gysxx.Gysxx.Lxr(2).Qq, gysxx.Gysxx.Lxr(2).Email)


        End With
    End Sub

    ''' <summary>
    ''' Customer counterpart of Prn_Fill_Gysxx. It also adds region and credit-limit columns and
    ''' reuses names such as 开户行1 and 税号, so supplier and customer details cannot share one table.
    ''' </summary>
    Public Sub Prn_Fill_khxx(ByVal Dt_Hz As DataTable, ByVal khbh As String)
        Dim khxx As New Class_Kh
        khxx.KH_Read(khbh, "")


        With Dt_Hz
            .Columns.Add("客户编号", GetType(String))
            .Columns.Add("客户名称", GetType(String))
            .Columns.Add("客户类别", GetType(String))
            .Columns.Add("客户电话", GetType(String))
            .Columns.Add("客户手机", GetType(String))
            .Columns.Add("客户传真", GetType(String))
            .Columns.Add("客户邮箱", GetType(String))
            .Columns.Add("客户网址", GetType(String))
            .Columns.Add("客户邮编", GetType(String))
            .Columns.Add("客户国别", GetType(String))
            .Columns.Add("客户省份", GetType(String))
            .Columns.Add("客户地区", GetType(String))
            .Columns.Add("客户QQ", GetType(String))
            .Columns.Add("客户地址", GetType(String))
            .Columns.Add("开户行1", GetType(String))
            .Columns.Add("帐号1", GetType(String))
            .Columns.Add("开户行2", GetType(String))
            .Columns.Add("帐号2", GetType(String))
            .Columns.Add("税号", GetType(String))
            .Columns.Add("货款结算方式", GetType(String))
            .Columns.Add("发货方式", GetType(String))
            .Columns.Add("经营范围", GetType(String))
            .Columns.Add("信用等级", GetType(String))
            .Columns.Add("欠款期限", GetType(String))
            .Columns.Add("欠款上限", GetType(String))
            .Columns.Add("备注", GetType(String))
            .Columns.Add("总销售额", GetType(String))
            .Columns.Add("总计收款", GetType(String))
            .Columns.Add("总欠款", GetType(String))


            .Columns.Add("客户联系人", GetType(String))
            .Columns.Add("客户联系人职务1", GetType(String))
            .Columns.Add("客户联系人电话1", GetType(String))
            .Columns.Add("客户联系人手机1", GetType(String))
            .Columns.Add("客户联系人qq1", GetType(String))
            .Columns.Add("客户联系人email1", GetType(String))

            .Columns.Add("客户联系人2", GetType(String))
            .Columns.Add("客户联系人职务2", GetType(String))
            .Columns.Add("客户联系人电话2", GetType(String))
            .Columns.Add("客户联系人手机2", GetType(String))
            .Columns.Add("客户联系人qq2", GetType(String))
            .Columns.Add("客户联系人email2", GetType(String))

            .Columns.Add("客户联系人3", GetType(String))
            .Columns.Add("客户联系人职务3", GetType(String))
            .Columns.Add("客户联系人电话3", GetType(String))
            .Columns.Add("客户联系人手机3", GetType(String))
            .Columns.Add("客户联系人qq3", GetType(String))
            .Columns.Add("客户联系人email3", GetType(String))


            ' Qksx and the three totals use LOA_Str_dj_xsd. Contact slots 0 to 2 must all exist.
            .Rows.Add(khxx.Khxx.Khbh, khxx.Khxx.Khmc, khxx.Khxx.Lb, khxx.Khxx.Dh, khxx.Khxx.Sj, khxx.Khxx.Cz, _
                      khxx.Khxx.Email, khxx.Khxx.Http, khxx.Khxx.Yb, khxx.Khxx.pq_gb, khxx.Khxx.pq_sf, khxx.Khxx.pq_dq, khxx.Khxx.qq, khxx.Khxx.Dz, khxx.Khxx.Khh0, _
                      khxx.Khxx.Zh0, khxx.Khxx.Khh1, khxx.Khxx.Zh1, _
                      khxx.Khxx.Sh, khxx.Khxx.Jsfs, khxx.Khxx.Fhfs, khxx.Khxx.Jyfw, khxx.Khxx.Xydj, _
                      khxx.Khxx.Qkqx.ToString, khxx.Khxx.Qksx.ToString(LOA_Str_dj_xsd), _
                      khxx.Khxx.Bz, khxx.Khxx.Zje.ToString(LOA_Str_dj_xsd), khxx.Khxx.Zsk.ToString(LOA_Str_dj_xsd), khxx.Khxx.Zqk.ToString(LOA_Str_dj_xsd), _
           khxx.Khxx.Lxr(0).Xm, khxx.Khxx.Lxr(0).Zw, khxx.Khxx.Lxr(0).Dh, khxx.Khxx.Lxr(0).Sj, khxx.Khxx.Lxr(0).Qq, khxx.Khxx.Lxr(0).Email, _
           khxx.Khxx.Lxr(1).Xm, khxx.Khxx.Lxr(1).Zw, khxx.Khxx.Lxr(1).Dh, khxx.Khxx.Lxr(1).Sj, khxx.Khxx.Lxr(1).Qq, khxx.Khxx.Lxr(1).Email, _
           khxx.Khxx.Lxr(2).Xm, khxx.Khxx.Lxr(2).Zw, khxx.Khxx.Lxr(2).Dh, khxx.Khxx.Lxr(2).Sj, khxx.Khxx.Lxr(2).Qq, khxx.Khxx.Lxr(2).Email)


        End With
    End Sub

    ''' <summary>
    ''' Dt should arrive with no columns and no rows: rows are addressed by the grid index i, and
    ''' column k in Dt must line up with grid column k. When Prn_Emy_Row is False and
    ''' Empty_Val_Col_Name is set, rows whose value in that column is empty are dropped and any 序号
    ''' column is renumbered.
    ''' </summary>
    Public Sub Prn_Fill_Dgv_To_DataTable(ByRef Dt As DataTable, ByRef Dgv As DataGridView, ByVal Prn_Emy_Row As Boolean, ByVal Empty_Val_Col_Name As String)
        ' Each print format string is kept only if it is one of the six patterns with 1 to 6
        ' decimals. Anything else, such as "0" or "0.0000000", is overwritten in the shared
        ' variable itself, so later calls see the corrected value.
        Select Case LOC_Str_Prn_JE_Xsd
            Case "0.0", "0.00", "0.000", "0.0000", "0.00000", "0.000000"
            Case Else
                LOC_Str_Prn_JE_Xsd = "0.00"
        End Select

        Select Case LOC_Str_Prn_DJ_Xsd
            Case "0.0", "0.00", "0.000", "0.0000", "0.00000", "0.000000"
            Case Else
                ' Unit prices fall back to the general price format, and discount or rate (below)
                ' to OC_format_ZK_Xsd, rather than to a fixed "0.00".
                LOC_Str_Prn_DJ_Xsd = LOA_Str_dj_xsd
        End Select

        Select Case LOC_Str_Prn_ZK_Xsd
            Case "0.0", "0.00", "0.000", "0.0000", "0.00000", "0.000000"
            Case Else
                LOC_Str_Prn_ZK_Xsd = OC_format_ZK_Xsd
        End Select

        '添加列
        For i As Integer = 0 To Dgv.Columns.Count - 1
            ' Every column is text, so numbers keep exactly the digits produced by the formatting
            ' below.
            Dt.Columns.Add(Dgv.Columns(i).Name, GetType(String))
        Next

        Dim Bl_Jine As Boolean = False
        Dim Bl_HSJine As Boolean = False
        Dim Bl_BHSJine As Boolean = False

        For i As Integer = 0 To Dgv.Rows.Count - 1
            ' Adds an empty row whose index equals i only because Dt started with no rows.
            Dt.Rows.Add() '添加行

            For k As Integer = 0 To Dgv.Columns.Count - 1
                ' Starts from the text the grid displays. The numeric columns below overwrite this
                ' with their own formatting.
                Dt.Rows(i).Item(k) = Dgv.Rows(i).Cells(k).FormattedValue
                If Bl_Jine Then
                    Dt.Rows(i).Item("单价") = Dgv.Rows(i).Cells("不含税单价").FormattedValue
                End If
                If Bl_HSJine Then
                    Dt.Rows(i).Item("金额") = Dgv.Rows(i).Cells("含税金额").FormattedValue
                End If
                If Bl_BHSJine Then
                    Dt.Rows(i).Item("税前金额") = Dgv.Rows(i).Cells("不含税金额").FormattedValue
                End If
                ' For example, "A[1]" is stored as "A【1】".
                If Dt.Rows(i).Item(k).ToString.IndexOf("[") >= 0 Then
                    Dt.Rows(i).Item(k) = Dt.Rows(i).Item(k).ToString.Replace("[", "【").Replace("]", "】") '防止fastreport解析fastreport内置的函数
                End If

                If Bl_Jine Then
                    Dt.Rows(i).Item(k) = Dt.Rows(i).Item(k).ToString.Replace("[", "【").Replace("]", "】") '防止fastreport解析fastreport内置的函数
                End If
                ' Amount, price and rate columns are rebuilt from the raw cell Value, converted to
                ' Decimal. With an amount format of "0.00", a value of 12.5 prints as "12.50". A
                ' null or DBNull value keeps the displayed text copied above.
                Select Case Dgv.Columns(k).Name
                    Case "金额", "含税金额", "不含税金额", "入库金额"
                        If IsDBNull(Dgv.Rows(i).Cells(k).Value) OrElse IsNothing(Dgv.Rows(i).Cells(k).Value) Then
                        Else
                            Dt.Rows(i).Item(k) = OC_DbFiledVal_Ret_DecimalVal(Dgv.Rows(i).Cells(k).Value).ToString(LOC_Str_Prn_JE_Xsd)
                        End If
                    Case "加工单价", "单价", "含税单价", "不含税单价", "新成本单价", "出库单价"
                        If IsDBNull(Dgv.Rows(i).Cells(k).Value) OrElse IsNothing(Dgv.Rows(i).Cells(k).Value) Then
                        Else
                            Dt.Rows(i).Item(k) = OC_DbFiledVal_Ret_DecimalVal(Dgv.Rows(i).Cells(k).Value).ToString(LOC_Str_Prn_DJ_Xsd)
                        End If
                    Case "折扣", "税率"
                        If IsDBNull(Dgv.Rows(i).Cells(k).Value) OrElse IsNothing(Dgv.Rows(i).Cells(k).Value) Then
                        Else
                            Dt.Rows(i).Item(k) = OC_DbFiledVal_Ret_DecimalVal(Dgv.Rows(i).Cells(k).Value).ToString(LOC_Str_Prn_ZK_Xsd)
                        End If
                    Case "图片路径"
                End Select

            Next
        Next

        '如果不打印空行，删除所有指定列为空的行
        If Not Prn_Emy_Row And Empty_Val_Col_Name <> "" Then
            ' Rows are only removed when the named column exists. The loop runs backwards so each
            ' RemoveAt shifts only rows already checked. With rows 0 to 3 where rows 1 and 3 are
            ' empty, row 3 goes first, then row 1.
            If Check_Dt_ColName_Exist_Flag(Dt, Empty_Val_Col_Name) Then
                For i As Integer = Dt.Rows.Count - 1 To 0 Step -1
                    If Dt.Rows(i).Item(Empty_Val_Col_Name).ToString = "" Then
                        Dt.Rows.RemoveAt(i)
                    End If
                Next
            End If

            '添加序号  加打印序号
            For k As Integer = 0 To Dt.Columns.Count - 1
                ' Renumbering runs only inside the empty-row branch. After removals the sequence
                ' column reads 1..n with no gaps. When empty rows are kept, the sequence column
                ' keeps the grid's own text.
                If Dt.Columns(k).ColumnName = "序号" Then
                    Dim q As Integer = 0
                    For i As Integer = 0 To Dt.Rows.Count - 1
                        q = q + 1
                        Dt.Rows(i).Item("序号") = q
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Puts a single named string value into the first row, creating that row if the table is
    ''' empty. Any other rows get DBNull in the new column, and an existing column name makes
    ''' Columns.Add throw.
    ''' </summary>
    Public Sub Dt_Add_ColAndVal_Str(ByVal Dt As DataTable, ByVal ColName As String, ByVal ColVal As String)
        If Dt.Rows.Count = 0 Then Dt.Rows.Add()
        Dt.Columns.Add(ColName, GetType(String))
        Dt.Rows(0).Item(ColName) = ColVal
    End Sub

    ''' <summary>
    ''' Same as Dt_Add_ColAndVal_Str but with a Decimal column, so the report receives a number it
    ''' can format or sum itself.
    ''' </summary>
    Public Sub Dt_Add_ColAndVal_Num(ByVal Dt As DataTable, ByVal ColName As String, ByVal ColVal As Decimal)
        If Dt.Rows.Count = 0 Then Dt.Rows.Add()
        Dt.Columns.Add(ColName, GetType(Decimal))
        Dt.Rows(0).Item(ColName) = ColVal
    End Sub

End Module
End Namespace
