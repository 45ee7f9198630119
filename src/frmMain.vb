Option Explicit On

Imports System
Imports Microsoft.VisualBasic.FileIO

Imports System.Drawing
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Data.SqlTypes

Imports JalviRel.clsCommon
Imports JalviRel.clsItemInfoList

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "プリント宣言"

#End Region

#Region "変数定義"
    '帳票読み込み完了フラグ
    Private pLoadFlg As Boolean = True
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string calls on it before any load do not
    ''' need a Nothing check.
    ''' </summary>
    Private pLoadPath As String = ""

    ''' <summary>
    ''' Created at field initialisation, so both list items are non-Nothing from construction on and
    ''' code need not test them unless they are reassigned.
    ''' </summary>
    Private pMLItem As New clsListItem(Nothing, 0, 0)               'メイン帳票
    Private pRLItem As New clsListItem(Nothing, 0, 0)               '関連帳票

    ''' <summary>
    ''' These arrays have no initialiser and stay Nothing until first assigned, so any loop or
    ''' UBound on them must first check for Nothing.
    ''' </summary>
    Private pMIInfo() As clsItemInfo              'メイン帳票項目情報
    Private pRIInfo() As clsItemInfo              '関連帳票項目情報

    ''' <summary>
    ''' Has no initialiser and is Nothing, not an empty string, until a name is assigned.
    ''' </summary>
    Private pSaveName As String                   '保存する場合の名称

    Private pKanaSort As Boolean = False
    Private pQuitNoWork As Boolean = False

#End Region

    ''' <summary>
    ''' Field initialisers have already run before InitializeComponent, so the list items below
    ''' exist when the controls are built. Nothing may touch a control before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, so managed objects must not
        ' be touched. The components container may be Nothing if the designer placed no component
        ' that needs it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call must run on both paths. It is what releases the window handle and disposes
        ' the child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

End Class
