' Partial form class holding the designer-side declarations of a DotNetBar OfficeForm: its panels,
' buttons, date inputs, combo boxes, progress bars and a FarPoint Spread grid, plus two private
' record fields. The constructor builds the controls through InitializeComponent, and Dispose
' releases the designer component container before the base form.
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports pelnodexVarSetup.varSetup
Imports pelnodexModCommon.modCommon
Imports pelnodexModComSpread.modComSpread
Imports System.ComponentModel
Imports galbeVan.modEMRDesType
Imports galbeVan.modEMRDesSQL

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEMRDesInput
    Inherits DevComponents.DotNetBar.OfficeForm

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form은 Dispose 메서드를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            ' components stays Nothing when the form has no non-control components. When disposing
            ' is False, the call comes from finalization and managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers in the other part of this class attach through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents pnlTop As DevComponents.DotNetBar.PanelEx
    Friend WithEvents cmdExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cmdDestruction As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lblTitle As DevComponents.DotNetBar.LabelX
    Friend WithEvents cszChild As DevComponents.DotNetBar.PanelEx
    Friend WithEvents dtpEymd As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents dtpSymd As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents lblKigan As DevComponents.DotNetBar.LabelX
    Friend WithEvents pnlBottom As DevComponents.DotNetBar.PanelEx
    Friend WithEvents proBar As System.Windows.Forms.ProgressBar
    Friend WithEvents cmbReason As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dtpYmd As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cmdSeek As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cmbGubun As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents pnlBottom2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Bar As System.Windows.Forms.ProgressBar
    Friend WithEvents pnlMiddle As DevComponents.DotNetBar.PanelEx
    Friend WithEvents sprList As FarPoint.Win.Spread.FpSpread
    ''' <summary>
    ''' This is the sheet shown inside sprList. Row and cell work goes through this SheetView rather
    ''' than the FpSpread control.
    ''' </summary>
    Friend WithEvents sprList_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnExcel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnPrint As DevComponents.DotNetBar.ButtonX

    ''' <summary>
    ''' Both private fields start as Nothing. The array holds no elements until one is assigned, so
    ''' readers should test for Nothing first.
    ''' </summary>
    Private _listRecord As emrDesListRecord
    Private _gubunRecords() As desGubunRecord

End Class
