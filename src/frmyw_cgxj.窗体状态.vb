' Sets up the purchase-inquiry form's permissions and display state. The constructor may check the
' view permission, Set_Window_Work_State stores the requested mode and applies the matching
' permission checks, and Lock_All turns the form read-only. The Dj_Sh_Flag and Dj_ZF_Flag
' properties keep their flags and the audit and void labels in step, and the audit label depends
' on Sou_djbh.
Partial Public Class frmyw_cgxj
    Inherits System.Windows.Forms.Form

    Private UClefttree As New UC_LeftTree
    Private Gys As New Class_GYS

    Private DGVCOL_name(100) As String
    Private DGVCOL_Type(100) As System.Type
    Private DGVCOL_DispFlag(100) As Boolean
    Private DGVCOL_Sort(100) As String

    Dim Class_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String = ""

    Dim Sp As New Class_SP
    Dim Work_State_str As String = ""

    Dim Sou_djbh As String = ""   '从保存为草稿和保存为待审核时，记录原单据编号，如果提示用户保存后改变了单据编号，确认框
    Dim Sou_Dj_Sh_Flag As Boolean = False
    Dim Sou_Dj_ZF_Flag As Boolean = False

    ''' <summary>
    ''' When Check_Qx_Flag is False, both the view-permission check and the amount-label call are
    ''' skipped.
    ''' </summary>
    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        InitializeComponent()

        If Check_Qx_Flag = True Then
            If MyYgxx.OC_Check_Ygqx("采购询价_查看单据", True, "") = False Then
                Me.Close()
                Exit Sub
            End If
            MyProg.Proc_Disa_Look_DjJe_Label(New System.Windows.Forms.Label() {lbhjje})
        End If

    End Sub


    Public Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal Value As Boolean)
            _Sh_Flag = Value
            ' While Sou_djbh is empty, the audit label stays blank even if the flag is set, so a
            ' bill with no recorded number shows no audit state.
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

    ''' <summary>
    ''' Returns False only in the "新增" case, after closing the form, when the user holds neither
    ''' save permission. Every other state returns True, and an unlisted state changes nothing
    ''' beyond the date check.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        ' This runs before the Select, so the bill-date picker is disabled in every mode for users
        ' without this permission.
        If MyYgxx.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") = False Then
            Me.DTPrq.Enabled = False
        End If

        Select Case _Work_State_str

            Case "查看"
                Me.Lock_All()
            Case "新增" '添加单据
                If MyYgxx.OC_Check_Ygqx("采购询价_存为待审核单", False, "") = False And MyYgxx.OC_Check_Ygqx("采购询价_存为正式单", False, "") = False Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"  '更改单据

                ' A user without edit permission can still open a pending bill, but only
                ' read-only.
                If MyYgxx.OC_Check_Ygqx("采购询价_待审核单_更改", False, "") = False Then '检查当前员工有没有更改待审核单权限
                    Lock_All()
                End If
        End Select
        Return True
    End Function

    '锁定所有相关控件
    Private Sub Lock_All()
        Uc_Gys1.LockAll()
        DGV.ReadOnly = True

        Me.DTPrq.Enabled = False
        Me.DTPyxrq.Enabled = False
        Me.CmbJsr.Enabled = False

        Me.cmbdjbz.Enabled = False
        Me.cmbcg_type.Enabled = False
        Me.TxtDjbh.Enabled = False

        Me.BtnSave.Visible = False
        Me.BtnEdit.Visible = False

        TxtOther_ydsx.Enabled = False
        Me.BtnRead_htfb.Visible = False

        Me.cmbfkfs.Enabled = False

        Me.cmbfzr.Enabled = False
        Me.cmbjhfs.Enabled = False
        BtnSelect_yggh.Visible = False
        cmbDj_State.Enabled = False

        Me.cmbsendywlx.Enabled = False
        Me.cmbsendbz.Enabled = False


        ' The picture list follows the formal-save permission rather than the lock. With that
        ' permission, Work_db_flag is set even though the rest of the form is locked.
        If MyYgxx.OC_Check_Ygqx("采购询价_存为正式单", False, "") = False Then '检查当前员工有没有存为正式单的权限
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub

End Class
