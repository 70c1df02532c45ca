' Handles cell edits and right-clicks in the detail grid of a sales outbound document. After an
' edit, numeric columns are parsed and checked against a maximum, then the row is recomputed. A
' sales order number edit looks up the ordered and already-shipped quantities to prefill the
' remaining quantity. A batch edit fills the shelf-life and date cells, and can fill the quantity
' from stock. Grand totals are recomputed after every edit, even a failed one.
Imports System
Imports System.Data.Common
Imports System.Data.SqlClient
Imports LitJson
Imports System.Drawing.Printing
Imports NPOI.XSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.Util
Imports lanrinia.MyProg
Imports lanrinia.MyVal

Partial Public Class frmyw_xsckd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs for any column. Columns not matched below change nothing, but the Finally block still
    ''' refreshes the totals.
    ''' </summary>
    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try

            Select Case DGV.Columns(e.ColumnIndex).Name
                Case "数量", "数量2", "不含税单价", "含税单价", "折扣", "税率", "不含税金额", "含税金额"
                    Dim str_sl As String = ""

                    ' A DBNull or blank cell becomes 0. A parsed value above OC_Max_Val is also
                    ' reset to 0 after a warning.
                    If IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = False Then
                        str_sl = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    End If

                    Dim dc_sl As Decimal = 0

                    If str_sl = "" Then
                        dc_sl = 0
                    Else
                        dc_sl = CmpGs(str_sl)

                        If dc_sl > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            dc_sl = 0
                        End If
                    End If

                    ' Writes the parsed Decimal back so the cell no longer holds the raw typed
                    ' text.
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = dc_sl

                    ' Passes the edited column's name so the row recalculation knows which value
                    ' was entered.
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)
                Case "销售订单编号"
                    Dim str_djbh As String = ""
                    If IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = False Then
                        str_djbh = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    End If

                    Dim str_cpbh As String = ""

                    If IsDBNull(DGV.Rows(e.RowIndex).Cells("产品编号").Value) = False Then
                        str_cpbh = DGV.Rows(e.RowIndex).Cells("产品编号").Value
                    End If

                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = str_djbh

                    ' The lookup runs only when both the order number and the product code are
                    ' present.
                    If str_djbh <> "" And str_cpbh <> "" Then
                        Dim dc_dds As Decimal = 0 '订单数
                        Dim dc_yck As Decimal = 0 '已出库数

                        Dim dc_dwsl As Decimal = 0


                        Dim dc_pdqsl As Decimal = 0
                        Dim dc_pdqje As Decimal = 0
                        Dim dc_yksl As Decimal = 0

                        If Get_YwdjMx_Cp_sl_alreadyrksl_alreadycksl_pdqsl_pdqje_yksl_from_DjbhANDCpbh("销售订单", "销售出库单", str_djbh, str_cpbh, dc_dds, dc_yck, dc_dwsl, dc_pdqsl, dc_pdqje, dc_yksl) Then
                            ' The remaining quantity is the ordered count minus dc_dwsl, formatted
                            ' with OC_format_Num and converted back to Decimal. For example, 100
                            ' ordered and 30 shipped gives 70.
                            DGV.Rows(e.RowIndex).Cells("数量").Value = CDec(Format((dc_dds - dc_dwsl), OC_format_Num))
                            DGV.Rows(e.RowIndex).Cells("订单数").Value = dc_dds
                            DGV.Rows(e.RowIndex).Cells("已出库数").Value = dc_dwsl

                            Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)
                        Else
                            ' When the lookup fails, only the two count cells are zeroed; the
                            ' quantity cell keeps its value.
                            DGV.Rows(e.RowIndex).Cells("订单数").Value = 0
                            DGV.Rows(e.RowIndex).Cells("已出库数").Value = 0
                        End If
                    End If

                Case "批次"
                    Dim str_pcrq As String = ""
                    Dim str_dqrq As String = ""
                    Dim str_bzq As String = ""
                    Dim dc_dqkcsl As Decimal = 0

                    ' Uses the row's product code, the selected warehouse and the batch to fill
                    ' the production date, expiry date, shelf life and current stock quantity.
                    Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("产品编号").Value), cmbck.Text, OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("批次").Value), str_pcrq, str_dqrq, str_bzq, dc_dqkcsl)

                    DGV.Rows(e.RowIndex).Cells("保质期").Value = str_bzq
                    DGV.Rows(e.RowIndex).Cells("生产日期").Value = str_pcrq
                    DGV.Rows(e.RowIndex).Cells("到期日期").Value = str_dqrq

                    ' The stock quantity replaces 数量 only when this setting equals 1 and a batch
                    ' is entered. The row is then recomputed with 数量 as the source.
                    If LOA_Int_PC_Use_fill_sl = 1 And OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("批次").Value) <> "" Then
                        DGV.Rows(e.RowIndex).Cells("数量").Value = dc_dqkcsl
                        Re_Cmp_RowVal(e.RowIndex, "数量")
                    End If

            End Select


        Catch ex As Exception
            ' Any error is reported here, and the totals are still refreshed by the Finally block.
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try


    End Sub

    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' The menu opens only on a right-click while BtnEdit is enabled. If BtnEdit is hidden,
        ' every item except the view-product item is hidden. Otherwise all items are shown again,
        ' undoing any earlier hiding.
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            If BtnEdit.Visible = False Then
                For Each klc As ToolStripItem In ContextMenuStrip_Edit.Items
                    If klc.Name <> 查看产品ToolStripMenuItem.Name Then
                        klc.Visible = False
                    End If
                Next
            Else
                For Each klc As ToolStripItem In ContextMenuStrip_Edit.Items
                    klc.Visible = True
                Next
            End If

            ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub


End Class
