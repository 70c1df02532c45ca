' Holds the form's shared state and its construction. The constructor can run a "采购合同_查看单据"
' permission check, closing the form when it fails, and otherwise passes lbhjje to an amount-label
' routine. The two flag properties keep their values and mirror them into the audit and void
' status labels.
Imports System.Data.SqlClient

Partial Public Class frmyw_cght
    Inherits System.Windows.Forms.Form

#Region "用到的自定义类的申明定义"
    Dim UCLeftTree As New UC_LeftTree

    Dim Gys As New Class_GYS

#End Region
#Region "模块级变量定义"


    ''' <summary>
    ''' The four column arrays share one index, with 101 slots each (0 to 100).
    ''' </summary>
    Dim DGVCOL_name(100) As String      '表格列名称
    Dim DGVCOL_Type(100) As System.Type     '每列的类型
    Dim DGVCOL_DispFlag(100) As Boolean     '每列是否显示
    Dim DGVCOL_Sort(100) As String      '每列按什么排序 ，不为空表明允许排序显示 
    Public Class_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String = ""   '保存SQL语句
    Dim Sp As New Class_SP
    Dim Sou_Dj_Sh_Flag As Boolean = False      '期初单据的审核标志
    Dim Sou_Dj_ZF_Flag As Boolean = False      '期初单据的作废标志
    Dim Work_State_str As String = ""               '备注审核状态，用于传递值
    Dim Sou_djbh As String = ""

    ''' <summary>
    ''' Passing False skips both the permission check and the lbhjje call.
    ''' </summary>
    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)

        ' 此调用是设计器所必需的。
        InitializeComponent()
        If Check_Qx_Flag Then
            If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购合同_查看单据", True, "") Then
                Me.Close()
                ' Leaving here after Close means lbhjje is never passed to the label routine.
                Exit Sub
            End If
            MyProg.Mdl_公共子程序.Proc_Disa_Look_DjJe_Label(New Label() {Me.lbhjje})
        End If
        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub
    Public Property Dj_Sh_Flag As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(value As Boolean)
            _Sh_Flag = value
            ' Sou_djbh must be set before this property, or the audit label stays blank whatever
            ' the flag.
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
                Exit Property
            End If
            LbSh_State.Text = IIf(_Sh_Flag, "已审核", "待审核")
        End Set

    End Property
    Public Property Dj_ZF_Flag As Boolean
        Get

            Return _ZF_Flag
        End Get
        Set(value As Boolean)
            _ZF_Flag = value
            ' Unlike the audit label, this label does not depend on Sou_djbh.
            If _ZF_Flag Then

                LBZF_state.Text = "已作废"

            Else
                LBZF_state.Text = ""
            End If
        End Set

    End Property

#End Region
End Class
