' Holds the form's shared state and its constructor: per-column arrays, helper objects, the source
' document number, and two status properties whose setters refresh status labels. The constructor
' can run a permission check, closing the form when the check returns False.
Imports lanrinia.MyPub_Ctl
Imports lanrinia.MyPub
Imports lanrinia.MyGllb
Imports System.Drawing.Bitmap
Partial Public Class frmyw_xsbj
    Inherits System.Windows.Forms.Form

    Dim UClefttree As New UC_LeftTree

    Dim kh As New Class_Kh
    ''' <summary>
    ''' Each array has upper bound 100, so it holds 101 slots, indexed 0 to 100.
    ''' </summary>
    Dim DGVCOL_name(100) As String
    Dim DGVCOL_Type(100) As System.Type
    Dim DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String
    Dim Class_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String = ""
    Dim Sp As New Class_SP
    Dim Work_State_str As String = ""


    Public Property Dj_Sh_Flag As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            ' An empty Sou_djbh blanks the review label whatever the flag is, so Sou_djbh must be
            ' set first for the label to show the flag.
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

    Private Sou_djbh As String = ""
    Private Sou_Dj_Sh_Flag As Boolean = False
    Private Sou_Dj_ZF_Flag As Boolean = False

    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Check_Qx_Flag = True Then
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售报价_查看单据", True, "") = False Then
                Me.Close()
                ' Exit Sub skips the amount-label setup once Close has been called.
                Exit Sub
            End If
            Dim dlist(0) As Label
            dlist(0) = lbhjje
            MyProg.Mdl_公共子程序.Proc_Disa_Look_DjJe_Label(dlist)
        End If

    End Sub

End Class
