' Prepares the sales-contract entry window: it resets the header fields, builds the line-item
' grid, applies default cell values and permission-based hiding, and then locks or unlocks
' controls according to a work-state string. Control runs from Load to Clear_val and then to
' Dgv_init. At its end, Dgv_init calls DGV_Default_Val, Check_Qx, Re_Cmp_HjVal and finally
' Set_Window_Work_State, passing the stored Work_State_str. The grid's column schema is kept in
' the parallel arrays DGVCOL_name, DGVCOL_Type and DGVCOL_DispFlag, which are shared with
' Class_Dgv through two read-only properties. Cell edits turn numeric input into Decimal values,
' cap it at OC_Max_Val, and recompute the row and the totals.
Imports lanrinia.MyVal.Mdl_全局常量
Imports lanrinia.MyPublicFun.Mdl_公共函数
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.Mdl_全局变量
Imports lanrinia.MyGhgl.Mdl_相关函数_供货管理
Imports lanrinia.MyDataBase.Mdl_相关函数_数据库类相关
Imports lanrinia.MyDataBase
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MyWglf.Mdl_相关函数_日志类
Imports lanrinia.MyDJBH.Mdl_单据编号
Imports lanrinia.Mdl_公式计算
Imports lanrinia.MyDjLock.Mdl_相关函数_业员单据锁
Imports lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu
Partial Public Class frmyw_xsht
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores the state in Work_State_str so that Dgv_init can apply it again after a rebuild.
    ''' Returns False only in the "新增" case when both save permissions are missing, and it closes
    ''' the form first in that case. The other listed states, and any unlisted string, return True.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        ' The document-date permission is checked for every state, so without it DTPrq stays
        ' disabled even for new documents; nothing in this file enables it again.
        If OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") = False Then
            DTPrq.Enabled = False
        End If
        Select Case _Work_State_str
            Case "查看" '具有只读的权限。
                Lock_All()
            Case "新增"
                ' Both permission checks always run because this uses And rather than AndAlso; the
                ' form closes only when neither the pending-review save nor the formal save is
                ' allowed.
                If OC_Check_Ygqx("销售合同_存为待审核单", False, "") = False And OC_Check_Ygqx("销售合同_存为正式单", False, "") = False Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Close()
                    Return False
                End If
            Case "更改待审核单"
                ' Without the change permission, editing a pending-review document becomes a
                ' locked view, yet the method still returns True so the caller carries on.
                If OC_Check_Ygqx("销售合同_待审核单_更改", False, "") = False Then
                    Lock_All()
                End If
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Disables every header input, makes the grid read-only, and hides the save, edit, read and
    ''' select buttons. Hiding BtnSave also turns off the unsaved-rows prompt in FormClosing, which
    ''' requires the button to be visible.
    ''' </summary>
    Private Sub Lock_All()
        Uc_kh1.LockAll()
        DGV.ReadOnly = True
        DTPrq.Enabled = False
        DTPyxrq.Enabled = False
        DTPjhrq.Enabled = False
        CmbJsr.Enabled = False
        cmbdjbz.Enabled = False
        cmbxs_type.Enabled = False
        TxtDjbh.Enabled = False
        BtnSave.Visible = False
        BtnEdit.Visible = False
        cmbDj_State.Enabled = False
        TxtOther_ydsx.Enabled = False
        BtnRead_htfb.Visible = False
        txtQDDD.Enabled = False
        BtnSelect_yggh.Visible = False
        '单据图片
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False
        ' The picture list reacts to the formal-save permission even in a locked view: with that
        ' permission it stays usable and gets Work_db_flag = True; without it, the list and its
        ' label are hidden and disabled.
        If OC_Check_Ygqx("销售合同_存为正式单", False, "") = False Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when Close_Window_Prompt_Flag is True, BtnSave is both enabled
    ''' and visible, and at least one row has a "产品编号" value. Answering No cancels the close; every
    ''' other path lets the form close.
    ''' </summary>
    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Close_Window_Prompt_Flag = False Then
            Return
        End If
        If BtnSave.Enabled = True And BtnSave.Visible = True Then
            If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") = True Then
                If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

