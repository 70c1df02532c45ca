' Backs a Windows form for viewing and entering a document whose permission keys refer to
' outside-processing acceptance slips (外加工验收单). The constructor checks viewing rights, and Load
' resets every field through Clear_val. Set_Window_Work_State then decides from a mode string and
' further rights whether the form stays editable or is locked by Lock_All. Two status properties
' keep the review and void labels in step with their flags. Closing warns about unsaved grid rows
' only while saving is still possible.
Partial Public Class frmyw_wjgys
    Inherits System.Windows.Forms.Form

    Dim UClefttree As New UC_LeftTree
    Dim Gys As New Class_GYS

    ''' <summary>
    ''' Parallel arrays meant to be read with a shared index, each holding 101 slots (indices 0 to
    ''' 100).
    ''' </summary>
    Dim DGVCOL_name(100) As String
    Dim DGVCOL_Type(100) As Type
    Dim DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String
    Dim Class_Dgv As New Class_SQLRD_DT_DGV '这个类用来保存数据
    Dim SqlStr As String = ""
    Dim Sp As New Class_SP

    Dim Work_State_str As String = ""
    ''' <summary>
    ''' Passing False skips the rights check. When the check fails, Close is called and the
    ''' constructor returns early.
    ''' </summary>
    Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        InitializeComponent()
        If Check_Qx_Flag Then
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("外加工验收单_查看单据", True) = False Then
                Me.Close()
                Exit Sub
            End If
        End If

    End Sub
    ''' <summary>
    ''' 从源头单子传送过来的信息
    ''' </summary>
    ''' <remarks></remarks>
    Dim Sou_djbh As String = ""

#Region "单据状态"
    Dim Sou_Dj_Sh_Flag As Boolean = False
    Dim Sou_Dj_ZF_Flag As Boolean = False
    ''' <summary>
    ''' The setter also refreshes LbSh_State. It stays blank while Sou_djbh is empty, so a fresh
    ''' document shows no review state whatever the flag.
    ''' </summary>
    Public Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                LbSh_State.Text = IIf(_Sh_Flag, "已审核", "待审核")
            End If

        End Set
    End Property
    ''' <summary>
    ''' Only True writes a label text; False clears it.
    ''' </summary>
    Public Property Dj_ZF_Flag() As Boolean
        Get
            Return _ZF_Flag
        End Get
        Set(ByVal value As Boolean)
            _ZF_Flag = value
            If _ZF_Flag = True Then
                LBZF_state.Text = "已作废"
            Else
                LBZF_state.Text = ""
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' 设置
    ''' </summary>
    ''' <param name="_Work_State_str"></param>
    ''' <remarks></remarks>
    Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean

        ' Returns False only in 新增 mode when the user lacks both save rights, after the form has
        ' been closed. Any other mode string leaves the controls untouched and returns True. The
        ' date-picker restriction applies in every mode.
        Work_State_str = _Work_State_str
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("录入单据时制单日期允许更改") = False Then
            DTPrq.Enabled = False
        End If
        Select Case _Work_State_str
            Case "查看"
                Call Lock_All()
            Case "新增"
                ' With And, both checks always run. Entry is refused only when both rights are
                ' missing; either one is enough.
                If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("外加工验收单_存为待审核单") = False And MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("外加工验收单_存为正式单") = False Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("外加工验收单_待审核单_更改") = False Then
                    Call Lock_All()
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Puts the form in read-only view. Hiding BtnSave here also stops the unsaved-rows prompt in
    ''' FormClosing.
    ''' </summary>
    Private Sub Lock_All()
        txtscrwdh.Enabled = False
        Uc_Gys1.LockAll()
        DGV.ReadOnly = True
        DTPrq.Enabled = False
        DTPyxrq.Enabled = False
        CmbJsr.Enabled = False
        cmbdjbz.Enabled = False
        TxtDjbh.Enabled = False
        BtnSave.Visible = False
        BtnEdit.Visible = False
        cmbDj_State.Enabled = False
        BtnSelect_yggh.Visible = False
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False
        ' The picture list stays usable only for users allowed to save formal documents.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("外加工验收单_存为正式单") = False Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True

        End If
    End Sub


    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Mdl_全局变量.Close_Window_Prompt_Flag = True Then
            ' Example: with the global flag on, a visible and enabled BtnSave, and a row holding a
            ' 产品编号 value, answering No keeps the form open.
            If BtnSave.Enabled = True And BtnSave.Visible = True Then '可存盘状态  单据未保存提示窗体是否关闭
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") = True Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        ' Exit Sub is needed so nothing after the cancel runs.
                        e.Cancel = True : Exit Sub '不关闭 继续执行程序 必须加此句
                    Else
                    End If
                Else
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next tab-stop control. F3, F4 and F5 act only when their button is
    ''' visible and enabled, so locked modes ignore them.
    ''' </summary>
    Private Sub frmyw_wjgys_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, cmbDj_State.KeyDown, CmbJsr.KeyDown, DTPrq.KeyDown, DTPyxrq.KeyDown, TxtDjbh.KeyDown, cmbdjbz.KeyDown, txtscrwdh.KeyDown
        Select Case e.KeyCode

            Case Keys.Enter
                Me.SelectNextControl(sender, True, True, True, True)

            Case Keys.F3 '自动获取表头
                If BtnDj_Up.Visible = True And BtnDj_Up.Enabled = True Then
                    BtnDj_Up_Click(Me, Nothing)
                End If
            Case Keys.F4 '获取表头
                If BtnDj_Down.Visible = True And BtnDj_Down.Enabled = True Then
                    BtnDj_down_Click(Me, Nothing)
                End If
            Case Keys.F5
                If btnfind_dj.Visible = True And btnfind_dj.Enabled = True Then
                    btnfind_dj_Click(Me, Nothing)
                End If

        End Select
    End Sub
    Private Sub me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Supplier-category values are read before Clear_val fills the supplier control.
        SysVal_read("供应商类别")
        Clear_val() '选择
        Load_UCleftTree(UClefttree, panmenu) '载入 leftree
    End Sub

    ''' <summary>
    ''' Resets the form to a blank new document. Sou_djbh is cleared before the status flags are
    ''' set, so the review label comes out empty.
    ''' </summary>
    Private Sub Clear_val()

        Uc_Gys1.Fill_Val()
        Uc_Gys1.cmbgys.Text = ""

        Dgv_init()
        Sou_djbh = ""
        TxtDjbh.Text = GetORSet_New_Djbh("外加工验收单", False, True)
        DTPrq.Value = Now
        DTPyxrq.Value = Now
        Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        CmbJsr.Fill_Val(SysVal_Yginfo, False)


        CmbJsr.Text = ""
        txtscrwdh.Text = ""
        Lbgh.Text = OC_Curr_Gh
        ' Totals are recomputed only after Dgv_init has rebuilt the grid.
        Re_Cmp_HjVal()

        Fill_DjState(cmbDj_State)
        Me.Dj_Sh_Flag = False
        Me.Dj_ZF_Flag = False
        Fill_ALL_ywlx(cmbsendywlx, False)
        ' Defaults the send type to a stored value after the list is filled.
        cmbsendywlx.Text = LOA_Str_sendmessage_wjgys

        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""
        Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""

        ' Clears the picture list, then refreshes its caption label.
        UC_ywdj_pic_list1.cls()
        lbdispic_text()
    End Sub

End Class
