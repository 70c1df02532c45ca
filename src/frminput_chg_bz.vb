''' <summary>Changes the remark (单据备注) of one or more documents of one type.</summary>
Public Class frminput_chg_bz
    ''' <summary>
    ''' Holds each document number passed to the constructor. The OK handler writes the same remark
    ''' to every one of them.
    ''' </summary>
    Dim Djbh() As String
    Dim Ywlx As String
    ''' <summary>
    ''' Set by the constructor when a document is missing or a right is lacking. The Load handler
    ''' then sets DialogResult, which ends a dialog opened with ShowDialog.
    ''' </summary>
    Dim Check_Failed As Boolean = False

    Public Sub New(ByVal _Djbh() As String, ByVal _Ywlx As String)
        InitializeComponent()
        Djbh = _Djbh
        Ywlx = _Ywlx
        ' As in frminput_WL: each document must exist, and the user needs the change right of its
        ' state; the window closes when it opens after a failure.
        For i As Integer = 0 To Djbh.GetUpperBound(0)
            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Check_Djbh_Exist(Djbh(i), Ywlx) = False Then
                MessageBox.Show("单据:" & Djbh(i) & " 不存在！")
                Check_Failed = True
                Exit Sub
            End If
            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh(i), Ywlx, "已审核") = False Then
                If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_待审核单_更改", True, "") = False Then
                    Check_Failed = True
                    Exit Sub
                End If
            ElseIf MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_正式单_修改备注", True, "") = False Then
                Check_Failed = True
                Exit Sub
            End If
        Next
        Fill_Ywdjbz(cmbdjbz)
        lbdjbh.Text = Ywlx & ": " & String.Join(",", Djbh)
        ' The current remark is prefilled only when there is exactly one document. With several,
        ' the box keeps what Fill_Ywdjbz leaves in it.
        If Djbh.Length = 1 Then
            ' Types 其它收入 and 费用支出 read from table 收入费用, and every other type reads from 业务单据. For
            ' example, Ywlx "费用支出" queries 收入费用. Quotes in both values are doubled.
            Dim Tb As String = IIf(Ywlx = "其它收入" Or Ywlx = "费用支出", "收入费用", "业务单据")
            cmbdjbz.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(CNmain.GetOneData("select 单据备注 from " & Tb & " where 单据编号='" & Replace(Djbh(0), "'", "''") & "' and 业务类型='" & Replace(Ywlx, "'", "''") & "'"))
        End If
    End Sub

    Private Sub frminput_chg_bz_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Check_Failed Then Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        ' Documents are written in order, and the first failure stops the loop. Earlier documents
        ' stay changed and the window stays open. An empty remark is written as well.
        For Each Bh As String In Djbh
            If Ywdj_Set_DjBz(Bh, Ywlx, cmbdjbz.Text) = False Then Exit Sub
        Next
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
