''' <summary>
''' Shows two editable fields, a combo box and a text box, for one or more documents of type Ywlx,
''' and writes them back to every document. The constructor first checks that each document exists
''' and that the user holds the permission its reviewed state requires. Load fills the combo list,
''' then pre-fills both fields from the first document. OK writes the same two values to each
''' document in turn.
''' </summary>
Public Class frminput_WL
    Dim djbh() As String
    Dim Ywlx As String
    ''' <summary>
    ''' Overwritten on each constructor pass, so afterwards it holds the last document's state.
    ''' </summary>
    Dim Already_Sh_Flag As Boolean = False
    Dim DjZT As String = ""
    Public Sub New(ByVal _djbh() As String, ByVal _Ywlx As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        djbh = _djbh
        Ywlx = _Ywlx
        For i = 0 To djbh.GetUpperBound(0)
            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Check_Djbh_Exist(djbh(i), Ywlx) = False Then
                MessageBox.Show("单据:" & djbh(i) & " 不存在！")
                Me.Close()
                Exit Sub
            End If
            Already_Sh_Flag = MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(djbh(i), Ywlx, "已审核")
            If Already_Sh_Flag = False Then
                ' The key depends on state, e.g. Ywlx "X" gives "X_待审核单_更改" when unreviewed and
                ' "X_正式单_更改物流信息" when reviewed.
                If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_待审核单_更改", True, "") = False Then
                    Me.Close()
                    Exit Sub
                End If
            Else
                If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_正式单_更改物流信息", True, "") = False Then
                    Me.Close()
                    Exit Sub
                End If
            End If

        Next
    End Sub
    

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click

        For i = 0 To djbh.GetUpperBound(0)
            ' Stops at the first failed write with no message and leaves the dialog open.
            ' Documents written before it keep the new values.
            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Set_WL(djbh(i), Ywlx, cmbwl_gs.Text, txtwl_ydhm.Text) = False Then
                Exit Sub
            End If
        Next
        MessageBox.Show("更改完成！")
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmchg_WL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Fill_WLGS(cmbwl_gs)
        If IsNothing(djbh) Then
        Else
            ' Only the first document pre-fills the fields, even when several are passed.
            If djbh.GetUpperBound(0) >= 0 AndAlso djbh(0) <> "" Then
                Dim wl_gs As String = ""
                Dim wl_ydhm As String = ""
                If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_WL(djbh(0), Ywlx, wl_gs, wl_ydhm) Then
                    cmbwl_gs.Text = wl_gs
                    txtwl_ydhm.Text = wl_ydhm
                End If
            End If

        End If
    End Sub

End Class
