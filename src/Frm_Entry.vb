' Designer half of a Windows Forms entry form. It declares the form's text boxes, list boxes,
' combo box and buttons as public WithEvents fields, so that Handles clauses can attach to their
' events. The constructor builds the base form first and then calls InitializeComponent. Dispose
' releases the components container before the base form's own resources. Private fields hold a
' control array, a Short counter and Boolean flags.
Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Frm_Entry
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        ' The base form must exist before InitializeComponent can add controls to it.
        MyBase.New()
        '  この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
    'Windows フォーム デザイナでは、Dispose() のオーバーロードを使用する必要があります。
    'コンポーネントの一覧をクリーンアップするために、Dispose() をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call, so the container is released then
        ' and skipped during finalization.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs in both cases, so the form's own window resources are always released.
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declared without WithEvents, so its events cannot be bound with Handles.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Lst_Treatment As System.Windows.Forms.ListBox
    Public WithEvents Txt_PublicPay2 As System.Windows.Forms.TextBox
    Public WithEvents Txt_PublicPay1 As System.Windows.Forms.TextBox
    Public WithEvents Lst_City As System.Windows.Forms.ListBox
    Public WithEvents Txt_Eda As System.Windows.Forms.TextBox
    Public WithEvents Cmd_Link As System.Windows.Forms.Button
    Public WithEvents Lst_Rate As System.Windows.Forms.ListBox
    Public WithEvents Txt_City As System.Windows.Forms.TextBox
    Public WithEvents Txt_Diagonosis As System.Windows.Forms.TextBox
    Public WithEvents Txt_Diagonosis_Y As System.Windows.Forms.TextBox
    Public WithEvents Cbo_Diagonosis As System.Windows.Forms.ComboBox
    Public WithEvents Txt_Diagonosis_M As System.Windows.Forms.TextBox
    Public WithEvents Cmd_End As System.Windows.Forms.Button
    Public WithEvents Cmd_Del As System.Windows.Forms.Button
    Public WithEvents Txt_BD As System.Windows.Forms.TextBox
    Public WithEvents Txt_Treatment As System.Windows.Forms.TextBox
    Public WithEvents Txt_Rate As System.Windows.Forms.TextBox
    Public WithEvents Txt_Hospitalization As System.Windows.Forms.TextBox
    Public WithEvents Txt_Insurance As System.Windows.Forms.TextBox
    Public WithEvents Txt_BD_Y As System.Windows.Forms.TextBox
    Public WithEvents Txt_Name As System.Windows.Forms.TextBox
    Public WithEvents Txt_BD_D As System.Windows.Forms.TextBox
#End Region
	
	Private loControlName As System.Windows.Forms.Control()
	''' <summary>
	''' As a Short, this counter stays within -32768 to 32767.
	''' </summary>
	Private loCNT As Short
	
	' マスタ登録チェック
	Private loClick As Boolean
	
	' クリック⇔キー入力重複防止チェック
	Private loKeyLock As Boolean
	
	' number of Day
	Private loDay As Boolean
	
End Class
