' Shared helpers in one part of a partial module. They read lookup lists and single values from
' database tables, build report and month boundary dates, switch the logged-in operator, write and
' delete system log rows, and spell a decimal amount in Chinese capital numerals. Every database
' read passes an OleDbDataReader to CNmain.RunSql, checks HasRows and closes the reader in a
' Finally block, so early returns still release it. Read failures show a message box and fall back
' to a blank array or zero instead of throwing. RMB_DX splits the amount into four-digit groups
' and builds the text through Num2RMB and Num2Char.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports lanrinia.MyVal
Namespace MyProg
Partial Module Mdl_公共子程序
    
    ''' <summary>
    ''' 检查COMBOX中是否有相应的内容
    ''' </summary>
    ''' <param name="cmb"></param>
    ''' <param name="Find_Strval"></param>
    ''' <returns></returns>
    Public Function Check_CMB_samp_strval(ByRef cmb As ComboBox, ByVal Find_Strval As String) As Boolean
        Dim i As Integer
        ' The match ignores case because both sides are upper-cased, so "cash" finds an item
        ' "CASH". The first match returns True at once, and False is returned only after every
        ' item has been checked.
        For i = 0 To cmb.Items.Count - 1
            If cmb.Items(i).ToString.ToUpper = Find_Strval.ToUpper Then
                Return True
            End If
        Next i
        Return False
    End Function

    ''' <summary>
    ''' 读取信息到数组,数组返回
    ''' </summary>
    Public Function Read_info_RetTOarr(ByVal Item_Name As String) As String()
        ' Two item names have their own tables. Any other name is looked up in the [类别] table,
        ' where it is matched against the [项目] column.
        Select Case Item_Name
            Case "结算方式"
                Return Read_JSFS_Info()
            Case "发票类型"
                Return Read_FPLX_Info()
        End Select

        Return Read_LB_Info(Item_Name)
    End Function

    ''' <summary>
    ''' 读取类别信息到数组
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Read_LB_Info(ByVal Item_Name As String) As String()
        ' The array starts with one slot, so every path returns at least one element. With no
        ' rows, or on an error, the result is a single empty string, and callers cannot tell that
        ' apart from a list holding one blank entry.
        Dim Rarr(0) As String
        Dim i As Integer
        i = 0
        Dim Tmp_DataReader As OleDbDataReader = Nothing
        Try
            ' Single quotes in the item name are doubled so the value stays inside the SQL string
            ' literal. Rows come back in [顺序] order, and that order becomes the array order.
            CNmain.RunSql("select [类别]  from [类别] where [项目]='" & Replace(Item_Name, "'", "''") & "' order by [顺序]", Tmp_DataReader)
            If Tmp_DataReader.HasRows = False Then
                ReDim Rarr(0)
                Rarr(0) = ""
                Return Rarr
            End If
            Do While Tmp_DataReader.Read
                ' The first row reuses the initial single slot with a plain ReDim. Each later row
                ' grows the array by one with ReDim Preserve, so after 3 rows the bounds are 0 To
                ' 2.
                If i = 0 Then
                    ReDim Rarr(0 To i)
                Else
                    ReDim Preserve Rarr(0 To i)
                End If
                Rarr(i) = Tmp_DataReader.Item("类别")
                i = i + 1
            Loop
            Return Rarr
        Catch ex As Exception
            MsgBox("读取" & Item_Name & "出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            ReDim Rarr(0)
            Rarr(0) = ""
            Return Rarr
        Finally
            ' The reader may still be Nothing here if RunSql failed before handing one back, so
            ' Close is called only when one exists.
            If Not (IsNothing(Tmp_DataReader)) Then
                Tmp_DataReader.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 读取结算方式到数组 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Read_JSFS_Info() As String()
        ' Works the same way as Read_LB_Info, but reads [名称] from [结算方式] with no filter. It
        ' returns a one-element blank array when the table is empty or the read fails.
        Dim Rarr(0) As String
        Dim i As Integer
        i = 0
        Dim Tmp_DataReader As OleDbDataReader = Nothing
        Try
            CNmain.RunSql("select [名称] from [结算方式]   order by [顺序] ", Tmp_DataReader)
            If Tmp_DataReader.HasRows = False Then
                ReDim Rarr(0)
                Rarr(0) = ""
                Return Rarr
            End If
            Do While Tmp_DataReader.Read
                If i = 0 Then
                    ReDim Rarr(0 To i)
                Else
                    ReDim Preserve Rarr(0 To i)
                End If
                Rarr(i) = Tmp_DataReader.Item("名称")
                i = i + 1
            Loop
            Return Rarr
        Catch ex As Exception
            MsgBox("读取结算方式出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            ReDim Rarr(0)
            Rarr(0) = ""
            Return Rarr
        Finally
            If Not (IsNothing(Tmp_DataReader)) Then
                Tmp_DataReader.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 读取结算方式对应的金额
    ''' </summary>
    ''' <param name="Mc"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get_JSFS_Je(ByVal Mc As String) As Decimal
        Dim Tmp_DataReader As OleDbDataReader = Nothing
        Try
            ' Only the first matching row is read. No row, or any error, gives 0, so a missing
            ' name cannot be told apart from a stored zero.
            CNmain.RunSql("select [金额] from [结算方式] where [名称]='" & Replace(Mc, "'", "''") & "'", Tmp_DataReader)
            If Tmp_DataReader.HasRows = False Then
                Return 0
            End If
            Tmp_DataReader.Read()
            Return OC_DbFiledVal_Ret_DecimalVal(Tmp_DataReader.Item("金额"))
        Catch ex As Exception
            MsgBox("读取金额出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return 0
        Finally
            If Not (IsNothing(Tmp_DataReader)) Then
                Tmp_DataReader.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 读取发票类型到数组 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Read_FPLX_Info() As String()
        ' Works the same way as Read_JSFS_Info, but reads the [发票类型] table.
        Dim Rarr(0) As String
        Dim i As Integer
        i = 0
        Dim Tmp_DataReader As OleDbDataReader = Nothing
        Try
            CNmain.RunSql("select [名称] from [发票类型]   order by [顺序] ", Tmp_DataReader)
            If Tmp_DataReader.HasRows = False Then
                ReDim Rarr(0)
                Rarr(0) = ""
                Return Rarr
            End If
            Do While Tmp_DataReader.Read
                If i = 0 Then
                    ReDim Rarr(0 To i)
                Else
                    ReDim Preserve Rarr(0 To i)
                End If
                Rarr(i) = Tmp_DataReader.Item("名称")
                i = i + 1
            Loop
            Return Rarr
        Catch ex As Exception
            MsgBox("读取发票类型出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            ReDim Rarr(0)
            Rarr(0) = ""
            Return Rarr
        Finally
            If Not (IsNothing(Tmp_DataReader)) Then
                Tmp_DataReader.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 读取发票类型对应的税率
    ''' </summary>
    ''' <param name="Mc"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get_FPLX_suili(ByVal Mc As String) As Decimal
        Dim Tmp_DataReader As OleDbDataReader = Nothing
        Try
            ' Returns [自动填充税率] for the first invoice type with this name, or 0 when there is none
            ' or the read fails.
            CNmain.RunSql("select [自动填充税率] from [发票类型] where [名称]='" & Replace(Mc, "'", "''") & "'", Tmp_DataReader)
            If Tmp_DataReader.HasRows = False Then
                Return 0
            End If
            Tmp_DataReader.Read()
            Return OC_DbFiledVal_Ret_DecimalVal(Tmp_DataReader.Item("自动填充税率"))
        Catch ex As Exception
            MsgBox("读取自动填充税率出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return 0
        Finally
            If Not (IsNothing(Tmp_DataReader)) Then
                Tmp_DataReader.Close()
            End If
        End Try
    End Function

    Public Function Get_ReportFind_Start_Date() As Date
        Dim tmp_date As Date
        ' Counts back LOC_Int_Report_StartDay_BeforeNum days from today. With a value of 7 the
        ' result is the day a week ago.
        tmp_date = DateTime.Today.AddDays(LOC_Int_Report_StartDay_BeforeNum * -1)
        ' The text is converted to Date implicitly, which Option Strict Off allows, so the result
        ' carries a midnight time.
        Return tmp_date.ToString("yyyy-MM-dd") & " 00:00:00"
    End Function

    Public Function Get_ReportFind_End_Date() As Date
        ' Returns the current day ending at 23:59:59, so a report range that uses it covers all of
        ' today.
        Return Now.ToString("yyyy-MM-dd") & " 23:59:59"
    End Function

    ''' <summary>
    ''' 取当月第一日
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get_CurMonth_First_Date() As Date
        Dim mDate As Date
        ' Subtracts one day fewer than the day of the month. On the 17th, 16 days are subtracted,
        ' which gives the 1st.
        mDate = DateTime.Today.AddDays(-DateTime.Today.Day + 1)
        Return mDate
    End Function

    ''' <summary>
    ''' 取当月第一日 xxxx-xx-xx 00:00:00
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get_CurMonth_First_DateAndTime() As Date
        Dim mDate As Date
        mDate = DateTime.Today.AddDays(-DateTime.Today.Day + 1)
        ' Today already has a zero time, so the text round trip gives the same value as
        ' Get_CurMonth_First_Date.
        Return mDate.ToString("yyyy-MM-dd") & " 00:00:00"
    End Function

    ''' <summary>
    ''' 取今天日期
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get_CurToday_DateAndTime000000() As Date
        Return Today.ToString("yyyy-MM-dd") & " 00:00:00"
    End Function

    ''' <summary>
    ''' 取今天日期
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get_CurToday_DateAndTime235959() As Date
        Return Today.ToString("yyyy-MM-dd") & " 23:59:59"
    End Function

    ''' <summary>
    ''' 取当月最后一日
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get_CurMonth_End_Date() As Date
        Dim mDate As Date
        mDate = Today()
        mDate = mDate.AddMonths(1)
        ' Moves one month ahead and then back by that date's day number, which lands on the last
        ' day of the current month. On the 31st of a month followed by a 30-day month, AddMonths
        ' clamps to the 30th, and subtracting 30 days returns to the 31st.
        mDate = mDate.AddDays(-mDate.Day)
        Return mDate
    End Function

    ''' <summary>
    ''' 取当月最后一日
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get_CurMonth_End_DateAndTime() As Date
        Return Get_CurMonth_End_Date().ToString("yyyy-MM-dd") & " 23:59:59"
    End Function

    ''' <summary>
    ''' 检查窗体是否已打开
    ''' </summary>
    ''' <param name="Find_Form_Name"></param>
    ''' <remarks></remarks>
    Public Function Check_WinForm_Open(ByVal Find_Form_Name As String) As Form
        ' Compares Form.Name, not the caption, and returns the first open form that matches, or
        ' Nothing when none does.
        For Each fm As Form In Application.OpenForms()
            If fm.Name = Find_Form_Name Then
                Return fm
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' 更换操作员
    ''' </summary>
    ''' <remarks>Re_open_Frmqt_flag-是否重新打开功能列表窗口 true是 false不需要</remarks>
    Public Sub Chg_Yg(ByVal Re_open_Frmqt_flag As Boolean)
        If MessageBox.Show("更换操作员会把当前所有打开的窗口关闭，您确认要继续吗？", "更换操作员", MessageBoxButtons.YesNo) = DialogResult.No Then
            Return
        End If
        '' 先关闭所有窗口
        Dim Form_Cnt As Integer = -1
        Dim FmArr() As Form = Nothing
        ' The forms are gathered into an array first, because closing them while enumerating
        ' Application.OpenForms would change the collection during the loop. The form named like
        ' Frmmain is left open.
        For Each FM As Form In Application.OpenForms()
            If Not (FM.Name = Frmmain.Name) Then
                Form_Cnt = Form_Cnt + 1
                ReDim Preserve FmArr(0 To Form_Cnt)
                FmArr(Form_Cnt) = FM
            End If
        Next
        Dim i As Integer
        For i = 0 To Form_Cnt
            ' Close_Window_Prompt_Flag is False while each of these closes runs and is set back to
            ' True once all of them are done.
            Close_Window_Prompt_Flag = False
            FmArr(i).Close()
        Next
        Close_Window_Prompt_Flag = True
        Dim dlg As frmenter = New frmenter("进入系统")
        ' If the login dialog is cancelled, the other windows stay closed and the label keeps the
        ' previous operator.
        If dlg.ShowDialog = DialogResult.Cancel Then
            Return
        End If
        ' The label shows two values from the dialog's Cmbgh control, joined by " | ". SysVal_read
        ' is then called with an empty string.
        Frmmain.Lbcurgh.Text = dlg.Cmbgh.GetGh & " | " & dlg.Cmbgh.GetXm
        SysVal_read("")
    End Sub

    ''' <summary>
    ''' 保存系统日志
    ''' </summary>
    ''' <param name="MainDB">连接的数据库类</param>
    ''' <param name="rq">日期</param>
    ''' <param name="gh">工号</param>
    ''' <param name="bz">备注</param>
    ''' <returns></returns>
    Public Function Sysrec_Add_DB(ByRef MainDB As MyDB, ByVal rq As Date, ByVal gh As String, ByVal bz As String) As Boolean
        Try
            ' The date is written with OC_format_DateTime, and quotes in the job number and text
            ' are doubled. OC_Curr_jqbh is added as the machine number. This overload uses the
            ' connection passed in and shows the error before returning False.
            MainDB.RunSql("insert into [系统日志] (日期,工号,内容,机器编号) values (###" & rq.ToString(OC_format_DateTime) & "###,'" & Replace(gh, "'", "''") & "','" & Replace(bz, "'", "''") & "','" & OC_Curr_jqbh & "')")
            Return True
        Catch ex As Exception
            MessageBox.Show("写系统日志失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 保存系统日志
    ''' </summary>
    ''' <param name="rq"></param>
    ''' <param name="gh"></param>
    ''' <param name="bz"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Sysrec_Add(ByVal rq As Date, ByVal gh As String, ByVal bz As String) As Boolean
        Try
            ' Builds the same insert as Sysrec_Add_DB, but runs it on CNmain and returns False
            ' without any message when it fails.
            CNmain.RunSql("insert into [系统日志] (日期,工号,内容,机器编号) values (###" & rq.ToString(OC_format_DateTime) & "###,'" & Replace(gh, "'", "''") & "','" & Replace(bz, "'", "''") & "','" & OC_Curr_jqbh & "')")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 删除系统日志
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Sysrec_Del(ByVal id As Integer) As Boolean
        Try
            CNmain.RunSql("delete * from  [系统日志] where id=" & id)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 获取工号上一次进入系统的最新一个时间
    ''' </summary>
    ''' <param name="gh"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get_Gh_Enter_Sys_DateTime(ByVal gh As String) As Date
        Dim TmpSQL As String
        Dim Tmp_DataReader As OleDbDataReader = Nothing
        Try
            ' TOP 1 with the dates sorted descending picks the latest row whose content is exactly
            ' '进入系统'.
            TmpSQL = "select top 1 [日期] from [系统日志] where [工号]='" & Replace(gh, "'", "''") & "' and [内容]='进入系统' order by [日期] DESC"
            CNmain.RunSql(TmpSQL, Tmp_DataReader)
            If Tmp_DataReader.HasRows = False Then
                ' A job number with no log row gives DateTime.MinValue. A read error gives today
                ' at midnight instead.
                Return DateTime.MinValue
            End If
            Tmp_DataReader.Read()
            Return Tmp_DataReader.Item("日期")
        Catch ex As Exception
            MessageBox.Show("读取工号最新一次进入系统日期有误！" & vbCrLf & ex.Message)
            Return Get_CurToday_DateAndTime000000()
        Finally
            If Not (IsNothing(Tmp_DataReader)) Then
                Tmp_DataReader.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 将数字格式化为 12,14元整 的大写形式
    ''' </summary>
    ''' <param name="Num"></param>
    Public Function RMB_DX(ByVal Num As Decimal) As String
        Dim STN As Object
        Dim STR As Object
        Dim STQ As Object
        Dim Result_Str As String = ""

        Dim Intpart As Object, Decpart As Object

        '判断是否为负数
        If Num < 0 Then
            Result_Str = "负"
            Num = Num * -1
        End If
        '将数字转换为字符串
        Intpart = Right(Format(Int(Num), "000000000000"), 12)
        ' The last two digits of the truncated value times 100 are the jiao and fen digits. For
        ' example 12.345 gives Int(1234.5) = 1234, so the digits are "34"; the value is truncated,
        ' not rounded.
        Decpart = Right(Format(Int(Num * 100), "00"), 2)

        STN = Num2RMB(Left(Intpart, 4), "亿")
        '亿以下四位
        If Len(STN) = 0 Then
            STR = Num2RMB(Mid(Intpart, 5, 4), "万", False)
        Else
            ' When a higher group produced text, the lower group is converted with bMustHeader
            ' True, so a gap is marked. For 10005, "0001" gives 壹万 and "0005" gives 零伍元, which
            ' reads 壹万零伍元整.
            STR = STN + Num2RMB(Mid(Intpart, 5, 4), "万", True)
        End If

        '万以下四位
        If Len(STR) = 0 Then
            STQ = Num2RMB(Right(Intpart, 4), "元", False)
        Else
            STQ = STR + Num2RMB(Right(Intpart, 4), "元", True)
        End If

        ' An all-zero integer part comes back as just "元". It is dropped so that 0.5 reads 伍角整,
        ' not 元伍角整.
        If STQ = "元" Then STQ = ""
        If Decpart = "00" And STQ <> "" Then
            Return Result_Str + STQ + "整"
        End If
        If Left(Decpart, 1) <> "0" Then
            STQ = STQ + Num2Char(Left(Decpart, 1)) + "角"
        End If
        If Right(Decpart, 1) <> "0" Then
            ' When the jiao digit is zero but a yuan part exists, a 零 is placed before the fen
            ' digit. Tracing 12.34 gives 壹拾贰元 + 叁角 + 肆分 + 整.
            If Right(STQ, 1) = "角" Then
                STQ = STQ + Num2Char(Right(Decpart, 1)) + "分"
            ElseIf STQ <> "" Then
                STQ = STQ + "零" + Num2Char(Right(Decpart, 1)) + "分"
            Else
                STQ = Num2Char(Right(Decpart, 1)) & "分"
            End If
        End If
        Return Result_Str + STQ + "整"
    End Function

    ''' <summary>
    ''' 将四位及以下的数字字符串转换为人民币格式
    ''' </summary>
    ''' <param name="sFourBitString"></param>
    ''' <param name="sUnit"></param>
    ''' <param name="bMustHeader"></param>
    Private Function Num2RMB(ByVal sFourBitString As String, Optional ByVal sUnit As String = "元", Optional ByVal bMustHeader As Boolean = False) As String
        Dim sUnitMean = "仟佰拾元"
        ' Val followed by Str and Trim removes leading zeros, so "0012" becomes "12" and "0000"
        ' becomes "0".
        Dim iNum = Trim(Global.Microsoft.VisualBasic.Str(Val(sFourBitString)))

        Dim sHeader
        ' A leading 零 is added only when the caller requires it and the group has fewer than 4
        ' significant digits, as with "0005" following a non-empty higher group.
        If Len(iNum) < 4 And Len(iNum) > 0 And bMustHeader = True Then
            sHeader = "零"
        Else
            sHeader = ""
        End If
        Dim sTmp, STR
        STR = ""

        ' Walks the digits from right to left while trimming the unit string in step, so each
        ' digit gets its place unit. Runs of zeros collapse into a single 零 because a 零 is added
        ' only when STR does not already start with one.
        Do While Len(iNum) > 0
            sTmp = Right(iNum, 1)
            ' sTmp is a one-character string, and Option Strict Off compares it with 0 as a
            ' number.
            If sTmp > 0 Then
                STR = Num2Char(sTmp) + Right(sUnitMean, 1) + STR
            Else
                If Left(STR, 1) <> "零" Then STR = "零" + STR
            End If
            iNum = Left(iNum, Len(iNum) - 1)
            sUnitMean = Left(sUnitMean, Len(sUnitMean) - 1)
        Loop
        ' Drops the last character: the positional "元" of a nonzero units digit, or the 零 of a
        ' zero one. For "12" the loop builds 壹拾贰元, and this step leaves 壹拾贰 so that sUnit can be
        ' appended.
        STR = Left(STR, Len(STR) - 1)
        If Right(STR, 1) = "零" Then STR = Left(STR, Len(STR) - 1)
        ' A group that comes out empty adds nothing, except that the units group still returns
        ' "元". RMB_DX relies on that when it checks for STQ = "元".
        If Len(STR) > 0 Then Return sHeader + STR + sUnit Else Return STR + IIf(sUnit = "元", "元", "")
    End Function

    ''' <summary>
    ''' 将数字（0-9)转为中文
    ''' </summary>
    ''' <param name="i"></param>
    Private Function Num2Char(ByVal i As Integer) As String
        ' Mid is 1-based, so digit i is at position i + 1. Values outside 0-9 give an empty
        ' string.
        If i >= 0 And i <= 9 Then
            Return Mid("零壹贰叁肆伍陆柒捌玖", i + 1, 1)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' 显示帮助
    ''' </summary>
    Public Sub Show_Help(ByVal Help_Type As String)
        Dim tmpstr As String
        Try
            ' The help type picks an in-page anchor. Types with no Case, and the Case Else, open
            ' the page without one, and several types share the same anchor.
            tmpstr = "http://" & OCEAN_http_url & "/help_ck.html"
            Select Case Help_Type
                Case "员工信息权限"
                    tmpstr = tmpstr & "#ygqx"
                Case "采购业务"
                    tmpstr = tmpstr & "#gysxx"
                Case "销售业务"
                    tmpstr = tmpstr & "#khxx"
                Case "序列号"
                    tmpstr = tmpstr & "#xlh"
                Case "客户信息", "收款"
                    tmpstr = tmpstr & "#khxx"
                Case "供应商信息", "付款"
                    tmpstr = tmpstr & "#gysxx"
                Case "其它收入"
                    tmpstr = tmpstr & "#qtsr"
                Case "费用支出"
                    tmpstr = tmpstr & "#fyzc"
                Case "小程序"
                    tmpstr = tmpstr & "#wxxcx"
                Case "车间在线物料管理"
                    tmpstr = tmpstr & "#lltork"
                Case Else
            End Select
            ' Process.Start passes the address to the system's default handler. Any failure in
            ' building the address or launching it ends up in the message box.
            System.Diagnostics.Process.Start(tmpstr)
        Catch ex As Exception
            MessageBox.Show("显示帮助有误！" & vbCrLf & ex.Message)
        End Try
    End Sub

End Module
End Namespace
