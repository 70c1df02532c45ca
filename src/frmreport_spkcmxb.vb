' Builds an inventory movement detail report. Each movement row is split into one quantity column
' per business type. The constructor runs a permission check and closes the form if it fails. Load
' fills the date range, warehouse, sort, staff and department selectors. Find_sp turns those
' filters into an OleDb query and loads the result into Dt, filling the per-type columns. It then
' gives the table to CLass_Dgv, which numbers the rows, adds a sum row and binds it to DGV.
' Find_SP_Window_FLag controls both whether the product filter panel shows and whether its
' conditions join the query.
Imports System.Data.OleDb
Public Class frmreport_spkcmxb
	Private CLass_Dgv As New Class_SQLRD_DT_DGV
	Private Dt As New DataTable
	Public Sub New()
		' 此调用是设计器所必需的。
		InitializeComponent()
		' If the permission check fails, Close is called and the constructor returns early, so no
		' further setup runs here.
		If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报表_产品库存汇总表\明细表", True, "") Then
			Me.Close() : Exit Sub
		End If
	End Sub

	''' <summary>
	''' Reassigns the flag through the property on each activation, so the button caption and panel
	''' height are redrawn to match the current flag.
	''' </summary>
	Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles Me.Activated
		Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
	End Sub
	Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
		Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
	End Sub
	''' <summary>
	''' Every change of the flag should go through this setter. Writing the field directly leaves
	''' the button text and panel height stale.
	''' </summary>
	Public Property Find_SP_Window_FLag_SetAndRet() As Boolean
		Get
			Return Find_SP_Window_FLag
		End Get
		Set(ByVal value As Boolean)
			Find_SP_Window_FLag = value
			Find_SP_Windows_Disp()
		End Set
	End Property
	Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
		' Keeps the panel tall enough to show the whole filter control after it resizes.
		Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
	End Sub
	Private Find_SP_Window_FLag As Boolean = False
	Private Sub Find_SP_Windows_Disp()
		If Find_SP_Window_FLag = False Then
			btnfind_sp.Text = "增加商品筛选条件" & ChrW(9660)
			UC_find_windows_sp1.Visible = False
			' When collapsed, the panel shrinks to the height of pandj.
			Pan_find.Height = pandj.Height
		Else
			btnfind_sp.Text = "隐藏商品筛选条件" & ChrW(9650)
			UC_find_windows_sp1.Visible = True
			Pan_find.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
		End If
	End Sub
	Private Sub my_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date
		DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date
		Mdl_填充.Fill_Ck(cmbck, "", True, True)
		MyProg.Mdl_公共子程序.Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)

		cmbdispsort.Items.Clear()
		cmbdispsort.Items.Add("单据日期")
		cmbdispsort.Items.Add("实际录单顺序")
		cmbdispsort.Text = "单据日期"
		cmbjsr.Fill_Val(Mdl_填充.SysVal_Yginfo, False)
		Mdl_填充.Fill_Bm(cmbbm, True)
	End Sub
	Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
		cmbjsr.SetGh(MyYgxx.Mdl_相关函数_员工.Select_gh(cmbjsr.GetGh))
	End Sub
	Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
		Dim YWDJ_Form As frmprndgv
		YWDJ_Form = New frmprndgv(DGV, Get_Tab_Dgv_Name, "商品库存明细表", "")
		If YWDJ_Form Is Nothing OrElse YWDJ_Form.IsDisposed Then Exit Sub
		Call YWDJ_Form.ShowDialog()
		Call YWDJ_Form.Dispose()
	End Sub
	Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
		Call Find_sp()
	End Sub
	Public Sub Find_sp()
		Dim Sum_Col_Text As String = "产品名称"
		Dim Sum_Col_hjcols() As String = {"变动数量", "金额", "采购入库", "生产入库", "外加工入库", "销售出库", "领料出库", "形态转换", _
										  "外加工出库", "盘点盈亏", "报废", "转出", "转入", "借取", "其它出库数", "其它入库数"}
		Dt = New DataTable
		Dt.Columns.Add("", GetType(Decimal))
		Dt.Columns.Add("", GetType(Decimal))
		Dt.Columns.Add("", GetType(Decimal))
		Dt.Columns.Add("", GetType(Decimal))
		Dt.Columns.Add("", GetType(Decimal))
		Dt.Columns.Add("", GetType(Decimal))
		Dt.Columns.Add("", GetType(Decimal))
		Dt.Columns.Add("", GetType(Decimal))
		Dt.Columns.Add("", GetType(Decimal))
		Dt.Columns.Add("", GetType(Decimal))
		Dt.Columns.Add("", GetType(Decimal))
		Dt.Columns.Add("", GetType(Decimal))
		Dim sqlstr As String, Find_SP_Str As String = ""
		Dim rd As OleDbDataReader = Nothing
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		Try
			sqlstr = "select 产品信息.产品编号,产品名称, [规格型号],产品信息.单位,库存动态表.业务类型,库存动态表.单位类型,库存动态表.单位类型 as [业务类型_],库存动态表.日期,库存动态表.单位名称,库存动态表.单据编号,"
			sqlstr = sqlstr & "库存动态表.数量 as 变动数量,库存动态表.金额,库存动态表.仓库,[类别],[供应商],[单品重量],[货架号],[产地],[品牌],[材质],[其它属性],库存动态表.id as 实际录单顺序 "
			' BETWEEN includes both ends, so movements dated exactly on either picker value are
			' included.
			sqlstr = sqlstr & " from 库存动态表  left join 产品信息 on 库存动态表.产品编号=产品信息.产品编号" _
						& " where 库存动态表.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_Format_DateTime) & "###"

			' Apostrophes are doubled so a name containing one stays inside the SQL string
			' literal. The same escaping is used for the staff and department values below.
			If cmbck.Text <> "所有仓库" Then sqlstr = sqlstr & " and 库存动态表.[仓库]='" & Replace(cmbck.Text, "'", "''") & "'"
			' The product filter conditions are applied only while the panel is shown. Hidden
			' selections are ignored.
			If Find_SP_Window_FLag Then
				Find_SP_Str = UC_find_windows_sp1.Get_SQLstr
			End If
			If Find_SP_Str <> "" Then sqlstr = sqlstr & " and (" & Find_SP_Str & ")"
			' A chosen staff number takes precedence, and the department filter is then skipped.
			' The department is matched against the 学历 column of 员工信息.
			If cmbjsr.GetGh <> "" Then
				sqlstr = sqlstr & " and 工号='" & Replace(cmbjsr.GetGh, "'", "''") & "'"
			Else
				If cmbbm.Text <> "" And cmbbm.Text <> "所有" Then
					sqlstr = sqlstr & " and 工号 in (select 工号 from 员工信息 where 学历='" & Replace(cmbbm.Text, "'", "''") & "')"
				End If
			End If

			' Product code always sorts first, so each product's rows stay together beneath the
			' product-name grouping used for sums.
			Select Case cmbdispsort.Text
				Case "实际录单顺序"
					sqlstr &= " order by 库存动态表.产品编号,库存动态表.id"
				Case Else
					sqlstr &= " order by 库存动态表.产品编号,库存动态表.日期,库存动态表.id"
			End Select
			Mdl_prompt.Prompt_Proc_Disp("软件正在处理，请稍等。。。")
			CNmain.RunSql(sqlstr, rd)

			Dt = New DataTable
			Dt.Load(rd)

			' Inserts fourteen columns immediately after 仓库. The 仓库 column does not move, so
			' offsets 1 to 14 place them in the order listed. For example, if 仓库 has ordinal 12,
			' 采购入库 lands at 13 and 生产入库 at 14.
			Dt.Columns.Add("采购入库", GetType(Decimal)).SetOrdinal(Dt.Columns("仓库").Ordinal + 1)
			Dt.Columns.Add("生产入库", GetType(Decimal)).SetOrdinal(Dt.Columns("仓库").Ordinal + 2)
			Dt.Columns.Add("外加工入库", GetType(Decimal)).SetOrdinal(Dt.Columns("仓库").Ordinal + 3)
			Dt.Columns.Add("销售出库", GetType(Decimal)).SetOrdinal(Dt.Columns("仓库").Ordinal + 4)
			Dt.Columns.Add("领料出库", GetType(Decimal)).SetOrdinal(Dt.Columns("仓库").Ordinal + 5)
			Dt.Columns.Add("形态转换", GetType(Decimal)).SetOrdinal(Dt.Columns("仓库").Ordinal + 6)
			Dt.Columns.Add("外加工出库", GetType(Decimal)).SetOrdinal(Dt.Columns("仓库").Ordinal + 7)
			Dt.Columns.Add("盘点盈亏", GetType(Decimal)).SetOrdinal(Dt.Columns("仓库").Ordinal + 8)
			Dt.Columns.Add("报废", GetType(Decimal)).SetOrdinal(Dt.Columns("仓库").Ordinal + 9)
			Dt.Columns.Add("转出", GetType(Decimal)).SetOrdinal(Dt.Columns("仓库").Ordinal + 10)
			Dt.Columns.Add("转入", GetType(Decimal)).SetOrdinal(Dt.Columns("仓库").Ordinal + 11)
			Dt.Columns.Add("借取", GetType(Decimal)).SetOrdinal(Dt.Columns("仓库").Ordinal + 12)
			Dt.Columns.Add("其它出库数", GetType(Decimal)).SetOrdinal(Dt.Columns("仓库").Ordinal + 13)
			Dt.Columns.Add("其它入库数", GetType(Decimal)).SetOrdinal(Dt.Columns("仓库").Ordinal + 14)

			' Copies 变动数量 into the single column matching the row's business type. Outbound types
			' are negated so they display as positive, e.g. a sales row of -5 gives 销售出库 = 5.
			' Transfers split by sign into 转出 or 转入. Borrow types write signed values to 借取. Any
			' other type leaves all fourteen columns empty.
			For Each drw As DataRow In Dt.Rows
				Dim d As Decimal = drw("变动数量")
				Select Case drw("业务类型")
					Case "采购入库单" : drw("采购入库") = d
					Case "生产入库单" : drw("生产入库") = d
					Case "外加工入库单" : drw("外加工入库") = d
					Case "销售出库单" : drw("销售出库") = d * -1
					Case "领料出库单" : drw("领料出库") = d * -1
					Case "形态转换单" : drw("形态转换") = d
					Case "外加工出库单" : drw("外加工出库") = d * -1
					Case "盘点单" : drw("盘点盈亏") = d
					Case "报废单" : drw("报废") = d * -1
					Case "转仓单"
						If d < 0 Then
							drw("转出") = d * -1
						Else
							drw("转入") = d
						End If
					Case "借入", "借出还回" : drw("借取") = d
					Case "借入还回", "借出" : drw("借取") = d * -1
					Case "其它出库" : drw("其它出库数") = d * -1
					Case "其它入库" : drw("其它入库数") = d
				End Select
				' Other in and out rows show the type joined with 单位类型, e.g. "其它入库-" followed by
				' that value. All other rows copy the type unchanged.
				Select Case drw("业务类型")
					Case "其它出库", "其它入库"
						drw("业务类型_") = drw("业务类型") & "-" & drw("单位类型")
					Case Else
						drw("业务类型_") = drw("业务类型")
				End Select
			Next

			CLass_Dgv.T_Dt = Dt
			CLass_Dgv.OC_Dt_Add_No()
			' Moves the entry-order column to the far right after row numbers are added.
			Dt.Columns("实际录单顺序").SetOrdinal(Dt.Columns.Count - 1)
			CLass_Dgv.T_Dgv = DGV
			CLass_Dgv.T_Sumcol_Text = Sum_Col_Text
			' These columns are totalled in the sum row; 产品名称 is the label column.
			CLass_Dgv.T_Sumcol_hjcols = Sum_Col_hjcols
			CLass_Dgv.T_Add_NO = True
			CLass_Dgv.T_RowHeadersVisible = True
			CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name
			CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
			CLass_Dgv.OC_Dt_To_Dgv()
			' Hides the raw 业务类型 column, since 业务类型_ carries the displayed text. Runs again after
			' the grid settings dialog in case it was made visible there.
			Call Check_Qx()
		Catch ex As Exception
			MsgBox("统计出错！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
		Finally
			' Closes the reader whether the query succeeded or failed, then restores the cursor
			' and prompt.
			If IsNothing(rd) = False Then rd.Close()
			Cursor = System.Windows.Forms.Cursors.Default
			Mdl_prompt.Prompt_Proc_Close()
		End Try
	End Sub
	Private Sub Check_Qx()
		DGV.Columns("业务类型").Visible = False
	End Sub
	Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
		CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
	End Sub
	Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
		Me.Close()
	End Sub

	Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
		Dim Dgvmenu As frmDgvMenu
		Dgvmenu = New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name, Nothing, Nothing)
		Dgvmenu.Left = Control.MousePosition.X
		Dgvmenu.Top = Control.MousePosition.Y
		Dgvmenu.ShowDialog()
		Dgvmenu.Dispose()
		Call Check_Qx()
	End Sub
	''' <summary>
	''' Form name plus grid name forms the key shared by printing, grid settings and CLass_Dgv.
	''' </summary>
	Private Function Get_Tab_Dgv_Name() As String
		Return Me.Name & "." & DGV.Name
	End Function
	Private Sub btnlookdj_Click(sender As Object, e As EventArgs) Handles btnlookdj.Click
		Dim dhm As String = "", ywlx As String = "", spbh As String = ""
		If IsNothing(DGV.CurrentRow) Then
			MsgBox("请先在表格中选择一行！")
			Exit Sub
		End If
		dhm = DGV.CurrentRow.Cells("单据编号").Value.ToString
		ywlx = DGV.CurrentRow.Cells("业务类型").Value.ToString
		spbh = DGV.CurrentRow.Cells("产品编号").Value.ToString
		' Only these types open a source document. Borrow rows and rows of other types do nothing.
		Select Case ywlx
			Case "采购入库单", "生产入库单", "外加工入库单", "销售出库单", "领料出库单", "形态转换单", "外加工出库单", _
				 "盘点单", "报废单", "转仓单", "其它出库", "其它入库"
				MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(dhm, ywlx, False, "查看", False)
		End Select
	End Sub

	Private Sub DGV_DoubleClick(sender As Object, e As EventArgs) Handles DGV.DoubleClick
		' Double-clicking the grid behaves the same as the view-document button, using the current
		' row.
		btnlookdj_Click(DGV, e)
	End Sub

	Private Sub btnlooksp_Click(sender As Object, e As EventArgs) Handles btnlooksp.Click
		look_Doc()
	End Sub
	Private Sub look_Doc()
		If DGV.CurrentRow Is Nothing Then
			MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
			Exit Sub
		End If
		Dim _Class_SP As Class_SP = New Class_SP
		' Opens the product view using the current row's 产品编号.
		Call _Class_SP.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
	End Sub

	Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
		' Only right-button releases are passed on to the shared grid handler.
		If e.Button = Windows.Forms.MouseButtons.Right Then MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, Control.MousePosition, "")
	End Sub
End Class
