Option Strict Off
Option Explicit On
Imports EXCEL = Microsoft.Office.Interop.Excel
Imports OfficeOpenXml
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    Private Sub Print_All_Summerings_Kolonner(ByVal xlWS As ExcelWorksheet, ByVal S As Integer, ByVal X As Integer, ByVal L As Integer, ByVal R As Integer, ByVal I As Integer, ByVal useColor As Boolean, ByVal Text1 As String, ByVal Text2 As String)
        Dim xlRg As ExcelRange
        'KOLONN
        Dim RR As Integer = R * 2
        Dim L1 As Integer = 2 + RR + I
        xlRg = xlWS.Cells(X, 2 + RR + I, X + 0, 2 + RR + I)
        xlRg.Style.Border.Left.Style = Style.ExcelBorderStyle.Thin
        xlRg.Style.Border.Right.Style = Style.ExcelBorderStyle.Thin
        xlRg.Style.Border.Top.Style = Style.ExcelBorderStyle.Thin
        xlRg.Style.Border.Bottom.Style = Style.ExcelBorderStyle.Thin
        xlRg.Style.Border.BorderAround(Style.ExcelBorderStyle.Medium)
        xlRg.Style.HorizontalAlignment = Style.ExcelHorizontalAlignment.Center
        xlWS.Column(2 + RR + I).Width = 6
        xlRg.Style.Font.Size = 8
        xlRg.Style.WrapText = True

        xlRg = xlWS.Cells(X, 2 + RR + I, X, 2 + RR + I)
        xlRg.Value = Text1
        ' The body spans rows X+1 through X+L in the header's column; with X = 5 and L = 4 that is
        ' rows 6 to 9.
        xlRg = xlWS.Cells(X + 1, 2 + RR + I, X + L + 0, 2 + RR + I)
        ' The body is bordered, sized and shaded only when there is at least one competitor row.
        If L >= 1 Then
            xlRg.Style.Border.Left.Style = Style.ExcelBorderStyle.Thin
            xlRg.Style.Border.Right.Style = Style.ExcelBorderStyle.Thin
            xlRg.Style.Border.Top.Style = Style.ExcelBorderStyle.Thin
            xlRg.Style.Border.Bottom.Style = Style.ExcelBorderStyle.Thin
            xlRg.Style.Border.BorderAround(Style.ExcelBorderStyle.Medium)
            xlRg.Style.HorizontalAlignment = Style.ExcelHorizontalAlignment.Center
            xlWS.Column(2 + RR + I).Width = 6
            xlRg.Style.Font.Size = 8
            ' The fill is set only inside the L >= 1 branch, so no body rows are shaded when there
            ' are no competitors.
            If useColor Then
                xlRg.Style.Fill.PatternType = Style.ExcelFillStyle.Solid
                xlRg.Style.Fill.BackgroundColor.SetColor(System.Drawing.Color.LightBlue)
            End If
        End If

    End Sub


    Private Sub Print_All_Summerings_Results(ByVal xlWS As ExcelWorksheet, ByVal X As Integer, ByVal S As Integer, ByVal H As Integer, ByVal R As Integer, ByVal L As Integer, ByVal I As Integer, ByVal ValueType As String)
        Dim xlRg As ExcelRange

        'RESULTS
        Dim RR As Integer = R * 2
        ' Rows count from 1, so competitor s1 lands on row X + s1 directly under the header, and L
        ' = 0 writes nothing.
        For s1 As Integer = 1 To L
            xlRg = xlWS.Cells(X + 0 + s1, RR + 2 + I, X + 0 + s1, RR + 2 + I)
            ' Each case asks Comp for the string twice, once to skip blanks and once to convert
            ' it. An empty result leaves the cell untouched, and a ValueType outside the five
            ' codes writes no cell. A non-empty string that is not numeric makes CSng throw.
            Select Case ValueType
                Case "PP"
                    If Comp.OssPP(S, H, s1, False) <> "" Then xlRg.Value = CSng(Comp.OssPP(S, H, s1, False))
                Case "Tot"
                    If Comp.OssTotal(S, H, s1, False) <> "" Then xlRg.Value = CSng(Comp.OssTotal(S, H, s1, False))
                Case "CF"
                    If Comp.OssCF(S, H, s1, False) <> "" Then xlRg.Value = CSng(Comp.OssCF(S, H, s1, False))
                Case "GT"
                    If Comp.OssGT(S, H, s1, False) <> "" Then xlRg.Value = CSng(Comp.OssGT(S, H, s1, False))
                Case "Pos"
                    If Comp.OssPos(S, H, s1, False) <> "" Then xlRg.Value = CSng(Comp.OssPos(S, H, s1, False))
            End Select
        Next s1
        'RESULTS

    End Sub

    ''' <summary>
    ''' R is used here as given, not doubled, so the merged cells are columns 2 + R and 3 + R on row
    ''' X; with R = 4 that is columns 6 and 7.
    ''' </summary>
    Private Sub Print_All_Merge_Race_Columns(ByVal xlWS As ExcelWorksheet, ByVal S As Integer, ByVal R As Integer, ByVal X As Integer, ByVal L As Integer)
        Dim xlRg As ExcelRange
        xlRg = xlWS.Cells(X, 2 + R, X, 2 + R + 1)
        xlRg.Merge = True
    End Sub


    ''' <summary>
    ''' The four buttons differ only in the mode text they pass, so CommenPrintPaperScoreSheet
    ''' decides what gets printed.
    ''' </summary>
    Private Sub btn_PrintPSSAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PrintPSSAll.Click
        CommenPrintPaperScoreSheet("All Sessions and Finals")
    End Sub

    Private Sub btn_PrintPSSSemiFinalsOnly_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PrintPSSSemiFinalsOnly.Click
        CommenPrintPaperScoreSheet("SemiFinals Only")
    End Sub

    Private Sub btn_PrintPSSFinalsOnly_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PrintPSSFinalsOnly.Click
        CommenPrintPaperScoreSheet("Finals Only")
    End Sub

    Private Sub btn_PrintAllResultsPDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PrintAllResultsPDF.Click
        CommenPrintPaperScoreSheet("Including Results")
    End Sub

End Class
