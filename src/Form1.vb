' Declares the main window's controls and the form-wide state that the rest of the partial Form1
' class reads and writes, then builds and tears the form down. Every control field is declared
' WithEvents, so handler methods can bind to it with Handles clauses, and each stays Nothing until
' InitializeComponent runs in the constructor. The public fields are reachable from any code that
' holds this form instance. Dispose releases the component container before handing off to the
' base Form.
Imports System.Data.OleDb
Imports JRO
Imports System.Runtime.InteropServices
Imports System.Reflection　'アセンブリ情報用
Imports System.Management
Imports Microsoft.VisualBasic.CompilerServices
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Security.Cryptography

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are Friend, other code in the same assembly can reach the controls directly,
    ''' not only through this form's own methods.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ButtonEND As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelMOTO As System.Windows.Forms.Label
    Friend WithEvents ComboBoxMOTO As System.Windows.Forms.ComboBox
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape3 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape32 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer3 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape22 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 新規ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents メニューMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 管理名の変更ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 追加ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 修正ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 表示順の変更JToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents デバイス名ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents デバイス名の追加ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents デバイス名のToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents デバイス名の削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 表示順の変更JToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイルの出力先コンボボックスリスト修正BToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 一覧表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HTMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' TeishiSw is private while the three flags after it are public, so only this class can change
    ''' it.
    ''' </summary>
    Dim TeishiSw As Boolean = False
    Public TojireSw As Boolean = False
    Public BackupSW As Boolean = False
    Public SaiGetSW As Boolean = False
    ''' <summary>
    ''' Starts at -1, the same starting value used by the row and list trackers further down.
    ''' </summary>
    Public KanriID As Integer = -1
    ''' <summary>
    ''' Declared without a size, so the array is Nothing until code assigns one; reading an element
    ''' or its Length before then throws NullReferenceException.
    ''' </summary>
    Public SikibetuID() As Integer
    ''' <summary>
    ''' One database helper is created per form instance, together with the form, so its callers
    ''' share that one object.
    ''' </summary>
    Public ClaDbSubs As New Class共通＿DB

    Private obj関連DataGridView As New Class共通＿DataGridView関連
    Private ReturnValue As Boolean
    Private WtSw As Boolean
    ''' <summary>
    ''' Row trackers for the two grids and the list box all start at -1 before any value is stored.
    ''' </summary>
    Private DataGridView1RC As Integer = -1
    Private DataGridView2RC As Integer = -1      '選択行データーの状態
    Private DataGridView2iro As Integer = -1
    Private ListBox2RC As Integer = -1
    Private Form1W As Integer = 955
    Private Form1H As Integer = 703
    Private ZenF1sw As Integer = 2
    Public Fairumei0Width As Integer = 400
    Public Betumei0Width As Integer = 350
    Public Genkai0Width As Integer = 860
    Private YokoF1Suku As Integer = 0
    Private ArrSu As Integer
    ''' <summary>
    ''' Application.StartupPath has no trailing separator, so a backslash is appended here, letting
    ''' file names be concatenated straight onto SagyuDir.
    ''' </summary>
    Public SagyuDir As String = Application.StartupPath & "\"
    Public EncDefo As Integer = 932
    Public RSkey As String = "0000000"
    ''' <summary>
    ''' A DateTime field defaults to DateTime.MinValue, and it stays that value until code assigns
    ''' one.
    ''' </summary>
    Public Kaishibi As DateTime            '　アプリケーション開始日時

    ''' <summary>
    ''' InitializeComponent must run first; any code placed before it would see every WithEvents
    ''' control as Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures MyBase.Dispose still runs even if disposing the container
        ' throws, so the form's own handle is released either way.
        Try
            ' When disposing is False the call comes from the finalizer and managed objects must
            ' not be touched; components can also be Nothing if the designer never created a
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
