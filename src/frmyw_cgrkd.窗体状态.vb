' Handles a document form's setup and editing state. The constructor can refuse to open the form
' on a permission check, and the three flag properties store a value and show it on status labels.
' Set_Window_Work_State sets how editable the form is for a mode string, calling Lock_All to make
' it read-only. Lock_All hides BtnSave, so the closing handler asks for confirmation only on an
' editable form whose grid has entries.
Imports System.Data.SqlClient
Imports Newtonsoft.Json.Linq
Imports NPOI.SS.UserModel

Partial Public Class frmyw_cgrkd
    Inherits System.Windows.Forms.Form

    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)

        ' 此调用是设计器所必需的。
        InitializeComponent()
        '-------------------------------------------------------------------
        '在此结构内加入检查操作员是否有权限打开该窗体的判断代码
        If (Check_Qx_Flag) Then
            ' Passing False for Check_Qx_Flag skips this check. When the view permission is
            ' missing, the form is closed directly from the constructor.
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购入库单_查看单据", True) = False Then
                Me.Close()
            Else
            End If
        Else
            '既然不管权限都可以打开该窗体，那就不用检查权限喽：）
        End If
        '-------------------------------------------------------------------

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    Dim UClefttree As New UC_LeftTree

    Dim Gys As New Class_Gys

    ''' <summary>
    ''' Each array is declared with upper bound 100, so it holds 101 entries, indices 0 to 100.
    ''' </summary>
    Dim DGVCOL_name(100) As String
    Dim DGVCOL_Type(100) As System.Type
    Dim DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String
    Dim Class_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String = ""
    Dim Sp As New Class_SP
    Dim Work_State_str As String = ""

    Dim Sou_djbh As String = ""

    Dim Sou_Dj_Sh_Flag As Boolean = False
    Dim Sou_Dj_ZF_Flag As Boolean = False
    Dim Sou_Dj_TH_Flag As Boolean = False
    Friend wxxcx_in_djbh As String = ""


    Public Property Dj_TH_Flag() As Boolean
        Get
            Return _TH_Flag
        End Get
        Set(ByVal value As Boolean)
            _TH_Flag = value
            If _TH_Flag = False Then
                LBmain.Text = "采购入库单"
                LbTh_State.Text = ""
            Else
                LBmain.Text = "采购入库单_退货"
                LbTh_State.Text = "退货"
            End If
        End Set
    End Property

    Public Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            ' The label stays blank while Sou_djbh is empty, so Sou_djbh must be set before this
            ' property for the review status to show.
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                LbSh_State.Text = IIf(_Sh_Flag, "已审核", "待审核")
            End If
        End Set
    End Property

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

    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        ' This runs before the mode switch, so the date picker is locked in every mode when the
        ' operator lacks this permission.
        If (Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("录入单据时制单日期允许更改")) Then
            DTPrq.Enabled = False
        End If
        ' A mode string that matches no case leaves the controls as they are and still returns
        ' True.
        Select Case _Work_State_str
            Case "查看"
                '只作查看，权限不够的，都设置窗体控件锁定!!!
                '禁用窗体代码
                Lock_All()
            Case "新增"
                ' Either save permission is enough to add a document. Only when both are missing
                ' is the form closed and False returned.
                If (Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购入库单_存为待审核单")) And _
                   (Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购入库单_存为正式单")) Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    ' 关闭窗体
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                If (Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购入库单_待审核单_更改")) Then
                    '禁用窗体代码
                    Lock_All()
                End If
        End Select
        Return True
    End Function

    Private Sub Lock_All()
        txtscrwdh.Enabled = False
        BtnSelect_djbh.Visible = False
        Uc_Gys1.LockAll()
        DGV.ReadOnly = True
        DTPrq.Enabled = False
        Me.cmbck.Enabled = False
        CmbJsr.Enabled = False
        cmbdjbz.Enabled = False
        cmbcg_type.Enabled = False
        TxtDjbh.Enabled = False
        BtnSave.Visible = False
        BtnEdit.Visible = False
        cmbDj_State.Enabled = False
        BtnSelect_yggh.Visible = False
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False
        ' After locking, the picture list stays usable for operators who may save formal
        ' documents. Otherwise the list is disabled and its label hidden.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购入库单_存为正式单") Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub

    Private Sub frmkcdb_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Mdl_全局变量.Close_Window_Prompt_Flag Then
            If BtnSave.Enabled And BtnSave.Visible Then
                ' The prompt appears only when something has been entered under 产品编号. Answering No
                ' cancels the close.
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") Then
                    If (MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo)) = MsgBoxResult.No Then
                        e.Cancel = True
                    End If
                End If
            End If
        Else
        End If
    End Sub

End Class
