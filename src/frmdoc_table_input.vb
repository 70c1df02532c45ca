' A Windows Forms grid for entering and editing product records in bulk, backed by the [产品信息]
' table. On load the form checks three permissions and builds the search panel; Shown then calls
' Find_sp with "1=0" so the grid starts with only blank rows. Find_sp is the single path that
' reloads the grid: it queries, appends 200 empty rows, renders through CLass_Dgv and records the
' unedited row color. Edits mark a row by painting its 序号 cell with edit_NewBack_color, and Save
' treats exactly those painted rows as the ones to check and write inside one transaction. A
' picker button floats over certain cells on CellEnter, and Sou_Dgv_Val carries the cell's entry
' text to CellValidating for the change check.
Imports System.Data.OleDb
Public Class frmdoc_table_input
    ''' <summary>
    ''' Tree control that Load_UCleftTree places into panmenu when the form loads.
    ''' </summary>
    Dim UClefttree As New UC_LeftTree()
    ''' <summary>
    ''' Renderer that receives Dt and DGV in Find_sp each time the grid is reloaded.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Replaced with a new table on every query, so no rows from an earlier search survive a
    ''' reload.
    ''' </summary>
    Dim Dt As New DataTable
    ''' <summary>
    ''' Both search triggers set this to "sql" before calling Find_sp; it is only read as that
    ''' call's argument.
    ''' </summary>
    Dim Cur_Find_Type As String = "sql"
    ''' <summary>
    ''' Picker button built in code rather than the designer; it is hosted inside DGV only while a
    ''' picker column's cell is current.
    ''' </summary>
    Dim BtnSelect_Cpbh As New Button
    ''' <summary>
    ''' Text of the current cell as it was when the cell was entered; CellValidating compares
    ''' non-numeric edits against it.
    ''' </summary>
    Public Sou_Dgv_Val As String = ""
    Dim SP As New Class_SP
    Dim YwDjTable As New Class_Ywdj_Table
    ''' <summary>
    ''' Marker color: a row counts as edited exactly when its 序号 cell has this back color, and Save
    ''' skips every other row. Declared without a type, so it is Object and each use casts it to
    ''' Color.
    ''' </summary>
    Dim edit_NewBack_color = System.Drawing.Color.Red
    ''' <summary>
    ''' Starts as Red but Find_sp overwrites it with row 0's 序号 color, which Save restores after a
    ''' successful commit to clear all markers.
    ''' </summary>
    Dim edit_SouBack_color = System.Drawing.Color.Red

    ''' <summary>
    ''' Configures the floating picker button and the grid's edit rules; the user cannot add rows,
    ''' so Find_sp's 200 padding rows are the only place to enter new products.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        BtnSelect_Cpbh.Image = My.Resources.放大镜
        BtnSelect_Cpbh.Location = New System.Drawing.Point(314, 13)
        BtnSelect_Cpbh.Margin = New System.Windows.Forms.Padding(4)
        BtnSelect_Cpbh.Name = "BtnSelect_cpbh"
        BtnSelect_Cpbh.Size = New System.Drawing.Size(32, 26)
        BtnSelect_Cpbh.TabIndex = 2
        BtnSelect_Cpbh.UseVisualStyleBackColor = True
        BtnSelect_Cpbh.Visible = False
        AddHandler BtnSelect_Cpbh.Click, AddressOf BtnSelect_Cpbh_Click
        ' The lambda drops the scroll arguments; hiding on scroll is needed because the button's
        ' bounds are fixed to the cell rectangle measured on CellEnter and would no longer sit
        ' over the cell.
        AddHandler DGV.Scroll, Sub(s As Object, ev As ScrollEventArgs) DGV_Scroll(BtnSelect_Cpbh)
        ' EditOnEnter starts editing as soon as a cell becomes current, so typing goes straight
        ' into the cell.
        DGV.EditMode = DataGridViewEditMode.EditOnEnter
        DGV.AllowUserToAddRows = False
        DGV.AllowDrop = True
        DGV.AllowUserToAddRows = False
        DGV.AllowUserToDeleteRows = False
        DGV.AllowUserToOrderColumns = True
        DGV.AllowUserToResizeColumns = True
        DGV.AllowUserToResizeRows = False


    End Sub

    ''' <summary>
    ''' The checks are joined with Or, so lacking any one of the three permissions closes the form
    ''' before anything is loaded.
    ''' </summary>
    Private Sub frmadd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not OC_Check_Ygqx("增加商品", False, "") Or Not OC_Check_Ygqx("更改商品", False, "") Or Not OC_Check_Ygqx("删除商品", False, "") Then
            MessageBox.Show("需要【增加商品】【更改商品】【删除商品】的权限！")
            Me.Close()
            Exit Sub
        End If

        Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        ' Called once directly so Pan_find is sized before the first Resize event arrives.
        UC_find_windows_sp1_Resize(Me, Nothing)
        Load_UCleftTree(UClefttree, Me.panmenu)
    End Sub

    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As System.EventArgs) Handles UC_find_windows_sp1.Resize
        ' Keeps the panel tall enough to reach the search control's bottom edge, e.g. Top 8 and
        ' Height 60 give a panel of 68.
        Me.Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub
    ''' <summary>
    ''' No key is tested here, so every key pressed in the search control runs a full query.
    ''' </summary>
    Private Sub UC_find_windows_sp1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UC_find_windows_sp1.KeyDown
        Cur_Find_Type = "sql"
        Call Find_sp(Cur_Find_Type, "")
    End Sub

    Private Sub BtnFind_Click(sender As System.Object, e As System.EventArgs) Handles BtnFind.Click
        Cur_Find_Type = "sql"
        Call Find_sp(Cur_Find_Type, "")
    End Sub

    ''' <summary>
    ''' Picks a value for the current cell according to its column name, writes it on OK, then
    ''' commits the edit so CellValidating can compare it with Sou_Dgv_Val and mark the row. A
    ''' cancelled dialog leaves the cell's value unchanged.
    ''' </summary>
    Private Sub BtnSelect_Cpbh_Click()
        If DGV.Columns(DGV.CurrentCell.ColumnIndex).Name = "类别" Then
            Dim blselect As New frmlb(True)
            ' If the new category dialog is already disposed, the cell is left untouched.
            If blselect Is Nothing OrElse blselect.IsDisposed Then
                blselect = Nothing
                Exit Sub
            End If
            blselect.Set_Item_Type = "产品类别"
            blselect.Allow_Edit = False
            If blselect.ShowDialog() = DialogResult.OK Then
                DGV.CurrentCell.Value = blselect.Get_SelectNode_Text
            End If
            blselect.Dispose()
        ElseIf DGV.Columns(DGV.CurrentCell.ColumnIndex).Name = "单位" _
         Or DGV.Columns(DGV.CurrentCell.ColumnIndex).Name = "单位2" Then
            Dim selectcmb As New frmselect_cmb
            Fill_Dw(selectcmb.cmbmc)
            If selectcmb.ShowDialog() = DialogResult.OK Then
                DGV.CurrentCell.Value = selectcmb.cmbmc.Text
            End If
            selectcmb.Dispose()
        ElseIf DGV.Columns(DGV.CurrentCell.ColumnIndex).Name = "供应商" Then
            Dim gys As New Class_GYS
            ' The supplier picker's return value is written whatever it is; there is no OK/cancel
            ' test in this branch.
            DGV.CurrentCell.Value = gys.Select_Mc()

        ElseIf DGV.Columns(DGV.CurrentCell.ColumnIndex).Name = "货架号" Then
            Dim selectcmb As New frmselect_cmb
            Fill_Hjh(selectcmb.cmbmc)
            If selectcmb.ShowDialog() = DialogResult.OK Then
                DGV.CurrentCell.Value = selectcmb.cmbmc.Text
            End If
            selectcmb.Dispose()
        ElseIf DGV.Columns(DGV.CurrentCell.ColumnIndex).Name = "产地" Then
            Dim selectcmb As New frmselect_cmb
            Fill_Cd(selectcmb.cmbmc)
            If selectcmb.ShowDialog() = DialogResult.OK Then
                DGV.CurrentCell.Value = selectcmb.cmbmc.Text
            End If
            selectcmb.Dispose()
        ElseIf DGV.Columns(DGV.CurrentCell.ColumnIndex).Name = "品牌" Then
            Dim selectcmb As New frmselect_cmb
            Fill_Pp(selectcmb.cmbmc)
            If selectcmb.ShowDialog() = DialogResult.OK Then
                DGV.CurrentCell.Value = selectcmb.cmbmc.Text
            End If
            selectcmb.Dispose()
        ElseIf DGV.Columns(DGV.CurrentCell.ColumnIndex).Name = "材质" Then
            Dim selectcmb As New frmselect_cmb
            Fill_cpcz(selectcmb.cmbmc)
            If selectcmb.ShowDialog() = DialogResult.OK Then
                DGV.CurrentCell.Value = selectcmb.cmbmc.Text
            End If
            selectcmb.Dispose()
        ElseIf DGV.Columns(DGV.CurrentCell.ColumnIndex).Name = "其它属性" Then
            Dim selectcmb As New frmselect_cmb
            Fill_Qtsx(selectcmb.cmbmc)
            If selectcmb.ShowDialog() = DialogResult.OK Then
                DGV.CurrentCell.Value = selectcmb.cmbmc.Text
            End If
            selectcmb.Dispose()
        ElseIf DGV.Columns(DGV.CurrentCell.ColumnIndex).Name = "图片路径" Then
            Dim Opf As New OpenFileDialog()
            ' The cell's current path text is used as the dialog's starting location.
            Opf.InitialDirectory = DGV.CurrentCell.Value.ToString
            Opf.Filter = "图片文件|*.jpg;*.bmp;*.gif;*.png"
            Opf.FilterIndex = 1
            If Opf.ShowDialog() = DialogResult.OK Then
                DGV.CurrentCell.Value = Opf.FileName
            Else
                ' Cancelling the file dialog leaves here, skipping EndEdit and the hide below, so
                ' the button stays shown over the cell.
                Exit Sub
            End If
        End If
        ' EndEdit pushes the new value through CellValidating, which does the row marking; hiding
        ' the button comes after so it disappears only once the edit is committed.
        DGV.EndEdit()
        Me.BtnSelect_Cpbh.Hide()
    End Sub

    Private Sub DGV_CellEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEnter
        ' Clearing the grid's hosted controls removes the picker button from whichever cell it was
        ' over before; only picker columns add it back.
        DGV.Controls.Clear()
        ' Header cells report index -1 and have no value to record.
        If e.ColumnIndex = -1 Or e.RowIndex = -1 Then
            Exit Sub
        End If
        ' Captured before any typing so CellValidating can detect a change; a DBNull cell gives ""
        ' here.
        Sou_Dgv_Val = DGV.CurrentCell.Value.ToString

        ' Places the button at the right edge of picker cells at full cell height, e.g. a cell
        ' rectangle at Left 300, Width 120 puts the 32-wide button at x = 388.
        Select Case Me.DGV.Columns(e.ColumnIndex).Name
            Case "类别", "单位", "单位2", "供应商", "货架号", "产地", "品牌", "材质", "其它属性", "图片路径"
                Dim rect As New Rectangle                  '声明控件的画方

                rect = DGV.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                DGV.Controls.Add(Me.BtnSelect_Cpbh)       '在datagridview中添加按钮控件

                Me.BtnSelect_Cpbh.SetBounds(rect.Left + rect.Width - BtnSelect_Cpbh.Width, rect.Top, Me.BtnSelect_Cpbh.Width, rect.Height)        '控件位置为表格右边，大小为表格大小
                Me.BtnSelect_Cpbh.Show()
        End Select

    End Sub
    ''' <summary>
    ''' Hides on any scroll; the next CellEnter shows it again at the new position.
    ''' </summary>
    Sub DGV_Scroll(ByRef BtnSelect_cpbh As Button)
        BtnSelect_cpbh.Hide()
    End Sub

    ''' <summary>
    ''' Numeric columns are parsed and range-checked, compared against the cell's stored value and
    ''' written back as a Decimal; other columns use a plain text comparison. A failed check cancels
    ''' the edit, which keeps focus in the cell.
    ''' </summary>
    Private Sub DGV_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DGV.CellValidating
        With DGV
            Try
                Select Case .Columns(e.ColumnIndex).Name
                    Case "库存下限", "库存上限", "单位2_换算", "销售价", "进货价", "单品重量"
                        Try
                            Dim Val_In As Decimal = 0
                            ' An empty entry in a numeric column is stored as 0 rather than
                            ' rejected.
                            If e.FormattedValue.ToString = "" Then
                                Val_In = 0
                            Else
                                If Not IsNumeric(e.FormattedValue.ToString) Then
                                    e.Cancel = True
                                    MsgBox("要求录入数字！", vbOKOnly + MsgBoxStyle.Information)
                                    Exit Sub
                                ElseIf CDec(e.FormattedValue.ToString) > OC_Max_Val Then
                                    MsgBox("您录入的数值过大，请检查！", vbOKOnly)
                                    e.Cancel = True
                                    Exit Sub
                                Else
                                    Val_In = CDec(e.FormattedValue.ToString)
                                End If
                            End If

                            Dim val_max As Decimal = 0
                            ' The comparison uses the stored value, not Sou_Dgv_Val, and a
                            ' non-numeric stored value counts as 0. So "12.50" over 12.5 marks
                            ' nothing, and clearing a blank cell leaves the row unmarked, but
                            ' typing 5 over 3 marks it.
                            If IsNumeric(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString) Then
                                val_max = CDec(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString)
                            End If
                            If val_max <> Val_In Then
                                DGV.Rows(e.RowIndex).Cells("序号").Style.BackColor = CType(edit_NewBack_color, Color)
                            End If
                            ' Writing the parsed Decimal back makes the stored value numeric, e.g.
                            ' "007" is stored as 7.
                            .Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Val_In
                        Catch ex As Exception
                            e.Cancel = True
                            MsgBox("要求录入数字！", vbOKOnly + MsgBoxStyle.Information)
                        End Try

                    Case Else
                        ' Other columns compare the entered text with the text the cell held
                        ' when it was entered. Any difference marks the row.
                        If e.FormattedValue.ToString <> Sou_Dgv_Val Then
                            ' The row is taken from CurrentCell, which is still the cell being
                            ' left while validation runs.
                            DGV.Rows(DGV.CurrentCell.RowIndex).Cells("序号").Style.BackColor = CType(edit_NewBack_color, Color)
                        End If
                End Select
            Catch ex As Exception
                ' Catches failures outside the numeric branch, such as a missing 序号 column.
                MessageBox.Show("录入失败！" & vbCrLf & ex.Message)
            End Try
        End With

    End Sub

    Private Sub DGV_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' The context menu is offered only while btnsave is enabled, so it is unavailable during a
        ' save.
        If e.Button = Windows.Forms.MouseButtons.Right And btnsave.Enabled = True Then
            Me.ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub
    Private Sub 查看产品ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Look_Doc()
    End Sub
    ''' <summary>
    ''' Opens the view for the current row's 产品编号 as now typed, not 原产品编号, so an unsaved code change
    ''' opens the new code.
    ''' </summary>
    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If
        SP.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
    End Sub
    Private Sub 插入空行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        ' Inserts one empty row at the current row's position.
        YwDjTable.Dgv_Insert_Empty_Row(DGV, DGV.CurrentRow.Index, 1)
    End Sub
    Private Sub 删除选中行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        YwDjTable.Dgv_Del_Select_Row(DGV)
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号")
    End Sub
    Private Sub 删除所有空行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True)
    End Sub
    Private Sub 上移ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub
    Private Sub 下移ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub
    ''' <summary>
    ''' Requerying with "1=0" matches no product, leaving only the blank padding rows; any marked
    ''' but unsaved edits are discarded.
    ''' </summary>
    Private Sub 清空表格ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = DialogResult.No Then
            Exit Sub
        End If
        Call Find_sp("outform_in_sqlstr", "1=0")
    End Sub
    ''' <summary>
    ''' Builds and runs the product query, then rebuilds the grid and its column rules. "sql" takes
    ''' the filter from the search control; "outform_in_sqlstr" uses the given text as the WHERE
    ''' clause verbatim; any other type runs unfiltered. Find_Type is lowercased before both Select
    ''' Case blocks.
    ''' </summary>
    Private Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim swhere As Boolean = False
        Dim myreader As OleDbDataReader
        Dim Tsql As String = ""
        Dim Where_Str As String = ""
        Tsql = "select [产品编号],[辅助编号1],[辅助编号2],[产品名称],[规格型号],[类别],[单位],[库存下限],[库存上限],[单位2],[单位2_换算],[销售价],[进货价],[成本单价]"
        Tsql = Tsql & ",[产品信息].[供应商],[单品重量],[货架号],[产地],[品牌],[材质],[其它属性],[产品简介],[图片路径],[停用],外加工产品"
        ' The product code is selected a second time as 原产品编号; it stays read-only and holds the
        ' stored key, which Save uses to tell new rows from existing ones and to find a product
        ' whose code was changed.
        Tsql = Tsql & ",[最后进货价],[最后进货时间],[建档时间],[最后变更时间],组装,使用,[产品编号] as 原产品编号 "
        Tsql = Tsql & " from [产品信息] "

        ' swhere is still False at the join below, so the filter is always introduced with " where
        ' ".
        swhere = False

        Select Case Find_Type.ToLower
            Case "sql"
                Where_Str = UC_find_windows_sp1.Get_SQLstr
                ' Unless the state panel is visible, stopped products are excluded, e.g.
                ' "[类别]='A'" becomes "[类别]='A' and [产品信息].[停用] = false", and an empty filter
                ' becomes just the 停用 clause.
                If Not UC_find_windows_sp1.Pan_state.Visible Then
                    Where_Str = Where_Str & IIf(Where_Str = "", "", " and ") & " [产品信息].[停用] = false"
                End If
            Case "outform_in_sqlstr"
                Where_Str = Outform_in_Sqlstr
        End Select

        If Where_Str <> "" Then
            Tsql = Tsql & IIf(swhere, " and ", " where ") & Where_Str
            swhere = True
        End If

        Tsql = Tsql & " order by 类别,产品编号 "

        myreader = Nothing
        Dim Dr As DataRow

        Me.Cursor = Cursors.WaitCursor
        Try
            ' The progress prompt is skipped for outform_in_sqlstr calls, such as the initial and
            ' clearing loads.
            Select Case Find_Type.ToLower
                Case "outform_in_sqlstr"
                Case Else
                    Prompt_Proc_Disp("软件正在处理，请稍等。。。")
                    Application.DoEvents()
            End Select
            CNmain.RunSql(Tsql.ToString, myreader)

            Dim o_Dt As New DataTable
            Dt = New DataTable
            Dt.Load(myreader)

            ' 200 blank rows are appended because users cannot add rows themselves; new products
            ' are typed into these.
            For i As Integer = 1 To 200
                Dr = YwDjTable.Dt_New_Dr(Dt)
                Dt.Rows.Add(Dr)
            Next

            '--数据传到dgv
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = ""
            CLass_Dgv.T_Sumcol_hjcols = New String() {}
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True

            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' Numbers the rows first, then pushes the table into DGV.
            CLass_Dgv.OC_Dt_Add_No()
            CLass_Dgv.OC_Dt_To_Dgv()
            Check_Qx()
            If DGV.Rows.Count > 0 Then
                DGV.Focus()
            End If
            DGV.ReadOnly = False
            DGV.Columns("原产品编号").ReadOnly = True
            DGV.Columns("序号").ReadOnly = True
            ' 成本单价 is editable only when LOA_Int_qcjz_flag equals 1.
            DGV.Columns("成本单价").ReadOnly = CBool(IIf(LOA_Int_qcjz_flag = 1, False, True))
            DGV.Columns("最后进货价").ReadOnly = True
            DGV.Columns("最后进货时间").ReadOnly = True
            DGV.Columns("建档时间").ReadOnly = True
            DGV.Columns("最后变更时间").ReadOnly = True
            DGV.Columns("组装").ReadOnly = True
            DGV.Columns("使用").ReadOnly = True
            ' Row 0 exists here because of the 200 padding rows; its untouched color becomes the
            ' value Save uses to clear markers.
            edit_SouBack_color = DGV.Rows(0).Cells("序号").Style.BackColor
            YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
        Catch ex As Exception
            MsgBox("查询失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Runs even when no prompt was shown and closes the reader whether or not the load
            ' succeeded.
            Prompt_Proc_Close()
            If Not IsNothing(myreader) Then
                myreader.Close()
            End If
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    Private Sub Check_Qx()
        ' Passes DGV to the permission helper with two column-name lists; the first names price
        ' and cost columns from this query.
        Set_DGV_YgQx(DGV, New String() {"进货价", "最后进货价", "成本单价"}, New String() {"库存数", "报损数", "库存小计"})
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "")
    End Sub

    Private Sub frmdoc_table_input_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        ' Shown rather than Load, so the empty grid is built after the form is visible.
        Call Find_sp("outform_in_sqlstr", "1=0")
    End Sub
    ''' <summary>
    ''' Works in two passes over the marked rows. The first only checks input and stops at the first
    ''' error; the second writes inside one transaction. Returns True only after a commit.
    ''' </summary>
    Private Function Save() As Boolean
        Dim m_GYS As New Class_GYS
        Dim biTrans_begin As Boolean = False
        Try
            '第一步，检查录入的完整性
            Dim Cpbh As String = ""
            Dim Cpmc As String = ""
            Dim Pdw As String = ""
            Dim Splb As String = ""
            Dim O_Cpbh As String = ""
            Me.Cursor = Cursors.WaitCursor
            For Each Dr As DataGridViewRow In DGV.Rows
                If Dr.Cells("序号").Style.BackColor <> CType(edit_NewBack_color, Color) Then
                    Continue For
                End If
                Cpbh = Dr.Cells("产品编号").Value.ToString
                Cpmc = Dr.Cells("产品名称").Value.ToString
                Pdw = Dr.Cells("单位").Value.ToString
                Splb = Dr.Cells("类别").Value.ToString
                O_Cpbh = Dr.Cells("原产品编号").Value.ToString

                ' A row with both code and name empty is skipped here; if it holds a stored key,
                ' the second pass deletes that product.
                If Cpbh = "" And Cpmc = "" Then
                    Continue For
                ElseIf (Cpbh = "" And Cpmc <> "") Or (Cpbh <> "" And Cpmc = "") Then
                    MessageBox.Show("第 " & (Dr.Index + 1).ToString & " 行的产品编号 、产品名称没有录入完整！" & vbCrLf & "如果要删除这个产品，请将产品编号、产品名称都清空！")
                    Return False
                ElseIf Pdw = "" Then
                    MessageBox.Show("第 " & (Dr.Index + 1).ToString & " 行的【单位】没有录入完整！")
                    Return False
                ElseIf Splb = "" Then
                    MessageBox.Show("第 " & (Dr.Index + 1).ToString & " 行的【类别】没有录入完整！")
                    Return False
                Else
                    Dim Chk_Type_Flag As Boolean = False
                    ' Category match is case-insensitive, e.g. "abc" matches a stored "ABC".
                    For i As Integer = 0 To SysVal_Splb_name.GetUpperBound(0)
                        If Splb.ToUpper = SysVal_Splb_name(i).ToUpper Then
                            Chk_Type_Flag = True
                        End If
                    Next
                    If Chk_Type_Flag = False Then
                        ' Answering No aborts the whole save before any product is written.
                        If MessageBox.Show("第 " & (Dr.Index + 1).ToString & " 行的类别:【" & Splb & "】在软件中不存在,您是要将此类别作为新类别添加吗？", "类别", MessageBoxButtons.YesNo) = DialogResult.No Then
                            Return False
                        End If
                        ' New category gets 顺序 one past the current upper bound, with quotes
                        ' doubled in the name. This insert runs before the transaction starts, so
                        ' it stays even if the later save fails.
                        CNmain.RunSql("insert into [类别] (顺序,类别,类别层次,项目) values (" & CStr(SysVal_Splb_name.GetUpperBound(0) + 1) & ",'" & Splb.Replace("'", "''") & "',1,'产品类别')")
                        ' Reloads the category list so later rows naming the same category find it
                        ' and do not insert it again.
                        SysVal_read("产品类别")
                    End If
                    If Dr.Cells("供应商").Value.ToString <> "" Then
                        If Not m_GYS.Check_Exist_Gysmc(Dr.Cells("供应商").Value.ToString) Then
                            ' An unknown supplier only shows a message; checking continues and the
                            ' row is still saved.
                            MessageBox.Show("第 " & (Dr.Index + 1).ToString & " 行的供应商:【" & Dr.Cells("供应商").Value.ToString & "】不存在，请检查！")
                        End If
                    End If

                End If
            Next
            ' From here every write is inside one transaction, and biTrans_begin lets Finally roll
            ' it back on any early exit.
            CNmain.BeginTransaction()
            biTrans_begin = True

            For Each Dr As DataGridViewRow In DGV.Rows
                If Dr.Cells("序号").Style.BackColor <> CType(edit_NewBack_color, Color) Then
                    Continue For
                End If
                Cpbh = Dr.Cells("产品编号").Value.ToString
                Cpmc = Dr.Cells("产品名称").Value.ToString
                Pdw = Dr.Cells("单位").Value.ToString
                Splb = Dr.Cells("类别").Value.ToString
                O_Cpbh = Dr.Cells("原产品编号").Value.ToString

                ' A row with no code, no name and no stored key was never a product, so there is
                ' nothing to add or delete.
                If Cpbh = "" And Cpmc = "" And O_Cpbh = "" Then
                    '空行不处理
                    Continue For
                Else
                    ' SP.Spxx is shared, so it is refilled from each row just before that row's
                    ' add, change or delete.
                    Write_xx_To_SP(Dr)
                    ' With a stored key the row is an existing product: blanking both code and
                    ' name deletes it, anything else is a change keyed by the old code so renames
                    ' work; without a key it is added.
                    If O_Cpbh <> "" Then
                        If Cpbh = "" And Cpmc = "" Then
                            If Not SP.SP_Del(New String() {O_Cpbh}) Then
                                ' Returning here leaves biTrans_begin True, so Finally rolls back
                                ' every row written so far.
                                Return False
                            End If
                        Else
                            If Not SP.SP_Chg(O_Cpbh, "表格式录入更改商品") Then
                                Return False
                            End If
                        End If
                    Else
                        If Not SP.SP_Add("表格式录入增加商品") Then
                            Return False
                        End If
                    End If
                End If
            Next
            ' The flag is cleared right after the commit so Finally does not roll back a completed
            ' save.
            CNmain.Commit()
            biTrans_begin = False
            MessageBox.Show("保存完成！")
            ' Repainting every 序号 cell with the unedited color clears all markers, so the next
            ' save starts from an unmarked grid.
            For Each dr As DataGridViewRow In DGV.Rows
                dr.Cells("序号").Style.BackColor = CType(edit_SouBack_color, Color)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show("保存失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            Me.Cursor = Cursors.Default
            ' Exceptions thrown in the second pass also reach this rollback.
            If biTrans_begin = True Then
                CNmain.Rollback()
            End If

        End Try
    End Function

    ''' <summary>
    ''' Copies one grid row into SP.Spxx for SP_Add or SP_Chg. Code, id, name, category, spec and
    ''' unit text pass through OC_Str_Rules; numeric cells that do not parse become 0, and dates are
    ''' reformatted with OC_format_DateTime or left empty.
    ''' </summary>
    Private Sub Write_xx_To_SP(ByVal dr As DataGridViewRow)
        SP.Spxx.Cpbh = OC_Str_Rules(dr.Cells("产品编号").Value.ToString)
        SP.Spxx.Fzbh1 = OC_Str_Rules(dr.Cells("辅助编号1").Value.ToString)
        SP.Spxx.Fzbh2 = OC_Str_Rules(dr.Cells("辅助编号2").Value.ToString)
        SP.Spxx.Cpmc = OC_Str_Rules(dr.Cells("产品名称").Value.ToString)
        SP.Spxx.Lb = OC_Str_Rules(dr.Cells("类别").Value.ToString)
        SP.Spxx.Ggxh = OC_Str_Rules(dr.Cells("规格型号").Value.ToString)
        SP.Spxx.Dw = OC_Str_Rules(dr.Cells("单位").Value.ToString)
        If IsNumeric(dr.Cells("销售价").Value.ToString) = True Then
            SP.Spxx.Xsj = CDec(dr.Cells("销售价").Value.ToString)
        Else
            SP.Spxx.Xsj = CDec("0")
        End If
        If IsNumeric(dr.Cells("进货价").Value.ToString) = True Then
            SP.Spxx.Jhj = CDec(dr.Cells("进货价").Value.ToString)
        Else
            SP.Spxx.Jhj = CDec("0")
        End If
        If IsNumeric(dr.Cells("库存下限").Value.ToString) = True Then
            SP.Spxx.KcXx = CDec(dr.Cells("库存下限").Value.ToString)
        Else
            SP.Spxx.KcXx = CDec("0")
        End If
        If IsNumeric(dr.Cells("库存上限").Value.ToString) = True Then
            SP.Spxx.KcSx = CDec(dr.Cells("库存上限").Value.ToString)
        Else
            SP.Spxx.KcSx = CDec("0")
        End If
        SP.Spxx.Stop_Flag = OC_DbFiledVal_Ret_BooleanVal(dr.Cells("停用").Value)
        SP.Spxx.Wjg_Flag = OC_DbFiledVal_Ret_BooleanVal(dr.Cells("外加工产品").Value)
        If IsNumeric(dr.Cells("单品重量").Value.ToString) = True Then
            SP.Spxx.Dpzl = CDec(dr.Cells("单品重量").Value.ToString)
        Else
            SP.Spxx.Dpzl = CDec("0")
        End If
        SP.Spxx.Cz = dr.Cells("材质").Value.ToString
        SP.Spxx.Cd = dr.Cells("产地").Value.ToString
        SP.Spxx.Qtsx = dr.Cells("其它属性").Value.ToString
        SP.Spxx.Pp = dr.Cells("品牌").Value.ToString
        SP.Spxx.Hjh = dr.Cells("货架号").Value.ToString
        SP.Spxx.GYS = dr.Cells("供应商").Value.ToString
        SP.Spxx.Dw2 = dr.Cells("单位2").Value.ToString
        If IsNumeric(dr.Cells("单位2_换算").Value.ToString) = True Then
            SP.Spxx.Dw2_Hs = CDec(dr.Cells("单位2_换算").Value.ToString)
        Else
            SP.Spxx.Dw2_Hs = CDec("0")
        End If
        If IsNumeric(dr.Cells("成本单价").Value.ToString) = True Then
            SP.Spxx.Cbj = CDec(dr.Cells("成本单价").Value.ToString)
        Else
            SP.Spxx.Cbj = CDec("0")
        End If
        If IsNumeric(dr.Cells("最后进货价").Value.ToString) = True Then
            SP.Spxx.Zhjhj = CDec(dr.Cells("最后进货价").Value.ToString)
        Else
            SP.Spxx.Zhjhj = CDec("0")
        End If
        If IsDate(dr.Cells("最后进货时间").Value.ToString) = True Then
            SP.Spxx.Zhjhsj = CDate(dr.Cells("最后进货时间").Value.ToString).ToString(OC_format_DateTime)
        Else
            SP.Spxx.Zhjhsj = ""
        End If
        If IsDate(dr.Cells("最后变更时间").Value.ToString) = True Then
            SP.Spxx.Zhchgsj = CDate(dr.Cells("最后变更时间").Value.ToString).ToString(OC_format_DateTime)
        Else
            SP.Spxx.Zhchgsj = ""
        End If

        If dr.Cells("图片路径").Value.ToString <> "" Then
            SP.Spxx.Pic_Path_Filename = dr.Cells("图片路径").Value.ToString
        Else
            SP.Spxx.Pic_Path_Filename = ""
        End If
        SP.Spxx.SPjj = dr.Cells("产品简介").Value.ToString
        SP.Spxx.Zzsp_Flag = OC_DbFiledVal_Ret_BooleanVal(dr.Cells("组装").Value)
        ' Stock quantity is always written as 0 from this form.
        SP.Spxx.Kcsl = CDec("0")

        '初始化单据子表
        ReDim SP.KcTable(0)
        ' Each child array is reset to one element with an empty product code before the product
        ' call.
        SP.KcTable(0).Cpbh = ""
        ReDim SP.Zzqd(0)
        SP.Zzqd(0).Cpbh = ""
        ReDim SP.Scgx(0)
        SP.Scgx(0).Cpbh = ""
        ReDim SP.Xsjg(0)
        SP.Xsjg(0).Cpbh = ""
        ReDim SP.Jhjg(0)
        SP.Jhjg(0).Cpbh = ""
        ReDim SP.GxJjDj(0)
        SP.GxJjDj(0).Cpbh = ""
        ReDim SP.XLH(0)
        SP.XLH(0).Spbh = ""

    End Sub

    ''' <summary>
    ''' Opens the same edit menu as a right click, but without the btnsave.Enabled test.
    ''' </summary>
    Private Sub BtnEdit_Click(sender As System.Object, e As System.EventArgs) Handles btnedit.Click
        Me.ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub btnsave_Click(sender As Object, e As System.EventArgs) Handles btnsave.Click
        ' Disabled during the save so it cannot be pressed twice and the right-click menu stays
        ' closed.
        btnsave.Enabled = False
        If Save() = True Then
            For Each dr As DataGridViewRow In DGV.Rows
                ' After a successful save each row's current code becomes its stored key, so later
                ' saves treat it as existing; a row deleted by blanking gets an empty key and then
                ' counts as an empty row.
                dr.Cells("原产品编号").Value = dr.Cells("产品编号").Value
            Next
        End If
        btnsave.Enabled = True
    End Sub

    Private Sub BtnHelp_Click(sender As System.Object, e As System.EventArgs) Handles BtnHelp.Click
        Show_Help("表格式录入产品资料")
    End Sub

    ''' <summary>
    ''' Inserts an empty row, copies every cell value and color of the current row into the row
    ''' above it, then blanks the current row's stored key so Save adds it as a new product.
    ''' </summary>
    Private Sub 复制产品ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 复制产品ToolStripMenuItem.Click
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中产品！", MsgBoxStyle.Information)
            Exit Sub
        End If
        YwDjTable.Dgv_Insert_Empty_Row(DGV, DGV.CurrentRow.Index, 1)
        Dim i As Integer = DGV.CurrentRow.Index
        Dim srcRow As DataGridViewRow = DGV.CurrentRow
        For c As Integer = 0 To DGV.Columns.Count - 1
            DGV.Rows(i - 1).Cells(c).Value = srcRow.Cells(c).Value
            DGV.Rows(i - 1).Cells(c).Style.BackColor = srcRow.Cells(c).Style.BackColor
        Next
        DGV.Rows(DGV.CurrentRow.Index).Cells("原产品编号").Value = ""
        ' The copy is marked only when it has a code or a name; a copy of a blank row stays
        ' unmarked.
        If Not (DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString = "" And DGV.Rows(DGV.CurrentRow.Index).Cells("产品名称").Value.ToString = "") Then
            DGV.Rows(DGV.CurrentRow.Index).Cells("序号").Style.BackColor = CType(edit_NewBack_color, Color)
        End If
        ' Renumbers 序号 after the inserted row shifted the ones below it.
        CLass_Dgv.OC_Dgv_XH_rewrite()
    End Sub

    Private Sub btndgvset_Click(sender As System.Object, e As System.EventArgs) Handles btndgvset.Click
        ' Opens the grid settings dialog at the mouse position for this form's DGV.
        Dim dgvsetfrm As New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        dgvsetfrm.Left = MousePosition.X
        dgvsetfrm.Top = MousePosition.Y
        dgvsetfrm.ShowDialog()
        dgvsetfrm.Dispose()
    End Sub

    Private Sub btnprn_Click(sender As Object, e As System.EventArgs) Handles btnprn.Click
        ' The print form gets DGV and the same Me.Name & "." & DGV.Name key that Find_sp gives
        ' CLass_Dgv as its table name.
        Dim prnfrm As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "产品", "")
        If prnfrm Is Nothing OrElse prnfrm.IsDisposed Then
            Exit Sub
        End If
        prnfrm.ShowDialog()
        prnfrm.Dispose()
    End Sub

End Class
