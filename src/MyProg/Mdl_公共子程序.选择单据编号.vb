' Provides two shared helpers for the document screens. Select_Djbh maps a business type name to
' that type's search form and opens it as a modal dialog. It returns the first document number the
' user picked, or an empty string on cancel, empty selection, unknown type or error.
' Check_LB_Exist asks the [类别] table, through the shared connection CNmain, whether a category
' name exists under a given item type. It builds its query text in the shared SqlStr builder,
' replacing whatever that builder held before. Neither helper keeps state of its own between
' calls.
Imports System.Drawing.Printing 'PrintDocument
Imports System.Drawing 'Font,FontFamily,FontStyle,GraphicsUnit
Imports System.IO 'StreamReader,StreamWriter,StreamReader,Path
Imports System.Data.OleDb
Imports System.Text
Imports System.Security.Cryptography
Imports System.Environment 'Newline
Imports NPOI.HSSF
Imports NPOI.HSSF.UserModel
Imports NPOI.POIFS
Imports NPOI.Util
Imports NPOI
Imports NPOI.SS
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports NPOI.SS.Util
Imports System.Math
Imports System.Text.RegularExpressions 'Regex,MatchCollection,Match
Namespace MyProg
Partial Module Mdl_公共子程序

    ''' <summary>
    ''' Returns at most one document number: element 0 of the form's Select_djbh array. Each Case
    ''' builds its form in a Using block, so the form is disposed on every exit path, including a
    ''' Return from inside the block or a thrown exception.
    ''' </summary>
    Function Select_Djbh(ByVal Ywlx As String) As String '返回选择的单据编号

        Try
            ' Ywlx must equal one of the Case labels below. Any other value, including an empty
            ' string, falls to Case Else and the function returns "" without opening any form.
            Select Case Ywlx
                Case "生产任务单"
                    ' The Using block guarantees disposal even though both Return statements
                    ' inside it leave the method before End Using is reached.
                    Using frm As New frmyw_scrwd_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    ' The work state string 单选 is set before ShowDialog, so the form is already
                    ' configured in that state when it first appears.
                    frm.Set_Window_Work_State("单选")
                    ' ShowDialog blocks until the form closes. Only an OK result is read. Cancel,
                    ' or closing the window any other way, skips straight to the empty-string
                    ' return.
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' GetUpperBound(0) is -1 for an empty array, so this test means "at least
                        ' one number was selected". For example, with {"A001","A002"} the upper
                        ' bound is 1, and "A001" is returned while the rest are ignored. If
                        ' Select_djbh is Nothing, the call throws, and the outer Catch shows a
                        ' message and returns "".
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    ' Reached when the dialog was not confirmed with OK, or was confirmed with
                    ' nothing selected.
                    Return ""
                    End Using
                Case "生产流程表"
                    Using frm As New frmyw_sclcb_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "采购询价"
                    ' Every single-form Case from here on repeats the same steps: create the form,
                    ' set 单选, show it modally, and return the first selected number on OK. Only
                    ' the form class differs.
                    Using frm As New frmyw_cgxj_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "采购合同"
                    Using frm As New frmyw_cght_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "采购订单"
                    Using frm As New frmyw_cgdd_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "采购到货单"
                    Using frm As New frmyw_cgdhd_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "采购验收"
                    Using frm As New frmyw_cgys_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "采购入库单"
                    Using frm As New frmyw_cgrkd_Find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "销售报价"
                    Using frm As New frmyw_xsbj_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "销售合同"
                    Using frm As New frmyw_xsht_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "销售订单"
                    Using frm As New frmyw_xsdd_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "销售出库单"
                    Using frm As New frmyw_xsckd_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "领料出库单"
                    Using frm As New frmyw_llckd_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "形态转换单"
                    Using frm As New frmyw_xtzhd_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "生产入库单"
                    Using frm As New frmyw_scrkd_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "委托外加工单"
                    Using frm As New frmyw_wtwjgd_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "外加工出库单"
                    Using frm As New frmyw_wjgckd_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "外加工入库单"
                    Using frm As New frmyw_wjgrkd_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                ' All four loan-related types share one search form. They differ only in which
                ' document-type checkbox is left ticked before the dialog opens.
                Case "借入", "借入还回", "借出", "借出还回"
                    Using frm As New frmyw_jq_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    ' All four type checkboxes are first unticked and disabled, so the user cannot
                    ' widen or change the filter inside the dialog. The Select below then ticks
                    ' exactly one of them.
                    frm.chkdjtype_jc.Checked = False : frm.chkdjtype_jc.Enabled = False
                    frm.chkdjtype_jchh.Checked = False : frm.chkdjtype_jchh.Enabled = False
                    frm.chkdjtype_jr.Checked = False : frm.chkdjtype_jr.Enabled = False
                    frm.chkdjtype_jrhh.Checked = False : frm.chkdjtype_jrhh.Enabled = False
                    ' This inner Select lists the same four values as the outer Case, so exactly
                    ' one box ends up checked. For example, Ywlx = "借出还回" leaves only
                    ' chkdjtype_jchh ticked, and the search is limited to that type.
                    Select Case Ywlx
                        Case "借入"
                            frm.chkdjtype_jr.Checked = True
                        Case "借入还回"
                            frm.chkdjtype_jrhh.Checked = True
                        Case "借出"
                            frm.chkdjtype_jc.Checked = True
                        Case "借出还回"
                            frm.chkdjtype_jchh.Checked = True
                    End Select
                    ' The OK check and first-element return work exactly as in the single-form
                    ' cases, applied after the loan-type filter is fixed.
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "生产验收单"
                    Using frm As New frmyw_scrkys_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "转仓单"
                    Using frm As New frmyw_zcd_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using

                Case "调价单"
                    Using frm As New frmyw_chtjd_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "外加工验收单"
                    Using frm As New frmyw_wjgys_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "外加工到货单"
                    Using frm As New frmyw_wjgdhd_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using
                Case "生产到货单"
                    Using frm As New frmyw_scrkdhd_find
                    If frm Is Nothing Then Return ""
                    If frm Is Nothing OrElse frm.IsDisposed Then Return ""
                    frm.Set_Window_Work_State("单选")
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If frm.Select_djbh.GetUpperBound(0) >= 0 Then Return frm.Select_djbh(0)
                    End If
                    frm.Dispose()
                    Return ""
                    End Using

                ' An unrecognised type does nothing here. Control drops to the Return "" after End
                ' Select.
                Case Else
            End Select
            ' Only reached for unmatched Ywlx values, because every named Case returns from inside
            ' its own Using block.
            Return ""
        Catch ex As Exception
            ' Any exception thrown while creating, configuring or showing a form is reported to
            ' the user here and turned into an empty result. Callers therefore see the same "" for
            ' a failure as for a cancel.
            MessageBox.Show("选择单据编号失败！" & Newline & ex.Message)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when at least one [类别] row has 类别 equal to mc and 项目 equal to LbType. Both
    ''' values are compared as whole strings inside the SQL literal.
    ''' </summary>
    Function Check_LB_Exist(ByVal mc As String, ByVal LbType As String) As Boolean '检查类别是否存在

        ' DReader starts as Nothing so the Finally block can test it safely even when RunSql
        ' throws before a reader is assigned.
        Dim DReader As OleDbDataReader = Nothing
        Try

            ' A fresh builder is created on every call, so text left in SqlStr by an earlier query
            ' is never appended to this one.
            SqlStr = New StringBuilder
            ' Each single quote in a value is doubled so it stays inside the SQL string literal.
            ' For example, mc = "A'B" becomes [类别]='A''B'.
            SqlStr.Append("select 类别 from [类别] where [类别]='" & Replace(mc, "'", "''") & "' and 项目='" & Replace(LbType, "'", "''") & "'")
            ' The HasRows check that follows relies on this call leaving an open reader in
            ' DReader.
            CNmain.RunSql(SqlStr.ToString, DReader)

            ' Only row existence is tested; no column value is read. If DReader is still Nothing
            ' at this point, the exception is caught below and the result is False.
            If Not DReader.HasRows Then Return False
            Return True

        Catch ex As Exception
            ' A failed query is shown as a critical message box and reported as False. A caller
            ' cannot tell a database error from a category that does not exist.
            MsgBox("检测类别是否存在:操作失败！" & Newline & Newline & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            ' Finally runs even after the Return statements inside Try, so the reader is closed
            ' before the function's result reaches the caller.
            If Not IsNothing(DReader) Then DReader.Close()
        End Try

    End Function

End Module
End Namespace
