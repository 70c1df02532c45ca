' Holds the form's shared state and its view-permission gate. When Check_Qx_Flag is true and the
' "采购订单_查看单据" permission check fails, the constructor closes the form; otherwise it passes the
' total-amount label to a shared helper. Two properties keep the audit and void labels in step
' with their flags.
Imports System

Partial Public Class frmyw_cgdd
    Inherits System.Windows.Forms.Form

    Dim UCLeftTree As New UC_LeftTree()
    Dim Gys As New Class_GYS()
    ''' <summary>
    ''' Parallel arrays declared with upper bound 100, so each has 101 slots (indices 0 to 100).
    ''' </summary>
    Dim DGVCOL_name(100) As String
    Dim DGVCOL_Type(100) As System.Type
    Dim DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String
    Dim Class_Dgv As New Class_SQLRD_DT_DGV()
    Dim SqlStr As String = ""
    Dim Sp As New Class_SP()
    Dim Work_State_str As String = ""
    Dim Sou_djbh As String = ""
    Dim Sou_Dj_Sh_Flag As Boolean = False
    Dim Sou_Dj_ZF_Flag As Boolean = False
    Friend wxxcx_in_djbh As String = ""

    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        InitializeComponent()
        If Check_Qx_Flag Then
            If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购订单_查看单据", True, "") Then
                Close()
                ' Exit Sub skips the label handling for a form already being closed.
                Exit Sub
            End If
            Dim Labs() As System.Windows.Forms.Label = {lbhjje}
            MyProg.Mdl_公共子程序.Proc_Disa_Look_DjJe_Label(Labs)
        End If
    End Sub

    Public Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal Value As Boolean)
            _Sh_Flag = Value
            ' With no source document number, the audit label stays blank even when the flag is
            ' True.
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
        Set(ByVal Value As Boolean)
            _ZF_Flag = Value
            If _ZF_Flag Then
                LBZF_state.Text = "已作废"
            Else
                LBZF_state.Text = ""
            End If
        End Set
    End Property
End Class
