' Lets the user pick, for each of 40 document types, the print-format file used to print it, and
' set the decimal formats for amount, unit price and discount. It also sets whether blank rows are
' printed, and it can open the chosen format for editing. On Shown, Dgv_init loads a table whose
' rows follow a fixed order, filled from the LOC_Str_PrnFile_* globals. Btnok_Click reads those
' rows back by position in the same order, so the two lists must stay aligned. A floating
' magnifier button, moved into the file cell of the entered row, replaces that cell's value with a
' file name. The 修改格式 button column passes the row to Edit_Prn.
Imports NPOI.SS.UserModel
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg


Public Class frmset_prn
    ''' <summary>
    ''' Backing table for DGV: one row per document type, with columns 序号, 单据名称 and 打印格式文件. Edits
    ''' made through the grid land here and reach the globals only when Btnok_Click copies them
    ''' back.
    ''' </summary>
    Dim DT As New DataTable
    Dim Select_Ywlx As String = ""
    ''' <summary>
    ''' Built in code rather than by the designer, and re-parented into DGV by DGV_CellEnter so it
    ''' sits inside whichever file cell has focus.
    ''' </summary>
    Dim BtnSelect_File As New System.Windows.Forms.Button
    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        '选择打印格式文件的button放大镜
        BtnSelect_File.Image = My.Resources.Resources.放大镜
        ' This starting location is overwritten by SetBounds in DGV_CellEnter. Only the 32-pixel
        ' width carries over, because it sets how far from the cell's right edge the button is
        ' placed.
        BtnSelect_File.Location = New System.Drawing.Point(314, 13)
        BtnSelect_File.Margin = New System.Windows.Forms.Padding(4)
        BtnSelect_File.Name = "BtnSelect_cpbh"
        BtnSelect_File.Size = New System.Drawing.Size(32, 26)
        BtnSelect_File.TabIndex = 2
        BtnSelect_File.UseVisualStyleBackColor = True
        ' The handler is attached once here. The button is only detached from and re-added to DGV,
        ' so the handler never needs to be wired again.
        AddHandler BtnSelect_File.Click, AddressOf BtnSelect_file_Click


        ' Cells enter edit mode on entry, and the grid offers no blank new-row line. That keeps
        ' the row count at exactly the rows Dgv_init adds, which Btnok_Click depends on when it
        ' indexes rows by position.
        DGV.EditMode = DataGridViewEditMode.EditOnEnter
        DGV.AllowUserToAddRows = False
        ' Permission check for the 打印设置 function. When it returns False, the form closes from
        ' inside its constructor and skips the rest of the setup.
        If OC_Check_Ygqx("打印设置", True, "") = False Then
            Me.Close()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' The grid is built on Shown, not in the constructor, so a form closed by the permission check
    ''' never builds it.
    ''' </summary>
    Private Sub frmset_prn_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Dgv_init()
        ' The checkbox is ticked only when the global is exactly 1. Any other value, including 0,
        ' leaves it clear.
        CHKPrn_Emp_Row.Checked = IIf(LOC_Int_Prn_Emp_Row = 1, True, False)
    End Sub
    ''' <summary>
    ''' 初始化Dgv
    ''' </summary>
    Private Sub Dgv_init()
        '初始化Dgv
        DT.Columns.Add("序号", GetType(Integer))
        ' 序号 is display-only. The row's position, not this number, links it to its global in
        ' Btnok_Click.
        DT.Columns.Add("单据名称", GetType(String))
        DT.Columns.Add("打印格式文件", GetType(String))
        Dim i As Integer
        Dim dtr As DataRow = DT.NewRow
        ' Rows.Count is read before Add, so the first row gets 1, the second 2, and so on up to 40
        ' for 其它出库.
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "采购询价"
        dtr("打印格式文件") = LOC_Str_PrnFile_Cgxj
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "采购合同"
        dtr("打印格式文件") = LOC_Str_PrnFile_Cght
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "采购订单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Cgdd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "采购到货单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Cgdhd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "采购验收"
        dtr("打印格式文件") = LOC_Str_PrnFile_Cgys
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "采购入库单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Cgrkd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "报损单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Bsd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "报废单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Bfd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "调价单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Chtjd
        DT.Rows.Add(dtr)


        ' From here on the rows continue in the same fixed order. Inserting, removing or
        ' reordering a row here requires the same change in Btnok_Click, or every later global
        ' would receive its neighbour's file.
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "领料出库单"
        dtr("打印格式文件") = LOC_Str_PrnFile_LLckd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "形态转换单"
        dtr("打印格式文件") = LOC_Str_PrnFile_xtzhd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "盘点单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Pdd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "生产到货单"
        dtr("打印格式文件") = LOC_Str_PrnFile_scrkdhd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "生产验收单"
        dtr("打印格式文件") = LOC_Str_PrnFile_scrkys
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "生产入库单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Scrkd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "生产任务单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Scrwd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "生产流程表"
        dtr("打印格式文件") = LOC_Str_PrnFile_Sclcb
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "外加工出库单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Wjgckd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "外加工到货单"
        dtr("打印格式文件") = LOC_Str_PrnFile_wjgdhd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "外加工验收单"
        dtr("打印格式文件") = LOC_Str_PrnFile_wjgys
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "外加工入库单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Wjgrkd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "销售报价"
        dtr("打印格式文件") = LOC_Str_PrnFile_Xsbj
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "销售出库单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Xsckd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "销售订单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Xsdd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "销售合同"
        dtr("打印格式文件") = LOC_Str_PrnFile_Xsht
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "转仓单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Zcd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "其它收入"
        dtr("打印格式文件") = LOC_Str_PrnFile_Qtsr
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "费用支出"
        dtr("打印格式文件") = LOC_Str_PrnFile_Fyzc
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "收款单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Skd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "付款单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Fkd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "委托外加工单"
        dtr("打印格式文件") = LOC_Str_PrnFile_Wtwjgd
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "借入"
        dtr("打印格式文件") = LOC_Str_PrnFile_JR
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "借入还回"
        dtr("打印格式文件") = LOC_Str_PrnFile_JRHH
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "借出"
        dtr("打印格式文件") = LOC_Str_PrnFile_JC
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "借出还回"
        dtr("打印格式文件") = LOC_Str_PrnFile_JCHH
        DT.Rows.Add(dtr)

        ' 查询报表, 产品标签 and 客户标签 are not business forms; Edit_Prn gives each of them its own preview
        ' path.
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "查询报表"
        dtr("打印格式文件") = LOC_Str_PrnFile_Report
        DT.Rows.Add(dtr)

        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "产品标签"
        dtr("打印格式文件") = LOC_Str_PrnFile_Cpbq
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "客户标签"
        dtr("打印格式文件") = LOC_Str_PrnFile_khbq
        DT.Rows.Add(dtr)
        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "其它入库"
        dtr("打印格式文件") = LOC_Str_PrnFile_qtrk
        DT.Rows.Add(dtr)

        dtr = DT.NewRow
        dtr("序号") = DT.Rows.Count + 1
        dtr("单据名称") = "其它出库"
        dtr("打印格式文件") = LOC_Str_PrnFile_qtck
        DT.Rows.Add(dtr)

        ' Binding generates the three data columns. The button column is added afterwards, so it
        ' has no field in DT.
        DGV.DataSource = DT
        Dim dgt As New DataGridViewButtonColumn
        dgt.Name = "修改格式"
        dgt.HeaderText = "修改格式"
        ' Unbound button cells hold no value, so NullValue makes each one show the caption 修改格式.
        dgt.DefaultCellStyle.NullValue = "修改格式"
        DGV.Columns.Add(dgt)
        ' The grid is editable as a whole, but all four columns are read-only. The file name can
        ' therefore be changed only through the magnifier button, which writes the cell's value
        ' directly.
        DGV.ReadOnly = False
        DGV.Columns("序号").ReadOnly = True
        DGV.Columns("单据名称").ReadOnly = True
        DGV.Columns("打印格式文件").ReadOnly = True
        DGV.Columns("修改格式").ReadOnly = True
        DGV.Columns("序号").Width = 50
        DGV.Columns("单据名称").Width = 120
        DGV.Columns("打印格式文件").Width = 400
        DGV.Columns("修改格式").Width = 100
        ' Sorting is disabled on every column. A sort would reorder the displayed rows, and
        ' Btnok_Click would then map files to the wrong globals by index.
        For i = 0 To DGV.Columns.Count - 1
            DGV.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next


        ' Each item is a numeric format pattern whose count of zeros after the point is the number
        ' of decimals, e.g. "0.00" gives two decimals.
        cmbprn_je_xsd.Items.Clear()
        cmbprn_je_xsd.Items.Add("0.0")
        cmbprn_je_xsd.Items.Add("0.00")
        cmbprn_je_xsd.Items.Add("0.000")
        cmbprn_je_xsd.Items.Add("0.0000")
        cmbprn_je_xsd.Text = LOC_Str_Prn_JE_Xsd
        cmbprn_dj_xsd.Items.Clear()
        cmbprn_dj_xsd.Items.Add("0.0")
        cmbprn_dj_xsd.Items.Add("0.00")
        cmbprn_dj_xsd.Items.Add("0.000")
        cmbprn_dj_xsd.Items.Add("0.0000")
        ' When no unit-price print format is saved yet, it falls back to LOA_Str_dj_xsd, and that
        ' value becomes the global itself, not just the combo text.
        If LOC_Str_Prn_DJ_Xsd = "" Then LOC_Str_Prn_DJ_Xsd = LOA_Str_dj_xsd
        cmbprn_dj_xsd.Text = LOC_Str_Prn_DJ_Xsd
        cmbprn_zk_xsd.Items.Clear()
        cmbprn_zk_xsd.Items.Add("0.0")
        cmbprn_zk_xsd.Items.Add("0.00")
        cmbprn_zk_xsd.Items.Add("0.000")
        cmbprn_zk_xsd.Items.Add("0.0000")
        ' Same fallback for the discount format, taken from OC_format_ZK_Xsd. The amount format
        ' above has no fallback.
        If LOC_Str_Prn_ZK_Xsd = "" Then LOC_Str_Prn_ZK_Xsd = OC_format_ZK_Xsd
        cmbprn_zk_xsd.Text = LOC_Str_Prn_ZK_Xsd
    End Sub
    ''' <summary>
    ''' 选择模板文件
    ''' </summary>
    Private Function Select_Prn_File() As String
        ' Returns only the bare file name of the chosen .frx file, or "" on cancel. Callers treat
        ' "" as no change.
        Dim OPF As New System.Windows.Forms.OpenFileDialog
        ' The dialog starts in the program folder, matching Edit_Prn, which looks for format files
        ' only there.
        OPF.InitialDirectory = Application.StartupPath
        OPF.Filter = "打印格式文件|*.frx"
        OPF.FilterIndex = 1
        ' ShowDialog's result is stored as an Integer and compared with DialogResult.OK below.
        Dim S As Integer = OPF.ShowDialog
        OPF.Dispose()
        If S = System.Windows.Forms.DialogResult.OK Then
            ' The directory part is dropped. A file picked outside the program folder keeps only
            ' its name, so Edit_Prn will not find it unless a copy exists in the startup folder.
            Return System.IO.Path.GetFileName(OPF.FileName)
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Runs when the floating magnifier is clicked. It always targets the current row, which is the
    ''' row DGV_CellEnter placed the button in.
    ''' </summary>
    Private Sub BtnSelect_file_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Str_file As String = ""
        Str_file = Select_Prn_File()
        ' On a cancelled dialog the cell keeps its previous file.
        If Str_file = "" Then Exit Sub
        ' Assigning Value in code bypasses the column's ReadOnly flag; this is the only way the
        ' file column changes.
        DGV.CurrentRow.Cells("打印格式文件").Value = Str_file
        ' Commits the change into the bound DT row so Btnok_Click reads the new name.
        DGV.EndEdit()

    End Sub

    ''' <summary>
    ''' Handles clicks on the 修改格式 button cells. Clicks in other columns do nothing here.
    ''' </summary>
    Private Sub DGV_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellContentClick
        Dim Str_file As String = ""
        ' Upper-casing has no effect on these Chinese characters, so this is effectively an exact
        ' name match.
        If DGV.Columns(e.ColumnIndex).Name.ToUpper = "修改格式".ToUpper Then
            ' Uses the current row, not e.RowIndex. Clicking the button first enters that cell,
            ' which makes its row current.
            Str_file = DGV.CurrentRow.Cells("打印格式文件").Value.ToString
            ' The document name chooses the Edit_Prn branch, and the file name is the format
            ' opened for that document type.
            Edit_Prn(DGV.CurrentRow.Cells("单据名称").Value.ToString, Str_file)
        End If
    End Sub
    ''' <summary>
    ''' Moves the magnifier button into the file cell of the row just entered, or removes it when
    ''' any other cell is entered.
    ''' </summary>
    Private Sub DGV_CellEnter(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEnter
        ' Clearing first detaches the button from its previous cell. Without this it would stay
        ' visible over a row that is no longer current.
        DGV.Controls.Clear()
        ' Header cells report index -1 and get no button.
        If e.ColumnIndex = -1 Or e.RowIndex = -1 Then Exit Sub
        Select Case DGV.Columns(e.ColumnIndex).Name
            Case "打印格式文件"
                Dim r As System.Drawing.Rectangle
                r = New System.Drawing.Rectangle
                ' Passing True returns only the visible part of the cell, so the button follows
                ' the cell after scrolling or partial clipping.
                r = DGV.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                DGV.Controls.Add(BtnSelect_File)
                ' Right-aligns the button inside the cell at full cell height. Example: a cell
                ' with Left 170 and Width 400 puts the 32-pixel button at x = 170 + 400 - 32 =
                ' 538.
                BtnSelect_File.SetBounds(r.Left + r.Width - BtnSelect_File.Width, r.Top, BtnSelect_File.Width, r.Height)
                BtnSelect_File.Show()
        End Select

    End Sub
    ''' <summary>
    ''' Saves every setting and closes the dialog with OK. Nothing is written back to the globals
    ''' until this runs.
    ''' </summary>
    Private Sub Btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnok.Click
        ' Starting at -1 and incrementing before each read makes the first read row 0. Forty reads
        ' end at row 39, one per row added in Dgv_init, in the same order.
        Dim i As Integer = -1
        i += 1
        LOC_Str_PrnFile_Cgxj = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Cght = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Cgdd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Cgdhd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Cgys = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Cgrkd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Bsd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Bfd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Chtjd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_LLckd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_xtzhd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Pdd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_scrkdhd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_scrkys = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Scrkd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Scrwd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Sclcb = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Wjgckd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_wjgdhd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_wjgys = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Wjgrkd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Xsbj = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Xsckd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Xsdd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Xsht = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Zcd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Qtsr = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Fyzc = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Skd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Fkd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Wtwjgd = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_JR = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_JRHH = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_JC = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_JCHH = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Report = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_Cpbq = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_khbq = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_qtrk = DGV.Rows(i).Cells("打印格式文件").Value
        i += 1
        LOC_Str_PrnFile_qtck = DGV.Rows(i).Cells("打印格式文件").Value
        ' Converts the checkbox back to the 1/0 form that frmset_prn_Shown reads.
        LOC_Int_Prn_Emp_Row = IIf(CHKPrn_Emp_Row.Checked = True, 1, 0)
        ' This parameter is saved on its own through write_gsxx_simp_para, apart from the
        ' write_gsxx call below.
        write_gsxx_simp_para("打印空白行", LOC_Int_Prn_Emp_Row.ToString)
        ' The combo Text is saved as shown, so a value typed in or loaded from settings is kept
        ' even if it is not one of the four listed patterns.
        LOC_Str_Prn_JE_Xsd = cmbprn_je_xsd.Text
        LOC_Str_Prn_DJ_Xsd = cmbprn_dj_xsd.Text
        LOC_Str_Prn_ZK_Xsd = cmbprn_zk_xsd.Text
        ' Every global has already been assigned from the grid and combos when write_gsxx runs.
        ' The wait cursor covers that call only.
        Me.Cursor = Cursors.WaitCursor
        write_gsxx()
        Me.Cursor = Cursors.Default
        MessageBox.Show("保存成功！")
        ' Setting DialogResult closes the form when it was opened with ShowDialog, and tells the
        ' caller the settings were saved.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
    ''' <summary>
    ''' Opens the format file for a document type in design mode. It builds a hidden instance of the
    ''' matching form and calls its print routine with True and the file name, then closes it.
    ''' </summary>
    Private Sub Edit_Prn(ByVal Ywlx As String, ByVal Prn_file As String)
        ' Only the file name is stored, so the file must sit in the program folder. Otherwise the
        ' user is told where format files belong and nothing opens.
        If Not System.IO.File.Exists(Application.StartupPath + "\" + Prn_file) Then
            MessageBox.Show(Prn_file & " 文件不存在，请检查！" & vbCrLf & "注:打印格式文件只能存放在 " & Application.StartupPath)
            Exit Sub
        End If

        ' Each Case string must equal a 单据名称 value from Dgv_init. A row with no matching Case does
        ' nothing when its button is clicked.
        Select Case Ywlx
            Case "查询报表"
                ' This local DT is a throwaway sample table that hides the form's settings table
                ' within this branch. It gives the report designer columns and rows to lay out.
                Dim DT As New DataTable
                DT.Columns.Add("序号", GetType(Integer))
                DT.Columns.Add("编号", GetType(String))
                DT.Columns.Add("名称", GetType(String))
                DT.Rows.Add(1, "001", "张三")
                DT.Rows.Add(1, "002", "李四")

                DGVtest.DataSource = DT
                ' frmprndgv receives DGVtest, now bound to the sample table, and prints it under
                ' the title 测试打印.
                Dim F As New frmprndgv(DGVtest, "", "测试打印", "")
                ' F is never Nothing right after New. The IsDisposed test covers a form that shut
                ' itself down in its constructor.
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                F.Show()
                ' The form is shown first so it is fully created, then hidden at once so only the
                ' designer appears to the user.
                F.Visible = False
                ' Prn is called with 修改 instead of a file name. It uses no Prn_file, so this
                ' branch does not depend on the chosen file beyond the existence check.
                F.Prn("修改", "")
                F.Close()

                Exit Sub


            ' Label formats are edited through Prn_bq, using the grid of a hidden lookup form as
            ' the data source.
            Case "产品标签"
                Dim F As New frmDoc_Find
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                F.WindowState = FormWindowState.Minimized
                F.Show()
                ' The always-false condition "1=0" means the lookup should match no records. The
                ' label designer still gets the grid's columns without loading data.
                F.Set_Window_Findsql("1=0", True)
                F.Visible = False
                ' The True argument and Prn_file are passed the same way as in the business-form
                ' branches below.
                Prn_bq(F.DGV, "产品标签", "", True, Prn_file)
                F.Close()
            Case "客户标签"
                Dim F As New frmkh_Find
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                F.WindowState = FormWindowState.Minimized
                F.Show()
                ' The customer lookup gets the same "1=0" condition, through Find_kh instead of
                ' Set_Window_Findsql.
                F.Find_kh("outform_in_sqlstr", "1=0")
                F.Visible = False
                Prn_bq(F.DGV, "客户标签", "", True, Prn_file)
                F.Close()
            Case "生产任务单"
                ' Business forms are built with False and must accept the 查看 state. If they
                ' refuse, the form is disposed without ever being shown, and nothing opens.
                Dim F As New frmyw_scrwd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                ' Minimizing before Show, then hiding, limits what the user sees of the form. It
                ' must still be shown so it is set up before Prn_Dj runs.
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                ' The empty first argument and True follow the same pattern in every business-form
                ' branch. Only the file differs per document type.
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "生产流程表"
                Dim F As New frmyw_sclcb(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "其它入库", "其它出库"
                ' One form class serves both 其它入库 and 其它出库, told apart by passing Ywlx to its
                ' constructor.
                Dim F As New frmyw_qtcrk(Ywlx, False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()

            Case "采购询价"
                Dim F As New frmyw_cgxj(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "采购合同"
                Dim F As New frmyw_cght(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "采购验收"
                Dim F As New frmyw_cgys(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "采购订单"
                Dim F As New frmyw_cgdd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "采购到货单"
                Dim F As New frmyw_cgdhd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "采购入库单"
                Dim F As New frmyw_cgrkd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()

            Case "生产到货单"
                Dim F As New frmyw_scrkdhd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "生产验收单"
                Dim F As New frmyw_scrkys(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "生产入库单"
                Dim F As New frmyw_scrkd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "销售报价"
                Dim F As New frmyw_xsbj(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "销售合同"
                Dim F As New frmyw_xsht(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "销售订单"
                Dim F As New frmyw_xsdd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "销售出库单"
                Dim F As New frmyw_xsckd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "领料出库单"
                Dim F As New frmyw_llckd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()

            Case "形态转换单"
                Dim F As New frmyw_xtzhd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()


            Case "外加工出库单"
                Dim F As New frmyw_wjgckd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "外加工到货单"
                Dim F As New frmyw_wjgdhd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "外加工验收单"
                Dim F As New frmyw_wjgys(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "外加工入库单"
                Dim F As New frmyw_wjgrkd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "盘点单"
                Dim F As New frmyw_pdd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()

            Case "转仓单"
                Dim F As New frmyw_zcd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "报损单"
                Dim F As New frmyw_bsd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "报废单"
                Dim F As New frmyw_bfd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()

            Case "调价单"
                Dim F As New frmyw_chtjd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()

            Case "其它收入"
                Dim F As New frmyw_qtsr(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "费用支出"
                Dim F As New frmyw_fyzc(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "收款单"
                ' The 收款单 and 付款单 forms skip the 查看 state check and are shown directly before
                ' printing.
                Dim F As New frmyw_yskd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "付款单"
                Dim F As New frmyw_yfkd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()
            Case "委托外加工单"
                Dim F As New frmyw_wtwjgd(False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()

            Case "借入", "借入还回", "借出", "借出还回"
                ' The four borrow/lend types share one form class, which receives Ywlx to pick the
                ' variant.
                Dim F As New frmyw_jq(Ywlx, False)
                If F Is Nothing OrElse F.IsDisposed Then Exit Sub
                If F.Set_Window_Work_State("查看") = False Then
                    F.Dispose()
                    Exit Sub
                End If
                F.WindowState = FormWindowState.Minimized
                F.Show()
                F.Visible = False
                F.Prn_Dj("", True, Prn_file)
                F.Close()

        End Select

    End Sub

    ''' <summary>
    ''' Closes without touching the globals. Changes made in the grid stay only in DT and are
    ''' rebuilt from the globals the next time the form is shown.
    ''' </summary>
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Opens the help topic for printing.
    ''' </summary>
    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        Show_Help("打印帮助")
    End Sub
End Class
