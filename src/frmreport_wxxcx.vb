Imports lanrinia.Wxxcx.MDL_wxxcx
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg


Imports System.Data
Imports System.Data.OleDb
Imports System.Text.RegularExpressions.Regex
Public Class frmreport_wxxcx
 
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim Dt As DataTable = New DataTable
#Region "窗体事件"

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Mdl_相关函数_员工.OC_Check_Ygqx("报表_业务进度表", True, "") = False Then
            Me.Close()
            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Restores the auto-refresh settings from Mdl_全局变量 and arms Timer_dsh, but runs no query; the
    ''' grid is first filled from the Shown handler. The clamped minute value is written back into
    ''' the global, so the global keeps the corrected value after the form closes.
    ''' </summary>
    Private Sub frmreport_dsh_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ''单据待处理

        Me.chkTX_Dsh_auto_refert.Checked = IIf(Mdl_全局变量.LOC_Int_TX_Dsh_auto_refert = 1, True, False)

        ' The stored minute value is clamped to the spinner's Minimum and Maximum first, because
        ' setting NumericUpDown.Value outside that range throws.
        If Mdl_全局变量.LOC_Int_TX_Dsh_auto_refert_minute > Me.nudTX_Dsh_auto_refert_minute.Maximum Then _
            Mdl_全局变量.LOC_Int_TX_Dsh_auto_refert_minute = Me.nudTX_Dsh_auto_refert_minute.Maximum

        If Mdl_全局变量.LOC_Int_TX_Dsh_auto_refert_minute < Me.nudTX_Dsh_auto_refert_minute.Minimum Then _
            Mdl_全局变量.LOC_Int_TX_Dsh_auto_refert_minute = Me.nudTX_Dsh_auto_refert_minute.Minimum

        ' If this changes the spinner's value, nudsecond_ValueChanged fires here and sets the
        ' interval as well, before the Try blocks below run.
        Me.nudTX_Dsh_auto_refert_minute.Value = Mdl_全局变量.LOC_Int_TX_Dsh_auto_refert_minute

        ' Timer.Interval must be greater than zero; a value of 0 throws and falls back to 10
        ' minutes here.
        Try
            ' Value is a Decimal, so the product is converted for Interval; for example 3 minutes
            ' gives 3 * 1000 * 60 = 180000 milliseconds.
            Timer_dsh.Interval = Me.nudTX_Dsh_auto_refert_minute.Value * 1000 * 60
        Catch ex As Exception
            Timer_dsh.Interval = 10 * 60 * 1000
        End Try
        ' The timer is enabled even when auto refresh is off, so the Tick handler checks the
        ' checkbox itself.
        Timer_dsh.Enabled = True
        ' This second assignment overrides the first one. It uses the same clamped minutes, with 5
        ' minutes as the fallback if it throws.
        Try
            Timer_dsh.Interval = Mdl_全局变量.LOC_Int_TX_Dsh_auto_refert_minute * 60 * 1000
        Catch ex As Exception
            Timer_dsh.Interval = 5 * 60 * 1000
        End Try

    End Sub
    ''' <summary>
    ''' Shown comes after Load, when the form is already on screen, so the first query and its wait
    ''' prompt appear over a visible form.
    ''' </summary>
    Private Sub me_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' This is the first fill of the grid; every later refresh goes through the same Find_sp.
        Call Find_sp()
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' The print form gets the live grid, the per-grid key from Get_Tab_Dgv_Name and a fixed
        ' report title.
        Dim frm As New frmprndgv(Me.DGV, Get_Tab_Dgv_Name, "微信小程序传入待处理单据", "")
        ' ShowDialog on a disposed form throws, so this stops if construction already disposed it.
        If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Manual refresh, independent of the timer and the auto-refresh checkbox.
    ''' </summary>
    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Call Find_sp()
    End Sub
