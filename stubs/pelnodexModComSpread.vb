' Stand-in for the maker's pelnodexModComSpread library: saving a sheet as .xlsx through a save
' dialog, and printing a sheet with a title, subtitle and period (through the Spread stand-in's
' print, which writes a text file).
Imports System.Windows.Forms
Imports FarPoint.Win.Spread

Namespace pelnodexModComSpread

    Public Module modComSpread
        ''' <summary>Asks where to save, suggesting fileTitle.xlsx, and saves the active sheet.</summary>
        Public Sub SaveExcelXlsx(ByVal fileTitle As String, ByVal spr As FpSpread, ParamArray options() As Boolean)
            Using sFD As New SaveFileDialog
                sFD.Filter = "xlsx files (*.xlsx)|*.xlsx"
                sFD.FileName = fileTitle & ".xlsx"
                If sFD.ShowDialog() <> DialogResult.OK OrElse Trim(sFD.FileName) = "" Then Exit Sub
                spr.SaveExcel(sFD.FileName, FarPoint.Excel.ExcelSaveFlags.NoFlagsSet)
            End Using
        End Sub
    End Module

    Public Class clsSpreadPrint
        Public Shared Sub EasyPrint(ByVal spr As FpSpread, ByVal sheetIndex As Integer, ByVal title As String, ByVal subTitle As String, ByVal period As String, ByVal footer As String,
                                    ByVal orientation As PrintOrientation, ByVal columnHeader As PrintHeader, ByVal rowHeader As PrintHeader, ParamArray options() As Boolean)
            With spr.Sheets(sheetIndex).PrintInfo
                .Header = title & vbCrLf & subTitle & vbCrLf & period
                .Footer = footer
                .Orientation = orientation
                .ShowColumnHeader = columnHeader
                .ShowRowHeader = rowHeader
            End With
            spr.PrintSheet(sheetIndex)
        End Sub
    End Class

End Namespace
