''' <summary>
''' A grid's settings menu, shown at the mouse by each window's BtnDgvSet: columns shown,
''' alignment and titles (frmdgvmenu_show), font, alternating row colour, print (frmprndgv) and
''' export. The layout is kept per table name in col_order.mdb (Class_Col_Order), which
''' Class_SQLRD_DT_DGV reads back when the grid is filled again.
''' </summary>
Public Class frmDgvMenu
    Private FormObj As Form
    Private Dgv As DataGridView
    Private Table_Name As String
    Private Def_ColName() As String
    Private Def_DispFlag() As Boolean
    ''' <summary>
    ''' Save_Flag starts True, so closing the menu untouched still stores the widths and order.
    ''' BtnDefault sets it False so that the save on FormClosed does not write back the layout it
    ''' just deleted.
    ''' </summary>
    Private Save_Flag As Boolean = True

    ''' <param name="_Table_Name">The layout's key; "" keys it by form and grid name.</param>
    ''' <param name="_Def_ColName">With _Def_DispFlag, the columns' default visibility for "恢复默认".</param>
    Public Sub New(ByVal _FormObj As Form, ByVal _Dgv As DataGridView, Optional ByVal _Table_Name As String = "", Optional ByVal _Def_ColName() As String = Nothing, Optional ByVal _Def_DispFlag() As Boolean = Nothing)
        InitializeComponent()
        FormObj = _FormObj
        Dgv = _Dgv
        Table_Name = _Table_Name
        ' For example, form frmDoc_Find with grid DGV gives "frmDoc_Find.DGV". frmDoc_Find uses
        ' the same key for CLass_Dgv and frmprndgv, so the layout stored here is the one read back
        ' there.
        If Table_Name = "" AndAlso FormObj IsNot Nothing AndAlso Dgv IsNot Nothing Then Table_Name = FormObj.Name & "." & Dgv.Name
        Def_ColName = _Def_ColName
        Def_DispFlag = _Def_DispFlag
        ' The check box starts checked when the grid already has an alternating row colour.
        If Dgv IsNot Nothing Then chkgh.Checked = Dgv.AlternatingRowsDefaultCellStyle.BackColor <> Color.Empty
    End Sub

    Private Sub Save_Layout()
        ' Nothing is stored without a grid or a key, or after "恢复默认".
        If Dgv Is Nothing OrElse Table_Name = "" OrElse Not Save_Flag Then Exit Sub
        Dim Col_Order As New Class_Col_Order(Dgv, Table_Name)
        Col_Order.Save_table_dispmode()
    End Sub

    Private Sub BtnShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnShow.Click
        Dim frm As New frmdgvmenu_show(Dgv)
        frm.Left = Me.Left : frm.Top = Me.Top
        frm.ShowDialog()
        frm.Dispose()
        Save_Flag = True
        ' Closing raises FormClosed, which stores the layout changed in frmdgvmenu_show.
        Me.Close()
    End Sub

    Private Sub BtnFont_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnFont.Click
        Dim fd As New FontDialog
        fd.Font = Dgv.DefaultCellStyle.Font
        If fd.ShowDialog() = DialogResult.OK Then
            Dgv.DefaultCellStyle.Font = fd.Font
            Dgv.ColumnHeadersDefaultCellStyle.Font = fd.Font
            Dgv.RowsDefaultCellStyle.Font = fd.Font
            Save_Flag = True
        End If
        fd.Dispose()
    End Sub

    Private Sub chkgh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chkgh.Click
        If chkgh.Checked Then
            Dgv.AlternatingRowsDefaultCellStyle.BackColor = MyVal.Mdl_全局常量.OC_DGV_Row13BackColor
        Else
            Dgv.AlternatingRowsDefaultCellStyle.BackColor = Color.Empty
        End If
        Save_Flag = True
    End Sub

    Private Sub BtnDefault_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDefault.Click
        ' Deletes the stored layout and shows every column except 排序. Each column then takes its
        ' default visibility, matched by name without regard to case. Only pairs up to the shorter
        ' array's length count: names {"A","B"} with flags {False} hide A and leave B visible.
        If MessageBox.Show("要清除此表格保存的显示方式，恢复默认设置吗？", "恢复默认", MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub
        Dim Col_Order As New Class_Col_Order(Dgv, Table_Name)
        Col_Order.Del_table_dispmode()
        For Each Col As DataGridViewColumn In Dgv.Columns
            If Col.Name <> "排序" Then Col.Visible = True
            If Def_ColName IsNot Nothing AndAlso Def_DispFlag IsNot Nothing Then
                For J As Integer = 0 To Math.Min(Def_ColName.GetUpperBound(0), Def_DispFlag.GetUpperBound(0))
                    If String.Compare(Def_ColName(J), Col.Name, True) = 0 Then Col.Visible = Def_DispFlag(J) : Exit For
                Next
            End If
        Next
        Dgv.AlternatingRowsDefaultCellStyle.BackColor = Color.Empty
        ' This stops FormClosed from saving the layout again.
        Save_Flag = False
        Me.Close()
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPrn.Click
        ' The layout is stored first so that frmprndgv, using the same key, starts from what is on
        ' screen.
        Save_Layout()
        Dim frm As New frmprndgv(Dgv, Table_Name, IIf(FormObj Is Nothing, "", FormObj.Text), "")
        ' The print window can already be disposed once its constructor returns, and it is then
        ' not shown.
        If Not frm.IsDisposed Then frm.ShowDialog()
        frm.Dispose()
        Me.Close()
    End Sub

    Private Sub BtnExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnExcel.Click
        Dim Dt As New DataTable
        Dim Cols As New List(Of DataGridViewColumn)
        For Each Col As DataGridViewColumn In Dgv.Columns
            If Col.Visible AndAlso Col.Name <> "选取" AndAlso Col.Name <> "排序" Then Cols.Add(Col)
        Next
        ' The export follows the on-screen order (DisplayIndex) rather than the order of the
        ' column collection; 选取 and 排序 are left out.
        Cols.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
        For Each Col As DataGridViewColumn In Cols
            Dim Cn As String = IIf(Col.HeaderText = "", Col.Name, Col.HeaderText)
            ' Repeated titles get underscores, so two columns titled 数量 become 数量 and 数量_.
            Do While Dt.Columns.Contains(Cn)
                Cn &= "_"
            Loop
            Dt.Columns.Add(Cn, GetType(String))
        Next
        For Each Row As DataGridViewRow In Dgv.Rows
            If Row.IsNewRow Then Continue For
            Dim Dr As DataRow = Dt.NewRow
            For I As Integer = 0 To Cols.Count - 1
                ' FormattedValue exports the text the grid shows, and every export column is a
                ' string.
                Dr(I) = OC_DbFiledVal_Ret_StrVal(Row.Cells(Cols(I).Index).FormattedValue)
            Next
            Dt.Rows.Add(Dr)
        Next
        ' Only a non-empty return shows the done message.
        If ExcelProc.Mdl_npoi.ReadDataTableToExcel(Dt, "") <> "" Then MessageBox.Show("导出完成！")
        Me.Close()
    End Sub

    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub frmDgvMenu_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Widths and order dragged on the grid are kept too.
        Save_Layout()
    End Sub

    Private Sub frmDgvMenu_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub frmDgvMenu_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' The menu opens at the mouse. If it runs past the working area of the screen holding its
        ' top-left corner, it is moved left or up so that its right or bottom edge sits inside.
        Dim Sc As Rectangle = Screen.FromPoint(New Point(Me.Left, Me.Top)).WorkingArea
        If Me.Right > Sc.Right Then Me.Left = Sc.Right - Me.Width
        If Me.Bottom > Sc.Bottom Then Me.Top = Sc.Bottom - Me.Height
    End Sub
End Class