#Region "   表格初始化"
    ''' <summary>
    ''' The "客户类别" system values are read before Clear_val fills the customer control; the left tree
    ''' goes into panmenu last.
    ''' </summary>
    Private Sub me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SysVal_read("客户类别")
        Clear_val()

        Load_UCleftTree(UClefttree, panmenu)
    End Sub

    ''' <summary>
    ''' Returns the form to a blank new document. Dgv_init runs first, so the grid and its columns
    ''' exist before Re_Cmp_HjVal totals them further down.
    ''' </summary>
    Private Sub Clear_val()
        Uc_kh1.Fill_Val()
        Uc_kh1.cmbkh.Text = ""

        Dgv_init()
        Sou_djbh = ""
        ' Asks for a fresh "销售合同" document number every time the form is cleared.
        TxtDjbh.Text = GetORSet_New_Djbh("销售合同", False, True)
        DTPrq.Value = Now
        DTPyxrq.Value = Now
        DTPjhrq.Value = Now
        ' Each combo is filled and then given empty Text, so nothing is preselected until the user
        ' picks a value.
        Fill_DjState(cmbDj_State, False)
        Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        Fill_xstype(cmbxs_type, False)
        cmbxs_type.Text = ""
        CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""
        txtQDDD.Text = ""
        Lbgh.Text = OC_Curr_Gh
        ' The totals are computed again here because the grid was rebuilt with empty rows above.
        Re_Cmp_HjVal()
        ' The review and void flags start as False for a new document.
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False
        TxtOther_ydsx.Text = ""
        Fill_ALL_ywlx(cmbsendywlx, False)
        ' The business type defaults to LOA_Str_sendmessage_Xsht rather than being left blank like
        ' the other combos.
        cmbsendywlx.Text = LOA_Str_sendmessage_Xsht
        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""
        Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""
        ' The picture list is cleared and its label refreshed, so no pictures from an earlier
        ' document remain.
        UC_ywdj_pic_list1.cls()
        lbdispic_text()
    End Sub

    ''' <summary>
    ''' Builds the column schema, creates a DataTable with pre-numbered empty rows, binds it through
    ''' Class_Dgv, and then sets which cells can be edited. Any error is shown in a message box and
    ''' the totals are still recomputed in Finally. DGVCOL_Sort is written at each index but not
    ''' resized here, so it must already hold at least one slot per column.
    ''' </summary>
    Private Sub Dgv_init()
        Try
            Dim Col_Index As Integer
            With DGV
                Dim DgvDt As DataTable
                Dim Row_Index As Integer

                DgvDt = New DataTable
                ' The three arrays start with 101 slots (0 to 100) and are trimmed once the last
                ' column has been added.
                ReDim DGVCOL_name(100)
                ReDim DGVCOL_Type(100)
                ReDim DGVCOL_DispFlag(100)


                ' Array position is the column order. "序号" is index 0, and the last column,
                ' "辅助编号2", ends up at index 48, giving 49 columns.
                Col_Index = 0
                DGVCOL_name(Col_Index) = "序号"
                DGVCOL_Type(Col_Index) = GetType(Integer)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "产品编号"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "产品名称"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "规格型号"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                '-------------------------
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "类别"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "单位"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                ' Quantity and price columns are typed String, so a cell can hold the text the
                ' user typed until CellEndEdit evaluates it with CmpGs and writes a number back.
                DGVCOL_name(Col_Index) = "数量"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "单位2"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "单位2_换算"
                DGVCOL_Type(Col_Index) = GetType(Decimal)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "数量2"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "含税单价"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "含税金额"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "税率"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "折扣"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "不含税单价"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "不含税金额"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "备注"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "要求到货日期"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "单品重量"
                DGVCOL_Type(Col_Index) = GetType(Decimal)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "重量小计"
                DGVCOL_Type(Col_Index) = GetType(Decimal)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "成本单价"
                DGVCOL_Type(Col_Index) = GetType(Decimal)
                ' A DispFlag of False keeps cost, purchase-price and similar internal columns out
                ' of the displayed grid; Check_Qx applies per-user price rules on top of this.
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "成本金额"
                DGVCOL_Type(Col_Index) = GetType(Decimal)
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "总库存数"
                DGVCOL_Type(Col_Index) = GetType(Decimal)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "库存下限"
                DGVCOL_Type(Col_Index) = GetType(Decimal)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "需求数"
                DGVCOL_Type(Col_Index) = GetType(Decimal)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "报损数"
                DGVCOL_Type(Col_Index) = GetType(Decimal)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "销售价"
                DGVCOL_Type(Col_Index) = GetType(Decimal)
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "进货价"
                DGVCOL_Type(Col_Index) = GetType(Decimal)
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                '-------------------------
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "最新销售客户"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "最新销售单价"
                DGVCOL_Type(Col_Index) = GetType(Decimal)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "最新销售日期"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "货架号"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "工艺1"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "工艺2"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "工艺3"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "工艺4"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "工艺5"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "产地"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "品牌"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "材质"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "其它属性"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = True
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "最后进货价"
                DGVCOL_Type(Col_Index) = GetType(Decimal)
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "建档时间"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "最后变更时间"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "最后进货时间"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "产品简介"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "图片路径"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "辅助编号1"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                Col_Index = Col_Index + 1
                DGVCOL_name(Col_Index) = "辅助编号2"
                DGVCOL_Type(Col_Index) = GetType(String)
                DGVCOL_DispFlag(Col_Index) = False
                DGVCOL_Sort(Col_Index) = ""
                '------------
                ReDim Preserve DGVCOL_name(Col_Index)
                ReDim Preserve DGVCOL_Type(Col_Index)
                ReDim Preserve DGVCOL_DispFlag(Col_Index)

                DgvDt = New DataTable
                For Col_Index = 0 To DGVCOL_name.GetUpperBound(0)
                    DgvDt.Columns.Add(DGVCOL_name(Col_Index), DGVCOL_Type(Col_Index))
                Next
                ' Pre-creates LOC_Int_Dgv_Row_Num rows numbered from 1, each with "折扣" set to 1 to
                ' match the default in DGV_Default_Val. If the count is 0 or less, no rows are
                ' created.
                For Row_Index = 1 To LOC_Int_Dgv_Row_Num
                    Dim Row As DataRow = DgvDt.NewRow
                    Row("序号") = Row_Index
                    Row("折扣") = 1
                    DgvDt.Rows.Add(Row)
                Next


                ' Class_Dgv is configured completely before OC_Dt_To_Dgv runs, because that call
                ' reads these T_ settings to fill DGV.
                Class_Dgv.T_Add_NO = True
                Class_Dgv.T_Dgv = DGV
                Class_Dgv.T_Dt = DgvDt

                Class_Dgv.T_RowHeadersVisible = True
                Class_Dgv.T_SQLreader = Nothing
                ' An empty sum-column array and empty sum text mean Class_Dgv shows no summary
                ' columns; totals come from Re_Cmp_HjVal instead.
                ReDim Class_Dgv.T_Sumcol_hjcols(-1)
                Class_Dgv.T_Sumcol_Text = ""
                ' The key combines the form name and the grid name, for example "frmyw_xsht.DGV"
                ' if both keep their declared names.
                Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
                Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
                Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag
                Class_Dgv.OC_Dt_To_Dgv()

                ' The grid is made editable and column-header sorting is switched off, so rows
                ' stay in the order in which they were numbered.
                .ReadOnly = False
                For Col_Index = 0 To .Columns.Count - 1
                    .Columns(Col_Index).SortMode = DataGridViewColumnSortMode.NotSortable
                Next
                ' Only this list of columns can be edited. A new editable numeric column must be
                ' added both here and to the Case list in DGV_CellEndEdit, or its input will not
                ' be converted and recomputed.
                For Col_Index = 0 To .Columns.Count - 1
                    Select Case .Columns(Col_Index).Name
                        Case "产品编号", "产品名称", "数量", "数量2", "备注", "不含税单价", "含税单价", "折扣", "税率", "不含税金额", "含税金额", "要求到货日期"
                            .Columns(Col_Index).ReadOnly = False
                        Case Else
                            .Columns(Col_Index).ReadOnly = True
                    End Select
                Next
                ' The editable-column colouring is applied after the ReadOnly flags above have
                ' been set.
                DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
                '---
                DGV_Default_Val()
                Check_Qx()
                Re_Cmp_HjVal()
                Set_Window_Work_State(Work_State_str)
            End With
        Catch ex As Exception
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        Finally
            ' Runs on both success and failure, so the total labels always reflect whatever rows
            ' the grid holds.
            Re_Cmp_HjVal()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns the field's array reference itself, so Class_Dgv and the form read the same array
    ''' that Dgv_init filled.
    ''' </summary>
    Public ReadOnly Property Get_DGVCOL_Name() As String()
        Get
            Return DGVCOL_name
        End Get
    End Property
    Public ReadOnly Property Get_DGVCOL_DispFlag() As Boolean()
        Get
            Return DGVCOL_DispFlag
        End Get
    End Property

    ''' <summary>
    ''' Passes two column groups to Set_DGV_YgQx, the purchase and cost price columns and separately
    ''' "总库存数", then applies the "销售合同" rule for the secondary unit and related columns. Users with
    ''' the "禁看所有单价金额" permission also lose both total labels.
    ''' </summary>
    Private Sub Check_Qx()
        Set_DGV_YgQx(DGV, New String() {"进货价", "最后进货价", "成本单价", "成本金额"}, New String() {"总库存数"})
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "销售合同")
        If OC_Check_Ygqx("禁看所有单价金额", False, "") = True Then
            lbhjje.Visible = False
            lbhjsqje.Visible = False
        End If


    End Sub

#Region "   表格数据默认值设置"
    ''' <summary>
    ''' Registers default values for 12 columns, indexes 0 to 11, with DGV.YwDjTable. It also sets
    ''' the business type and takes the customer number from Uc_kh1 at the moment this method runs.
    ''' </summary>
    Private Sub DGV_Default_Val()
        ' Both arrays are String arrays of 101 slots; only the used prefix is kept by the ReDim
        ' Preserve calls below.
        Dim Col_Names(100), Col_Vals(100) As String
        Dim Col_Index As Integer

        ' Starting at -1 and incrementing before each assignment puts the first entry, "数量", at
        ' index 0.
        Col_Index = -1
        Col_Index = Col_Index + 1
        Col_Names(Col_Index) = "数量"
        Col_Vals(Col_Index) = "0"
        Col_Index = Col_Index + 1
        Col_Names(Col_Index) = "数量2"
        Col_Vals(Col_Index) = "0"
        Col_Index = Col_Index + 1
        Col_Names(Col_Index) = "备注"
        Col_Vals(Col_Index) = ""
        Col_Index = Col_Index + 1
        Col_Names(Col_Index) = "成本金额"
        Col_Vals(Col_Index) = "0"
        Col_Index = Col_Index + 1
        Col_Names(Col_Index) = "重量小计"
        Col_Vals(Col_Index) = "0"
        Col_Index = Col_Index + 1
        Col_Names(Col_Index) = "不含税单价"
        Col_Vals(Col_Index) = "0"
        Col_Index = Col_Index + 1
        Col_Names(Col_Index) = "含税单价"
        Col_Vals(Col_Index) = "0"
        Col_Index = Col_Index + 1
        Col_Names(Col_Index) = "折扣"
        Col_Vals(Col_Index) = "1"
        Col_Index = Col_Index + 1
        Col_Names(Col_Index) = "税率"
        Col_Vals(Col_Index) = "0"
        Col_Index = Col_Index + 1
        Col_Names(Col_Index) = "不含税金额"
        Col_Vals(Col_Index) = "0"
        Col_Index = Col_Index + 1
        Col_Names(Col_Index) = "含税金额"
        Col_Vals(Col_Index) = "0"
        Col_Index = Col_Index + 1
        Col_Names(Col_Index) = "要求到货日期"
        Col_Vals(Col_Index) = ""

        ' Trimming to index 11 makes the arrays hold exactly the 12 name/value pairs, with no
        ' empty trailing names passed on.
        ReDim Preserve Col_Names(Col_Index)
        ReDim Preserve Col_Vals(Col_Index)

        DGV.YwDjTable.Set_Default_ColName_Val(Col_Names, Col_Vals)
        DGV.YwDjTable.Ywlx = "销售合同"
        DGV.YwDjTable.Dwbh = Uc_kh1.GetBh()
        Re_Cmp_HjVal()

    End Sub
#End Region

#Region "   表格中的合计计算"
    ''' <summary>
    ''' For numeric columns, an empty or DBNull cell becomes 0; otherwise the text is evaluated with
    ''' CmpGs and converted with CDec. A result above OC_Max_Val is reported and replaced with 0,
    ''' while values at or below it, negative ones included, are kept. The number is written back
    ''' and Re_Cmp_RowVal recalculates the row's other values for the edited column; the totals are
    ''' recomputed in Finally.
    ''' </summary>
    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Dim Val As String
        Dim num As Decimal
        Try
            With DGV
                Select Case .Columns(e.ColumnIndex).Name
                    Case "数量", "数量2", "不含税单价", "含税单价", "折扣", "税率", "不含税金额", "含税金额"
                        Val = ""
                        If IsDBNull(.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = False Then
                            Val = CStr(.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                        End If
                        num = 0D
                        If Val = "" Then
                            num = 0D
                        Else
                            num = CDec(CmpGs(Val))
                            If num > OC_Max_Val Then
                                MsgBox("您录入的数值过大，请检查！")
                                num = 0D
                            End If
                        End If
                        ' The cleaned number must be written to the cell before Re_Cmp_RowVal
                        ' runs, because the row calculation reads the edited cell.
                        .Rows(e.RowIndex).Cells(e.ColumnIndex).Value = num
                        Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)
                End Select
            End With
        Catch ex As Exception
            ' If CmpGs or CDec throws, the cell keeps the text the user typed, because the
            ' write-back above is skipped.
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' F3, F4 and F5 call the navigation and search handlers only when the matching button is
    ''' visible and enabled. Hiding a button therefore also turns off its shortcut. The handlers
    ''' receive Nothing as their event arguments.
    ''' </summary>
    Private Sub frmyw_cgdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                If BtnDj_Up.Visible = True And BtnDj_Up.Enabled = True Then
                    Call BtnDj_Up_Click(Me, Nothing)
                End If
            Case Keys.F4
                If BtnDj_Down.Visible = True And BtnDj_Down.Enabled = True Then
                    Call BtnDj_down_Click(Me, Nothing)
                End If
            Case Keys.F5
                If btnfind_dj.Visible = True And btnfind_dj.Enabled = True Then
                    Call btnfind_dj_Click(Me, Nothing)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves focus forward to the next tab stop, including controls inside containers, and
    ''' wraps to the first control after the last.
    ''' </summary>
    Private Sub DTPjhrq_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtQDDD.KeyDown, cmbDj_State.KeyDown, TxtDjbh.KeyDown, CmbJsr.KeyDown, DTPyxrq.KeyDown, cmbdjbz.KeyDown, DTPrq.KeyDown, DTPjhrq.KeyDown, cmbxs_type.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End Select
    End Sub
End Class
