''' <summary>
''' Builds a right-click menu for one DataGridView cell, choosing its items from which columns the
''' grid has and what the clicked row holds. The constructor reads the product code, supplier,
''' customer and document number from the clicked row once and keeps them in fields. The look-up
''' handlers later open viewer windows with those stored values, so they use the row as it was when
''' the menu was built. The copy, move and 选取 checkbox commands act on the grid itself through the
''' kept reference, touching all rows, the selected rows or the current row.
''' </summary>
Public Class ContextMenuStrip_dgv
    Inherits ContextMenuStrip

    ''' <summary>
    ''' Text that the copy item puts on the clipboard; the caller passes it in, and it is not read
    ''' from the grid.
    ''' </summary>
    Private cell_val_str As String = ""
    Private _DGV As DataGridView = Nothing

    ''' <summary>
    ''' Values read from the clicked row by the constructor and used by the look-up handlers; each
    ''' stays empty when its column is missing or its cell is empty, and then its menu item is not
    ''' added. ywlx comes from the caller instead.
    ''' </summary>
    Dim cpbh As String = ""
    Dim khmc As String = ""
    Dim gysmc As String = ""
    Dim ywlx As String = ""
    Dim djbh As String = ""

    ''' <summary>
    ''' rowindex must point at an existing row of DGV, because each column that is present is read
    ''' from that row.
    ''' </summary>
    Public Sub New(ByVal DGV As DataGridView, ByVal colindex As Integer, ByVal rowindex As Integer, ByVal colname As String, ByVal _cell_val_str As String, ByVal _ywlx As String)

        _DGV = DGV
        If MyProg.Mdl_公共子程序.Check_DGV_ColName_Exist_Flag(DGV, "产品编号") Then
            cpbh = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DGV.Rows(rowindex).Cells("产品编号").Value)
            If cpbh <> "" Then
                Me.Items.Add("查看产品", Nothing, AddressOf lookdoc)
                Me.Items.Add("查看产品图片", Nothing, AddressOf lookdocpic)
            End If
        End If
        If MyProg.Mdl_公共子程序.Check_DGV_ColName_Exist_Flag(DGV, "供应商") Then
            gysmc = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DGV.Rows(rowindex).Cells("供应商").Value)
            If gysmc <> "" Then
                Me.Items.Add("查看供应商", Nothing, AddressOf lookgys)
            End If
        End If
        If MyProg.Mdl_公共子程序.Check_DGV_ColName_Exist_Flag(DGV, "客户") Then
            khmc = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DGV.Rows(rowindex).Cells("客户").Value)
            If khmc <> "" Then
                Me.Items.Add("查看客户", Nothing, AddressOf lookkh)
            End If
        End If
        ywlx = _ywlx
        ' A document item needs both a business type from the caller and a non-empty 单据编号 value,
        ' since lookdj passes both on.
        If Not ywlx = "" Then
            If MyProg.Mdl_公共子程序.Check_DGV_ColName_Exist_Flag(DGV, "单据编号") Then
                djbh = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DGV.Rows(rowindex).Cells("单据编号").Value)
                If djbh <> "" Then
                    Me.Items.Add("查看单据", Nothing, AddressOf lookdj)
                End If
            End If
        End If
        cell_val_str = _cell_val_str
        Me.Items.Add("复制【" & colname & "】", Nothing, AddressOf copystr)
        Me.Items.Add("上移", Nothing, AddressOf Dgv_Row_Move_Up)
        Me.Items.Add("下移", Nothing, AddressOf Dgv_Row_Move_Down)
        ' The selection and hiding commands all index the 选取 column by name, so they are offered
        ' only when that column exists.
        If MyProg.Mdl_公共子程序.Check_DGV_ColName_Exist_Flag(DGV, "选取") Then
            Me.Items.Add("-", Nothing)
            Me.Items.Add("选取所有行", Nothing, AddressOf select_rows_all)
            Me.Items.Add("反向选取所有行", Nothing, AddressOf select_rows_reall)
            Me.Items.Add("取消所有行的选取", Nothing, AddressOf select_rows_cls)
            Me.Items.Add("将当前选中行置为【选取】状态", Nothing, AddressOf select_rows_set_true)
            Me.Items.Add("取消当前选中行的【选取】状态", Nothing, AddressOf select_rows_set_false)
            Me.Items.Add("-", Nothing)
            Me.Items.Add("隐藏没有选中的行", Nothing, AddressOf hide_no_select_rows)
            Me.Items.Add("隐藏选中的行", Nothing, AddressOf hide_select_rows)
            Me.Items.Add("显示所有的行", Nothing, AddressOf disp_all_rows)
        End If
    End Sub

    Private Sub lookdoc()
        Dim mycls As New Class_SP
        mycls.OPEN_window_SP_Look(cpbh)
    End Sub
    Private Sub lookdocpic()
        Dim mycls As New Class_SP
        mycls.lookdocpic(cpbh, True)
    End Sub
    Private Sub lookkh()
        Dim mycls As New Class_Kh
        ' The customer window is opened by code, so the stored customer name is first turned into
        ' a code.
        mycls.OPEN_window_KH_Look(mycls.Get_kh_BH(khmc))
    End Sub
    Private Sub lookgys()
        Dim mycls As New Class_GYS
        mycls.OPEN_window_GYS_Look(mycls.Get_Gys_BH(gysmc))
    End Sub
    Private Sub lookdj()
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(djbh, ywlx, False, "", False)
    End Sub

    Private Sub disp_all_rows()
        ' The current cell is cleared first because a DataGridView refuses to hide the row that
        ' holds the current cell; the other hide commands do the same for that reason.
        Me._DGV.CurrentCell = Nothing

        For Each row As DataGridViewRow In Me._DGV.Rows
            row.Visible = True
        Next
    End Sub

    ''' <summary>
    ''' Leaves visible only the rows whose 选取 value converts to True; for example, rows marked True,
    ''' False, True leave rows 1 and 3 shown.
    ''' </summary>
    Private Sub hide_no_select_rows()
        Me._DGV.CurrentCell = Nothing
        For Each row As DataGridViewRow In Me._DGV.Rows
            If MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_BooleanVal(row.Cells("选取").Value) Then
                row.Visible = True
            Else
                row.Visible = False
            End If
        Next
    End Sub

    Private Sub hide_select_rows()
        Me._DGV.CurrentCell = Nothing
        For Each row As DataGridViewRow In Me._DGV.Rows
            If MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_BooleanVal(row.Cells("选取").Value) Then
                row.Visible = False
            Else
                row.Visible = True
            End If
        Next
    End Sub

    Private Sub select_rows_all()
        For K = 0 To Me._DGV.Rows.Count - 1 Step 1
            Me._DGV.Rows(K).Cells("选取").Value = True
        Next
    End Sub

    Private Sub select_rows_reall()
        For K = 0 To Me._DGV.Rows.Count - 1 Step 1
            ' An empty or DBNull checkbox counts as unchecked and becomes True; any other value is
            ' negated, so True turns False and False turns True.
            If Me._DGV.Rows(K).Cells("选取").Value Is Nothing Or Me._DGV.Rows(K).Cells("选取").Value Is DBNull.Value Then
                Me._DGV.Rows(K).Cells("选取").Value = True
            Else
                Me._DGV.Rows(K).Cells("选取").Value = Not Me._DGV.Rows(K).Cells("选取").Value
            End If
        Next
    End Sub

    Private Sub select_rows_cls()
        For K = 0 To Me._DGV.Rows.Count - 1 Step 1
            Me._DGV.Rows(K).Cells("选取").Value = False
        Next
    End Sub

    Private Sub select_rows_set_true()
        Dim bflag As Boolean
        If Me._DGV.SelectedRows Is Nothing Then Exit Sub
        bflag = False
        For Each row As DataGridViewRow In Me._DGV.SelectedRows
            row.Cells("选取").Value = True
            bflag = True
        Next
        ' When no rows are selected, only the current row is marked, if there is one.
        If bflag = False Then
            If Not IsNothing(Me._DGV.CurrentRow) Then
                Me._DGV.CurrentRow.Cells("选取").Value = True
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Works like select_rows_set_true but writes False, with the same fallback to the current row.
    ''' </summary>
    Private Sub select_rows_set_false()
        Dim bflag As Boolean
        bflag = False
        For Each row As DataGridViewRow In Me._DGV.SelectedRows
            row.Cells("选取").Value = False
            bflag = True
        Next
        If bflag = False Then
            If Not IsNothing(Me._DGV.CurrentRow) Then
                Me._DGV.CurrentRow.Cells("选取").Value = False
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Copies the text captured when the menu was built, so later edits to the cell are not
    ''' reflected.
    ''' </summary>
    Private Sub copystr()
        Clipboard.SetDataObject(cell_val_str)     'copy txt
    End Sub

    ''' <summary>
    ''' The row moves are done by the shared module on the kept grid reference.
    ''' </summary>
    Private Sub Dgv_Row_Move_Up()
        MyProg.Mdl_公共子程序.Dgv_Row_Move_Up(_DGV)
    End Sub

    Private Sub Dgv_Row_Move_Down()
        MyProg.Mdl_公共子程序.Dgv_Row_Move_Down(_DGV)
    End Sub

End Class
