' Partial declaration of a form that holds its controls and working data as fields. It has search
' text boxes, a three-sheet grid inside a four-tab control, a seek panel with a button and date
' input, and a second tab control of eleven tab panels numbered 0 to 10 alongside two more grids.
' Alongside the controls it keeps arrays of account detail and color records, a settings object
' and the current user. Nothing here creates these objects or defines how they are filled.
Imports pelnodexCalculateStructure.clsCalculateStructure

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAccountDetail
    Inherits DevComponents.DotNetBar.OfficeForm

    ''' <summary>
    ''' Container for components that need disposal along with the form; it stays Nothing until code
    ''' creates it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods declared with Handles on these fields receive their events, and
    ''' assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents txtsearchChart As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtsearchSuname As DevComponents.DotNetBar.Controls.TextBoxX
    ''' <summary>
    ''' One grid with three sheet views.
    ''' </summary>
    Friend WithEvents sprSeek As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprSeek_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents sprSeek_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents sprSeek_Sheet3 As FarPoint.Win.Spread.SheetView
    ''' <summary>
    ''' Each SuperTabItem is paired with the SuperTabControlPanel declared just before it.
    ''' </summary>
    Friend WithEvents stabList As DevComponents.DotNetBar.SuperTabControl
    Friend WithEvents SuperTabControlPanel1 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents stiList0 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel3 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents stiList2 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel2 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents stiList1 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel4 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents stiList3 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SeekPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents cmdList As DevComponents.DotNetBar.ButtonX
    Friend WithEvents DateInput As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents LabelX29 As DevComponents.DotNetBar.LabelX
    Friend WithEvents NaeyorkPanel As DevComponents.DotNetBar.PanelEx
    ''' <summary>
    ''' Eleven panel and tab pairs, 0 through 10, declared out of numeric order.
    ''' </summary>
    Friend WithEvents stabNaeyork As DevComponents.DotNetBar.SuperTabControl
    Friend WithEvents NaeyorkPanel0 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents NaeyorkSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprNaeyork_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents SkSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprSk_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents NaeyorkTab0 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents NaeyorkPanel9 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents NaeyorkTab9 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents NaeyorkPanel8 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents NaeyorkTab8 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents NaeyorkPanel6 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents NaeyorkTab6 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents NaeyorkPanel10 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents NaeyorkTab10 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents NaeyorkPanel5 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents NaeyorkTab5 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents NaeyorkPanel7 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents NaeyorkTab7 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents NaeyorkPanel4 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents NaeyorkTab4 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents NaeyorkPanel3 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents NaeyorkTab3 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents NaeyorkPanel2 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents NaeyorkTab2 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents NaeyorkPanel1 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents NaeyorkTab1 As DevComponents.DotNetBar.SuperTabItem

    ''' <summary>
    ''' Array of account detail records; it is Nothing until assigned, so readers must check before
    ''' indexing.
    ''' </summary>
    Private _accountDetailRecords() As accountDetailRecord
    Private detailSetting As My.MySettings
    ''' <summary>
    ''' Friend, so other code in the assembly can set the user before the form is used.
    ''' </summary>
    Friend CurrentUser As pelnodexVarSetup.clsVarSetup.userRecord
    ''' <summary>
    ''' Two separate color record arrays of the same ycStructure type, kept apart so each can be
    ''' filled and read independently.
    ''' </summary>
    Private _colorRecords() As ycStructure
    Private _hanbangColorRecords() As ycStructure
End Class
