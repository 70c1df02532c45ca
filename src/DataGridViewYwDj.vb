' A DataGridView that floats a hidden lookup button and two drop-down combo boxes over the current
' cell as in-place editors. Showing, placing and hiding them is left to YwDjTable: CellEnter,
' CellLeave and Scroll pass the grid and the overlay controls to it. The flag CellLvave_Flag turns
' the leave handling off while a lookup runs. Enter and F2 are caught in ProcessCmdKey to move to
' the next writable cell or to open the lookup. The combo boxes exist only after
' Init_cmbscgx_cmbsczt has been called.
Imports lanrinia.ExcelProccess
Imports kcgl_dal.DBApp
Public Class DataGridViewYwDj
	Inherits DataGridView
	Dim BtnSelect_Cpbh As New Button
	Dim CmbScgx As New ComboBox
	Dim CmbSczt As New ComboBox
	Dim toolp As New ToolTip
	Public YwDjTable As New Class_Ywdj_Table
	Dim _Alow_Select_cpbh_Flag As Boolean = True
	''' <summary>
	''' Setting this also sets CellLvave_Flag, so turning lookups off also stops CellLeave from
	''' reaching YwDjTable.
	''' </summary>
	Public Property Alow_Select_cpbh_Flag As Boolean
		Get
			Return _Alow_Select_cpbh_Flag
		End Get
		Set(ByVal value As Boolean)
			_Alow_Select_cpbh_Flag = value
			Me.CellLvave_Flag = value
		End Set
	End Property
	''' <summary>
	''' The button is built hidden here but is not added to Controls here. Its Click handler is the
	''' same path that F2 uses.
	''' </summary>
	Sub New()
		BtnSelect_Cpbh.Image = My.Resources.放大镜
		BtnSelect_Cpbh.Location = New System.Drawing.Point(314, 13)
		BtnSelect_Cpbh.Margin = New System.Windows.Forms.Padding(4)
		BtnSelect_Cpbh.Name = "BtnSelect_cpbh"
		BtnSelect_Cpbh.Size = New System.Drawing.Size(32, 26)
		BtnSelect_Cpbh.TabIndex = 2
		BtnSelect_Cpbh.UseVisualStyleBackColor = True
		BtnSelect_Cpbh.Visible = False
		toolp.SetToolTip(BtnSelect_Cpbh, "F2")
		AddHandler BtnSelect_Cpbh.Click, AddressOf BtnSelect_Cpbh_Click
		Me.EditMode = DataGridViewEditMode.EditOnEnter
		Me.AllowUserToAddRows = False
		Me.AllowDrop = True
		Me.AllowUserToAddRows = False
		Me.AllowUserToDeleteRows = False
		Me.AllowUserToOrderColumns = True
		Me.AllowUserToResizeColumns = True
		Me.AllowUserToResizeRows = False

	End Sub
	''' <summary>
	''' Must run before the combo boxes can appear, because they are added to the grid's Controls
	''' only here. An empty item is added to CmbScgx so the user can pick a blank value.
	''' </summary>
	Public Sub Init_cmbscgx_cmbsczt()
		Call Fill_scgx(CmbScgx, False)
		Me.CmbScgx.Items.Add("")
		CmbScgx.AutoCompleteMode = AutoCompleteMode.SuggestAppend
		CmbScgx.AutoCompleteSource = AutoCompleteSource.ListItems
		CmbScgx.DropDownStyle = ComboBoxStyle.DropDown
		CmbScgx.Visible = False
		Me.Controls.Add(Me.CmbScgx)
		AddHandler CmbScgx.TextChanged, AddressOf CmbScgx_TextChanged
		AddHandler CmbScgx.SelectedIndexChanged, AddressOf CmbScgx_TextChanged
		AddHandler CmbScgx.LostFocus, AddressOf CmbScgx_LostFocus
		AddHandler CmbScgx.KeyDown, AddressOf CmbScgx_KeyDown
		Call Fill_Sczt(CmbSczt, True, False)

		CmbSczt.AutoCompleteMode = AutoCompleteMode.SuggestAppend
		CmbSczt.AutoCompleteSource = AutoCompleteSource.ListItems
		CmbSczt.DropDownStyle = ComboBoxStyle.DropDown
		CmbSczt.Visible = False
		Me.Controls.Add(Me.CmbSczt)
		AddHandler CmbSczt.TextChanged, AddressOf CmbSczt_TextChanged
		AddHandler CmbSczt.SelectedIndexChanged, AddressOf CmbSczt_TextChanged
		AddHandler CmbSczt.LostFocus, AddressOf CmbSczt_LostFocus
		AddHandler CmbSczt.KeyDown, AddressOf CmbSczt_KeyDown
	End Sub
	Private Sub CmbSczt_LostFocus(sender As Object, e As EventArgs)
		CmbSczt.Visible = False
	End Sub

	Private Sub CmbScgx_LostFocus(sender As Object, e As EventArgs)
		CmbScgx.Visible = False
	End Sub

	''' <summary>
	''' Enter (key code 13) moves focus back to the grid, which raises LostFocus and so hides the
	''' combo.
	''' </summary>
	Private Sub CmbSczt_KeyDown(sender As Object, e As KeyEventArgs)
		If e.KeyCode = 13 Then
			Me.Focus()
		End If
	End Sub

	Private Sub CmbScgx_KeyDown(sender As Object, e As KeyEventArgs)
		If e.KeyCode = 13 Then
			Me.Focus()
		End If
	End Sub
	''' <summary>
	''' Columns named here, compared case-insensitively, are skipped by CellEnter and CellLeave, so
	''' no overlay editor opens on them.
	''' </summary>
	Dim _NoUseColName() As String = Nothing
	Public Property NoUseColName As String()
		Get
			Return _NoUseColName
		End Get
		Set(value As String())
			_NoUseColName = value
		End Set
	End Property

	Public Close_Enter_keydown_proc_flag As Boolean = False
	''' <summary>
	''' Enter is always consumed, so the base grid never handles it. If
	''' Close_Enter_keydown_proc_flag is set, Enter does nothing at all. F2 falls through to the
	''' base handling after it runs the lookup.
	''' </summary>
	Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
		If msg.WParam.ToInt32 = Keys.Enter Then
			If Not Close_Enter_keydown_proc_flag Then
				Dim aa As DataGridViewCell = Nothing
				aa = Get_Next_Read_Flag_Colname()

				Try
					If Not IsNothing(aa) Then
						Me.CurrentCell = aa
					End If
				Catch EX As Exception
				End Try
				Return True
			Else
				Return True
			End If

		End If
		If msg.WParam.ToInt32 = Keys.F2 Then
			If btnSelect_cpbh.Visible Then
				Call BtnSelect_Cpbh_Click(Me, Nothing)
			End If
		End If


		Return MyBase.ProcessCmdKey(msg, keyData)
	End Function

	''''''''''不管代表 只要是read flag 为false的就可以
	Private Function Get_Next_Read_Flag_Colname() As DataGridViewCell
		Dim CurrentCol As Integer
		Dim MyRetCell As DataGridViewCell = Nothing
		If Me.CurrentCell Is Nothing Then
			Return Nothing
		End If
		''''''''''不是识别是否要进行填写,而是读写标记来判断
		CurrentCol = Me.CurrentCell.ColumnIndex
		For y As Integer = CurrentCol + 1 To Me.Columns.Count - 1
			If Not Me.Columns(y).ReadOnly Then
				MyRetCell = Me.Rows(Me.CurrentCell.RowIndex).Cells(y)
				If MyRetCell.Visible Then Return MyRetCell
			End If
		Next
		If Me.CurrentCell.RowIndex < Me.Rows.Count - 1 Then
			Dim currentRow As Integer = Me.CurrentCell.RowIndex + 1
			For x As Integer = 0 To Me.Columns.Count - 1
				If Not Me.Columns(x).ReadOnly Then
					MyRetCell = Me.Rows(currentRow).Cells(x)
					If MyRetCell.Visible Then Return MyRetCell
				End If
			Next
		End If
		Return Nothing
	End Function
	Private Sub BtnSelect_Cpbh_Click(sender As Object, e As EventArgs)
		Dim QCell As DataGridViewCell = Me.CurrentCell
		' Suspends CellLeave handling while the lookup runs, so that focus changes during the
		' lookup do not send leave events to YwDjTable. The original cell is then restored, and
		' the cursor moves on only if that cell got a non-empty value.
		CellLvave_Flag = False
		YwDjTable.BtnSelect_spbh(Me)
		Me.CellLvave_Flag = True

		Me.CurrentCell = QCell
		If Me.CurrentCell.Value.ToString = "" Then Exit Sub
		Dim ncel As DataGridViewCell = Get_Next_Read_Flag_Colname()
		If Not IsNothing(ncel) Then Me.CurrentCell = ncel
	End Sub

	''' <summary>
	''' Bound to both TextChanged and SelectedIndexChanged, so typing and picking from the list each
	''' write the text into the current cell right away.
	''' </summary>
	Private Sub CmbSczt_TextChanged(sender As Object, e As EventArgs)
		If Me.Visible = False Then Exit Sub
		If IsNothing(CurrentCell) Then Exit Sub
		CurrentCell.Value = Me.CmbSczt.Text
	End Sub

	Private Sub CmbScgx_TextChanged(sender As Object, e As EventArgs)
		If Me.Visible = False Then Exit Sub
		If IsNothing(CurrentCell) Then Exit Sub
		CurrentCell.Value = Me.CmbScgx.Text
	End Sub
	Dim CellLvave_Flag As Boolean = True
	Dim curr_cel As DataGridViewCell = Nothing
	Protected Sub CellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles MyBase.CellEnter
		If Me.ReadOnly Or Not Me.Enabled Or Not Alow_Select_cpbh_Flag Then Exit Sub
		If Not IsNothing(NoUseColName) Then
			For ix As Integer = 0 To NoUseColName.GetUpperBound(0)
				If (Columns(e.ColumnIndex).Name.ToUpper = NoUseColName(ix).ToUpper) Then Exit Sub
			Next
		End If
		' curr_cel stops DGV_CellEnter from running again when the same cell is entered twice in a
		' row.
		If Not IsNothing(curr_cel) Then
			If curr_cel.RowIndex = e.RowIndex And curr_cel.ColumnIndex = e.ColumnIndex Then Exit Sub
		End If
		curr_cel = Rows(e.RowIndex).Cells(e.ColumnIndex)
		YwDjTable.DGV_CellEnter(Me, BtnSelect_Cpbh, CmbScgx, CmbSczt, e)
	End Sub

	Protected Sub Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles MyBase.Scroll
		If Me.ReadOnly Or Not Me.Enabled Then Exit Sub
		YwDjTable.DGV_Scroll(BtnSelect_Cpbh)
	End Sub
	Protected Sub CellLeave(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles MyBase.CellLeave

		If Not CellLvave_Flag Then Exit Sub
		If Me.ReadOnly Or Not Me.Enabled Then Exit Sub
		If Not IsNothing(NoUseColName) Then
			For ix As Integer = 0 To NoUseColName.GetUpperBound(0)
				If (Columns(e.ColumnIndex).Name.ToUpper = NoUseColName(ix).ToUpper) Then Exit Sub
			Next
		End If
		YwDjTable.DGV_CellLeave(Me, BtnSelect_Cpbh, CmbScgx, CmbSczt, e)
	End Sub
	Public Sub Insert_Empty_Row()
		Dim xx As Integer = 1
		Dim zx As String = ""
		If Me.CurrentRow Is Nothing Then Exit Sub
		zx = InputBox("请录入要插入的空行数量【范围：1-100】 ", "插入空行", "1")
		If Not IsNumeric(zx) Then Exit Sub
		' Rounds and then clamps to 0..101 before checking, which also keeps CInt from
		' overflowing. Example: "2.6" gives 3, while "500" gives 101 and "-3" gives 0, and both of
		' those are rejected. The rows are inserted at the current row's index.
		xx = Int(CInt(Math.Max(0, Math.Min(101, Math.Round(CDbl(zx))))))
		If (xx <= 0) Or (xx > 100) Then
			MessageBox.Show("插入的行数要求: 大于0  小于100")
			Exit Sub
		End If
		YwDjTable.Dgv_Insert_Empty_Row(Me, Me.CurrentRow.Index, xx)
	End Sub
End Class
