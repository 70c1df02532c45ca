' Shared WinForms helpers: printing label rows from a DataGridView through FastReport, appending
' an entry to the 类别 table, moving focus between input controls on arrow and Enter keys, opening
' reminder report forms, letting the user pick a value in frmselect_dgv_simp_select, and reading
' one row of 业务单据明细. Queries go through mdl_数据库相关.CNmain.RunSql with a reader variable that the
' method then reads and closes in its Finally block. Text values are placed in the SQL between
' single quotes, with any quote inside them doubled.
Imports System.Data.OleDb
Imports LitJson


Namespace MyProg
Partial Module Mdl_公共子程序
    Public Sub Prn_bq(ByRef Dgv As DataGridView, ByVal Bq_Type As String,
    Optional ByVal _PrinterName As String = "",
    Optional ByVal _Edit_Flag As Boolean = False,
    Optional ByVal _FrxFilename As String = ""
 )
        ' The report binds to two tables by name: 公司信息, filled by Prn_Fill_Gsxx, and 明细记录, filled
        ' from the grid rows.
        Dim Cpbq_Type As String
        Dim Dset As New DataSet()
        Dim Dtab1 As DataTable
        Dim Dtab2 As New DataTable()
        Dtab2.TableName = "公司信息"
        Dset.Tables.Add(Dtab2)

        Dtab1 = New DataTable()
        Dtab1.TableName = "明细记录"

        Dset.Tables.Add(Dtab1)

        Fastreport_Prn.Mdl_prn.Prn_Fill_Gsxx(Dtab2)

        ' The grid is read keyed on 产品编号, or on 客户编号 when Bq_Type is 客户标签. The flag passed on is
        ' True whenever LOC_Int_Prn_Emp_Row is non-zero.
        Cpbq_Type = "产品编号"
        If Bq_Type = "客户标签" Then Cpbq_Type = "客户编号"
        Fastreport_Prn.Mdl_prn.Prn_Fill_Dgv_To_DataTable(Dtab1, Dgv, Mdl_全局变量.LOC_Int_Prn_Emp_Row <> 0, Cpbq_Type)

        Using report1 As New FastReport.Report()
        report1.RegisterData(Dset)

        report1.PrintSettings.ShowDialog = False
        ' Edit mode opens the given template in the FastReport designer and prints nothing.
        If _Edit_Flag = True Then
            report1.Load(_FrxFilename)
            report1.Design()
        Else

            ' With no printer named, frmprndj picks the template, printer and copies, and its
            ' template defaults to LOC_Str_PrnFile_Cpbq when _FrxFilename is empty. A cancelled
            ' dialog or a blank template name leaves without printing, and Exit Sub still disposes
            ' the dialog and the report through their Using blocks.
            If _PrinterName = "" Then
                Using _frmpre As New frmprndj(Dgv,
                  CStr(IIf((_FrxFilename <> ""), _FrxFilename, Mdl_全局变量.LOC_Str_PrnFile_Cpbq)),
                Bq_Type)
                _frmpre.chkpic.Visible = False
                _frmpre.cmbprnfilename.Visible = True
                If _frmpre.ShowDialog <> DialogResult.OK Then Exit Sub
                If _frmpre.cmbprnfilename.Text = "" Then Exit Sub
                ' Template names from the dialog are relative to the application's start-up
                ' folder.
                report1.Load(Application.StartupPath + "\" + _frmpre.cmbprnfilename.Text)
                report1.PrintSettings.Printer = _frmpre.CmbPrinter.Text
                report1.PrintSettings.Copies = _frmpre.NUDcopierNum.Value
                ' With Pre_Flag set, the report is shown as a preview instead of being sent to the
                ' printer.
                If _frmpre.Pre_Flag = True Then
                    report1.Show(True)
                    Exit Sub
                End If
                End Using
            Else
                ' A named printer skips the dialog and prints straight away.
                report1.PrintSettings.Printer = _PrinterName
            End If
            report1.PrintSettings.ShowDialog = False
            report1.Print()
        End If
        End Using
    End Sub
    ''' <summary>
    ''' Appends lbmc to the 类别 rows of item LbType, with 顺序 one above the current highest (a highest
    ''' of 5 gives 6), or 1 when the item has no rows yet; 类别层次 is always 1. Returns False and shows
    ''' a message if either statement fails.
    ''' </summary>
    Public Function LB_Add(ByVal lbmc As String, ByVal LbType As String) As Boolean
        Dim reader As OleDbDataReader = Nothing
        Dim olang As Integer
        olang = 1
        Try
            ' Top 1 with a descending order fetches the highest 顺序 for this item.
            mdl_数据库相关.CNmain.RunSql("select top 1 顺序 from 类别 where 项目='" & Replace(LbType, "'", "''") & "' order by 顺序 desc ", reader)
            If Not reader.HasRows Then
                olang = 1
            Else
                reader.Read()
                olang = reader("顺序") + 1
            End If
            reader.Close()
            mdl_数据库相关.CNmain.RunSql("insert into [类别] (顺序,类别,类别层次,项目) values (" & olang & ",'" & Replace(lbmc, "'", "''") & "'," & 1 & ",'" & Replace(LbType, "'", "''") & "')")
            ' Runs only after a successful insert.
            SysVal_read(LbType)
            Return True
        Catch ex As Exception
            MessageBox.Show("添加信息:" + LbType + " 失败！" + vbCrLf + ex.Message)
            Return False
        Finally
            If Not IsNothing(reader) Then
                reader.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Moves focus away from sender for a key press and reports the direction: "up" for the
    ''' previous control, "down" for the next, and "" when the key is not handled. SelectNextControl
    ''' is called with tab stops only, nested controls and wrap-around, so moving forward from the
    ''' last control goes back to the first.
    ''' </summary>
    Public Function Proc_Cmb_Key(ByRef F As Form, ByRef sender As Object, ByVal e As KeyEventArgs) As String
        If TypeOf sender Is TextBox Then
            Select Case e.KeyCode
                Case Keys.Up
                    F.SelectNextControl(sender, False, True, True, True)
                    Return "up"
                Case Keys.Down, Keys.Return
                    F.SelectNextControl(sender, True, True, True, True)
                    Return "down"
            End Select
        End If

        If TypeOf sender Is ComboBox Then
            Select Case e.KeyCode
                ' Left and Right only leave a ComboBox when the caret is at the start or end of
                ' its text, so otherwise they still move the caret inside it.
                Case Keys.Left
                    If CType(sender, ComboBox).SelectionStart = 0 Then
                        F.SelectNextControl(sender, False, True, True, True)
                        Return "up"
                    End If
                Case Keys.Right
                    If CType(sender, ComboBox).SelectionStart = CType(sender, ComboBox).Text.Length Then
                        F.SelectNextControl(sender, True, True, True, True)
                        Return "down"
                    End If
                Case Keys.Enter
                    F.SelectNextControl(sender, True, True, True, True)
                    Return "down"
            End Select
        End If

        ' Only Enter is handled here; arrow keys are left to these controls.
        If TypeOf sender Is NumericUpDown Or TypeOf sender Is DateTimePicker Then
            Select Case e.KeyCode
                Case Keys.Enter
                    F.SelectNextControl(sender, True, True, True, True)
                    Return "down"
            End Select
        End If
        If TypeOf sender Is CheckBox Then
            Select Case e.KeyCode
                Case Keys.Up
                    F.SelectNextControl(sender, False, True, True, True)
                    Return "up"
                Case Keys.Down, Keys.Return
                    F.SelectNextControl(sender, True, True, True, True)
                    Return "down"
            End Select
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Returns False at once when LOC_Int_SoftStart_Tx_Kcbj is 0. Otherwise the form is shown
    ''' minimized while Find_sp runs. It is then closed if its grid has no DataSource or exactly one
    ''' row; if not, it is restored and focused and the function returns True.
    ''' </summary>
    Public Function TX_Kcbj() As Boolean
        If LOC_Int_SoftStart_Tx_Kcbj = 0 Then Return False

        Dim Frmkcbj As New frmreport_kcbj

        If Not (Not Frmkcbj Is Nothing AndAlso Not Frmkcbj.IsDisposed) Then Return False
        Frmkcbj.WindowState = FormWindowState.Minimized
        Frmkcbj.Show()
        Frmkcbj.Find_sp()
        If Frmkcbj.DGV.DataSource Is Nothing Then
            Frmkcbj.Close()
            Return False
        End If
        ' This form tests for one row, where the other reminder forms test for zero.
        If Frmkcbj.DGV.Rows.Count = 1 Then
            Frmkcbj.Close()
            Return False
        End If
        Frmkcbj.WindowState = FormWindowState.Normal
        Frmkcbj.Focus()
        Return True
    End Function
    ''' <summary>
    ''' With check_set_flag True, the LOC_Int_Tx_Dsh_software_start setting is honoured and an empty
    ''' result closes the form. With False, the form opens regardless and stays open when empty,
    ''' closing only if Find_sp left no DataSource.
    ''' </summary>
    Public Function TX_dsh(ByVal check_set_flag As Boolean) As Boolean
        If check_set_flag = True Then
            If LOC_Int_Tx_Dsh_software_start = 0 Then Return False
        End If
        Dim frm As New frmreport_dsh

        If Not (Not frm Is Nothing AndAlso Not frm.IsDisposed) Then Return False
        frm.WindowState = FormWindowState.Minimized
        frm.Show()
        frm.Find_sp()
        If frm.DGV.DataSource Is Nothing Then
            frm.Close()
            Return False
        End If
        If check_set_flag = True Then
            If frm.DGV.Rows.Count = 0 Then
                frm.Close()
                Return False
            End If
        End If
        frm.WindowState = FormWindowState.Normal
        frm.Focus()
        Return True
    End Function

    ''' <summary>
    ''' Same pattern as TX_dsh, gated by LOC_Int_TX_jhrq_ywdj_software_start.
    ''' </summary>
    Public Function TX_jhrq_ywdj(ByVal check_set_flag As Boolean) As Boolean
        If check_set_flag = True Then
            If LOC_Int_TX_jhrq_ywdj_software_start = 0 Then Return False
        End If

        Dim frm As New frmreport_TX_jhrq_ywdj

        If Not (Not frm Is Nothing AndAlso Not frm.IsDisposed) Then Return False

        frm.WindowState = FormWindowState.Minimized

        frm.Show()

        frm.Find_sp()

        If frm.DGV.DataSource Is Nothing Then
            frm.Close()
            Return False
        End If

        If check_set_flag = True Then
            If frm.DGV.Rows.Count = 0 Then
                frm.Close()
                Return False
            End If
        End If

        frm.WindowState = FormWindowState.Normal
        frm.Focus()
        Return True
    End Function


    ''' <summary>
    ''' Same pattern as TX_dsh, gated by LOC_Int_TX_jhrq_cp_software_start.
    ''' </summary>
    Public Function TX_jhrq_cp(ByVal check_set_flag As Boolean) As Boolean
        If check_set_flag = True Then
            If LOC_Int_TX_jhrq_cp_software_start = 0 Then Return False
        End If
        Dim frm As New frmreport_TX_jhrq_cp

        If Not (Not frm Is Nothing AndAlso Not frm.IsDisposed) Then Return False
        frm.WindowState = FormWindowState.Minimized
        frm.Show()
        frm.Find_sp()
        If frm.DGV.DataSource Is Nothing Then
            frm.Close()
            Return False
        End If

        If check_set_flag = True Then
            If frm.DGV.Rows.Count = 0 Then
                frm.Close()
                Return False
            End If
        End If

        frm.WindowState = FormWindowState.Normal
        frm.Focus()
        Return True
    End Function
    ''' <summary>
    ''' Lists every entry of SysVal_Hjh_name as a one-column table, shows it in the selection
    ''' dialog, and returns the 货架号 of the current row, or "" if the dialog is cancelled or anything
    ''' throws. An empty array has upper bound -1, so the loop then adds no rows.
    ''' </summary>
    Public Function Select_Hjh() As String
        Dim Dtab As New DataTable()
        Dim reader As OleDbDataReader = Nothing
        Try
            Dtab.Columns.Add("货架号", GetType(String))
            Dim ss As Integer
            Dim Drow As DataRow
            For ss = 0 To SysVal_Hjh_name.GetUpperBound(0)
                Drow = Dtab.NewRow
                Drow("货架号") = SysVal_Hjh_name(ss)
                Dtab.Rows.Add(Drow)
            Next
            Dim frmselect_dgv_simple_table As New frmselect_dgv_simp_select("选择货架号", Dtab)
            If frmselect_dgv_simple_table.ShowDialog <> Windows.Forms.DialogResult.OK Then Return ""
            Return frmselect_dgv_simple_table.DGV.CurrentRow.Cells("货架号").Value.ToString
        Catch ex As Exception
            MessageBox.Show("选择货架号失败!" + vbCrLf + ex.Message)
            Return ""
        Finally
            If Not IsNothing(reader) Then
                reader.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same as Select_Hjh, listing SysVal_WLGS_name under 物流公司.
    ''' </summary>
    Public Function Select_WLGS() As String
        Dim Dtab As New DataTable()
        Dim reader As OleDbDataReader = Nothing
        Try
            Dtab.Columns.Add("物流公司", GetType(String))
            Dim ss As Integer
            Dim Drow As DataRow
            For ss = 0 To SysVal_WLGS_name.GetUpperBound(0)
                Drow = Dtab.NewRow
                Drow("物流公司") = SysVal_WLGS_name(ss)
                Dtab.Rows.Add(Drow)
            Next
            Dim frmselect_dgv_simple_table As New frmselect_dgv_simp_select("选择物流公司", Dtab)
            If frmselect_dgv_simple_table.ShowDialog <> Windows.Forms.DialogResult.OK Then Return ""
            Return frmselect_dgv_simple_table.DGV.CurrentRow.Cells("物流公司").Value.ToString
        Catch ex As Exception
            MessageBox.Show("选择物流公司失败!" + vbCrLf + ex.Message)
            Return ""
        Finally
            If Not IsNothing(reader) Then
                reader.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Lists every 产品批次表 row of product cpbh, ordered by 仓库 then 批次, and returns only the 批次 of the
    ''' chosen row, so the chosen 仓库 is not passed back. Returns "" on cancel or error.
    ''' </summary>
    Public Function Select_pc(ByVal cpbh As String) As String
        Dim Dtab As New DataTable()
        Dim reader As OleDbDataReader = Nothing
        Try
            Dtab.Columns.Add("仓库", GetType(String))
            Dtab.Columns.Add("批次", GetType(String))
            Dtab.Columns.Add("数量", GetType(Decimal))
            Dtab.Columns.Add("生产日期", GetType(String))
            Dtab.Columns.Add("到期日期", GetType(String))
            Dim Drow As DataRow
            mdl_数据库相关.CNmain.RunSql("select 仓库,批次,数量,生产日期,到期日期 from [产品批次表] where 产品编号='" & Replace(cpbh, "'", "''") & "' order by 仓库,批次 ", reader)

            While reader.Read
                Drow = Dtab.NewRow
                Drow("仓库") = reader("仓库")
                Drow("批次") = reader("批次")
                Drow("数量") = reader("数量")
                Drow("生产日期") = reader("生产日期")
                Drow("到期日期") = reader("到期日期")
                Dtab.Rows.Add(Drow)
            End While
            Dim frmselect_dgv_simple_table As New frmselect_dgv_simp_select("选择批次", Dtab)
            If frmselect_dgv_simple_table.ShowDialog <> Windows.Forms.DialogResult.OK Then Return ""
            Return frmselect_dgv_simple_table.DGV.CurrentRow.Cells("批次").Value.ToString
        Catch ex As Exception
            MessageBox.Show("选择批次失败!" + vbCrLf + ex.Message)
            Return ""
        Finally
            If Not IsNothing(reader) Then
                reader.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads 单价, 折扣 and 税率 from the first 业务单据明细 row matching FromYwlx, DJbh and Cpbh, converting
    ''' each through OC_DbFiledVal_Ret_DecimalVal. When DJbh is blank or no row matches, it returns
    ''' False with the outputs untouched. On an exception it shows a message box and returns False.
    ''' </summary>
    Public Function Get_YwdjMx_Cp_DjZkSuili_from_DjbhANDCpbh(ByVal FromYwlx As String, ByVal RecYwlx As String, ByVal DJbh As String, ByVal Cpbh As String,
                                          ByRef RetDj As Decimal,
                                          ByRef RetZk As Decimal,
                                          ByRef RetSuiLi As Decimal
                                      ) As Boolean
        Dim Aryvar(0) As String
        Dim olang As Integer
        olang = 0
        Dim reader As OleDbDataReader = Nothing
        Try
            If (OC_DbFiledVal_Ret_StrVal(DJbh)) = "" Then Return False

            mdl_数据库相关.CNmain.RunSql("select [单价],[折扣],[税率]  from [业务单据明细] where [业务类型]='" & Replace(FromYwlx, "'", "''") & "' and 单据编号='" & Replace(DJbh, "'", "''") & "' and 产品编号='" & Replace(Cpbh, "'", "''") & "'", reader)
            If Not reader.HasRows Then
                Return False
            Else
                reader.Read()
            End If
            RetDj = OC_DbFiledVal_Ret_DecimalVal(reader("单价"))
            RetZk = OC_DbFiledVal_Ret_DecimalVal(reader("折扣"))
            RetSuiLi = OC_DbFiledVal_Ret_DecimalVal(reader("税率"))
            Return True
        Catch ex As Exception
            MsgBox("读取单据明细里产品的单价\折扣\税率失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(reader) Then
                reader.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as the previous function, returning six quantity and amount fields of the
    ''' matched row through the ByRef outputs.
    ''' </summary>
    Public Function Get_YwdjMx_Cp_sl_alreadyrksl_alreadycksl_pdqsl_pdqje_yksl_from_DjbhANDCpbh(ByVal FromYwlx As String, ByVal RecYwlx As String, ByVal DJbh As String, ByVal Cpbh As String,
                                          ByRef RetSL As Decimal,
                                          ByRef RetAlreadyRksl As Decimal, ByRef RetAlreadyCksl As Decimal,
                                          ByRef RetPDqSL As Decimal, ByRef RetPdqje As Decimal, ByRef RetPdyks As Decimal
                                      ) As Boolean
        Dim Aryvar(0) As String
        Dim olang As Integer
        olang = 0
        Dim reader As OleDbDataReader = Nothing
        Try
            If (OC_DbFiledVal_Ret_StrVal(DJbh)) = "" Then Return False
            mdl_数据库相关.CNmain.RunSql("select [数量],[已入库数量],[已出库数量],[盘点前数量],[盘点前金额],[盈亏数量]  from [业务单据明细] where [业务类型]='" & Replace(FromYwlx, "'", "''") & "' and 单据编号='" & Replace(DJbh, "'", "''") & "' and 产品编号='" & Replace(Cpbh, "'", "''") & "'", reader)
            If Not reader.HasRows Then
                Return False
            Else
                reader.Read()
            End If
            RetSL = (OC_DbFiledVal_Ret_DecimalVal(reader("数量")))
            RetAlreadyRksl = (OC_DbFiledVal_Ret_DecimalVal(reader("已入库数量")))
            RetAlreadyCksl = (OC_DbFiledVal_Ret_DecimalVal(reader("已出库数量")))
            RetPDqSL = (OC_DbFiledVal_Ret_DecimalVal(reader("盘点前数量")))
            RetPdqje = (OC_DbFiledVal_Ret_DecimalVal(reader("盘点前金额")))
            RetPdyks = (OC_DbFiledVal_Ret_DecimalVal(reader("盈亏数量")))

            Return True
        Catch ex As Exception
            MsgBox("读取单据明细里产品的 数量信息 失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(reader) Then
                reader.Close()
            End If
        End Try
    End Function
End Module
End Namespace
