' Edits one customer record in a form whose visible buttons depend on a work-state string and on
' the user's permissions. Load fills the lookup combos, then blanks every field by reading an
' empty code into the shared Kh object through Load_Khxx. Shown then loads the code given to the
' constructor, if any. Set_Window_Work_State decides which buttons appear, and closes the form
' when the mode's own permission check fails. The two Validated handlers turn the limit and term
' boxes into clean numbers.
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg

Partial Public Class frmkh
    Inherits System.Windows.Forms.Form

    Public Chg_Add_Del_Flag As Boolean = False
    ''' <summary>
    ''' Passed to the frmlb selector in BtnLb_GEt_Click so that it lists customer categories.
    ''' </summary>
    Private Item_Type As String = "客户类别"

    ''' <summary>
    ''' Shared record holder: Load_Khxx reads into Kh.Khxx and copies each field to a control, and
    ''' Clear_Val resets it through KH_Init.
    ''' </summary>
    Private Kh As New Class_Kh
    ''' <summary>
    ''' A customer code from the constructor; when it is not empty, frmkh_Shown loads that customer
    ''' after Load has cleared the fields.
    ''' </summary>
    Private _Sou_Bh As String = ""

    ''' <summary>
    ''' Set to True at the end of frmkh_Shown, once any requested customer has been loaded.
    ''' </summary>
    Private Disa_Focus_Flag As Boolean = False

    '输入客户编号，用于更改工作,删除工作状态
    Public Sub New(ByVal Bh As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        _Sou_Bh = Bh

        ' Runs straight after InitializeComponent, so the helper gets the four amount text boxes
        ' before Load writes any values into them.
        MyProg.Mdl_公共子程序.Proc_Disa_Look_DjJe_TextBox(New TextBox() {txtzje, txtzsk, txtzqk, txtqksx})

    End Sub

    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The category combo is filled before Clear_Val runs, so the blank record's Lb is assigned
        ' to an already populated list.
        CmbLb.fill_data("客户类别", True)
        Fill_Hkjsfs(cmbjsfs)
        Fill_Fhfs(cmbfhfs)
        Fill_Jyfw(cmbjyfw)
        Fill_Xydj(cmbxydj)


        '添加选项到combox
        CmbKhh1.Items.Add("中国银行")
        CmbKhh1.Items.Add("建设银行")
        CmbKhh1.Items.Add("工商银行")
        CmbKhh1.Items.Add("农业银行")
        CmbKhh1.Items.Add("交通银行")

        ' Each of the four bank combos gets the same five entries; they pair with Txtzh1 to
        ' txtzh4, which Load_Khxx fills from Zh0 to Zh3.
        cmbkhh2.Items.Add("中国银行")
        cmbkhh2.Items.Add("建设银行")
        cmbkhh2.Items.Add("工商银行")
        cmbkhh2.Items.Add("农业银行")
        cmbkhh2.Items.Add("交通银行")

        cmbkhh3.Items.Add("中国银行")
        cmbkhh3.Items.Add("建设银行")
        cmbkhh3.Items.Add("工商银行")
        cmbkhh3.Items.Add("农业银行")
        cmbkhh3.Items.Add("交通银行")

        cmbkhh4.Items.Add("中国银行")
        cmbkhh4.Items.Add("建设银行")
        cmbkhh4.Items.Add("工商银行")
        cmbkhh4.Items.Add("农业银行")
        cmbkhh4.Items.Add("交通银行")

        '清空工作状态
        Clear_Val()

        '设置窗体大小
        If My.Computer.Screen.Bounds.Height <= 600 Or My.Computer.Screen.Bounds.Width <= 800 Then
            ' Or evaluates both tests, and either one is enough: a 1024x600 screen maximizes the
            ' form because its height is 600.
            Me.WindowState = FormWindowState.Maximized
        End If

    End Sub

    '方法快捷键
    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Each shortcut acts only when its target is both enabled and visible, so buttons hidden
        ' by Set_Window_Work_State cannot be reached by key. Handlers are called with e = Nothing.
        Select Case e.KeyCode

            Case Keys.F1

                If Txtbh.Enabled And Txtbh.Visible Then Txtbh.Focus()

            Case Keys.F3

                If btnGet_spbh.Enabled And btnGet_spbh.Visible Then Call btnGet_spbh_Click(Me, Nothing)

            Case Keys.F2

                If BtnSelect_bh.Enabled And BtnSelect_bh.Visible Then Call BtnSelect_bh_Click(Me, Nothing)

            Case Keys.F4

                If BtnLb_GEt.Visible And BtnLb_GEt.Enabled Then Call BtnLb_GEt_Click(Me, Nothing)

        End Select

    End Sub

    '窗体显示时
    Private Sub frmkh_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Shown fires after Load, so the cleared fields are overwritten here. The flag is True, so
        ' controls are refilled even when the code is not found.
        If _Sou_Bh <> "" Then Call Load_Khxx(_Sou_Bh, True)

        Disa_Focus_Flag = True

        Txtbh.Focus()

    End Sub

    '设置当前窗体工作状态
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean

        ' All four action buttons are hidden first, so each case below shows only what its
        ' permissions grant.
        Work_State_str = _Work_State_str

        lbqczt.Visible = False  '标识

        '总金额默认为只读
        txtzje.ReadOnly = True

        '所有按钮默认是隐藏的
        BtnAdd.Visible = False
        BtnChg.Visible = False
        BtnDel.Visible = False
        BtnCls.Visible = False

        LBmain.Text = Work_State_str
        Me.Text = Work_State_str

        Select Case Work_State_str

            Case "新增"

                ' When the mode's own permission fails, the form closes and False is returned;
                ' callers should check the result before using the form.
                If Not Mdl_相关函数_员工.OC_Check_Ygqx("增加客户", True, "") Then Me.Close() : Return False

                '检查有没有更改客户的权限和标识、显示按钮、不让录入编号
                If Mdl_相关函数_员工.OC_Check_Ygqx("更改客户", False, "") Then BtnChg.Visible = True

                '检查有没有删除客户的权限和标识、显示按钮、不让录入编号
                If Mdl_相关函数_员工.OC_Check_Ygqx("删除客户", False, "") Then BtnDel.Visible = True

                BtnAdd.Visible = True
                BtnAdd.BringToFront()
                BtnCls.Visible = True


                Chkbh_Add_1.Visible = True
                ChkSave_xx.Visible = True

            Case "更改"

                '检查有没有更改客户的权限和标识、显示按钮、不让录入编号
                If Not Mdl_相关函数_员工.OC_Check_Ygqx("更改客户", True, "") Then Me.Close() : Return False

                '检查有没有删除客户的权限和标识、显示按钮、不让录入编号
                If Mdl_相关函数_员工.OC_Check_Ygqx("删除客户", False, "") Then BtnDel.Visible = True

                '检查有没有增加客户的权限和标识、显示按钮、不让录入编号
                If Mdl_相关函数_员工.OC_Check_Ygqx("增加客户", False, "") Then
                    BtnAdd.Visible = True
                    ' In change mode the add button is relabelled, so saving creates a new
                    ' customer from the edited fields.
                    BtnAdd.Text = "&A 保存为新客户"
                End If

                BtnSelect_bh.Visible = True

                BtnCls.Visible = True

                BtnChg.Visible = True

                Chkbh_Add_1.Visible = False

                ChkSave_xx.Visible = False

            ' Only "新增", "更改" and "删除客户" are matched; any other string, including an empty one,
            ' goes to the view-only branch that locks controls.
            Case "删除客户"

                '检查有没有删除客户的权限和标识、显示按钮、不让录入编号
                If Not Mdl_相关函数_员工.OC_Check_Ygqx("删除客户", True, "") Then Me.Close() : Return False

                BtnDel.Visible = True

                '检查有没有查看客户的权限和标识、显示按钮、不让录入编号
            Case Else

                If Not Mdl_相关函数_员工.OC_Check_Ygqx("查看客户", True, "") Then Me.Close() : Return False

                Call Lock_All()

        End Select

        Return True

    End Function

    '锁定窗体上控件，用于查看
    Private Sub Lock_All()

        ' Only the stop checkbox is disabled here; the other changes hide or show controls.
        chkstop.Enabled = False
        Chkbh_Add_1.Visible = False
        ChkSave_xx.Visible = False

        lbqczt.Visible = False
        btnGet_spbh.Visible = False
        Btnclose.Visible = True

    End Sub

    '清除变量值
    Private Sub Clear_Val()

        LbSou_bh.Text = ""
        LbSou_mc.Text = ""

        ' Resets the record and then loads an empty code with the clear flag set, which pushes the
        ' blank record into every control.
        Call Kh.KH_Init(Kh.Khxx)

        Call Load_Khxx("", True)

        ' The date range defaults to the first and last moment of the current month.
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_CurMonth_First_DateAndTime
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_CurMonth_End_DateAndTime

        '20140514 窗体加载的时候使编号文本获取焦点，为了故障处理
        Txtbh.Focus()

    End Sub

    '加载客户信息
    Public Sub Load_Khxx(ByVal Khbh As String, ByVal Clear_Val_Flag As Boolean)

        ' The read is made even for an empty code; Clear_Val depends on this to blank the form.
        Call Kh.KH_Read(Khbh, "")

        ' With the flag False, a failed read (Khbh empty) leaves the controls unchanged. With
        ' True, they are always overwritten.
        If Clear_Val_Flag = False Then '不需要初始化信息
            If Kh.Khxx.Khbh = "" Then '没有读到
                Exit Sub
            End If
        End If

        LbSou_bh.Text = Kh.Khxx.Khbh
        Txtbh.Text = Kh.Khxx.Khbh

        LbSou_mc.Text = Kh.Khxx.Khmc
        TxtMc.Text = Kh.Khxx.Khmc

        CmbLb.Text = Kh.Khxx.Lb
        TxtDh.Text = Kh.Khxx.Dh
        TxtSj.Text = Kh.Khxx.Sj
        Txtcz.Text = Kh.Khxx.Cz
        Txtemail.Text = Kh.Khxx.Email
        Txthttp.Text = Kh.Khxx.Http
        txtqq.Text = Kh.Khxx.qq
        Txtyb.Text = Kh.Khxx.Yb
        TxtDz.Text = Kh.Khxx.Dz

        txtpq_gb.Text = Kh.Khxx.pq_gb
        txtpq_sf.Text = Kh.Khxx.pq_sf
        txtpq_dq.Text = Kh.Khxx.pq_dq

        CmbKhh1.Text = Kh.Khxx.Khh0.ToString
        cmbkhh2.Text = Kh.Khxx.Khh1.ToString
        cmbkhh3.Text = Kh.Khxx.Khh2.ToString
        cmbkhh4.Text = Kh.Khxx.Khh3.ToString

        Txtzh1.Text = Kh.Khxx.Zh0.ToString
        txtzh2.Text = Kh.Khxx.Zh1.ToString
        txtzh3.Text = Kh.Khxx.Zh2.ToString
        txtzh4.Text = Kh.Khxx.Zh3.ToString

        txtsh.Text = Kh.Khxx.Sh
        txtbz.Text = Kh.Khxx.Bz

        cmbjsfs.Text = Kh.Khxx.Jsfs
        cmbfhfs.Text = Kh.Khxx.Fhfs
        cmbjyfw.Text = Kh.Khxx.Jyfw
        cmbxydj.Text = Kh.Khxx.Xydj
        txtqkqx.Text = Kh.Khxx.Qkqx
        ' Money fields use the LOA_Str_dj_xsd format, so they show the same decimals as
        ' txtqksx_Validated writes back.
        txtqksx.Text = Kh.Khxx.Qksx.ToString(LOA_Str_dj_xsd)

        txtzje.Text = Kh.Khxx.Zje.ToString(LOA_Str_dj_xsd)
        txtzsk.Text = Kh.Khxx.Zsk.ToString(LOA_Str_dj_xsd)
        txtysk.Text = Kh.Khxx.Ysk.ToString(LOA_Str_dj_xsd)
        txtzqk.Text = Kh.Khxx.Zqk.ToString(LOA_Str_dj_xsd)
        chkstop.Checked = Kh.Khxx.Stop_Flag

        ' Contacts come from Lxr indexes 0 to 2 and map to rows 1 to 3 of the contact boxes.
        TxtLxr1.Text = Kh.Khxx.Lxr(0).Xm
        txtzw1.Text = Kh.Khxx.Lxr(0).Zw
        txtdh1.Text = Kh.Khxx.Lxr(0).Dh
        txtsj1.Text = Kh.Khxx.Lxr(0).Sj
        txtqq1.Text = Kh.Khxx.Lxr(0).Qq
        txtemail1.Text = Kh.Khxx.Lxr(0).Email

        TxtLxr2.Text = Kh.Khxx.Lxr(1).Xm
        txtzw2.Text = Kh.Khxx.Lxr(1).Zw
        txtdh2.Text = Kh.Khxx.Lxr(1).Dh
        txtsj2.Text = Kh.Khxx.Lxr(1).Sj
        txtqq2.Text = Kh.Khxx.Lxr(1).Qq
        txtemail2.Text = Kh.Khxx.Lxr(1).Email

        TxtLxr3.Text = Kh.Khxx.Lxr(2).Xm
        txtzw3.Text = Kh.Khxx.Lxr(2).Zw
        txtdh3.Text = Kh.Khxx.Lxr(2).Dh
        txtsj3.Text = Kh.Khxx.Lxr(2).Sj
        txtqq3.Text = Kh.Khxx.Lxr(2).Qq
        txtemail3.Text = Kh.Khxx.Lxr(2).Email

    End Sub

    '获取类别的名称
    Private Sub BtnLb_GEt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLb_GEt.Click

        Dim frmsel As New frmlb(True)
        If frmsel Is Nothing OrElse frmsel.IsDisposed Then Exit Sub

        '传入变量
        frmsel.Set_Item_Type = Item_Type '分类标识
        frmsel.Allow_Edit = False '允许修改标识

        If frmsel.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' The list is refilled after OK because the selector may have changed categories; the
            ' chosen node's text is then selected.
            Call Fill_Khlb(CmbLb)
            CmbLb.Text = frmsel.Get_SelectNode_Text

        Else

            ' On cancel the list is still refilled. The earlier text is kept only if it is still
            ' in SysVal_Khlb_name, otherwise the box is cleared.
            Dim Sel_Text As String = CmbLb.Text '记录可能存在的选中值
            '存在则选择原值，否则清空
            Call Fill_Khlb(CmbLb)

            '检查是否在数组中存在所取得的值，存在则选择
            If Check_arr_samp_strval(Mdl_填充.SysVal_Khlb_name, Sel_Text) Then
                CmbLb.Text = Sel_Text
            Else
                CmbLb.Text = ""
            End If

        End If

        '释放窗口资源
        frmsel.Dispose()

    End Sub

    Private Sub txtqksx_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtqksx.Validated

        Dim Qksx As Decimal

        With CType(sender, TextBox)
            Try
                ' The implicit string-to-Decimal conversion throws on text such as "abc"; the
                ' catch resets the box to "0" and puts focus back on it.
                Qksx = .Text
            Catch ex As Exception
                MsgBox("欠款上限录入有误！", MsgBoxStyle.Critical)
                .Text = "0"
                .Focus()
                Exit Sub
            End Try

            ' Values above OC_Max_Val are rejected; no lower bound is checked here, unlike the
            ' term box.
            If Qksx > MyVal.Mdl_全局常量.OC_Max_Val Then
                MsgBox("录入的值过大了，请检查！", MsgBoxStyle.Critical)
                .Text = "0"
                .Focus()
                Exit Sub
            End If
            ' Input such as "12.5" is rewritten with LOA_Str_dj_xsd so that it matches the
            ' formatting used by Load_Khxx.
            .Text = Qksx.ToString(LOA_Str_dj_xsd)
        End With

    End Sub

    Private Sub Txtqkqx_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtqkqx.Validated

        Dim Qkqx As Integer

        With CType(sender, TextBox)

            Try
                ' Conversion to Integer rounds decimal text instead of rejecting it, so "2.6"
                ' becomes 3.
                Qkqx = .Text
            Catch ex As Exception
                MsgBox("欠款期限录入有误，请检查！", MsgBoxStyle.Critical)
                .Text = "0"
                .Focus()
                Exit Sub
            End Try

            ' Zero is allowed; only negative terms are rejected.
            If Qkqx < 0 Then
                MsgBox("欠款期限有误，请检查！" & vbNewLine & vbNewLine & "欠款期限:要求不能小于0，", MsgBoxStyle.Critical)
                .Text = "0"
                .Focus()
                Exit Sub
            End If

            .Text = Qkqx.ToString

        End With

    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        ' View mode shows this button through Lock_All.
        Me.Close()
    End Sub

End Class
