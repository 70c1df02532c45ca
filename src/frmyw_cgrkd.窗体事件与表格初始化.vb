' Handles a document-entry form's keyboard shortcuts, its reset to a blank new document and the
' build of its editable line-item grid. On load, me_Load reads a system value, calls Clear_val to
' reset every header field and rebuild the grid, then loads the left tree menu. Dgv_init fills
' parallel column arrays (name, type, display flag), turns them into a DataTable with pre-numbered
' rows and hands it to Class_Dgv to render into DGV. It then fixes which columns are editable,
' sets row defaults through DGV_Default_Val and applies permission-based hiding through Check_Qx.
' Re_Cmp_HjVal is called after each of these stages so the totals follow the current grid.
Imports System.Data.SqlClient
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu
Imports lanrinia.MyProg.Mdl_公共子程序

Partial Public Class frmyw_cgrkd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 获取 2018-09-03
    ''' KeyDown(按键)
    ''' </summary>
    Private Sub frmyw_cgrkd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, cmbck.KeyDown, cmbDj_State.KeyDown, TxtDjbh.KeyDown, CmbJsr.KeyDown, cmbdjbz.KeyDown, DTPrq.KeyDown, txtscrwdh.KeyDown, cmbcg_type.KeyDown
        ' The same handler serves the form and the listed header inputs, so the sender decides
        ' where Enter moves focus from.
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                ' Moves focus from the control that raised the key to the next tab stop, including
                ' nested controls, and wraps back to the first tab stop after the last.
                Me.SelectNextControl(sender, True, True, True, True)
            Case Windows.Forms.Keys.F3 '上翻
                ' The click handler is called directly, which skips the button's own enabled
                ' state, so this check keeps F3 limited to what a mouse click could do.
                If BtnDj_Up.Visible And BtnDj_Up.Enabled Then
                    ' The handler receives Nothing as its event args, so BtnDj_Up_Click and the
                    ' other handlers reached from here must not read e.
                    BtnDj_Up_Click(Me, Nothing)
                End If
            Case Windows.Forms.Keys.F4 '下翻
                If BtnDj_Down.Visible And BtnDj_Down.Enabled Then
                    BtnDj_down_Click(Me, Nothing)
                End If
            Case Windows.Forms.Keys.F5
                If btnfind_dj.Visible And btnfind_dj.Enabled Then
                    btnfind_dj_Click(Me, Nothing)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' SysVal_read runs before Clear_val, and the tree menu is loaded only after the form has been
    ''' reset.
    ''' </summary>
    Private Sub me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SysVal_read("供应商类别")
        Clear_val()
        Load_UCleftTree(UClefttree, panmenu)
    End Sub
    ''' <summary>
    ''' Resets the form to a blank new document: lists are refilled, the grid is rebuilt, a new
    ''' document number is requested, the date is set to now and status labels and flags are
    ''' cleared.
    ''' </summary>
    Private Sub Clear_val()
        ' Fill_Val reloads the supplier list, and the Text is then blanked so no supplier is
        ' preselected.
        Uc_Gys1.Fill_Val()
        Uc_Gys1.cmbgys.Text = ""
        ' The grid is rebuilt before the header fields are reset; Dgv_init reads Uc_Gys1 through
        ' DGV_Default_Val, so the supplier box has already been blanked at that point.
        Dgv_init()
        Sou_djbh = ""
        ' A new number is requested each time the form is cleared, so a reset never keeps the
        ' previous document's number.
        TxtDjbh.Text = MyDJBH.GetORSet_New_Djbh("采购入库单", False, True)
        DTPrq.Value = Now
        ' Most combos are filled and then have their Text blanked so nothing shows as selected;
        ' cmbck is filled but not blanked here.
        Fill_Ck(cmbck, "采购入库单", False, True)
        Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        Fill_cgtype(cmbcg_type, False)
        cmbcg_type.Text = ""
        CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""
        Lbgh.Text = OC_Curr_Gh
        ' Totals are recomputed once the grid holds only the empty pre-numbered rows.
        Re_Cmp_HjVal()
        Fill_DjState(cmbDj_State, False)
        ' Both flags are reset to False and BtnSave is re-enabled, so a cleared form starts with
        ' neither flag set and can be saved.
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False
        txtscrwdh.Text = ""
        BtnSave.Enabled = True
        Fill_ALL_ywlx(cmbsendywlx, False)
        ' After the list is filled, the send type defaults to LOA_Str_sendmessage_Cgrkd instead of
        ' being left blank.
        cmbsendywlx.Text = LOA_Str_sendmessage_Cgrkd
        ' Name and date labels from any previously shown document are cleared so they cannot carry
        ' over to the new one.
        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""
        Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""
        ' The picture list is cleared before lbdispic_text runs.
        UC_ywdj_pic_list1.cls()
        lbdispic_text()
    End Sub
    ''' <summary>
    ''' Any exception while building the grid is shown in a message box and then swallowed, so the
    ''' form stays open with a possibly partial grid; the Finally block still recomputes totals.
    ''' </summary>
    Private Sub Dgv_init()
        Try
            Dim i As Integer
            Dim dt As DataTable
            Dim rw As DataRow
            Dim ii As Integer
            dt = New DataTable
            ' The arrays are sized 0 to 100 as scratch space and trimmed to the real column count
            ' after the last entry; more than 101 columns would raise an index error, which the
            ' Catch reports.
            ReDim DGVCOL_name(100)
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)
            ' The index order here becomes the DataTable column order, with 序号 at index 0. To add
            ' a column, copy a four-line block and keep the i = i + 1 before it.
            i = 0
            DGVCOL_name(i) = "序号"
            DGVCOL_Type(i) = GetType(System.Int32)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "产品编号"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "产品名称"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "规格型号"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "类别"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "单位"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            ' 数量 and most price and amount columns are typed String, so any arithmetic on them has
            ' to convert the cell text first.
            DGVCOL_name(i) = "数量"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "单位2"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "单位2_换算"
            DGVCOL_Type(i) = GetType(System.Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "数量2"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "含税单价"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "含税金额"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "税率"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "折扣"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "不含税单价"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "不含税金额"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "备注"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "结款"
            DGVCOL_Type(i) = GetType(System.Boolean)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "付款单号"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "发票类型"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "发票票号"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "开票日期"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "质检"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "批次"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "采购订单编号"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "订单数"
            DGVCOL_Type(i) = GetType(System.Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "已入库数"
            DGVCOL_Type(i) = GetType(System.Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "货架号"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "生产日期"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "保质期"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "到期日期"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "单品重量"
            DGVCOL_Type(i) = GetType(System.Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "重量小计"
            DGVCOL_Type(i) = GetType(System.Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            ' Columns whose DispFlag is False are still created in the DataTable; the flags reach
            ' Class_Dgv through Get_DGVCOL_DispFlag.
            DGVCOL_name(i) = "成本单价"
            DGVCOL_Type(i) = GetType(System.Decimal)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "成本金额"
            DGVCOL_Type(i) = GetType(System.Decimal)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "当前仓库库存"
            DGVCOL_Type(i) = GetType(System.Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "总库存数"
            DGVCOL_Type(i) = GetType(System.Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "库存下限"
            DGVCOL_Type(i) = GetType(System.Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "需求数"
            DGVCOL_Type(i) = GetType(System.Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "报损数"
            DGVCOL_Type(i) = GetType(System.Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "销售价"
            DGVCOL_Type(i) = GetType(System.Decimal)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "进货价"
            DGVCOL_Type(i) = GetType(System.Decimal)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "最新采购供货商"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "最新采购单价"
            DGVCOL_Type(i) = GetType(System.Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "最新采购日期"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "工艺1"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "工艺2"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "工艺3"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "工艺4"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "工艺5"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "产地"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "品牌"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "材质"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "其它属性"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "最后进货价"
            DGVCOL_Type(i) = GetType(System.Decimal)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "建档时间"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "最后变更时间"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "最后进货时间"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "产品简介"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "图片路径"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            i = i + 1
            ' id is the only Int64 column and is marked for display.
            DGVCOL_name(i) = "id"
            DGVCOL_Type(i) = GetType(System.Int64)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "辅助编号1"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            i = i + 1
            DGVCOL_name(i) = "辅助编号2"
            DGVCOL_Type(i) = GetType(System.String)
            DGVCOL_DispFlag(i) = False
            ' The last block has no i = i + 1, so i ends as the index of the final column.
            DGVCOL_Sort(i) = ""


            ' With 63 columns (序号 at 0 through 辅助编号2 at 62), i is 62 here, so Preserve keeps
            ' entries 0 to 62 and drops the unused tail.
            ReDim Preserve DGVCOL_name(i)
            ReDim Preserve DGVCOL_Type(i)
            ReDim Preserve DGVCOL_DispFlag(i)
            '------------------------------
            dt = New DataTable
            ' GetUpperBound(0) is 62 after the trim, so 63 columns are added in array order; a
            ' repeated name would make Columns.Add throw.
            For i = 0 To DGVCOL_name.GetUpperBound(0)
                dt.Columns.Add(DGVCOL_name(i), DGVCOL_Type(i))
            Next
            ' Rows are numbered from 1 through LOC_Int_Dgv_Row_Num; if that value is below 1, no
            ' rows are added. 折扣 starts at 1, the same default DGV_Default_Val gives it.
            For ii = 1 To LOC_Int_Dgv_Row_Num
                rw = dt.NewRow
                rw("序号") = ii
                rw("折扣") = 1
                dt.Rows.Add(rw)
            Next
            ' Every T_ property is set before OC_Dt_To_Dgv is called, because that call builds the
            ' grid from the values assigned here.
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Dt = dt
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            ' ReDim to -1 leaves an empty array with no elements, not Nothing.
            ReDim Class_Dgv.T_Sumcol_hjcols(-1)
            Class_Dgv.T_Sumcol_Text = ""
            ' The key joins the form and grid names, for example "frmyw_cgrkd.DGV" when the two
            ' Name properties hold those values.
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' The properties return the form's own trimmed arrays, so Class_Dgv receives the
            ' arrays built in this run.
            Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
            Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag


            Class_Dgv.OC_Dt_To_Dgv()
            ' The grid is made editable as a whole first, so the per-column loop below decides
            ' each column's ReadOnly.
            DGV.ReadOnly = False
            For i = 0 To DGV.Columns.Count - 1
                ' With NotSortable set on every column, clicking a header never reorders rows away
                ' from their 序号 order.
                DGV.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ' Only the listed column names stay editable and every other column becomes read-only;
            ' a new editable column must be added to this list.
            For ii = 0 To DGV.Columns.Count - 1
                Select Case DGV.Columns(ii).Name
                    Case "产品编号", "产品名称", "数量", "数量2", "备注", "不含税单价", "含税单价", _
                        "折扣", "税率", "不含税金额", "含税金额", "采购订单编号", "批次", "货架号", "生产日期"
                        DGV.Columns(ii).ReadOnly = False
                    Case Else
                        DGV.Columns(ii).ReadOnly = True
                End Select
            Next ii
            ' This runs after the loop because the loop would otherwise reopen 货架号; when
            ' Dj_TH_Flag is set, that column is locked even though it is on the editable list.
            If Dj_TH_Flag Then
                DGV.Columns("货架号").ReadOnly = True
            End If


            ' Called only after the ReadOnly settings above are final.
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
            ' Gives the grid's YwDjTable helper a reference to this form.
            DGV.YwDjTable.FrmObject = Me
            ' Defaults are set first, then permissions, totals and the window work state, all
            ' after the grid exists.
            DGV_Default_Val()
            Check_Qx()
            Re_Cmp_HjVal()
            Set_Window_Work_State(Work_State_str)
        Catch ex As Exception
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        Finally
            ' Runs on both paths, so after a successful build Re_Cmp_HjVal runs twice.
            Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the live array rather than a copy, so a caller that writes into it changes the
    ''' form's column list.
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
    ''' Applies permission rules to the grid and to the two total labels.
    ''' </summary>
    Private Sub Check_Qx()
        Dim pass_cols() As String = {"进货价", "最后进货价", "成本单价", "成本金额", "含税单价", _
                                      "含税金额", "税率", "折扣", "不含税单价", "不含税金额"}
        Dim zero_cols() As String = {"总库存数", "当前仓库库存"}


        ' pass_cols lists price and amount columns and zero_cols lists stock columns; both are
        ' passed to Set_DGV_YgQx together with the grid.
        Set_DGV_YgQx(DGV, pass_cols, zero_cols)
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "采购入库单")
        ' The labels are hidden if the user lacks 查看进货价 or holds 禁看所有单价金额; either check alone is
        ' enough. Nothing here sets them visible again, so a later call cannot reveal them.
        If Not OC_Check_Ygqx("查看进货价", False, "") Then
            lbhjje.Visible = False
            lbhjsqje.Visible = False
        End If
        If OC_Check_Ygqx("禁看所有单价金额", False, "") Then
            lbhjje.Visible = False
            lbhjsqje.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Builds parallel arrays of column names and default texts and registers them with the grid
    ''' helper, together with the document type and the supplier code.
    ''' </summary>
    Private Sub DGV_Default_Val()
        Dim cols(100) As String
        Dim vals(100) As String
        ' ii starts at -1 so that the first increment writes index 0.
        Dim ii As Integer = -1

        ii = ii + 1
        cols(ii) = "数量"
        vals(ii) = "0"

        ii = ii + 1
        cols(ii) = "数量2"
        vals(ii) = "0"

        ii = ii + 1
        cols(ii) = "备注"
        vals(ii) = ""

        ii = ii + 1
        cols(ii) = "成本金额"
        vals(ii) = "0"

        ii = ii + 1
        cols(ii) = "重量小计"
        vals(ii) = "0"

        ii = ii + 1
        cols(ii) = "不含税单价"
        vals(ii) = "0"

        ii = ii + 1
        cols(ii) = "含税单价"
        vals(ii) = "0"

        ii = ii + 1
        cols(ii) = "折扣"
        vals(ii) = "1"

        ii = ii + 1
        cols(ii) = "税率"
        vals(ii) = "0"

        ii = ii + 1
        cols(ii) = "不含税金额"
        vals(ii) = "0"

        ii = ii + 1
        cols(ii) = "含税金额"
        vals(ii) = "0"

        ii = ii + 1
        cols(ii) = "采购订单编号"
        vals(ii) = ""

        ii = ii + 1
        cols(ii) = "订单数"
        vals(ii) = "0"

        ii = ii + 1
        cols(ii) = "已入库数"
        vals(ii) = "0"

        ' The 14 pairs leave ii at 13, so Preserve keeps entries 0 to 13 of both arrays.
        ReDim Preserve cols(ii)
        ReDim Preserve vals(ii)


        ' All defaults are passed as strings, including those for the Decimal columns 订单数 and
        ' 已入库数.
        DGV.YwDjTable.Set_Default_ColName_Val(cols, vals)
        DGV.YwDjTable.Ywlx = "采购入库单"

        ' Dwbh is read from Uc_Gys1 when this method runs; when called from Clear_val, that is
        ' right after the supplier text has been blanked.
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh()
        ' Totals are recomputed after the defaults and the supplier code have been set.
        Re_Cmp_HjVal()
    End Sub

End Class
