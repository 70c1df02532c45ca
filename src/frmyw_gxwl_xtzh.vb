''' <summary>
''' 工序物料形态转换: good units of one product leave a process step and another product (its new form)
''' arrives at the receiving step.
''' </summary>
Public Class frmyw_gxwl_xtzh
    ''' <summary>
    ''' Used by both Disp_Cpinfo and Disp_Cpinfo_in to look up the name, specification and unit of
    ''' the consumed and the produced product.
    ''' </summary>
    Dim SP As New Class_SP
    ''' <summary>
    ''' Shared by the lookups and by Add_Gxwl_Move. Its gxwldtb record is refilled for each
    ''' movement, so Save_dj's two writes reuse it one after the other with different products.
    ''' </summary>
    Dim Gxwl As New class_gxwl

    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        clear_val()
    End Sub

    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click
        txtscrwdh.Text = MyProg.Mdl_公共子程序.Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        CmbJsr.SetGh(MyYgxx.Mdl_相关函数_员工.Select_gh(CmbJsr.GetGh))
    End Sub

    Private Sub BtnSelect_gxcpbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_gxcpbh.Click
        If cmbgx.Text = "" Then
            MessageBox.Show("请先选择工序!")
            Exit Sub
        End If
        Dim li_cpbh As String = Gxwl.Get_gx_cpbh(cmbgx.Text)
        If li_cpbh <> "" Then TxtCpbh.Text = li_cpbh
        Disp_Cpinfo()
    End Sub

    Private Sub TxtCpbh_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpbh.LostFocus
        Disp_Cpinfo()
    End Sub

    Private Sub cmbgx_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbgx.SelectedValueChanged
        Disp_Cpinfo()
    End Sub

    ''' <summary>
    ''' Shows the product leaving the step and how many good units of it the step holds.
    ''' </summary>
    Private Sub Disp_Cpinfo()
        ' Both labels are blanked first, so an empty or unknown code leaves them empty. Save_dj
        ' treats an empty lbcpinfo as a missing product.
        lbcpinfo.Text = ""
        lbhgsl.Text = ""
        If TxtCpbh.Text = "" Then Exit Sub
        Dim Mc As String = "", Ggxh As String = "", Dw As String = ""
        If Not SP.Get_Sp_mc_ggxh_dw(TxtCpbh.Text, Mc, Ggxh, Dw) Then Exit Sub
        lbcpinfo.Text = Mc & "," & Ggxh & "," & Dw
        If cmbgx.Text <> "" Then
            Dim Hgsl As Decimal = 0, Bhgsl As Decimal = 0
            Gxwl.Get_Gx_SL(TxtCpbh.Text, cmbgx.Text, Hgsl, Bhgsl)
            lbhgsl.Text = Hgsl.ToString(Mdl_全局变量.OC_format_Num)
        End If
    End Sub

    ''' <summary>
    ''' Writes one movement of the process stock; Sl is signed (negative leaves the step).
    ''' </summary>
    Private Function Add_Gxwl_Move(ByVal Ywlx As String, ByVal Gx As String, ByVal Cpbh As String, ByVal Sl As Decimal) As Boolean
        Gxwl.gxwldtb.ywlx = Ywlx
        Gxwl.gxwldtb.djbh = ""
        Gxwl.gxwldtb.rq = DTPrq.Value
        Gxwl.gxwldtb.zdr = OC_Curr_Gh
        Gxwl.gxwldtb.jsr = CmbJsr.GetGh
        Gxwl.gxwldtb.jqbh = OC_Curr_jqbh
        Gxwl.gxwldtb.gx = Gx
        Gxwl.gxwldtb.bz = cmbdjbz.Text
        Gxwl.gxwldtb.cpbh = Cpbh
        ' Recorded signed, as the loss and material-issue movements are: an outflow is negative.
        Gxwl.gxwldtb.hgsl = Sl
        ' Only good units are consumed or produced, so the reject quantity written is always zero.
        Gxwl.gxwldtb.bhgsl = 0
        ' ChgSL gets the same signed value as hgsl, for example -10 for the consumed product and 4
        ' for the product received.
        Gxwl.gxwldtb.ChgSL = Sl
        Gxwl.gxwldtb.Scrw_Djbh = txtscrwdh.Text
        Return Gxwl.dtb_add(Gxwl.gxwldtb)
    End Function

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            BtnSave.Enabled = False
            If Save_dj() Then
                MessageBox.Show("保存操作完成！")
                clear_val()
            End If
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Sub New()
        InitializeComponent()
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("工序物料数量增加", True, "") Then Me.Close()
    End Sub

    Private Sub clear_val()
        Mdl_填充.Fill_scgx(cmbgx, False)
        Mdl_填充.Fill_scgx(cmbgx_in, False)
        TxtCpbh.Text = ""
        ' The produced-product fields are cleared too. The receiving side has no count label.
        TxtCpbh_in.Text = ""
        lbcpinfo.Text = ""
        lbcpinfo_in.Text = ""
        lbhgsl.Text = ""
        txthgsl.Text = ""
        txthgsl_in.Text = ""
        CmbJsr.Fill_Val(Mdl_填充.SysVal_Yginfo, False)
        CmbJsr.Text = ""
        Mdl_填充.Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        txtscrwdh.Text = ""
        DTPrq.Value = Now
    End Sub

    Private Sub BtnSelect_cpbh_in_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_cpbh_in.Click
        Dim li_cpbh() As String = MyProg.Mdl_公共子程序.Select_cpbh("单选", TxtCpbh_in.Text)
        ' Select_cpbh returns an array, and in single-select mode only its first code is used. A
        ' Nothing result keeps the typed code.
        If Not IsNothing(li_cpbh) Then TxtCpbh_in.Text = li_cpbh(0)
        Disp_Cpinfo_in()
    End Sub

    Private Sub TxtCpbh_in_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpbh_in.LostFocus
        Disp_Cpinfo_in()
    End Sub

    ''' <summary>
    ''' Unlike Disp_Cpinfo, this shows only the product line and reads no stock, since nothing is
    ''' checked against the receiving step.
    ''' </summary>
    Private Sub Disp_Cpinfo_in()
        lbcpinfo_in.Text = ""
        If TxtCpbh_in.Text = "" Then Exit Sub
        Dim Mc As String = "", Ggxh As String = "", Dw As String = ""
        If SP.Get_Sp_mc_ggxh_dw(TxtCpbh_in.Text, Mc, Ggxh, Dw) Then lbcpinfo_in.Text = Mc & "," & Ggxh & "," & Dw
    End Sub

    ''' <summary>
    ''' Checks the entry, then books the consumed product out of its step and the new product into
    ''' the receiving step in one transaction.
    ''' </summary>
    Public Function Save_dj() As Boolean
        ' Tran is True only between BeginTransaction and Commit. The Finally therefore rolls back
        ' exactly the exits taken mid-transaction: a failed write or an exception.
        Dim Tran As Boolean = False
        Try
            If Not MyYgxx.Mdl_相关函数_员工.Check_Gh_Exist(CmbJsr.GetGh) Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If
            ' Unlike the same-form transfer, the two steps may be equal here, because a different
            ' product arrives. The products are compared instead.
            If cmbgx.Text = "" Or cmbgx_in.Text = "" Then
                MessageBox.Show("流出工序和接收工序都不能为空!")
                Return False
            End If
            ' Both displays run again because either code may have been typed without leaving its
            ' box. Their labels are then tested.
            Disp_Cpinfo()
            Disp_Cpinfo_in()
            If lbcpinfo.Text = "" Or lbcpinfo_in.Text = "" Then
                MessageBox.Show("产品不存在,或是没有录入!")
                Return False
            End If
            If TxtCpbh.Text = TxtCpbh_in.Text Then
                MessageBox.Show("转换前和转换后的产品不能相同!")
                Return False
            End If
            ' The two quantities are independent. Consuming 10 units may yield 4 of the new
            ' product, and no ratio between them is checked.
            Dim Sl As Decimal = 0, Sl_In As Decimal = 0
            ' Non-numeric text leaves the quantity at 0, which the next check rejects.
            If IsNumeric(txthgsl.Text) Then Sl = CDec(txthgsl.Text)
            If IsNumeric(txthgsl_in.Text) Then Sl_In = CDec(txthgsl_in.Text)
            If Sl <= 0 Or Sl_In <= 0 Then
                MessageBox.Show("消耗数量和得到数量都要求大于0!")
                Return False
            End If
            Dim Hgsl As Decimal = 0, Bhgsl As Decimal = 0
            ' Only the consumed side is checked against stock. With 8 good units held, consuming
            ' 10 asks first, and No cancels before anything is written.
            Gxwl.Get_Gx_SL(TxtCpbh.Text, cmbgx.Text, Hgsl, Bhgsl)
            If Sl > Hgsl Then
                If MessageBox.Show("消耗的数量超出了当前工序里的合格数量,您确认吗?", "提示", MessageBoxButtons.YesNo) = DialogResult.No Then Return False
            End If
            CNmain.BeginTransaction()
            Tran = True
            ' The outflow is signed negative in the source step, and the receipt is positive under
            ' the new product in the receiving step. If either write fails, the Finally discards
            ' what was written.
            If Not Add_Gxwl_Move("工序物料流出_物料形态转换", cmbgx.Text, TxtCpbh.Text, -Sl) Then Return False
            If Not Add_Gxwl_Move("工序物料接收_物料形态转换", cmbgx_in.Text, TxtCpbh_in.Text, Sl_In) Then Return False
            CNmain.Commit()
            Tran = False
            Return True
        Catch ex As Exception
            MessageBox.Show("工序物料形态转换失败!" & vbCrLf & vbCrLf & ex.Message)
            Return False
        Finally
            If Tran Then CNmain.Rollback()
        End Try
    End Function

End Class
