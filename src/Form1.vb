' Declares the main window's fields: its controls, one caption constant for each of five backup
' tabs, per-tab Boolean flags, a load flag and two worker-thread fields paired with flags. The
' constructor builds the controls, and Dispose releases the designer's component container before
' the base form cleans up.
Option Explicit On
Imports System.Resources
Imports Microsoft.Win32
Imports System.Diagnostics

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose (disposing True), and only if it
        ' was ever created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's own resources are freed even when there
        ' is no container.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets methods attach to their events through Handles clauses.
    ''' </summary>
    Friend WithEvents rdoOutlookSel As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOutlookAll As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents cmdIEBkNow As System.Windows.Forms.Button
    Friend WithEvents cmdIeBkDir As System.Windows.Forms.Button
    Friend WithEvents txtIeBkDir As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkIeBk As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents lblDirStatus As System.Windows.Forms.Label
    Friend WithEvents lblFileStatus As System.Windows.Forms.Label
    Friend WithEvents lblMailStatus As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents lblFavStatus As System.Windows.Forms.Label
    Friend WithEvents メーカーHPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Tab captions, in order: folder, file, extension, Outlook Express and IE favorites backup.
    ''' </summary>
    Private Const pTAB1_TEXT As String = "フォルダ指定バックアップ"
    Private Const pTAB2_TEXT As String = "ファイル指定バックアップ"
    Private Const pTAB3_TEXT As String = "拡張子指定バックアップ"
    Private Const pTAB4_TEXT As String = "Outlook Expressバックアップ"
    Private Const pTAB5_TEXT As String = "IEお気に入りバックアップ"


    Public gCmMenuTaskTray As ContextMenuStrip
    ''' <summary>
    ''' There is one flag per tab, numbered like the caption constants, and each starts False.
    ''' </summary>
    Private pbEditTab1 As Boolean = False
    Private pbEditTab2 As Boolean = False
    Private pbEditTab3 As Boolean = False
    Private pbEditTab4 As Boolean = False
    Private pbEditTab5 As Boolean = False

    Private pbLoadFlg As Boolean = False

    ''' <summary>
    ''' Each Thread field is paired with a Boolean flag, and both flags start False.
    ''' </summary>
    Private pDirthread As System.Threading.Thread
    Private pDirthreadFlg As Boolean = False
    Private pFilethread As System.Threading.Thread
    Private pFilethreadFlg As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents control fields stay Nothing until
    ''' it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
