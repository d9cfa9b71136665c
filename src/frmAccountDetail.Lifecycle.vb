' Handles building and disposing the account detail form, and holds the objects it keeps for its
' lifetime: a set of result, ward and food history forms, a print record, a print drawer and a
' load flag.
Imports System.Data.OleDb
Imports cspCalculateStructure.clsCalculateStructure
Imports cspModComSpread.modComSpread
Imports cspVarSetup.ModInput.varInput

Partial Public Class frmAccountDetail
    Inherits DevComponents.DotNetBar.OfficeForm

    ''' <summary>
    ''' Visual Basic runs the field initializers below before this body, so the child forms already
    ''' exist when the designer controls are built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is still disposed if disposing the component list
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    Private frmLabResultListCopy As New frmLabResultList
    ''' <summary>
    ''' These child forms are created when this form is constructed, not when first needed.
    ''' </summary>
    Private frmXrayResultListCopy As New frmXrayResultList
    Private frmPandokResultListCopy As New frmPandokResultList
    Private frmPtResultListCopy As New frmPtResultList
    Private frmWardNsCopy As New frmWardNs
    Private frmWardVitalCopy As New frmWardVital
    Private frmWardNtpCopy As New frmWardNtp
    Private frmWardNtprCopy As New frmWardNtpr
    Private frmWardActingCopy As New frmWardActing
    Private frmFoodHistoryCopy As New frmFoodHistory
    Private _printRecord As detailPrintRecord = New detailPrintRecord
    Dim dPrt As New cspDrawPrint.clsDrawPrint
    Dim loadCompleted As Boolean = False
End Class