#End Region
    ''' <summary>
    ''' Rebuilds the grid from scratch. It reads every row of 单据待处理导入汇总 into a new Dt, adds a
    ''' leading sequence column, hands the table to CLass_Dgv to fill DGV with totals, then removes
    ''' rows the user may not handle. It is called from Shown, the find button, the timer tick, and
    ''' after delete, clear and create.
    ''' </summary>
    Sub Find_sp()
        ' Minutes to milliseconds, e.g. 5 becomes 5 * 60 * 1000 = 300000.
        Timer_dsh.Interval = CInt(Me.nudTX_Dsh_auto_refert_minute.Value * 60 * 1000)

        Dim c型名 As String
        ' Columns whose totals are summed into the total row.
        Dim cHj(1) As String
        Dim T_Sumcol_Text As String
        Dim strsql As String
        Dim DR As OleDbDataReader = Nothing

        cHj(0) = "合计数量"
        cHj(1) = "合计金额"
        T_Sumcol_Text = "业务类型"
        c型名 = ""
        ' The wait cursor and the prompt opened below are both undone in Finally, so an error does
        ' not leave them showing.
        Cursor = Cursors.WaitCursor
        Try
            ' A new table on each call means rows from an earlier refresh do not pile up in Dt.
            Dt = New DataTable
            strsql = ""
            Dim rqbh As String = ""

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            ' The selected columns include 业务类型 and 单据编号, which Check_Qx and the button handlers
            ' read by name from the grid.
            strsql = "select 传入时间,业务类型,单据编号,合计数量,合计金额,备注,仓库,传入帐号"
            ' Newest first, so the latest upload is at the top of the grid.
            strsql &= " from 单据待处理导入汇总 order by 传入时间 desc"
            
            If Not IsNothing(DR) Then DR.Close()
            ' RunSql fills DR, and Dt.Load then reads the whole result through it.
            CNmain.RunSql(strsql, DR)
            Dt.Load(DR)
            ''增加序号
            Dt.Columns.Add("序号", GetType(Integer))
            Dt.Columns("序号").SetOrdinal(0)

            ' CLass_Dgv is configured entirely through these properties, so they must all be set
            ' before OC_Dt_To_Dgv reads them.
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = Me.DGV
            CLass_Dgv.T_Sumcol_Text = T_Sumcol_Text                 ''从那个单元开始加总
            ' Only 合计数量 and 合计金额 are listed, so the other numeric columns get no total.
            CLass_Dgv.T_Sumcol_hjcols = cHj
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            ' The same name is used by the print form and the grid settings menu, so all three
            ' refer to this grid's layout consistently.
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_Dt_To_Dgv()
            ' Must run after OC_Dt_To_Dgv, because it removes rows from the grid that call has
            ' just filled.
            Call Check_Qx()
        Catch ex As Exception
            ' The error is reported and the method ends normally. Finally still closes the reader,
            ' restores the cursor and closes the prompt.
            MsgBox("统计出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Closes the reader on every path, including when the load throws.
            If Not IsNothing(DR) Then DR.Close()
            Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Hides rows the user may not act on. A row stays only if the user has both the view
    ''' permission and the save-as-formal permission for its document type.
    ''' </summary>
    Private Sub Check_Qx()
        Dim l_str_DgvHideCol() As String = {}
        Dim l_str_DgvUnReadOnlyCol() As String = {}
        ' Grid-level permissions are applied with empty column lists before the per-row filter
        ' below.
        Set_DGV_YgQx(Me.DGV, l_str_DgvHideCol, l_str_DgvUnReadOnlyCol)
        Dim l_int_g As Integer
        Dim l_str_djlx As String
        ' Walks backwards so that RemoveAt does not shift rows that have not been checked yet.
        ' The type is read from the grid row itself, so the grid order does not matter.
        For l_int_g = Me.DGV.Rows.Count - 1 To 0 Step -1
            ' Convert.ToString turns a null or DBNull cell into an empty string. In that case the
            ' permission names checked become "_查看单据" and "_存为正式单".
            l_str_djlx = Convert.ToString(Me.DGV.Rows(l_int_g).Cells("业务类型").Value)
            ' The permission names use the formal document names, so the short mini-program type
            ' names are mapped to them first.
            If l_str_djlx = "销售单" Then l_str_djlx = "销售出库单"
            If l_str_djlx = "采购单" Then l_str_djlx = "采购入库单"
            ' Continue For matters after a removal. Without it the second check would run on the
            ' same index, which now holds the next row, one that was already checked.
            If OC_Check_Ygqx(l_str_djlx & "_查看单据", False, "") = False Then
                Me.DGV.Rows.RemoveAt(l_int_g)
                Continue For
            End If
            ' A row passes only when both checks succeed. For example, a 销售单 row needs both
            ' 销售出库单_查看单据 and 销售出库单_存为正式单.
            If OC_Check_Ygqx(l_str_djlx & "_存为正式单", False, "") = False Then
                Me.DGV.Rows.RemoveAt(l_int_g)
                Continue For
            End If
        Next
        ' Renumbers the sequence column after removals so it has no gaps.
        CLass_Dgv.OC_Dgv_XH_rewrite()

    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Sorting is delegated to CLass_Dgv, which holds the table and grid set in Find_sp.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        ' The menu receives this form, the grid and the same key name used when the grid was
        ' filled.
        Dim frm As New frmDgvMenu(Me, Me.DGV, Get_Tab_Dgv_Name, Nothing, Nothing)
        ' Places the settings menu at the mouse pointer.
        frm.Left = MousePosition.X
        frm.Top = MousePosition.Y
        frm.ShowDialog()
        frm.Dispose()
        ' Re-applies the permission filter after the grid settings dialog closes.
        Call Check_Qx()
    End Sub

    ''' <summary>
    ''' 取窗体名+对象名，避免对象重名引起的记录错误 2014-7-25
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Get_Tab_Dgv_Name() As String

        ' Gives e.g. "frmreport_wxxcx.DGV".
        Return Me.Name & "." & Me.DGV.Name
    End Function

    Private Sub chkauto_CheckedChanged(sender As Object, e As EventArgs) Handles chkTX_Dsh_auto_refert.CheckedChanged
        ' Unchecking stops the ticks entirely. Checking resumes them at the interval last set from
        ' the spinner.
        Timer_dsh.Enabled = Me.chkTX_Dsh_auto_refert.Checked
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer_dsh.Tick
        ' Required because Load enables the timer whatever the checkbox says.
        If Me.chkTX_Dsh_auto_refert.Checked = False Then Exit Sub
        ' Each tick runs a full reload, and that reload also resets the interval from the spinner.
        Call Find_sp()
    End Sub

    Private Sub nudsecond_ValueChanged(sender As Object, e As EventArgs) Handles nudTX_Dsh_auto_refert_minute.ValueChanged
        ' Same minute-to-millisecond conversion as Find_sp, so the new interval applies as soon as
        ' the spinner moves, without waiting for a refresh.
        Timer_dsh.Interval = CInt(Me.nudTX_Dsh_auto_refert_minute.Value * 60 * 1000)
    End Sub

    Private Sub btndel_Click(sender As Object, e As EventArgs) Handles btndel.Click
        ' Both delete and view need a selected row, because they read the number from CurrentRow.
        If Me.DGV.CurrentRow Is Nothing Then
            MessageBox.Show("请先选择表格中的单据！")
            Exit Sub
        End If
        ' The number comes from the 单据编号 cell of the current grid row, as loaded by Find_sp.
        Dim l_str_djbh As String = Me.DGV.CurrentRow.Cells("单据编号").Value.ToString
        ' Only No exits here; any other answer goes on to the delete.
        If MessageBox.Show("确认要删除单据:" & l_str_djbh, "del", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub

        ' The grid is reloaded after the call so that it reflects the table rather than the
        ' deleted row.
        Wxxcx.MDL_wxxcx.deldj(l_str_djbh)
        Call Find_sp()
    End Sub

    Private Sub btncls_Click(sender As Object, e As EventArgs) Handles btncls.Click
        ' A single confirmation covers the clear-all action; there is no second prompt.
        If MessageBox.Show("确认要删除所有的单据?", "del", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub

        ' Passes an empty number where btndel passes the selected one. The confirmation text above
        ' asks about all documents.
        Wxxcx.MDL_wxxcx.deldj("")
        Call Find_sp()
    End Sub

    Private Sub btnlookdj_Click(sender As Object, e As EventArgs) Handles btnlookdj.Click
        ' The whole handler is in a Try, so a failed read or a bad detail value ends with a
        ' message rather than an unhandled error.
        Try
            If Me.DGV.CurrentRow Is Nothing Then
                MessageBox.Show("请先选择表格中的单据！")
                Exit Sub
            End If
            ' ToString on the cell value gives the number that read_dj looks up.
            Dim l_str_djbh As String = Me.DGV.CurrentRow.Cells("单据编号").Value.ToString
            ' read_dj must return True before DJinfo is read. A False result means the document is
            ' no longer in the table.
            If read_dj(l_str_djbh) = False Then
                MessageBox.Show("单据不存在,请刷新 ")
                Exit Sub
            End If
            ' The viewer is modeless and shown before its grid is bound. Its rows appear once
            ' DataSource is set below.
            Dim frmx As New frmprn_report_dgv
            frmx.Show()
            ' VB names ignore case, so this local dt hides the form's Dt field for the rest of the
            ' handler. Find_sp's table is not touched.
            Dim dt As New DataTable
            ' Columns are typed, so each assignment below is converted. A detail value that cannot
            ' convert to Decimal throws and lands in the Catch.
            dt.Columns.Add("序号", GetType(Int64))
            dt.Columns.Add("产品编号", GetType(String))
            dt.Columns.Add("数量", GetType(Decimal))
            dt.Columns.Add("单价", GetType(Decimal))
            dt.Columns.Add("折扣", GetType(Decimal))
            dt.Columns.Add("金额", GetType(Decimal))
            dt.Columns.Add("备注", GetType(String))
            ' 数量2 is typed as String, unlike the Decimal 数量 column.
            dt.Columns.Add("数量2", GetType(String))
            Dim dr As DataRow
            ' GetUpperBound(0) is the last index, so the loop is inclusive. j + 1 gives a sequence
            ' starting at 1.
            For j As Integer = 0 To DJinfo.djmx.GetUpperBound(0)
                ' An empty djmx has upper bound -1, so the loop adds no rows and the viewer opens
                ' with headers only.
                dr = dt.NewRow
                dr("序号") = j + 1
                dr("产品编号") = DJinfo.djmx(j).cpbh
                dr("数量") = DJinfo.djmx(j).sl
                dr("单价") = DJinfo.djmx(j).dj
                dr("折扣") = DJinfo.djmx(j).zk
                dr("金额") = DJinfo.djmx(j).je
                dr("备注") = DJinfo.djmx(j).bz
                dr("数量2") = DJinfo.djmx(j).sl2
                dt.Rows.Add(dr)
            Next
            ' Binding happens after all rows are added, and the auto-resize calls size columns and
            ' rows to the cells now displayed.
            frmx.DGV.DataSource = dt
            frmx.DGV.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
            frmx.DGV.AutoResizeRows(DataGridViewAutoSizeRowsMode.DisplayedCells)
            ' Both header sizes are fixed after the auto-resize, so the user cannot drag them.
            frmx.DGV.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            frmx.DGV.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Catch ex As Exception
            MessageBox.Show("查看单据失败!" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the formal document form that matches the selected type and pre-fills it from DJinfo.
    ''' Nothing is saved here; the opened form is where the formal document gets created.
    ''' </summary>
    Private Sub btncreat_Click(sender As Object, e As EventArgs) Handles btncreat.Click
        Try
            ' Same selection guard as delete and view. Here the type is also read, because it
            ' chooses the target form.
            If Me.DGV.CurrentRow Is Nothing Then
                MessageBox.Show("请先选择表格中的单据！")
                Exit Sub
            End If
            Dim l_str_djlx As String = ""
            ' The short type from the grid, such as 销售单, is matched below as it stands. It is not
            ' mapped the way Check_Qx maps it.
            l_str_djlx = OC_DbFiledVal_Ret_StrVal(Me.DGV.CurrentRow.Cells("业务类型").Value.ToString)
            ' If the row has no type or no number, the handler exits without a message.
            If l_str_djlx = "" Then Exit Sub
            Dim l_str_djbh As String = ""
            l_str_djbh = OC_DbFiledVal_Ret_StrVal(Me.DGV.CurrentRow.Cells("单据编号").Value.ToString)

            If l_str_djbh = "" Then Exit Sub
            ' The prompt comes before read_dj, so a No answer skips the lookup.
            If MessageBox.Show("您确认要导入单据:" & l_str_djbh & " 吗?", "填写并生成单据", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub

            ' read_dj fills DJinfo, and every branch below reads header and detail values from it.
            If read_dj(l_str_djbh) = False Then
                MessageBox.Show("单据不存在,请刷新 ")
                Exit Sub
            End If


            ' Types not listed here open nothing, and the list is only refreshed.
            Select Case l_str_djlx
                ' Stocktake takes its date from DJinfo.send_rqsj, while the other branches use
                ' DJinfo.rq. It passes only product numbers and quantities.
                Case "盘点单"
                    ' Each target form is shown before its fields are filled. Show runs the form's
                    ' Load, so the values set here come after anything Load sets.
                    Dim frm As New frmyw_pdd(True)
                    frm.Show()
                    frm.wxxcx_in_djbh = l_str_djbh
                    frm.DTPrq.Value = DJinfo.send_rqsj
                    frm.cmbck.Text = DJinfo.ckname
                    frm.TxtDjbh.Text = DJinfo.djbh
                    frm.cmbdjbz.Text = DJinfo.bz
                    frm.cmbDj_State.Text = DJinfo.djzt
                    ' Detail lines are handed over as parallel arrays indexed 0 to IN_Rec_num, one
                    ' entry per line of DJinfo.djmx.
                    Dim fk_InData As New Class_MyInData
                    With fk_InData
                        ' IN_Rec_num holds the upper bound, not the count. For example, 3 detail
                        ' lines give 2, and ReDim (2) makes 3 elements.
                        .IN_Rec_num = DJinfo.djmx.GetUpperBound(0)
                        ReDim .IN_spbh(.IN_Rec_num)
                        ReDim .IN_SL(.IN_Rec_num)
                        For l_int_i As Integer = 0 To .IN_Rec_num
                            .IN_spbh(l_int_i) = DJinfo.djmx(l_int_i).cpbh
                            .IN_SL(l_int_i) = DJinfo.djmx(l_int_i).sl
                        Next
                        ' Arrays are reference types, so IN_Sou_Text and IN_spbh now name the same
                        ' array.
                        .IN_Sou_Text = .IN_spbh
                    End With
                    ' Every branch calls 导入增加行 with 0 and True, after the header fields are set.
                    frm.导入增加行(0, fk_InData, True)


                Case "销售单"
                    ' The selection dialog keeps its default button texts for sales. The purchase
                    ' and production branches rewrite them before showing it.
                    Dim frmx As frmreport_wxxcx_select_ywlx = New frmreport_wxxcx_select_ywlx
                    ' Yes opens the order form and No opens the outbound form. Any other result
                    ' leaves without refreshing.
                    Select Case frmx.ShowDialog
                        Case Windows.Forms.DialogResult.Yes
                            Dim frm As New frmyw_xsdd(True)

                            frm.Show()

                            ' The customer is set from DJinfo.dwbh through the form's customer
                            ' control.
                            frm.Uc_kh1.SetBh(DJinfo.dwbh)



                            frm.wxxcx_in_djbh = l_str_djbh
                            frm.DTPrq.Value = DJinfo.rq
                            frm.TxtDjbh.Text = DJinfo.djbh
                            frm.cmbdjbz.Text = DJinfo.bz
                            ' True gives "已到款" and False gives "未到款".
                            frm.cmbdk_flag.Text = IIf(DJinfo.dk_flag, "已到款", "未到款")
                            frm.txtDK_yjrq.Text = DJinfo.dk_yjrq
                            frm.txtskzq.Text = DJinfo.dk_skzq
                            frm.chkkdfh_flag.Checked = DJinfo.dk_kdfh_flag
                            frm.chkkp_flag.Checked = DJinfo.kp_flag
                            frm.cmbfplx.Text = DJinfo.fplx
                            frm.cmbDj_State.Text = DJinfo.djzt

                            Dim fk_InData As New Class_MyInData
                            With fk_InData
                                .IN_Rec_num = DJinfo.djmx.GetUpperBound(0)
                                ReDim .IN_spbh(.IN_Rec_num)
                                ReDim .IN_SL(.IN_Rec_num)
                                ' Five arrays are sized here, and each is filled in the loop for
                                ' every detail line.
                                ReDim .IN_DJ(.IN_Rec_num)
                                ReDim .IN_ZK(.IN_Rec_num)
                                ReDim .IN_SuiLi(.IN_Rec_num)
                                For l_int_i As Integer = 0 To .IN_Rec_num
                                    .IN_spbh(l_int_i) = DJinfo.djmx(l_int_i).cpbh
                                    .IN_SL(l_int_i) = DJinfo.djmx(l_int_i).sl
                                    .IN_DJ(l_int_i) = DJinfo.djmx(l_int_i).dj
                                    .IN_ZK(l_int_i) = -987654321
                                    ' The tax rate comes from each detail line's suili.
                                    .IN_SuiLi(l_int_i) = DJinfo.djmx(l_int_i).suili
                                Next
                                .IN_Sou_Text = .IN_spbh
                            End With
                            frm.导入增加行(0, fk_InData, True)
                        Case Windows.Forms.DialogResult.No
                            ' The outbound form is filled from the same DJinfo fields as the order
                            ' form, plus Dj_TH_Flag.
                            Dim frm As New frmyw_xsckd(True)

                            frm.Show()
                            ' Dj_TH_Flag is set after Show, so it is the value in effect once Load
                            ' has run.
                            frm.Dj_TH_Flag = False
                            frm.Uc_kh1.SetBh(DJinfo.dwbh)

                            frm.wxxcx_in_djbh = l_str_djbh
                            frm.DTPrq.Value = DJinfo.rq
                            frm.TxtDjbh.Text = DJinfo.djbh
                            frm.cmbdjbz.Text = DJinfo.bz
                            frm.cmbdk_flag.Text = IIf(DJinfo.dk_flag, "已到款", "未到款")
                            frm.txtDK_yjrq.Text = DJinfo.dk_yjrq
                            frm.txtskzq.Text = DJinfo.dk_skzq
                            frm.chkkdfh_flag.Checked = DJinfo.dk_kdfh_flag
                            frm.chkkp_flag.Checked = DJinfo.kp_flag
                            frm.cmbfplx.Text = DJinfo.fplx
                            frm.cmbDj_State.Text = DJinfo.djzt


                            Dim fk_InData As New Class_MyInData
                            With fk_InData
                                .IN_Rec_num = DJinfo.djmx.GetUpperBound(0)
                                ReDim .IN_spbh(.IN_Rec_num)
                                ReDim .IN_SL(.IN_Rec_num)
                                ReDim .IN_DJ(.IN_Rec_num)
                                ReDim .IN_ZK(.IN_Rec_num)
                                ReDim .IN_SuiLi(.IN_Rec_num)
                                For l_int_i As Integer = 0 To .IN_Rec_num
                                    .IN_spbh(l_int_i) = DJinfo.djmx(l_int_i).cpbh
                                    .IN_SL(l_int_i) = DJinfo.djmx(l_int_i).sl
                                    .IN_DJ(l_int_i) = DJinfo.djmx(l_int_i).dj
                                    .IN_ZK(l_int_i) = -987654321
                                    .IN_SuiLi(l_int_i) = DJinfo.djmx(l_int_i).suili
                                Next
                                .IN_Sou_Text = .IN_spbh
                            End With
                            frm.导入增加行(0, fk_InData, True)
                        Case Else
                            Exit Sub
                    End Select

                Case "采购单"
                    Dim frmx As frmreport_wxxcx_select_ywlx = New frmreport_wxxcx_select_ywlx
                    ' The same dialog is reused for purchases, with the button captions changed;
                    ' its Yes/No results keep the same meaning.
                    frmx.btnxsdd.Text = "以采购订单的方式打开"
                    frmx.btnxsckd.Text = "以采购入库单的方式打开"
                    ' Yes opens the purchase order form and No opens the purchase inbound form.
                    Select Case frmx.ShowDialog
                        Case Windows.Forms.DialogResult.Yes
                            Dim frm As New frmyw_cgdd(True)
                            frm.Show()

                            ' Purchases set the supplier through Uc_Gys1 rather than the customer
                            ' control. No payment or invoice fields are filled.
                            frm.Uc_Gys1.SetBh(DJinfo.dwbh)
                            frm.wxxcx_in_djbh = l_str_djbh
                            frm.DTPrq.Value = DJinfo.rq
                            frm.TxtDjbh.Text = DJinfo.djbh
                            frm.cmbdjbz.Text = DJinfo.bz
                            frm.cmbDj_State.Text = DJinfo.djzt

                            Dim fk_InData As New Class_MyInData
                            With fk_InData
                                .IN_Rec_num = DJinfo.djmx.GetUpperBound(0)
                                ReDim .IN_spbh(.IN_Rec_num)
                                ReDim .IN_SL(.IN_Rec_num)
                                ReDim .IN_DJ(.IN_Rec_num)
                                ReDim .IN_ZK(.IN_Rec_num)
                                ReDim .IN_SuiLi(.IN_Rec_num)
                                For l_int_i As Integer = 0 To .IN_Rec_num
                                    .IN_spbh(l_int_i) = DJinfo.djmx(l_int_i).cpbh
                                    .IN_SL(l_int_i) = DJinfo.djmx(l_int_i).sl
                                    .IN_DJ(l_int_i) = DJinfo.djmx(l_int_i).dj
                                    .IN_ZK(l_int_i) = -987654321
                                    .IN_SuiLi(l_int_i) = DJinfo.djmx(l_int_i).suili
                                Next
                                .IN_Sou_Text = .IN_spbh
                            End With
                            frm.导入增加行(0, fk_InData, True)
                        Case Windows.Forms.DialogResult.No
                            Dim frm As New frmyw_cgrkd(True)
                            ' Dj_TH_Flag is set both before and after Show, so it ends False
                            ' whatever Load does with it.
                            frm.Dj_TH_Flag = False
                            frm.Show()
                            frm.Dj_TH_Flag = False
                            frm.Uc_Gys1.SetBh(DJinfo.dwbh)
                            frm.wxxcx_in_djbh = l_str_djbh
                            frm.DTPrq.Value = DJinfo.rq
                            frm.TxtDjbh.Text = DJinfo.djbh
                            frm.cmbdjbz.Text = DJinfo.bz
                            frm.cmbDj_State.Text = DJinfo.djzt

                            Dim fk_InData As New Class_MyInData
                            With fk_InData
                                .IN_Rec_num = DJinfo.djmx.GetUpperBound(0)
                                ReDim .IN_spbh(.IN_Rec_num)
                                ReDim .IN_SL(.IN_Rec_num)
                                ReDim .IN_DJ(.IN_Rec_num)
                                ReDim .IN_ZK(.IN_Rec_num)
                                ReDim .IN_SuiLi(.IN_Rec_num)
                                For l_int_i As Integer = 0 To .IN_Rec_num
                                    .IN_spbh(l_int_i) = DJinfo.djmx(l_int_i).cpbh
                                    .IN_SL(l_int_i) = DJinfo.djmx(l_int_i).sl
                                    .IN_DJ(l_int_i) = DJinfo.djmx(l_int_i).dj
                                    .IN_ZK(l_int_i) = -987654321
                                    .IN_SuiLi(l_int_i) = DJinfo.djmx(l_int_i).suili
                                Next
                                .IN_Sou_Text = .IN_spbh
                            End With
                            frm.导入增加行(0, fk_InData, True)
                        Case Else
                            Exit Sub
                    End Select

                Case "生产任务单"
                    ' Production tasks open directly, with no selection dialog.
                    Dim frm As New frmyw_scrwd(True)
                    frm.Show()
                    frm.Uc_kh1.SetBh(DJinfo.dwbh)


                    frm.wxxcx_in_djbh = l_str_djbh
                    frm.DTPrq.Value = DJinfo.rq
                    frm.TxtDjbh.Text = DJinfo.djbh
                    frm.cmbdjbz.Text = DJinfo.bz
                    ' txtxsdddh is filled from DJinfo.fplx.
                    frm.txtxsdddh.Text = DJinfo.fplx


                    Dim fk_InData As New Class_MyInData
                    With fk_InData
                        .IN_Rec_num = DJinfo.djmx.GetUpperBound(0)
                        ReDim .IN_spbh(.IN_Rec_num)
                        ReDim .IN_SL(.IN_Rec_num)
                        ReDim .IN_DJ(.IN_Rec_num)
                        ReDim .IN_ZK(.IN_Rec_num)
                        ReDim .IN_SuiLi(.IN_Rec_num)
                        ' IN_DJ, IN_ZK and IN_SuiLi are sized but not filled in this branch, so
                        ' their elements keep their default values.
                        ReDim .IN_Mxbz(.IN_Rec_num)
                        For l_int_i As Integer = 0 To .IN_Rec_num
                            .IN_spbh(l_int_i) = DJinfo.djmx(l_int_i).cpbh
                            .IN_SL(l_int_i) = DJinfo.djmx(l_int_i).sl
                            .IN_Mxbz(l_int_i) = "-987654321"
                        Next
                        .IN_Sou_Text = .IN_spbh
                    End With
                    frm.导入增加行(0, fk_InData, True)

                Case "生产入库单"
                    Dim frmx As frmreport_wxxcx_select_ywlx = New frmreport_wxxcx_select_ywlx
                    frmx.btnxsdd.Text = "以生产入库单的方式打开"
                    frmx.btnxsckd.Text = "以领料出库单的方式打开"
                    ' This Select has no Case Else, so any other dialog result falls through to
                    ' the refresh below.
                    Select Case frmx.ShowDialog

                        Case Windows.Forms.DialogResult.Yes
                            ' Production inbound uses SetGh with DJinfo.dwbh instead of a customer
                            ' or supplier control.
                            Dim frm As New frmyw_scrkd(True)
                            frm.Show()
                            frm.Dj_TH_Flag = False
                            frm.wxxcx_in_djbh = l_str_djbh
                            frm.cmbrkr.SetGh(DJinfo.dwbh)
                            frm.DTPrq.Value = DJinfo.rq
                            frm.TxtDjbh.Text = DJinfo.djbh
                            frm.cmbdjbz.Text = DJinfo.bz
                            frm.cmbDj_State.Text = DJinfo.djzt

                            Dim fk_InData As New Class_MyInData
                            With fk_InData
                                .IN_Rec_num = DJinfo.djmx.GetUpperBound(0)
                                ReDim .IN_spbh(.IN_Rec_num)
                                ReDim .IN_SL(.IN_Rec_num)
                                ReDim .IN_DJ(.IN_Rec_num)
                                ReDim .IN_ZK(.IN_Rec_num)
                                ReDim .IN_SuiLi(.IN_Rec_num)
                                ReDim .IN_Mxbz(.IN_Rec_num)
                                For l_int_i As Integer = 0 To .IN_Rec_num
                                    .IN_spbh(l_int_i) = DJinfo.djmx(l_int_i).cpbh
                                    .IN_SL(l_int_i) = DJinfo.djmx(l_int_i).sl
                                    .IN_Mxbz(l_int_i) = "-987654321"
                                Next
                                .IN_Sou_Text = .IN_spbh
                            End With
                            frm.导入增加行(0, fk_InData, True)
                        Case Windows.Forms.DialogResult.No
                            ' The material-issue form is filled the same way, through its own
                            ' cmbllr control.
                            Dim frm As New frmyw_llckd(True)
                            frm.Show()
                            frm.Dj_TH_Flag = False
                            frm.wxxcx_in_djbh = l_str_djbh
                            frm.cmbllr.SetGh(DJinfo.dwbh)
                            frm.DTPrq.Value = DJinfo.rq
                            frm.TxtDjbh.Text = DJinfo.djbh
                            frm.cmbdjbz.Text = DJinfo.bz
                            frm.cmbDj_State.Text = DJinfo.djzt
                            Dim fk_InData As New Class_MyInData
                            With fk_InData
                                .IN_Rec_num = DJinfo.djmx.GetUpperBound(0)
                                ReDim .IN_spbh(.IN_Rec_num)
                                ReDim .IN_SL(.IN_Rec_num)
                                ReDim .IN_DJ(.IN_Rec_num)
                                ReDim .IN_ZK(.IN_Rec_num)
                                ReDim .IN_SuiLi(.IN_Rec_num)
                                ReDim .IN_Mxbz(.IN_Rec_num)
                                For l_int_i As Integer = 0 To .IN_Rec_num
                                    .IN_spbh(l_int_i) = DJinfo.djmx(l_int_i).cpbh
                                    .IN_SL(l_int_i) = DJinfo.djmx(l_int_i).sl
                                    .IN_Mxbz(l_int_i) = "-987654321"
                                Next
                                .IN_Sou_Text = .IN_spbh
                            End With
                            frm.导入增加行(0, fk_InData, True)
                    End Select



            End Select
            ' The opened forms are modeless, so this refresh runs right away, before the user has
            ' saved anything.
            Call Find_sp()
        Catch ex As Exception
            ' Any failure, including in the opened form's setup, shows here; forms already shown
            ' stay open.
            MessageBox.Show("创建单据失败!" & vbCrLf & ex.Message)
        End Try
    End Sub


    Private Sub DGV_DoubleClick(sender As Object, e As EventArgs) Handles DGV.DoubleClick

        ' Double-click reuses the view handler. That handler does not read its EventArgs, so
        ' passing Nothing is harmless.
        btnlookdj_Click(Me, Nothing)
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        ' Only the right button is handled, and it passes the screen-based MousePosition along
        ' with the event.
        If e.Button = Windows.Forms.MouseButtons.Right Then _
        proc_dgv_mouse_right(sender, e, MousePosition, "")

    End Sub

    Private Sub btnhelp_Click(sender As Object, e As EventArgs) Handles btnhelp.Click

        ' The help form is modal and disposed as soon as it closes.
        Dim frm As New frmxcx_qrcode

        frm.ShowDialog()
        frm.Dispose()
    End Sub
End Class
