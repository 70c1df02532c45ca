Imports lanrinia
Imports lanrinia.MyRunTimes
Imports lanrinia.MyVal
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单

Namespace lanrinia.Tests

    ''' <summary>
    ''' Printing on fresh copies of the program's empty files: a purchase receipt printed from its
    ''' window and several from the batch print window (the FastReport stand-in writes each print
    ''' as a listing under 打印输出), a report grid exported to Excel, and a layout chosen in 打印设置.
    ''' The timer answers the dialogs as a user would: 正式单 when saving, 打印 in the print dialog,
    ''' the file name in a save dialog; message boxes are closed.
    ''' </summary>
    Public Class PrintTests
        Implements IDisposable

        ''' <summary>
        ''' A folder under the temp path, unique per instance through a GUID. It holds both database
        ''' copies and the exported workbook.
        ''' </summary>
        Private ReadOnly Dir As String
        Private ReadOnly Closer As New Timer With {.Interval = 200}
        ''' <summary>
        ''' Prints land as listing files in 打印输出 next to the program. The folder is not cleared, so
        ''' tests find new listings by comparing file lists before and after.
        ''' </summary>
        Private ReadOnly Out_Dir As String

        ''' <summary>
        ''' The system database is opened and read_gsxx run before the data file is opened. The
        ''' opening period is ended through the stored parameter, and the operator gets every right.
        ''' </summary>
        Public Sub New()

            TestUi.Guard()
            Dim Exe_Dir As String = IO.Path.GetDirectoryName(GetType(frmprndj).Assembly.Location)
            Out_Dir = IO.Path.Combine(Exe_Dir, "打印输出")
            Dir = IO.Path.Combine(IO.Path.GetTempPath(), "lanrinia_print_" & Guid.NewGuid.ToString("N"))
            IO.Directory.CreateDirectory(Dir)
            ' The empty data file kcdb_emp.mdb is copied in as kcdb.mdb, the name the test opens.
            IO.File.Copy(IO.Path.Combine(Exe_Dir, "kcdb_emp.mdb"), IO.Path.Combine(Dir, "kcdb.mdb"))
            IO.File.Copy(IO.Path.Combine(Exe_Dir, "kcsys.mdb"), IO.Path.Combine(Dir, "kcsys.mdb"))
            Sys_Mdb_PathFilename = IO.Path.Combine(Dir, "kcsys.mdb")
            Assert.True(DbSys_open())
            Mdl_读系统表.read_gsxx()
            LOC_Str_DbType = "access"
            CNmain.OpenDb("access", IO.Path.Combine(Dir, "kcdb.mdb"), "", Mdb_Pass, "")
            SysVal_Ck_Info = New String() {"主仓库"}
            OC_Curr_Gh_Ckqx_ALL_Flag = True
            OC_Curr_Gh_Qx = MyYgxx.Mdl_相关函数_员工.Get_ALL_Qx_List()
            AddHandler Closer.Tick, AddressOf Answer_Dialog
            Closer.Start()
            For Each Bh As String In New String() {"P1", "P2"}
                Dim SP As New Class_SP
                SP.SP_Init(SP.Spxx)
                SP.Spxx.Cpbh = Bh : SP.Spxx.Cpmc = "产品" & Bh : SP.Spxx.Dw = "个" : SP.Spxx.Lb = "配件"
                Assert.True(SP.SP_Add("新增"))
            Next
            write_sysinfo_simp_para("期初建帐", "0")
            Dim Gys As New Class_GYS
            Gys.Gysxx.gysbh = "S1" : Gys.Gysxx.gysmc = "供应商一"
            Assert.True(Gys.Gys_Add("新增"))
            MyYgxx.Mdl_相关函数_员工.Yg_Exec("insert into 员工信息 (工号,姓名,用户组,密码,有效) values (?,?,?,?,?)", "T01", "张三", "", "", True)
            Mdl_填充.SysVal_read()
        End Sub

        ''' <summary>
        ''' Closes the data connection and then the system one after the forms and timer.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose

            TestUi.Close_Forms()
            Closer.Stop()
            CNmain.Close()
            CNsys.Close()
        End Sub

        ''' <summary>Save_As names the file a save dialog is answered with; Grid_Export asks the grid print window for its Excel export.</summary>
        Private Save_As As String = ""
        ''' <summary>
        ''' A one-shot flag: cleared as soon as the grid print window has been told to export.
        ''' </summary>
        Private Grid_Export As Boolean = False

        Private Sub Answer_Dialog(ByVal sender As Object, ByVal e As EventArgs)
            ' The last modal form is taken, the newest one on top. A save dialog opened over the
            ' grid print window is therefore answered before that window.
            Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal)
            If f Is Nothing Then Exit Sub
            If TypeOf f Is Frmdjsavetype_select Then
                CType(f, Frmdjsavetype_select).Btnzs.PerformClick()
            ElseIf TypeOf f Is frmprndj Then
                CType(f, frmprndj).BtnPrn.PerformClick()
            ElseIf TypeOf f Is frmprndgv AndAlso Grid_Export Then
                ' Posted, so that its save dialog opens after this tick: the timer does not tick inside its own handler.
                Grid_Export = False
                f.BeginInvoke(New MethodInvoker(AddressOf CType(f, frmprndgv).Excel快速导出.PerformClick))
            ElseIf f.GetType.Name = "DialogForm" Then
                ' Mono's file dialog: its file name box and its save button.
                Dim Dlg As Object = f.GetType.GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                ' Reads private FileDialog fields of the dialog object taken from the form's owner
                ' field.
                Dim Fld = Function(n As String) GetType(FileDialog).GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Dlg)
                CType(Fld("fileNameComboBox"), ComboBox).Text = Save_As
                ' Cleared so a later save dialog does not reuse the name.
                Save_As = ""
                CType(Fld("openSaveButton"), Button).PerformClick()
            Else
                ' Any other modal form, message boxes included, is closed.
                f.Close()
            End If
        End Sub

        ''' <summary>A purchase receipt with two lines (2 x 10, 3 x 20) saved and approved in its window.</summary>
        Private Shared Function Save_Cgrkd() As String
            Dim F As New frmyw_cgrkd(True)
            Assert.True(F.Set_Window_Work_State(""))
            F.Show()
            F.Uc_Gys1.SetBh("S1")
            F.cmbck.Text = "主仓库"
            F.CmbJsr.SetGh("T01")
            Dim D As New Class_MyInData
            D.IN_spbh = New String() {"P1", "P2"}
            D.IN_SL = New Decimal() {2, 3}
            D.IN_DJ = New Decimal() {10, 20}
            D.IN_ZK = New Decimal() {1, 1}
            D.IN_SuiLi = New Decimal() {0, 0}
            ' Two lines, so the last index is 1. The total is 2 x 10 + 3 x 20 = 80.
            D.IN_Rec_num = 1
            D.IN_Sou_Text = D.IN_spbh
            F.导入增加行(0, D, False)
            Dim Djbh As String = F.TxtDjbh.Text
            F.BtnSave.PerformClick()
            F.Close()
            ' Saving through 正式单 must leave the receipt in the 已审核 state.
            Assert.True(Ywdj_Read_State(Djbh, "采购入库单", "已审核"))
            Return Djbh
        End Function

        Private Function Listings() As String()
            ' The folder appears with the first print; before that no listings exist.
            If Not IO.Directory.Exists(Out_Dir) Then Return New String() {}
            Return IO.Directory.GetFiles(Out_Dir)
        End Function

        ''' <summary>The document opened from its number and printed with its print button.</summary>
        Private Function Print_From_Window(ByVal Djbh As String) As String
            Dim Before As String() = Listings()
            ' Opens the saved receipt in 查看 mode; the cast holds only for a 采购入库单.
            Dim F As Form = Ywdj_Look_DJ(Djbh, "采购入库单", True, "查看")
            CType(F, frmyw_cgrkd).BtnPrn.PerformClick()
            F.Close()
            ' Exactly one new listing per print click, whose text is returned.
            Dim Made As String() = Listings().Except(Before).ToArray
            Assert.Single(Made)
            Return IO.File.ReadAllText(Made(0))
        End Function

        <Fact>
        Public Sub Receipt_Printed_From_Its_Window_Lists_Its_Lines_And_Total()
            Dim Djbh As String = Save_Cgrkd()
            Dim Text As String = Print_From_Window(Djbh)
            Assert.Contains("单据编号: " & Djbh, Text)
            Assert.Contains("供应商名称: 供应商一", Text)
            Assert.Contains("产品P1", Text)
            Assert.Contains("产品P2", Text)
            ' The listing shows the 80 total with two decimals.
            Assert.Contains("金额合计: 80.00", Text)
        End Sub

        <Fact>
        Public Sub Two_Receipts_Printed_From_The_Batch_Window_Give_Two_Listings()
            Dim Djbh() As String = {Save_Cgrkd(), Save_Cgrkd()}
            Dim Before As String() = Listings()
            Using F As New Frmprndj_mult("采购入库单")
                F.Show()
                ' The fresh file holds just these two receipts, so the batch window lists two
                ' rows.
                Assert.Equal(2, F.DGV.Rows.Count)
                F.DGV.SelectAll()
                F.BtnPrn.PerformClick()
            End Using
            Dim Made As String() = Listings().Except(Before).Select(Function(n) IO.File.ReadAllText(n)).ToArray
            Assert.Equal(2, Made.Length)
            For Each Bh As String In Djbh
                ' Each receipt number appears in exactly one of the two new listings.
                Assert.Single(Made, Function(t) t.Contains("单据编号: " & Bh) AndAlso t.Contains("产品P2"))
            Next
        End Sub

        <Fact>
        Public Sub Report_Grid_Exported_To_Excel_Reads_Back_With_Its_Rows()
            Dim Dt As New DataTable
            Dt.Columns.Add("产品编号", GetType(String))
            Dt.Columns.Add("数量", GetType(Decimal))
            Dt.Rows.Add("P1", 2D)
            Dt.Rows.Add("P2", 3.5D)
            Dim Fn As String = IO.Path.Combine(Dir, "grid.xls")
            Using F As New frmprn_report_dgv
                F.Show()
                F.DGV.DataSource = Dt
                ' Both are set before the click: BtnPrn opens the grid print window, the timer
                ' asks it for its Excel export, and the save dialog gets Fn.
                Save_As = Fn : Grid_Export = True
                F.BtnPrn.PerformClick()
            End Using
            Using Fs As New IO.FileStream(Fn, IO.FileMode.Open, IO.FileAccess.Read)
                Dim Sh = NPOI.SS.UserModel.WorkbookFactory.Create(Fs).GetSheetAt(0)
                ' LastRowNum is zero-based: header row 0 plus two data rows gives 2.
                Assert.Equal(2, Sh.LastRowNum)
                Assert.Equal("产品编号", Sh.GetRow(0).GetCell(0).StringCellValue)
                Assert.Equal("P2", Sh.GetRow(2).GetCell(0).StringCellValue)
                Assert.Equal(3.5, Sh.GetRow(2).GetCell(1).NumericCellValue)
            End Using
        End Sub

        <Fact>
        Public Sub Contract_Exported_With_Pictures_Keeps_Its_Total_Below_The_Lines()
            Dim Kh As New Class_Kh
            Kh.Khxx.Khbh = "C1" : Kh.Khxx.Khmc = "客户一"
            Assert.True(Kh.KH_Add("新增"))
            ' The contract layout: rows 0-44 of eight cells; row 10 is the sample line, row 11 takes the total.
            Dim Mb As New NPOI.HSSF.UserModel.HSSFWorkbook
            Dim Mb_Sh = Mb.CreateSheet()
            For r As Integer = 0 To 44
                Dim Row = Mb_Sh.CreateRow(r)
                For c As Integer = 0 To 7 : Row.CreateCell(c) : Next
            Next
            Dim Mbfn As String = IO.Path.Combine(Application.StartupPath, "图片模板购销合同.xls")
            Using Fs As New IO.FileStream(Mbfn, IO.FileMode.Create) : Mb.Write(Fs) : End Using
            Dim Dt As New DataTable
            For Each C As String In {"产品编号", "产品名称", "规格型号", "备注", "数量", "含税单价", "含税金额", "图片路径"} : Dt.Columns.Add(C) : Next
            Dt.Rows.Add("P1", "产品P1", "", "", 2, 10, 20, "")
            ' Returns the written file's name, or "" when the export fails.
            Dim Fn As String = ExcelProc.Mdl_npoi.Xshtd_T0_Xls_Pic("HT1", "张三", 20D, "C1", Dt)
            IO.File.Delete(Mbfn)
            Assert.NotEqual("", Fn)
            Using Fs As New IO.FileStream(Fn, IO.FileMode.Open, IO.FileAccess.Read)
                Dim Sh = NPOI.SS.UserModel.WorkbookFactory.Create(Fs).GetSheetAt(0)
                Dim Rows = Enumerable.Range(0, Sh.LastRowNum + 1).Select(Function(r) Sh.GetRow(r)).ToList
                ' FindIndex gives -1 when no row matches, so both a missing line and a missing
                ' total fail the checks below.
                Dim Line As Integer = Rows.FindIndex(Function(r) r IsNot Nothing AndAlso r.GetCell(1)?.ToString = "产品P1")
                Dim Hj As Integer = Rows.FindIndex(Function(r) r IsNot Nothing AndAlso r.GetCell(0)?.ToString = "金额/total（人民币）:20.00")
                Assert.NotEqual(-1, Line)
                Assert.True(Hj > Line, "total row " & Hj & ", line row " & Line)
            End Using
            IO.File.Delete(Fn)
        End Sub

        <Fact>
        Public Sub Layout_Chosen_In_Print_Settings_Is_Kept_And_Loaded_By_The_Next_Print()
            Using F As New frmset_prn
                F.Show()
                Dim Row As DataGridViewRow = F.DGV.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("单据名称").Value = "采购入库单")
                Row.Cells("打印格式文件").Value = "打印格式_采购验收.frx"
                F.Btnok.PerformClick()
            End Using
            ' A restart reads the settings again.
            LOC_Str_PrnFile_Cgrkd = ""
            Mdl_读系统表.read_gsxx()
            Assert.Contains("打印格式: 打印格式_采购验收.frx", Print_From_Window(Save_Cgrkd()))
        End Sub

        <Fact>
        Public Sub Layout_Chosen_For_The_Production_Arrival_Slip_Is_Kept()
            Using F As New frmset_prn
                F.Show()
                Dim Row As DataGridViewRow = F.DGV.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("单据名称").Value = "生产到货单")
                Row.Cells("打印格式文件").Value = "打印格式_采购验收.frx"
                F.Btnok.PerformClick()
            End Using
            ' Same check for 生产到货单, read straight from its cached variable after the reload.
            LOC_Str_PrnFile_scrkdhd = ""
            Mdl_读系统表.read_gsxx()
            Assert.Equal("打印格式_采购验收.frx", LOC_Str_PrnFile_scrkdhd)
        End Sub
    End Class
End Namespace
