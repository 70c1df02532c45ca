Imports System.Data.OleDb

''' <summary>
''' 推送消息: a note pushed from one business to another, kept in [推送消息] under its own number.
''' Frmmain's panels count the unreceived ones of each business; frmyw_SendMessage_find lists them.
''' </summary>
Public Class frmyw_SendMessage
    ''' <summary>
    ''' The number of the message shown: set when a message is loaded or after a successful push.
    ''' </summary>
    Private Sou_djbh As String = ""

    Public Sub New(ByVal default_souywlx As String)
        InitializeComponent()
        ' Both lists hold every business type; the source defaults to the type the caller passes.
        Fill_ALL_ywlx(cmbsouywlx, False)
        Fill_ALL_ywlx(cmbsendywlx, False)
        cmbsouywlx.Text = default_souywlx
        dtprq.Value = Now
    End Sub

    ''' <summary>
    ''' Shows a saved message; a message already received can't be pushed again.
    ''' </summary>
    Public Function Load_Dj(ByVal Djbh As String) As Boolean
        Dim rd As OleDbDataReader = Nothing
        Try
            ' Single quotes in the number are doubled, so it is embedded as one SQL string
            ' literal.
            CNmain.RunSql("select * from [推送消息] where 单据编号='" & Replace(Djbh, "'", "''") & "'", rd)
            ' With no match, the form is left unchanged and False tells the caller not to show it.
            If Not rd.Read Then
                MessageBox.Show("没有找到推送消息：" & Djbh)
                Return False
            End If
            Sou_djbh = Djbh
            txtdjbh.Text = Djbh
            dtprq.Value = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DateVal(rd("日期"))
            cmbsouywlx.Text = rd("推送部门").ToString
            cmbsendywlx.Text = rd("推送给业务").ToString
            txtbz.Text = rd("推送备注").ToString
            lbjs.Text = "制单人：" & rd("制单人").ToString
            ' The receiver and date are appended only when a receiver is stored.
            If rd("推送接收人").ToString <> "" Then lbjs.Text &= "    已由 " & rd("推送接收人").ToString & " 于 " & rd("推送接收日期").ToString & " 接收"
            ' Saving is disabled for every loaded message, so a shown message is read-only whether
            ' or not it was received.
            BtnSave.Enabled = False
            Return True
        Catch ex As Exception
            MessageBox.Show("读取推送消息失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(rd) Then rd.Close()
        End Try
    End Function

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        ' The target business is required, but the source business is not checked.
        If cmbsendywlx.Text = "" Then
            MessageBox.Show("请选择推送给哪个业务！")
            Exit Sub
        End If
        Dim ZB As New _DJStruct_SendMessage
        Ywdj_SendMessage_init(ZB)
        ZB.Rq = dtprq.Value
        ZB.souywlx = cmbsouywlx.Text
        ZB.sendywlx = cmbsendywlx.Text
        ZB.Zdr = OC_Curr_Gh
        ZB.Bz = txtbz.Text
        ' The number is fetched inside the same transaction as the insert. An empty number or a
        ' failed add rolls the transaction back, and the form stays editable.
        CNmain.BeginTransaction()
        Try
            ZB.Djbh = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("推送消息", True)
            If ZB.Djbh = "" OrElse Ywdj_SendMessage_Add(ZB) = False Then
                CNmain.Rollback()
                Exit Sub
            End If
            CNmain.Commit()
        Catch ex As Exception
            CNmain.Rollback()
            MessageBox.Show("推送消息失败！" & vbCrLf & ex.Message)
            Exit Sub
        End Try
        ' Only after the commit does the form show the new number and disable saving, so one
        ' message cannot be pushed twice from this form.
        Sou_djbh = ZB.Djbh
        txtdjbh.Text = ZB.Djbh
        BtnSave.Enabled = False
        MessageBox.Show("已推送。")
    End Sub

    Private Sub btnfind_dj_Click(sender As Object, e As EventArgs) Handles btnfind_dj.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息查询()
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
End Class
