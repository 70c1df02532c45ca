' Manages the commodity-record window's state: its size, keyboard shortcuts, permission-driven
' locking, floating process pickers over two grids, and the add/change/delete working mode. The
' constructor stores the requested item number and builds the two combo boxes. Load fills every
' dropdown, resets the fields, applies permissions and adapts to small screens. Shown loads the
' requested item and restores the saved size, which FormClosing writes back when it changes.
' Callers pick the working mode through Set_Window_Work_State, which may close the form and return
' False when the user lacks the permission that mode needs.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Data.OleDb
Imports System.Text
Imports lanrinia.MyProg.Mdl_相关函数
Imports lanrinia.MyProg.Mdl_公共变量
Imports lanrinia.MyProg.Mdl_是否闭账日
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MyProg

Partial Public Class FrmDOC
    Inherits System.Windows.Forms.Form

    Private SqlStr As New StringBuilder
    Private Dt As New DataTable
    Public Item_Type As String = "产品类别"
    Dim SP As New Class_SP
    Dim GYS As New Class_GYS
    ''' <summary>
    ''' Item number passed to the constructor and loaded in Shown; an empty string means nothing is
    ''' loaded.
    ''' </summary>
    Private _Sou_Spbh As String = ""
    Private _Clear_Val_Flag As Boolean = False
    ''' <summary>
    ''' Set by Set_Window_Work_State to the mode string it receives, such as 新增, 更改 or 删除.
    ''' </summary>
    Private Work_State_str As String = ""
    Private YwdjTable As New Class_Ywdj_Table
    ''' <summary>
    ''' Shown over the 生产工序 column of DgvScgxlc while such a cell is current, instead of editing the
    ''' cell in place.
    ''' </summary>
    Private WithEvents CmbScgx As New System.Windows.Forms.ComboBox
    Private WithEvents CmbJjgz_Scgx As New System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Only stores its arguments; loading the item waits for Shown, after Load has filled the
    ''' dropdowns and applied permissions.
    ''' </summary>
    Public Sub New(ByVal Spbh As String, ByVal Clear_Val_Flag As Boolean)

        ' 此调用是设计器所必需的。
        InitializeComponent()
        _Sou_Spbh = Spbh
        _Clear_Val_Flag = Clear_Val_Flag
        ' Making the combo a child of the grid puts its Location in grid coordinates, the same
        ' ones GetCellDisplayRectangle returns in CellEnter.
        DgvScgxlc.Controls.Add(CmbScgx)
        Mdl_填充.Fill_scgx(CmbScgx, False)
        ' The blank entry is added after the fill, so the user can pick it to empty the cell.
        CmbScgx.Items.Add("")
        CmbScgx.DropDownStyle = ComboBoxStyle.DropDown
        CmbScgx.AutoCompleteSource = AutoCompleteSource.ListItems
        CmbScgx.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        ' Stays hidden until a 生产工序 cell is entered.
        CmbScgx.Visible = False
        DgvJJGZ.Controls.Add(CmbJjgz_Scgx)
        Mdl_填充.Fill_scgx(CmbJjgz_Scgx, False)
        CmbJjgz_Scgx.Items.Add("")
        CmbJjgz_Scgx.DropDownStyle = ComboBoxStyle.DropDown
        CmbJjgz_Scgx.AutoCompleteSource = AutoCompleteSource.ListItems
        CmbJjgz_Scgx.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        CmbJjgz_Scgx.Visible = False

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    ''' <summary>
    ''' Saves the window size only when it differs from the value it had before this close.
    ''' </summary>
    Private Sub FrmDOC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Last_LOC_Int_doc_windows_size_width, Last_LOC_Int_doc_windows_size_height As Integer
        ' A minimized form reports no useful normal size, so nothing is saved.
        If WindowState = FormWindowState.Minimized Then
            Exit Sub
        End If
        Last_LOC_Int_doc_windows_size_width = LOC_Int_doc_windows_size_width
        Last_LOC_Int_doc_windows_size_height = LOC_Int_doc_windows_size_height

        ' -1 marks a maximized window; Shown reads it back and maximizes.
        If WindowState = FormWindowState.Maximized Then
            LOC_Int_doc_windows_size_width = -1
            LOC_Int_doc_windows_size_height = -1
        Else
            LOC_Int_doc_windows_size_width = Width
            ' Sizes below 880 by 680 are raised, so closing at 800x600 stores 880 and 680.
            If LOC_Int_doc_windows_size_width < 880 Then LOC_Int_doc_windows_size_width = 880
            LOC_Int_doc_windows_size_height = Height
            If LOC_Int_doc_windows_size_height < 680 Then LOC_Int_doc_windows_size_height = 680
        End If

        If Last_LOC_Int_doc_windows_size_width <> LOC_Int_doc_windows_size_width Then
            write_gsxx_simp_para("商品档案窗口尺寸_宽", LOC_Int_doc_windows_size_width)
        End If
        If Last_LOC_Int_doc_windows_size_height <> LOC_Int_doc_windows_size_height Then
            write_gsxx_simp_para("商品档案窗口尺寸_高", LOC_Int_doc_windows_size_height)
        End If
    End Sub

    ''' <summary>
    ''' Each shortcut acts only when its target control is both enabled and visible; F2 and F4 call
    ''' the button handlers directly with Nothing as the event arguments.
    ''' </summary>
    Private Sub FrmDOC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                If TxtCpbh.Enabled = True And TxtCpbh.Visible = True Then TxtCpbh.Focus()
            Case Keys.F2
                If BtnSelect_cpbh.Enabled = True And BtnSelect_cpbh.Visible = True Then BtnSelect_spbh_Click(Me, Nothing)
            Case Keys.F4
                If BtnLb_GEt.Visible = True And BtnLb_GEt.Enabled = True Then BtnLb_GEt_Click(Me, Nothing)
            Case Keys.F10
                If DGVfzb.Visible Then DGVfzb.Focus()
        End Select
    End Sub

    Private Sub my_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim tmpint As Integer

        ' When either optional feature is switched off, its tab is hidden along with a message
        ' explaining why.
        If LOA_Int_Dw2_Use_Flag = 0 Then TabPage_hide(TabPage_dw2, "您没有启用此项功能，请先在系统设置里选择使用！")
        If LOA_Int_PC_Use_Flag = 0 Then TabPage_hide(TabPage_pc, "您没有启用此项功能，请先在系统设置里选择使用！")

        CmbLb.fill_data("产品类别", True)

        cmbqtsx.fill_data("其它属性", True)

        Fill_scgy(cmbscgy1)
        Fill_scgy(cmbscgy2)
        Fill_scgy(cmbscgy3)
        Fill_scgy(cmbscgy4)
        Fill_scgy(cmbscgy5)

        Fill_Dw(CmbDw)

        Fill_Dw(Cmbdw2)

        Fill_Cd(Cmbcd)
        Fill_Pp(cmbpp)
        Fill_Hjh(Cmbhjh)
        Fill_zjlb(cmbzjlb)
        Fill_cpcz(cmbcz)
        ' Runs after every dropdown is filled, and Check_Qx runs after it, so permission locks are
        ' the last settings Load applies.
        Clear_Val(True)
        Check_Qx()

        ' On screens at most 800 wide or 600 tall, the window is maximized while the left panel
        ' shows; otherwise it fills the screen height and is only as wide as Paninfo plus 5
        ' pixels.
        If My.Computer.Screen.Bounds.Height <= 600 Or My.Computer.Screen.Bounds.Width <= 800 Then
            If PanLeft.Visible Then
                WindowState = FormWindowState.Maximized
            Else
                Top = 0
                Height = My.Computer.Screen.Bounds.Height
                tmpint = Paninfo.Width + 5
                Width = tmpint
            End If
        End If
    End Sub

    ''' <summary>
    ''' For an editable grid, entering a 生产工序 cell moves the combo over that cell's display
    ''' rectangle, copies in the cell's text and focuses it; entering any other column hides it.
    ''' </summary>
    Private Sub DgvScgxlc_CellEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DgvScgxlc.CellEnter
        Try
            Dim rec As System.Drawing.Rectangle
            Dim tmpStr As String
            Dim tmpCol As Integer
            If DgvScgxlc.ReadOnly = True Then
                Exit Sub
            End If
            tmpCol = DgvScgxlc.CurrentCell.ColumnIndex
            If tmpCol = DgvScgxlc.Columns("生产工序").Index Then
                rec = DgvScgxlc.GetCellDisplayRectangle(DgvScgxlc.CurrentCell.ColumnIndex, DgvScgxlc.CurrentCell.RowIndex, True)
                tmpStr = Convert.ToString(DgvScgxlc.CurrentCell.Value)
                CmbScgx.Text = Convert.ToString(DgvScgxlc.CurrentCell.Value)
                CmbScgx.Location = New System.Drawing.Point(rec.Left, rec.Top)
                CmbScgx.Width = rec.Width
                CmbScgx.Height = rec.Height
                CmbScgx.Font = DgvScgxlc.DefaultCellStyle.Font
                CmbScgx.Visible = True
                CmbScgx.Focus()
            Else
                CmbScgx.Visible = False
            End If

        Catch ex As Exception
            MessageBox.Show("生产工序修改失败！" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the combo text into the current cell on every change, so typing updates the grid at
    ''' once; with no current cell nothing is written.
    ''' </summary>
    Private Sub CmbScgx_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbScgx.TextChanged, CmbScgx.SelectedValueChanged
        If IsNothing(DgvScgxlc.CurrentCell) Then
            Exit Sub
        End If
        DgvScgxlc.CurrentCell.Value = CmbScgx.Text
    End Sub

    ''' <summary>
    ''' Focus goes back to the grid; the combo stays visible until a cell in another column is
    ''' entered.
    ''' </summary>
    Private Sub CmbScgx_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbScgx.LostFocus
        DgvScgxlc.Focus()
    End Sub

    ''' <summary>
    ''' Same overlay as DgvScgxlc_CellEnter, for the 生产工序 column of DgvJJGZ, except errors are
    ''' caught and produce no message.
    ''' </summary>
    Private Sub dgvjjgz_CellEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DgvJJGZ.CellEnter
        Try
            Dim rec As System.Drawing.Rectangle
            Dim tmpStr As String
            Dim tmpCol As Integer
            If DgvJJGZ.ReadOnly = True Then
                Exit Sub
            End If
            tmpCol = DgvJJGZ.CurrentCell.ColumnIndex
            If tmpCol = DgvJJGZ.Columns("生产工序").Index Then
                rec = DgvJJGZ.GetCellDisplayRectangle(DgvJJGZ.CurrentCell.ColumnIndex, DgvJJGZ.CurrentCell.RowIndex, True)
                tmpStr = Convert.ToString(DgvJJGZ.CurrentCell.Value)
                CmbJjgz_Scgx.Text = Convert.ToString(DgvJJGZ.CurrentCell.Value)
                CmbJjgz_Scgx.Location = New System.Drawing.Point(rec.Left, rec.Top)
                CmbJjgz_Scgx.Width = rec.Width
                CmbJjgz_Scgx.Height = rec.Height
                CmbJjgz_Scgx.Font = DgvJJGZ.DefaultCellStyle.Font
                CmbJjgz_Scgx.Visible = True
                CmbJjgz_Scgx.Focus()
            Else
                CmbJjgz_Scgx.Visible = False
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes the combo text into the current DgvJJGZ cell on each change, skipping the write when
    ''' no cell is current.
    ''' </summary>
    Private Sub CmbJjgz_Scgx_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbJjgz_Scgx.TextChanged, CmbJjgz_Scgx.SelectedValueChanged
        If IsNothing(DgvJJGZ.CurrentCell) Then
            Exit Sub
        End If
        DgvJJGZ.CurrentCell.Value = CmbJjgz_Scgx.Text
    End Sub

    Private Sub CmbJjgz_Scgx_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbJjgz_Scgx.LostFocus
        DgvJJGZ.Focus()
    End Sub

    ''' <summary>
    ''' Loads the item first, then applies the saved size: -1 maximizes, 0 keeps the designer size,
    ''' and any other value is clamped to at least 880 by 680.
    ''' </summary>
    Private Sub FrmDOC_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim Ori_W_Width, Ori_W_Height As Integer
        Dim delta_W, delta_H As Integer
        If (_Sou_Spbh <> "") Then
            Load_Spxx(_Sou_Spbh, _Clear_Val_Flag)
        End If
        Try
            With Me
                Select Case LOC_Int_doc_windows_size_width
                    Case -1
                        .WindowState = FormWindowState.Maximized
                    Case 0
                    Case Else
                        If LOC_Int_doc_windows_size_width < 880 Then LOC_Int_doc_windows_size_width = 880
                        If LOC_Int_doc_windows_size_height < 680 Then LOC_Int_doc_windows_size_height = 680
                        ' Width and Height are read before and after the resize so the window can
                        ' grow evenly around its old centre.
                        Ori_W_Width = Width
                        Ori_W_Height = Height
                        .Size = New System.Drawing.Size(LOC_Int_doc_windows_size_width, LOC_Int_doc_windows_size_height)
                        delta_W = Width
                        delta_H = Height
                        ' Example: growing from 900x700 to 1100x800 moves Left back by 100 and Top
                        ' up by 50; the halves of odd differences are rounded when assigned to the
                        ' Integer properties.
                        Left = Left - (delta_W - Ori_W_Width) / 2
                        Top = Top - (delta_H - Ori_W_Height) / 2
                End Select

            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each check calls OC_Check_Ygqx with False as its second argument, and the resulting settings
    ''' apply on top of what Load and the designer already set.
    ''' </summary>
    Private Sub Check_Qx()
        ' Without the right to see purchase prices, the three cost fields show asterisks instead
        ' of digits.
        If OC_Check_Ygqx("查看进货价", False, "") = False Then
            Txtjhj.PasswordChar = "*"
            Txtcbj.PasswordChar = "*"
            txtzhjhj.PasswordChar = "*"
        Else
            Txtjhj.PasswordChar = Nothing
            Txtcbj.PasswordChar = Nothing
            txtzhjhj.PasswordChar = Nothing
        End If

        If OC_Check_Ygqx("查看商品库存", False, "") = False Then
            TabPage_hide(TabPage_kc, "权限不够，不能查看！")
        End If
        If OC_Check_Ygqx("查看客户", False, "") = False Then
            TabPage_hide(TabPage_khjg, "权限不够，不能查看！")
        End If
        ' The supplier price tab needs both the supplier right and the purchase price right.
        If OC_Check_Ygqx("查看供应商", False, "") = False OrElse OC_Check_Ygqx("查看进货价", False, "") = False Then
            TabPage_hide(TabPage_gysjg, "权限不够，不能查看！")
        End If
        If OC_Check_Ygqx("增加商品", False, "") = False Then
            BtnAdd.Enabled = False
        End If
        If OC_Check_Ygqx("更改商品", False, "") = False Then
            BtnChg.Enabled = False
            BtnChg_xql.Enabled = False
        End If
        ' Assembly-only editing keeps the change button usable, hides most tabs, disables the
        ' basic fields, and opens the assembly tab.
        If OC_Check_Ygqx("更改商品_仅限修改组装关系", False, "") = True Then
            BtnChg.Visible = True
            BtnChg.Enabled = True
            BtnChg_xql.Enabled = False
            TabPage_hide(TabPage_kc, "权限不足！")
            TabPage_hide(TabPage_dw2, "权限不足！")
            TabPage_hide(TabPage_scgxlc, "权限不足！")
            TabPage_hide(TabPage_pc, "权限不足！")
            TabPage_hide(TabPage_XLH, "权限不足！")
            TabPage_hide(TabPage_pic, "权限不足！")
            TabPage_hide(TabPage_jjgz, "权限不足！")
            TabPage_hide(TabPage_spjj, "权限不足！")
            TabPage_hide(TabPage_doc, "权限不足！")
            TabPage_hide(TabPage_gysjg, "权限不足！")
            TabPage_hide(TabPage_khjg, "权限不足！")
            Paninfo2.Enabled = False
            Paninfo3.Enabled = False
            TxtFzbh1.Enabled = False
            txtFzbh2.Enabled = False
            Txtcpmc.Enabled = False
            CmbLb.Enabled = False
            BtnLb_GEt.Enabled = False
            CmbDw.Enabled = False
            TxtGgxh.Enabled = False
            Txtjhj.Enabled = False
            Txtxsj.Enabled = False
            txtwjgdj.Enabled = False
            Uc_Gys1.Enabled = False

            TabSP.SelectedTab = TabPage_ZZSP
        End If
        ' Price-and-supplier-only editing hides every tab it lists, including the assembly tab,
        ' and opens the customer price tab; running after the block above, it wins wherever both
        ' set the same control.
        If OC_Check_Ygqx("更改商品_仅限修改价格与供应商", False, "") = True Then
            BtnChg.Visible = True
            BtnChg.Enabled = True
            BtnChg_xql.Enabled = False
            TabPage_hide(TabPage_kc, "权限不足！")
            TabPage_hide(TabPage_ZZSP, "权限不足！")
            TabPage_hide(TabPage_dw2, "权限不足！")
            TabPage_hide(TabPage_scgxlc, "权限不足！")
            TabPage_hide(TabPage_pc, "权限不足！")
            TabPage_hide(TabPage_XLH, "权限不足！")
            TabPage_hide(TabPage_pic, "权限不足！")
            TabPage_hide(TabPage_jjgz, "权限不足！")
            TabPage_hide(TabPage_spjj, "权限不足！")
            TabPage_hide(TabPage_doc, "权限不足！")
            Paninfo2.Enabled = False
            Paninfo3.Enabled = False
            TxtFzbh1.Enabled = False
            txtFzbh2.Enabled = False
            Txtcpmc.Enabled = False
            CmbLb.Enabled = False
            BtnLb_GEt.Enabled = False
            CmbDw.Enabled = False
            TxtGgxh.Enabled = False
            TabSP.SelectedTab = TabPage_khjg
        End If
        Proc_Disa_Look_DjJe_TextBox(New TextBox() {Txtxsj, Txtjhj, txtzhjhj, Txtcbj, txtwjgdj})
        ' Anyone barred from all unit prices and amounts also loses the customer and supplier
        ' price tabs, whatever was set above.
        If OC_Check_Ygqx("禁看所有单价金额", False, "") = True Then
            TabPage_hide(TabPage_khjg, "权限不够，不能查看！")
            TabPage_hide(TabPage_gysjg, "权限不够，不能查看！")
        End If

    End Sub

    ''' <summary>
    ''' All four main buttons are hidden first, so each mode shows only the buttons its permissions
    ''' allow.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean

        BtnAdd.Visible = False
        BtnChg.Visible = False
        BtnDel.Visible = False
        BtnCls.Visible = False

        ' With LOA_Int_qcjz_flag at 1, the cost price is typed directly and its change button is
        ' hidden; otherwise the field is read-only and the button shows.
        If LOA_Int_qcjz_flag = 1 Then
            Lbqc_kc.Visible = True
            lbcbj.Font = New Font(lbcbj.Font.Name, lbcbj.Font.Size, FontStyle.Bold)
            Txtcbj.ReadOnly = False
            BtnChg_Cbdj.Visible = False
        Else
            Lbqc_kc.Visible = False
            Txtcbj.ReadOnly = True
            BtnChg_Cbdj.Visible = True
        End If

        Work_State_str = _Work_State_str

        Select Case _Work_State_str
            Case "新增"
                ' Each mode's required right is checked with True as the second argument; failing
                ' it closes the form and returns False.
                If OC_Check_Ygqx("增加商品", True, "") = False Then
                    Me.Close()
                    Return False
                End If
                If OC_Check_Ygqx("更改商品", False, "") = True Then
                    BtnChg.Visible = True
                End If
                If OC_Check_Ygqx("删除商品", False, "") = True Then
                    BtnDel.Visible = True
                End If
                BtnAdd.Visible = True
                BtnAdd.BringToFront()
                BtnCls.Visible = True
                PanLeft.Visible = True
                bh_Add_1_ToolStripMenuItem.Visible = True
                Save_xx_ToolStripMenuItem.Visible = True
                pandgvfzcxb_Set_Display(True)
            Case "更改"
                If OC_Check_Ygqx("更改商品", True, "") = False Then
                    Me.Close()
                    Return False
                End If
                If OC_Check_Ygqx("删除商品", False, "") = True Then
                    BtnDel.Visible = True
                End If
                If OC_Check_Ygqx("增加商品", False, "") = True Then
                    BtnAdd.Visible = True
                End If
                BtnChg.Visible = True
                BtnCls.Visible = True
                BtnSelect_cpbh.Visible = True
                pandgvfzcxb_Set_Display(True)
            Case "删除"
                If OC_Check_Ygqx("删除商品", True, "") = False Then
                    Me.Close()
                    Return False
                End If
                BtnDel.Visible = True
                pandgvfzcxb_Set_Display(True)
            ' An unrecognised mode leaves all four main buttons hidden.
            Case Else
                pandgvfzcxb_Set_Display(True)
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Resets the form to an empty record; the flag goes to Load_Spdefault to control whether
    ''' default values are loaded.
    ''' </summary>
    Private Sub Clear_Val(ByVal Load_Defautl_Val_Flag As Boolean)
        LbSou_Spbh.Text = ""
        Load_Spdefault(Load_Defautl_Val_Flag)
        ' The second argument 1=0 is a condition no row meets, so the grid is left with no rows.
        Disp_DGVFZB("", "1=0")
        TxtCpbh.Focus()
        Uc_Gys1.Fill_Val()

        UC_imglist1.init("", "商品")
        txtjqs.Text = ""

        自动生成新的商品编号ToolStripMenuItem.Checked = IIf(LOC_Int_Doc_Select_LB_Auto_Get_Spbh = 1, True, False)
    End Sub

End Class
