' Builds the form, optionally checking a permission before showing it, and holds helper objects,
' grid-column settings and two status flags whose setters also refresh on-screen labels.
Imports System.Data.SqlClient
Partial Public Class frmyw_xsht
    Inherits System.Windows.Forms.Form

    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)

        '此调用是设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化。
        '检查权限
        If Check_Qx_Flag = True Then
            ' If the check fails, the form closes and the constructor returns at once, so the
            ' label routine below is never reached.
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售合同_查看单据", True, "") = False Then
                Me.Close()
                Exit Sub
            End If
            MyProg.Mdl_公共子程序.Proc_Disa_Look_DjJe_Label(New System.Windows.Forms.Label() {lbhjje})
        End If
    End Sub
#Region "变量"
    Dim UClefttree As New UC_LeftTree
    Dim kh As New Class_Kh
    ''' <summary>
    ''' These are parallel arrays with 101 slots each (indexes 0 to 100), one entry per grid column.
    ''' </summary>
    Dim DGVCOL_name(100) As String, DGVCOL_Type(100) As Type, DGVCOL_DispFlag(100) As Boolean, DGVCOL_Sort(100) As String 'DataDataGridview的列顺序
    Dim Class_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String = ""
    Dim Sp As New Class_SP
    Dim Work_State_str As String = ""
    Dim Sou_djbh As String = ""

    Public Property Dj_Sh_Flag As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            ' The review label stays blank while Sou_djbh is empty, whatever the flag holds.
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                LbSh_State.Text = IIf(_Sh_Flag = True, "已审核", "待审核")
            End If
        End Set
    End Property
    Public Property Dj_ZF_Flag As Boolean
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

End Class
