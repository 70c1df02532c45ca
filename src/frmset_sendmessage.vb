' Lets the user choose, for each of 35 fixed business types, who receives pushed messages, and
' saves those choices to the shared LOA_Str_sendmessage_* settings. On Shown, Dgv_init loads the
' current values into a DataTable, one row per business type in a fixed order, and binds it to the
' grid with a button column added. Clicking a row's button opens a combo-box dialog through
' Select_sendmessage_ywlx, and the result is written back into that row. Btnok_Click reads the
' rows back by position into the same variables, calls Write_sysinfo and closes with OK. Only the
' row index links a row to its variable, so the order in Dgv_init must match the read order in
' Btnok_Click.
Imports System.Windows.Forms
Public Class frmset_sendmessage

    ''' <summary>
    ''' Table that backs the grid. Its row order decides which LOA_Str_sendmessage_* variable each
    ''' row is read back into.
    ''' </summary>
    Dim DT As New DataTable
    Dim Select_Ywlx As String = ""
    Dim BtnSelect_File As New Button

    ''' <summary>
    ''' Builds the designer controls and sets up the grid. It then checks the "系统设置" permission.
    ''' When OC_Check_Ygqx returns False, the constructor calls Close and returns before anything
    ''' else runs.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        BtnSelect_File.Image = My.Resources.放大镜
        BtnSelect_File.Location = New System.Drawing.Point(314, 13)
        BtnSelect_File.Margin = New System.Windows.Forms.Padding(4)
        BtnSelect_File.Name = "BtnSelect_cpbh"
        BtnSelect_File.Size = New System.Drawing.Size(32, 26)
        BtnSelect_File.TabIndex = 2
        BtnSelect_File.UseVisualStyleBackColor = True
        AddHandler BtnSelect_File.Click, AddressOf BtnSelect_file_Click
        ' With EditOnEnter a cell enters edit mode as soon as it becomes current, so a click on
        ' the button column reaches CellContentClick without a second click.
        DGV.EditMode = DataGridViewEditMode.EditOnEnter
        ' Without the placeholder new row, the grid holds exactly the 35 rows that Dgv_init adds.
        ' Btnok_Click relies on this when it reads rows 0 to 34 by index.
        DGV.AllowUserToAddRows = False

        '判断权限
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("系统设置", True, "") = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub
  
    ''' <summary>
    ''' Shown fires once, on the form's first display, so Dgv_init adds DT's columns only once per
    ''' form instance.
    ''' </summary>
    Private Sub frmset_prn_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Dgv_init()

    End Sub
    ''' <summary>
    ''' Builds the three-column table, one row per business type, each row starting with the
    ''' matching global's current value. It then binds the table, adds the button column, and locks
    ''' editing and sorting.
    ''' </summary>
    Private Sub Dgv_init()
        DT.Columns.Add("序号", GetType(Integer))
        DT.Columns.Add("业务名称", GetType(String))
        DT.Columns.Add("推送消息对象", GetType(String))
        Dim row As DataRow
        row = DT.NewRow
        ' The number is taken before the row is added. The first row sees Count 0 and gets 1, the
        ' second sees 1 and gets 2, and so on up to 35.
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "采购询价"
        ' Each row starts from the value currently held in its global, so the grid opens showing
        ' the saved recipients.
        row("推送消息对象") = LOA_Str_sendmessage_Cgxj
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "采购合同"
        row("推送消息对象") = LOA_Str_sendmessage_Cght
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "采购订单"
        row("推送消息对象") = LOA_Str_sendmessage_Cgdd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "采购到货单"
        row("推送消息对象") = LOA_Str_sendmessage_Cgdhd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "采购验收"
        row("推送消息对象") = LOA_Str_sendmessage_Cgys
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "采购入库单"
        row("推送消息对象") = LOA_Str_sendmessage_Cgrkd
        DT.Rows.Add(row)

        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "销售报价"
        row("推送消息对象") = LOA_Str_sendmessage_Xsbj
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "销售合同"
        row("推送消息对象") = LOA_Str_sendmessage_Xsht
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "销售订单"
        row("推送消息对象") = LOA_Str_sendmessage_Xsdd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "销售出库单"
        row("推送消息对象") = LOA_Str_sendmessage_Xsckd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "领料出库单"
        row("推送消息对象") = LOA_Str_sendmessage_LLckd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "报损单"
        row("推送消息对象") = LOA_Str_sendmessage_Bsd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "报废单"
        row("推送消息对象") = LOA_Str_sendmessage_Bfd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "盘点单"
        row("推送消息对象") = LOA_Str_sendmessage_Pdd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "转仓单"
        row("推送消息对象") = LOA_Str_sendmessage_Zcd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "调价单"
        row("推送消息对象") = LOA_Str_sendmessage_Chtjd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "委托外加工单"
        row("推送消息对象") = LOA_Str_sendmessage_Wtwjgd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "外加工出库单"
        row("推送消息对象") = LOA_Str_sendmessage_Wjgckd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "外加工到货单"
        row("推送消息对象") = LOA_Str_sendmessage_wjgdhd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "外加工验收单"
        row("推送消息对象") = LOA_Str_sendmessage_wjgys
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "外加工入库单"
        row("推送消息对象") = LOA_Str_sendmessage_Wjgrkd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "借出"
        row("推送消息对象") = LOA_Str_sendmessage_JC
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "借出还回"
        row("推送消息对象") = LOA_Str_sendmessage_JCHH
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "借入"
        row("推送消息对象") = LOA_Str_sendmessage_JR
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "借入还回"
        row("推送消息对象") = LOA_Str_sendmessage_JRHH
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "生产到货单"
        row("推送消息对象") = LOA_Str_sendmessage_scrkdhd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "生产验收单"
        row("推送消息对象") = LOA_Str_sendmessage_scrkys
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "生产入库单"
        row("推送消息对象") = LOA_Str_sendmessage_Scrkd
        DT.Rows.Add(row)

        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "生产任务单"
        row("推送消息对象") = LOA_Str_sendmessage_Scrwd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "形态转换单"
        row("推送消息对象") = LOA_Str_sendmessage_Xtzhd
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "生产流程表"
        row("推送消息对象") = LOA_Str_sendmessage_SCLCB
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "其它收入"
        row("推送消息对象") = LOA_Str_sendmessage_Qtsr
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "费用支出"
        row("推送消息对象") = LOA_Str_sendmessage_Fyzc
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "其它入库"
        row("推送消息对象") = LOA_Str_sendmessage_Qtrk
        DT.Rows.Add(row)
        row = DT.NewRow
        row("序号") = DT.Rows.Count + 1
        row("业务名称") = "其它出库"
        row("推送消息对象") = LOA_Str_sendmessage_Qtck
        DT.Rows.Add(row)

        ' Binding creates one grid column for each of DT's three columns, so the button column
        ' added next becomes the fourth and last.
        DGV.DataSource = DT

        Dim btnclm As System.Windows.Forms.DataGridViewButtonColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        btnclm.Name = "选择"
        btnclm.HeaderText = "选择"
        ' The bound table holds no value for the button column, so NullValue supplies the "选择"
        ' caption on every row's button.
        btnclm.DefaultCellStyle.NullValue = "选择"
        DGV.Columns.Add(btnclm)

        ' The grid allows editing but every column is read-only. Typing therefore cannot change a
        ' cell; the recipient changes only through the dialog opened in DGV_CellContentClick.
        DGV.ReadOnly = False
        DGV.Columns("序号").ReadOnly = True
        DGV.Columns("业务名称").ReadOnly = True
        DGV.Columns("推送消息对象").ReadOnly = True
        DGV.Columns("选择").ReadOnly = True
        DGV.Columns("序号").Width = 50
        DGV.Columns("业务名称").Width = 120
        DGV.Columns("推送消息对象").Width = 400
        DGV.Columns("选择").Width = 100

        ' Sorting would reorder the displayed rows, and Btnok_Click would then read values into
        ' the wrong variables, because it maps rows to variables purely by index.
        For I As Integer = 0 To DGV.Columns.Count - 1
            DGV.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        '禁止掉dgv表头排序功能，否则add代码时变成斜体
    End Sub

    ''' <summary>
    ''' Shows a modal combo-box picker preloaded with souywlx. It returns the picked text on OK and
    ''' otherwise returns souywlx unchanged, so the caller can always assign the result.
    ''' </summary>
    Private Function Select_sendmessage_ywlx(souywlx As String) As String

        Dim frm As New frmselect_cmb
        frm.lbmc.Text = "推送消息对象："
        frm.Text = "推送消息对象"
        ' Fill_ALL_ywlx fills the combo's items before the current value is preset below.
        Fill_ALL_ywlx(frm.cmbmc, False)
        ' Presetting the text makes the dialog open on the row's current recipient.
        frm.cmbmc.Text = souywlx
        If frm.ShowDialog = DialogResult.OK Then

            Return frm.cmbmc.Text
        Else
            Return souywlx
        End If

    End Function
    Private Sub BtnSelect_file_Click(sender As Object, e As EventArgs)


    End Sub

    ''' <summary>
    ''' Reacts only to clicks in the "选择" button column; clicks in the other, read-only columns fall
    ''' through.
    ''' </summary>
    Private Sub DGV_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellContentClick
        If DGV.Columns(e.ColumnIndex).Name.ToUpper = "选择".ToUpper Then


            ' The row is taken from CurrentRow; clicking a cell makes its row current before this
            ' event fires. A DBNull cell value gives an empty string through ToString.
            Dim souywlx As String = DGV.CurrentRow.Cells("推送消息对象").Value.ToString

            ' The result is always written back; closing the dialog without OK gives back the
            ' recipient it had.
            DGV.CurrentRow.Cells("推送消息对象").Value = Select_sendmessage_ywlx(souywlx)
            ' EndEdit commits the new cell value to the bound DataTable row.
            DGV.EndEdit()

        End If
    End Sub

    ''' <summary>
    ''' Copies the 35 recipient cells back into the globals in the same order Dgv_init created the
    ''' rows. It then calls Write_sysinfo under a wait cursor, shows a confirmation and closes with
    ''' OK.
    ''' </summary>
    Private Sub Btnok_Click(sender As Object, e As EventArgs) Handles Btnok.Click

        Dim I As Integer = -1
        I += 1
        ' The cell's Value is an Object and is assigned directly to the global.
        LOA_Str_sendmessage_Cgxj = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Cght = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Cgdd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Cgdhd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Cgys = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Cgrkd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Xsbj = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Xsht = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Xsdd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Xsckd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_LLckd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Bsd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Bfd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Pdd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Zcd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Chtjd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Wtwjgd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Wjgckd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_wjgdhd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_wjgys = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Wjgrkd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_JC = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_JCHH = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_JR = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_JRHH = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_scrkdhd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_scrkys = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Scrkd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Scrwd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Xtzhd = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_SCLCB = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Qtsr = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Fyzc = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Qtrk = DGV.Rows(I).Cells("推送消息对象").Value
        I += 1
        LOA_Str_sendmessage_Qtck = DGV.Rows(I).Cells("推送消息对象").Value

        ' The wait cursor is shown only while Write_sysinfo runs and is restored before the
        ' confirmation message appears.
        Me.Cursor = Cursors.WaitCursor

        Write_sysinfo()
        Me.Cursor = Cursors.Default

        MessageBox.Show("保存成功！")
        ' Setting DialogResult on a form shown with ShowDialog closes it and reports OK to the
        ' caller.
        Me.DialogResult = DialogResult.OK

    End Sub

    ''' <summary>
    ''' Setting DialogResult to Cancel closes a modally shown form without copying any grid values
    ''' into the globals.
    ''' </summary>
    Private Sub Btnclose_Click(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
