Imports lanrinia.MyYgxx

''' <summary>
''' 批量打印单据: lists the documents of one type in a date range; each selected one is opened
''' read-only by Ywdj_Look_DJ and printed by its own window's Prn_Dj on the chosen printer.
''' </summary>
Public Class Frmprndj_mult
    ''' <summary>
    ''' DjType is the document type given to the constructor. It is used for the title, as the 业务类型
    ''' filter of the query and when each document is opened for printing.
    ''' </summary>
    Private DjType As String

    Public Sub New(ByVal _DjType As String)
        InitializeComponent()
        DjType = _DjType
        Me.Text = "批量打印" & DjType
        LBmain.Text = Me.Text
        DTPstart.Value = Get_CurMonth_First_Date()
        DTPend.Value = Today
        frmprndj.Fill_Printer(CmbPrinter)
        ' Only the print button depends on the "打印、导出" permission, so a user without it can still
        ' search and view the list.
        BtnPrn.Enabled = OC_Check_Ygqx("打印、导出", False, "")
    End Sub

    Private Sub Frmprndj_mult_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Find_Dj()
    End Sub

    Private Sub Find_Dj()
        Try
            ' The upper bound is the day after DTPend, exclusive. With 1 Mar to 15 Mar the query
            ' asks for 日期 >= 1 Mar 00:00 and < 16 Mar 00:00, so every time on the end day counts.
            ' If the query fails, a message is shown and the grid keeps its old rows.
            DGV.DataSource = Mdl_相关函数_员工.Yg_Query("select 单据编号,日期,已审核,作废 from 业务单据 where 业务类型=? and 日期>=? and 日期<? order by 单据编号",
                                                     DjType, DTPstart.Value.Date, DTPend.Value.Date.AddDays(1))
        Catch ex As Exception
            MessageBox.Show("查询失败！" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Find_Dj()
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        If DGV.SelectedRows.Count = 0 Then
            MessageBox.Show("请先在表格中选择要打印的单据！")
            Exit Sub
        End If
        Dim n As Integer = 0
        For Each r As DataGridViewRow In DGV.SelectedRows
            ' A Nothing result means the document could not be opened. That row is skipped
            ' silently and is not counted.
            Dim frm As Object = Ywdj_Look_DJ(r.Cells("单据编号").Value.ToString, DjType, True, "查看")
            If frm Is Nothing Then Continue For
            Try
                ' n counts documents, not copies: 3 documents at 2 copies each reports 3.
                For k = 1 To CInt(NUDcopierNum.Value)
                    ' frm is an Object, so Prn_Dj is late-bound. A window without that method
                    ' throws here, and the Catch reports it before moving to the next row.
                    frm.Prn_Dj(CmbPrinter.Text)
                Next
                n += 1
            Catch ex As Exception
                MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
            Finally
                ' The opened window is closed whether printing succeeded or failed.
                frm.Close()
            End Try
        Next
        MessageBox.Show("共打印了 " & n & " 张单据！")
    End Sub
End Class
