' Declares the controls of a form built from Syncfusion toolbars and split containers, C1 input
' panels and a C1 FlexGrid, plus a few form-level values and the standard designer constructor and
' disposal. A top toolbar holds the search, new, save, cancel and close items. A general-data
' panel holds labels paired with text boxes, date pickers and combo boxes. A second split area
' pairs a toolbar with add and delete items and the grid fgDes. A totals panel groups the summary
' amounts and tax fields.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmReciboNomina
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents, so any method of the class can handle its events
    ''' through a Handles clause. Friend makes the controls reachable from elsewhere in the same
    ''' assembly.
    ''' </summary>
    Friend WithEvents tbReciboNomina As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents SplitContainerAdv1 As Syncfusion.Windows.Forms.Tools.SplitContainerAdv
    Friend WithEvents ipDatosGenerales As C1.Win.C1InputPanel.C1InputPanel
    Friend WithEvents ighDatosGenerales As C1.Win.C1InputPanel.InputGroupHeader
    Friend WithEvents lblFolio As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtFolio As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblFechaCaptura As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents dtFechaCaptura As C1.Win.C1InputPanel.InputDatePicker
    Friend WithEvents lblTipoDocumento As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents cmbTipoDocumento As C1.Win.C1InputPanel.InputComboBox
    Friend WithEvents lblEmpleado As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents cmbEmpleado As C1.Win.C1InputPanel.InputComboBox
    Friend WithEvents lblFechaIniPago As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents dtFechaIniPago As C1.Win.C1InputPanel.InputDatePicker
    Friend WithEvents lblFechaFinPago As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents dtFechaFinPago As C1.Win.C1InputPanel.InputDatePicker
    Friend WithEvents lblDiasPagados As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtDiasPagados As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblFechaPago As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents dtFechaPago As C1.Win.C1InputPanel.InputDatePicker
    Friend WithEvents lblBanco As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents cmbBanco As C1.Win.C1InputPanel.InputComboBox
    Friend WithEvents lblCuenta As C1.Win.C1InputPanel.InputLabel
    ''' <summary>
    ''' This nested split container pairs tbDesglose, which has its own add and delete items, with
    ''' the grid fgDes.
    ''' </summary>
    Friend WithEvents SplitContainerAdv2 As Syncfusion.Windows.Forms.Tools.SplitContainerAdv
    Friend WithEvents tbDesglose As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents fgDes As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents txtCuenta As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents sbiReciboNominaTitulo As Syncfusion.Windows.Forms.Tools.XPMenus.StaticBarItem
    Friend WithEvents biBuscar As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents biNuevo As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents biGuardar As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents biCancelar As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents sbiDesgloseTitulo As Syncfusion.Windows.Forms.Tools.XPMenus.StaticBarItem
    Friend WithEvents biDesAdd As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents biDesDel As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    ''' <summary>
    ''' This second input panel holds the summary amounts and, under separate group headers, the
    ''' transferred and withheld tax fields.
    ''' </summary>
    Friend WithEvents ipTotales As C1.Win.C1InputPanel.C1InputPanel
    Friend WithEvents ighTotales As C1.Win.C1InputPanel.InputGroupHeader
    Friend WithEvents lblTotalPercepciones As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtTotalPercepciones As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblTotalDeducciones As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtTotalDeducciones As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblTotalPagar As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtTotalPagar As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblConcepto As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtConcepto As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents ighImpuestosTras As C1.Win.C1InputPanel.InputGroupHeader
    Friend WithEvents lblIvaTrasladado As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtIvaTrasladado As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents ighImpuestosRet As C1.Win.C1InputPanel.InputGroupHeader
    Friend WithEvents lblIvaRetenido As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtIvaRetenido As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblIsrRetenido As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtIsrRetenido As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents biCerrar As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents lblCancelado As C1.Win.C1InputPanel.InputLabel

    ''' <summary>
    ''' Form-level values start at zero or empty until other code of the class assigns them.
    ''' </summary>
    Dim dblFolio As Double = 0
    Dim strRfc As String = ""
    ''' <summary>
    ''' In VB the bound 1 is the upper index, so this array has two elements, 0 and 1, and both
    ''' start as Nothing.
    ''' </summary>
    Dim strFolioFiscal(1) As String

    ''' <summary>
    ''' InitializeComponent must run first, since every WithEvents field above stays Nothing until
    ''' it builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base form's Dispose run even if disposing the component container
        ' throws.
        Try
            ' The component container is released only on an explicit Dispose, not from a
            ' finalizer. The Nothing check covers forms with no container components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
