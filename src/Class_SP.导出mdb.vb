Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyRunTimes

Partial Public Class Class_SP

    ''' <summary>
    ''' Copies the named products into a new mdb made from the empty data file, the file that
    ''' 从文件导入商品("mdb") reads back. Returns the number exported, or -1 when cancelled.
    ''' </summary>
    Public Function 导出商品到MDB(ByVal spbh() As String, ByVal Prompt_flag As Boolean) As Integer
        ' Answering No returns -1 before any file is created.
        If MessageBox.Show("您现在确认要把这些产品导出生成mdb文件吗？" & vbCrLf &
                           "导出的mdb文件，可以在【产品资料】-【工具】-【从mdb文件导入产品】导入回来",
                           "提示", MessageBoxButtons.YesNo) = DialogResult.No Then Return -1
        ' The name is stamped to the second, so two exports within the same second get the same
        ' path, and the later copy overwrites the earlier file.
        Dim OutFilename As String = Get_Output_Path() & "\导出产品信息_" & Now.ToString("yyyyMMddHHmmss") & ".mdb"
        Dim CncopyDB As New MyDB
        Dim RN As Integer = 0
        Try
            If System.IO.File.Exists(Application.StartupPath & "\" & Main_Mdb_EMP_Filename) = False Then
                MessageBox.Show("在软件路径 " & Application.StartupPath & " 里缺少 " & Main_Mdb_EMP_Filename & " 文件！")
                Return -1
            End If
            ' The export starts as a copy of the empty data file, so it has the same tables as
            ' that file.
            System.IO.File.Copy(Application.StartupPath & "\" & Main_Mdb_EMP_Filename, OutFilename, True)
            CncopyDB.OpenDb("access", OutFilename, "admin", Mdb_Pass, "")
            For Each bh As String In spbh
                If bh = "" Then Continue For
                ' OrElse skips SP_Add_To_Out whenever SP_Read returns False.
                If SP_Read(bh, False) = False OrElse SP_Add_To_Out(CncopyDB) = False Then
                    ' Answering No returns -1 even after some products were written, and the
                    ' partly filled file stays on disk.
                    If MessageBox.Show("产品:" & bh & " 导出失败，您要继续导出吗？", "提示", MessageBoxButtons.YesNo) = DialogResult.No Then Return -1
                    Continue For
                End If
                RN += 1
            Next
            If Prompt_flag Then
                MessageBox.Show(IIf(RN > 0, "导出成功，共导出了 " & RN.ToString & " 个产品!" & vbCrLf & "导出文件:" & OutFilename, "导出失败,没有产品被导出！"))
            End If
            Return RN
        Catch ex As Exception
            MessageBox.Show("导出产品信息有误！" & vbCrLf & ex.Message)
            ' An exception returns 0, the same value as a run that exported nothing.
            Return 0
        Finally
            ' This runs on every exit, including the early Returns.
            CncopyDB.Close()
        End Try
    End Function
End Class
