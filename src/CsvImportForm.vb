' Holds the designer-side part of a Windows Forms form: its labels, text boxes, radio buttons and
' header panel, the fields that carry run state between event handlers, and the objects for
' reading its XML settings. Option Strict On makes every narrowing conversion in the class
' explicit. The constructor's only step is InitializeComponent, and Dispose releases the component
' container before handing off to the base form.
Option Strict On

Imports ActiveReports.Export

Imports Microsoft.VisualBasic.FileIO
Imports System.Data.OracleClient

Imports System.Xml
Imports System.Xml.Serialization
Imports System.Text


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CsvImportForm
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that handler methods in the class can bind to these controls with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents lbl処理区分 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblRead_Co As System.Windows.Forms.Label
    Friend WithEvents OkCountLabel As System.Windows.Forms.Label
    Friend WithEvents lblOKNG_Co As System.Windows.Forms.Label
    Friend WithEvents lblSyori_Co As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblTouroku_Co As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtOK_File As System.Windows.Forms.TextBox
    Friend WithEvents lblERR_Memo As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtNG_File As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtRead_File As System.Windows.Forms.TextBox
    Friend WithEvents lblSiireCD As System.Windows.Forms.Label
    Friend WithEvents lblSIIRE As System.Windows.Forms.Label
    Friend WithEvents lblSiireNM As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ErrorOnRadio As System.Windows.Forms.RadioButton
    Friend WithEvents rbnERROff As System.Windows.Forms.RadioButton
    Friend WithEvents lblSiireMemo As System.Windows.Forms.Label
    Friend WithEvents lblヘッド As System.Windows.Forms.Label
    Friend WithEvents lbl種別 As System.Windows.Forms.Label
    Friend WithEvents NgCountLabel As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label

#Region "変数宣言"

    ''' <summary>DB接続フラグ</summary>
    ''' <remarks></remarks>
    Private mblnDBOpen As Boolean

    ''' <summary>コマンド文字列</summary>
    ''' <remarks></remarks>
    Private mstrCommand As String

#End Region

#Region "変数"
    ''' <summary>
    ''' VB gives the upper bound here, not the length, so the array has 25 entries, indices 0
    ''' through 24.
    ''' </summary>
    Private Fkey() As Boolean = New Boolean(24) {}
    Private mblnChk_Cancel As Boolean
    Private mblnERR_On As Boolean
    Private mblnFButton_On As Boolean

    ''' <summary>
    ''' Created together with the form, so this field is never Nothing when a handler first reads
    ''' it.
    ''' </summary>
    Private mconCONTROL As New System.Windows.Forms.Control

    ''' <summary>
    ''' This label is separate from the lbl処理区分 control declared above, and a new one is created
    ''' with each form.
    ''' </summary>
    Private mlbl処理区分 As New System.Windows.Forms.Label

    Private mintBumon As Integer

    Private mintHasu As Integer
    Private mintDKEI_Hasu As Integer
    Private mintUKEI_Hasu As Integer

#End Region

#Region "XMLデフォルト設定ファイルの定義"

    ''' <summary>
    ''' XMLデフォルト設定ファイルの定義
    ''' </summary>
    ''' <remarks></remarks>
    Public mXml画面定義 As XmlData = New XmlData

    ''' <summary>設定ファイル名(相対パス)</summary>
    Public mstr画面定義_File As String = "\INI\MK0391_仕入CSV取込.xml"

    '''<summary>XMLファイル名(フルパス)</summary>
    Public mstrXml画面定義_File As String

    ''' <summary>文字コード定義ファイル(Can't Use UFT-8,VS2005 Bug!!)</summary>
    Public Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    ''' <summary>XML操作用のオブジェクト</summary>
    Public serializer As New XmlSerializer(GetType(XmlData))

#End Region

    ''' <summary>
    ''' Calling InitializeComponent first means any code added after it can use the designer's
    ''' control fields.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not during finalization,
        ' and only if a container was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's cleanup runs on both paths, whether or not the container was released.
        MyBase.Dispose(disposing)
    End Sub

End Class
