Imports System.Data.OleDb
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports NormeNia

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPerson
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtVorname As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents optGeschlecht As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtGeburtsort As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtGeburtsname As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dteGeboren As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents optMonitored As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents optDosimeter As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents optReactor As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents optOpenNuc As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cmbJob As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbCodeE As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbCodeN As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbCodeX As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbNuc1 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbNuc3 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbNuc2 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbCompany As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents lblIRISID As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btnIRISSearch As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As Label
    Friend WithEvents cmbNation As UltraWinGrid.UltraCombo
    Friend WithEvents txtSSR As UltraWinEditors.UltraTextEditor
    Friend WithEvents optKat As UltraWinEditors.UltraOptionSet
    Friend WithEvents cmbNation2 As UltraWinGrid.UltraCombo
    Friend WithEvents Label23 As Label

    Private bNew As Boolean
    Private mCompanyKey As Long
    Private mEmployeeKey As Long
    Private _irisPersonNumber As Long
    Private _irisBNumber As Long
    Private _irisMaNumber As String
    Private sCompanyNumberOld As String
    Private _maNumber As String
    Private _dosimeterConnection As clsDosiCon
    Private mcnIRIS As SqlConnection

End Class
