Imports lanrinia.MyYgxx
Imports lanrinia.MyProg

Partial Public Class frmgys
    Inherits System.Windows.Forms.Form

    '输入供应商编号，用于更改、删除工作状态
    Public Sub New(ByVal Bh As String)
        InitializeComponent()
        ' The number is only stored here and loaded in frmgys_Shown, because my_Load runs
        ' Clear_Val first and would blank any supplier loaded earlier.
        _Sou_Bh = Bh
        Gys = New Class_GYS
        Item_Type = "供应商类别"
        MyProg.Mdl_公共子程序.Proc_Disa_Look_DjJe_TextBox(New TextBox() {txtzje, txtzfk, txtzqk, txtyfk})
    End Sub

    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every lookup list is filled before Clear_Val, so the blank values it writes land on
        ' combo boxes that already have their items.
        CmbLb.fill_data("供应商类别", True)
        Fill_Hkjsfs(cmbjsfs)
        Fill_Fhfs(cmbfhfs)
        Fill_Jyfw(cmbjyfw)
        Fill_Xydj(cmbxydj)
        ' The same five bank names are appended to each of the four bank combo boxes, so all
        ' account slots offer identical choices.
        For Each cmb As ComboBox In New ComboBox() {CmbKhh1, cmbkhh2, cmbkhh3, cmbkhh4}
            cmb.Items.AddRange(New String() {"中国银行", "建设银行", "工商银行", "农业银行", "交通银行"})
        Next
        ' Clear_Val calls Gys.GYS_Init, so it depends on the constructor having created Gys before
        ' Load fires.
        Clear_Val()
        ' With Or, either limit is enough to maximize: 800x600 and 1024x600 both maximize,
        ' 1024x768 does not.
        If My.Computer.Screen.Bounds.Height <= 600 Or My.Computer.Screen.Bounds.Width <= 800 Then
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                If Txtbh.Enabled And Txtbh.Visible Then Txtbh.Focus()
            Case Keys.F3
                ' Each shortcut calls the click handler directly, but only when that button is
                ' visible and enabled, so a key cannot reach an action that Set_Window_Work_State
                ' has hidden.
                If btnGet_spbh.Enabled And btnGet_spbh.Visible Then btnGet_spbh_Click(Me, Nothing)
            Case Keys.F2
                If BtnSelect_bh.Enabled And BtnSelect_bh.Visible Then BtnSelect_bh_Click(Me, Nothing)
            Case Keys.F4
                If BtnLb_GEt.Visible And BtnLb_GEt.Enabled Then BtnLb_GEt_Click(Me, Nothing)
        End Select
    End Sub

    Private Sub frmgys_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Shown runs after Load, so this load is not wiped by the Clear_Val in my_Load;
        ' Clear_Val_Flag True writes every field, blank or not.
        If _Sou_Bh <> "" Then Load_gysxx(_Sou_Bh, True)
        ' This makes focusmove_up ignore the first key-up after the form appears, so the key that
        ' opened the form does not trigger a reload from Txtbh.
        Disa_Focus_Flag = True
        Txtbh.Focus()
    End Sub

    '设置当前窗体工作状态
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        ' Every action button starts hidden and the Select Case below reveals only those the state
        ' allows. txtzje is read-only in all states, so txtzje_LostFocus leaves it unchanged.
        lbqczt.Visible = False
        txtzje.ReadOnly = True
        BtnAdd.Visible = False
        BtnChg.Visible = False
        BtnDel.Visible = False
        BtnCls.Visible = False
        LBmain.Text = Work_State_str
        Me.Text = Work_State_str

        ' "新增", "更改" and "删除供应商" are matched exactly; any other string, including an empty one,
        ' falls to the view-only branch. Adding a supplier is gated by the "更改供应商" right.
        Select Case Work_State_str
            Case "新增"
                ' When the gating right check fails the form closes and False is returned, so the
                ' caller must not go on to show it.
                If Not Mdl_相关函数_员工.OC_Check_Ygqx("更改供应商", True, "") Then Me.Close() : Return False
                If Mdl_相关函数_员工.OC_Check_Ygqx("更改供应商", False, "") Then BtnChg.Visible = True
                If Mdl_相关函数_员工.OC_Check_Ygqx("删除供应商", False, "") Then BtnDel.Visible = True
                BtnAdd.Visible = True
                BtnAdd.BringToFront()
                BtnCls.Visible = True
                Chkbh_Add_1.Visible = True
                ChkSave_xx.Visible = True
            Case "更改"
                If Not Mdl_相关函数_员工.OC_Check_Ygqx("更改供应商", True, "") Then Me.Close() : Return False
                If Mdl_相关函数_员工.OC_Check_Ygqx("删除供应商", False, "") Then BtnDel.Visible = True
                If Mdl_相关函数_员工.OC_Check_Ygqx("更改供应商", False, "") Then
                    BtnAdd.Visible = True
                    ' In change mode BtnAdd still runs BtnAdd_Click, so this saves the edited
                    ' fields as a further supplier beside the loaded one.
                    BtnAdd.Text = "&A 保存为新供应商"
                End If
                BtnSelect_bh.Visible = True
                BtnCls.Visible = True
                BtnChg.Visible = True
                Chkbh_Add_1.Visible = False
                ChkSave_xx.Visible = False
            Case "删除供应商"
                If Not Mdl_相关函数_员工.OC_Check_Ygqx("删除供应商", True, "") Then Me.Close() : Return False
                BtnDel.Visible = True
            Case Else
                If Not Mdl_相关函数_员工.OC_Check_Ygqx("查看供应商", True, "") Then Me.Close() : Return False
                Lock_All()
        End Select
        Return True
    End Function

    '锁定窗体上控件，用于查看
    Private Sub Lock_All()
        ' Only these controls are changed; Btnclose is made visible in this view-only state and
        ' nowhere else in this form's code.
        chkstop.Enabled = False
        Chkbh_Add_1.Visible = False
        ChkSave_xx.Visible = False
        lbqczt.Visible = False
        btnGet_spbh.Visible = False
        Btnclose.Visible = True
    End Sub

    '清除变量值
    Private Sub Clear_Val()
        ' An empty LbSou_bh is what BtnChg_Click reads as "no supplier loaded", so it is cleared
        ' before anything else.
        LbSou_bh.Text = ""
        LbSou_mc.Text = ""
        Gys.GYS_Init(Gys.Gysxx)
        ' An empty number with Clear_Val_Flag True writes whatever Gys.Gysxx holds after the read
        ' into every control, even though its number is empty, and that is what blanks the form.
        Load_gysxx("", True)
        ' The date pickers feed the between filter in Find_sp, so after a clear the purchase list
        ' covers the current month.
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_CurMonth_First_DateAndTime
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_CurMonth_End_DateAndTime
        Txtbh.Focus()
    End Sub

    '加载供应商信息
    Public Sub Load_gysxx(ByVal gysbh As String, ByVal Clear_Val_Flag As Boolean)
        ' A failed read resets Gysxx, so no field of the previously loaded supplier survives in
        ' it.
        If Gys.Gys_Read(gysbh, "") = False Then Gys.GYS_Init(Gys.Gysxx)
        ' With the flag False an unknown number leaves the controls as typed; for example,
        ' entering a new number and pressing down keeps the text so it can be added as a new
        ' supplier.
        If Clear_Val_Flag = False AndAlso Gys.Gysxx.gysbh = "" Then Exit Sub

        With Gys.Gysxx
            ' LbSou_bh and LbSou_mc keep the stored number and name, which BtnChg_Click passes to
            ' Gys_Chg as the original keys.
            LbSou_bh.Text = .gysbh
            Txtbh.Text = .gysbh
            LbSou_mc.Text = .gysmc
            TxtMc.Text = .gysmc
            CmbLb.Text = .Lb
            TxtDh.Text = .Dh
            TxtSj.Text = .Sj
            Txtcz.Text = .Cz
            Txtemail.Text = .Email
            Txthttp.Text = .Http
            txtqq.Text = .qq
            Txtyb.Text = .Yb
            TxtDz.Text = .Dz
            CmbKhh1.Text = .Khh0
            cmbkhh2.Text = .Khh1
            cmbkhh3.Text = .Khh2
            cmbkhh4.Text = .Khh3
            Txtzh1.Text = .Zh0
            txtzh2.Text = .Zh1
            txtzh3.Text = .Zh2
            txtzh4.Text = .Zh3
            txtsh.Text = .Sh
            txtbz.Text = .Bz
            cmbjsfs.Text = .Jsfs
            cmbfhfs.Text = .Fhfs
            cmbjyfw.Text = .Jyfw
            cmbxydj.Text = .Xydj
            txtfkqx.Text = .Fkqx.ToString
            ' Setting txtzje fires txtzje_TextChanged, which copies it into txtzqk; txtzqk is set
            ' after it, so the stored Zqk is what remains shown.
            txtzje.Text = .Zje.ToString(LOA_Str_dj_xsd)
            txtzfk.Text = .Zfk.ToString(LOA_Str_dj_xsd)
            txtyfk.Text = .Yfk.ToString(LOA_Str_dj_xsd)
            txtzqk.Text = .Zqk.ToString(LOA_Str_dj_xsd)
            chkstop.Checked = .Stop_Flag
            ' The three contact slots Lxr(0) to Lxr(2) map to the controls numbered 1 to 3.
            TxtLxr1.Text = .Lxr(0).Xm : txtzw1.Text = .Lxr(0).Zw : txtdh1.Text = .Lxr(0).Dh
            txtsj1.Text = .Lxr(0).Sj : txtqq1.Text = .Lxr(0).Qq : txtemail1.Text = .Lxr(0).Email
            TxtLxr2.Text = .Lxr(1).Xm : txtzw2.Text = .Lxr(1).Zw : txtdh2.Text = .Lxr(1).Dh
            txtsj2.Text = .Lxr(1).Sj : txtqq2.Text = .Lxr(1).Qq : txtemail2.Text = .Lxr(1).Email
            TxtLxr3.Text = .Lxr(2).Xm : txtzw3.Text = .Lxr(2).Zw : txtdh3.Text = .Lxr(2).Dh
            txtsj3.Text = .Lxr(2).Sj : txtqq3.Text = .Lxr(2).Qq : txtemail3.Text = .Lxr(2).Email
        End With
    End Sub

    '将界面内容写入 Gys.Gysxx，供增加、更改使用
    Private Sub Write_xx_To_gys()
        ' R applies OC_Str_Rules to each text field; only the remark txtbz is stored without it.
        Dim R = Function(s As String) MyProg.Mdl_公共子程序.OC_Str_Rules(s)
        With Gys.Gysxx
            .gysbh = R(Txtbh.Text)
            .gysmc = R(TxtMc.Text)
            .Lb = R(CmbLb.Text)
            .Dh = R(TxtDh.Text)
            .Sj = R(TxtSj.Text)
            .Cz = R(Txtcz.Text)
            .Email = R(Txtemail.Text)
            .Http = R(Txthttp.Text)
            .qq = R(txtqq.Text)
            .Yb = R(Txtyb.Text)
            .Dz = R(TxtDz.Text)
            .Khh0 = R(CmbKhh1.Text)
            .Khh1 = R(cmbkhh2.Text)
            .Khh2 = R(cmbkhh3.Text)
            .Khh3 = R(cmbkhh4.Text)
            .Zh0 = R(Txtzh1.Text)
            .Zh1 = R(txtzh2.Text)
            .Zh2 = R(txtzh3.Text)
            .Zh3 = R(txtzh4.Text)
            .Sh = R(txtsh.Text)
            .Bz = txtbz.Text
            .Jsfs = R(cmbjsfs.Text)
            .Fhfs = R(cmbfhfs.Text)
            .Jyfw = R(cmbjyfw.Text)
            .Xydj = R(cmbxydj.Text)
            ' Non-numeric or empty text stores 0 instead of raising an error.
            .Zje = IIf(IsNumeric(txtzje.Text), Val(txtzje.Text), 0)
            .Zfk = IIf(IsNumeric(txtzfk.Text), Val(txtzfk.Text), 0)
            .Zqk = IIf(IsNumeric(txtzqk.Text), Val(txtzqk.Text), 0)
            Try
                ' CInt rounds fractions to the nearest even integer ("7.5" gives 8, "6.5" gives
                ' 6); empty, non-numeric or out-of-range text throws and stores 0.
                .Fkqx = CInt(txtfkqx.Text)
            Catch ex As Exception
                .Fkqx = 0
            End Try
            .Stop_Flag = chkstop.Checked
            .Lxr(0).Xm = R(TxtLxr1.Text) : .Lxr(0).Zw = R(txtzw1.Text) : .Lxr(0).Dh = R(txtdh1.Text)
            .Lxr(0).Sj = R(txtsj1.Text) : .Lxr(0).Qq = R(txtqq1.Text) : .Lxr(0).Email = R(txtemail1.Text)
            .Lxr(1).Xm = R(TxtLxr2.Text) : .Lxr(1).Zw = R(txtzw2.Text) : .Lxr(1).Dh = R(txtdh2.Text)
            .Lxr(1).Sj = R(txtsj2.Text) : .Lxr(1).Qq = R(txtqq2.Text) : .Lxr(1).Email = R(txtemail2.Text)
            .Lxr(2).Xm = R(TxtLxr3.Text) : .Lxr(2).Zw = R(txtzw3.Text) : .Lxr(2).Dh = R(txtdh3.Text)
            .Lxr(2).Sj = R(txtsj3.Text) : .Lxr(2).Qq = R(txtqq3.Text) : .Lxr(2).Email = R(txtemail3.Text)
        End With
    End Sub

    '获取类别的名称
    Private Sub BtnLb_GEt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLb_GEt.Click
        ' The category picker opens on Item_Type with editing turned off.
        Dim frmsel As New frmlb(True)
        If frmsel Is Nothing OrElse frmsel.IsDisposed Then Exit Sub
        frmsel.Set_Item_Type = Item_Type
        frmsel.Allow_Edit = False
        If frmsel.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The list is refilled on both paths so the combo matches the current category table
            ' before its text is set.
            CmbLb.fill_data(Item_Type, True)
            CmbLb.Text = frmsel.Get_SelectNode_Text
        Else
            ' The current text is captured before the refill and is kept afterwards only when
            ' Check_arr_samp_strval finds it in Mdl_填充.SysVal_Gyslb_name; otherwise the category
            ' is blanked.
            Dim Sel_Text As String = CmbLb.Text
            CmbLb.fill_data(Item_Type, True)
            CmbLb.Text = IIf(Check_arr_samp_strval(Mdl_填充.SysVal_Gyslb_name, Sel_Text), Sel_Text, "")
        End If
        frmsel.Dispose()
    End Sub

    Private Sub txtfkqx_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtfkqx.Validated
        Dim Fkqx As Integer
        With CType(sender, TextBox)
            Try
                ' The implicit conversion rounds like CInt and throws on empty or non-numeric
                ' text, which resets the box to "0" and returns focus to it.
                Fkqx = .Text
            Catch ex As Exception
                MsgBox("付款期限录入有误，请检查！", MsgBoxStyle.Critical)
                .Text = "0" : .Focus() : Exit Sub
            End Try
            If Fkqx < 0 Then
                MsgBox("付款期限有误，请检查！" & vbNewLine & vbNewLine & "付款期限:要求不能小于0，", MsgBoxStyle.Critical)
                .Text = "0" : .Focus() : Exit Sub
            End If
            ' Valid input is written back in normalised form, for example " 30 " becomes "30" and
            ' "7.5" becomes "8".
            .Text = Fkqx.ToString
        End With
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

End Class
