Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyProg.Mdl_公共子程序

''' <summary>
''' 产品组装关系: the parts list of one assembled product. Opened from the menu it reads and saves
''' 产品组装表 itself; opened from the product window ("商品档案") it edits the list that window
''' holds and hands it back on OK, and the product window saves it with the product.
''' </summary>
Public Class frmDOC_Zzsq
    ''' <summary>
    ''' Work_Mode "商品档案" means the grid is edited for the product window, which reads it back
    ''' through Get_Zzqd_Table after OK. Any other value makes BtnSave write the database itself.
    ''' </summary>
    Private Work_Mode As String
    ''' <summary>
    ''' Dt is the grid's data source. Load_Cp and Set_Zzqd_Table replace it as a whole, so rows
    ''' added before either call are dropped.
    ''' </summary>
    Private Dt As DataTable
    Private SP As New Class_SP

    ''' <summary>
    ''' The settings come after InitializeComponent because the controls exist only after it. In
    ''' 商品档案 mode the product code is fixed and the save button becomes the OK button.
    ''' </summary>
    Public Sub New(ByVal _Work_Mode As String, ByVal Cpbh As String)
        InitializeComponent()
        Work_Mode = _Work_Mode
        TxtCpbh.Text = Cpbh
        If Work_Mode = "商品档案" Then
            TxtCpbh.ReadOnly = True
            BtnSelect_cpbh.Visible = False
            BtnSave.Text = "&S 确定"
        End If
        Load_Cp(Cpbh)
    End Sub

    ''' <summary>
    ''' The columns are added in a fixed order because the Rows.Add calls here and in Add_Parts pass
    ''' their values by position. An empty code returns the empty table, so the grid still shows its
    ''' columns for a new product.
    ''' </summary>
    Public Shared Function Load_Zzqd_Table(ByVal Cpbh As String) As DataTable
        Dim T As New DataTable
        For Each c As String In New String() {"产品编号", "产品名称", "规格型号", "单位"}
            T.Columns.Add(c, GetType(String))
        Next
        T.Columns.Add("数量", GetType(Decimal))
        T.Columns.Add("备注", GetType(String))
        T.Columns.Add("可替用产品编号", GetType(String))
        If Cpbh = "" Then Return T
        Dim rd As OleDbDataReader = Nothing
        Try
            ' The left join keeps a part row even when its code has no 产品信息 row; the name columns
            ' then come back null and become "". Single quotes in the code are doubled.
            CNmain.RunSql("select 产品组装表.组装产品编号,产品信息.产品名称,产品信息.规格型号,产品信息.单位,产品组装表.组装数量,产品组装表.备注,产品组装表.可替用产品编号 from 产品组装表 left join 产品信息 on 产品组装表.组装产品编号=产品信息.产品编号 where 产品组装表.产品编号='" & Replace(Cpbh, "'", "''") & "'", rd)
            Do While rd.Read
                T.Rows.Add(OC_DbFiledVal_Ret_StrVal(rd(0)), OC_DbFiledVal_Ret_StrVal(rd(1)), OC_DbFiledVal_Ret_StrVal(rd(2)), OC_DbFiledVal_Ret_StrVal(rd(3)),
                           OC_DbFiledVal_Ret_DecimalVal(rd(4)), OC_DbFiledVal_Ret_StrVal(rd(5)), OC_DbFiledVal_Ret_StrVal(rd(6)))
            Loop
        Catch ex As Exception
            ' On a read error the returned table keeps the rows read before the error.
            MessageBox.Show("读取产品组装清单失败！" & vbCrLf & ex.Message)
        Finally
            ' rd stays Nothing if RunSql failed before opening it, so it is only closed when it
            ' was opened.
            If Not IsNothing(rd) Then rd.Close()
        End Try
        Return T
    End Function

    ''' <summary>Rows with a part code and a quantity above 0, in grid order.</summary>
    Public Shared Function Zzqd_From_Table(ByVal T As DataTable, ByVal Cpbh As String) As Class_SP._Zzqd()
        ' Q starts with one element whose Cpbh is "", so a list with no usable rows still returns
        ' one element, and Save tests Zzqd(0).Cpbh = "" to mean "no parts". Example: rows A (2), B
        ' (0) and a blank code (1) give n = 0 and one element for A.
        Dim Q(0) As Class_SP._Zzqd
        Q(0).Cpbh = ""
        Dim n As Integer = -1
        For Each r As DataRow In T.Rows
            If r("产品编号").ToString = "" OrElse OC_DbFiledVal_Ret_DecimalVal(r("数量")) <= 0 Then Continue For
            n += 1
            ' At n = 0 the array keeps its size of 1, so the first usable row overwrites the
            ' placeholder.
            ReDim Preserve Q(n)
            Q(n).Cpbh = Cpbh
            Q(n).ZzCpbh = r("产品编号").ToString
            Q(n).Sl = OC_DbFiledVal_Ret_DecimalVal(r("数量"))
            Q(n).Bz = r("备注").ToString
            Q(n).KtyCpbh = r("可替用产品编号").ToString
        Next
        Return Q
    End Function

    Public Sub Set_Zzqd_Table(ByVal T As DataTable)
        ' A copy is taken, so edits here leave the caller's table untouched until the caller reads
        ' Get_Zzqd_Table.
        Dt = T.Copy
        DGV.DataSource = Dt
        Set_Dgv_Edit()
    End Sub

    ''' <summary>
    ''' Returns the live table, not a copy.
    ''' </summary>
    Public ReadOnly Property Get_Zzqd_Table As DataTable
        Get
            Return Dt
        End Get
    End Property

    ''' <summary>
    ''' The name label is filled only when the product is found; an unknown code still loads its
    ''' (empty) list.
    ''' </summary>
    Private Sub Load_Cp(ByVal Cpbh As String)
        LbCpmc.Text = ""
        If Cpbh <> "" AndAlso SP.SP_Read(Cpbh, False) Then LbCpmc.Text = SP.Spxx.Cpmc & " " & SP.Spxx.Ggxh
        Dt = Load_Zzqd_Table(Cpbh)
        DGV.DataSource = Dt
        Set_Dgv_Edit()
    End Sub

    ''' <summary>
    ''' This runs after each DataSource assignment so that the rebound columns get their flags. Only
    ''' quantity, remark and substitute code can be edited; the code and description columns come
    ''' from 产品信息.
    ''' </summary>
    Private Sub Set_Dgv_Edit()
        For Each c As DataGridViewColumn In DGV.Columns
            c.ReadOnly = Not (c.Name = "数量" Or c.Name = "备注" Or c.Name = "可替用产品编号")
        Next
    End Sub

    ''' <summary>Adds the chosen parts; a part already listed or the product itself is skipped.</summary>
    Public Sub Add_Parts(ByVal Bh() As String)
        If Bh Is Nothing Then Exit Sub
        For Each b As String In Bh
            ' A blank code, the product itself (it cannot be its own part) and a code already in
            ' Dt are skipped. A new part starts with quantity 1.
            If b = "" OrElse b = TxtCpbh.Text OrElse Dt.Select("产品编号='" & Replace(b, "'", "''") & "'").Length > 0 Then Continue For
            Dim Cpmc As String = "", Ggxh As String = "", Dw As String = ""
            SP.Get_Sp_mc_ggxh_dw(b, Cpmc, Ggxh, Dw)
            Dt.Rows.Add(b, Cpmc, Ggxh, Dw, 1D, "", "")
        Next
    End Sub

    ''' <summary>Writes the list of the product in TxtCpbh and marks it as assembled when it has parts.</summary>
    Public Function Save() As Boolean
        ' EndEdit commits the cell being edited, so its value is in Dt before the checks.
        DGV.EndEdit()
        Dim Cpbh As String = TxtCpbh.Text
        If SP.is_Exist_Spbh(Cpbh) = False Then MessageBox.Show("成品产品编号:" & Cpbh & " 不存在，请检查！") : Return False
        For Each r As DataRow In Dt.Rows
            ' Save refuses any row with quantity 0 or less, whereas Zzqd_From_Table would drop
            ' such rows without a word.
            If OC_DbFiledVal_Ret_DecimalVal(r("数量")) <= 0 Then MessageBox.Show("配件:" & r("产品编号").ToString & " 的组装数量要求大于0！") : Return False
        Next
        Dim Zzqd() As Class_SP._Zzqd = Zzqd_From_Table(Dt, Cpbh)
        ' Tran stays True until Commit. Finally rolls back whenever the code leaves early,
        ' including the Return when Zzqd_Save fails.
        Dim Tran As Boolean = False
        Try
            CNmain.BeginTransaction()
            Tran = True
            If SP.Zzqd_Save(Cpbh, Zzqd) = False Then Return False
            ' 组装 becomes true only when at least one row survived Zzqd_From_Table.
            CNmain.RunSql("update 产品信息 set 组装 = " & IIf(Zzqd(0).Cpbh = "", "false", "true") & " where 产品编号='" & Replace(Cpbh, "'", "''") & "'")
            CNmain.Commit()
            Tran = False
            Return True
        Catch ex As Exception
            MessageBox.Show("保存产品组装关系失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Tran Then CNmain.Rollback()
        End Try
    End Function

    Private Sub BtnSelect_cpbh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSelect_cpbh.Click
        Dim Bh() As String = Select_cpbh("单选", TxtCpbh.Text)
        If Bh Is Nothing OrElse Bh.Length = 0 Then Exit Sub
        TxtCpbh.Text = Bh(0)
        Load_Cp(Bh(0))
    End Sub

    Private Sub TxtCpbh_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtCpbh.KeyDown
        ' Enter reloads only while the code is editable. F2 works only while the select button is
        ' visible, which is never the case in 商品档案 mode.
        If e.KeyCode = Keys.Enter And Not TxtCpbh.ReadOnly Then Load_Cp(TxtCpbh.Text)
        If e.KeyCode = Keys.F2 And BtnSelect_cpbh.Visible Then BtnSelect_cpbh_Click(Me, Nothing)
    End Sub

    Private Sub BtnAdd_row_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAdd_row.Click
        Add_Parts(Select_cpbh("多选"))
    End Sub

    Private Sub BtnDel_row_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDel_row.Click
        If DGV.CurrentRow Is Nothing Then Exit Sub
        ' The grid's row index is used as the Dt row index, which holds while the grid shows Dt's
        ' rows in their own order.
        Dt.Rows.RemoveAt(DGV.CurrentRow.Index)
    End Sub

    Private Sub DGV_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles DGV.CellValidating
        If DGV.Columns(e.ColumnIndex).Name <> "数量" Then Exit Sub
        ' Input that is not numeric, or is above OC_Max_Val, is rejected; e.Cancel keeps the focus
        ' in the cell.
        If Not IsNumeric(e.FormattedValue) OrElse CDec(e.FormattedValue) > MyVal.Mdl_全局常量.OC_Max_Val Then
            MsgBox("要求录入数字！", MsgBoxStyle.Information)
            e.Cancel = True
        End If
    End Sub

    Private Sub BtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSave.Click
        ' Nothing is written here. Setting DialogResult closes the modal window, and the caller
        ' reads Get_Zzqd_Table.
        If Work_Mode = "商品档案" Then
            DGV.EndEdit()
            Me.DialogResult = DialogResult.OK
            Exit Sub
        End If
        If Save() Then MessageBox.Show("保存成功！")
    End Sub
End Class
