Option Strict On

Imports KeirinCom.Util.MyConsole
Imports KeirinCom.CommonConst
Imports KeirinCom.KaimeCom
Imports KeirinCommander2.Util


''' <summary>買目追加フォーム</summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KaimeAddForm
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' First group of controls: two buttons and nine check boxes numbered 1 to 9. WithEvents lets
    ''' handlers attach through Handles clauses, and assigning a new control to one of these fields
    ''' moves those handlers to it. The order of these declarations does not set the on-screen or
    ''' tab order; that comes from each control's Location and TabIndex properties.
    ''' </summary>
    Friend WithEvents BtnNagashi1Tenkai3RT As System.Windows.Forms.Button
    Friend WithEvents ChkNagashi1ShaNo9 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNagashi1ShaNo8 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNagashi1ShaNo7 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnNagashi1Tenkai2RT As System.Windows.Forms.Button
    Friend WithEvents ChkNagashi1ShaNo6 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNagashi1ShaNo5 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNagashi1ShaNo4 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNagashi1ShaNo3 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNagashi1ShaNo2 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNagashi1ShaNo1 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Second group of controls, named in parallel with the first group's: the same two button
    ''' suffixes and nine numbered check boxes, with 2 in place of 1.
    ''' </summary>
    Friend WithEvents BtnNagashi2Tenkai3RT As System.Windows.Forms.Button
    Friend WithEvents ChkNagashi2ShaNo9 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNagashi2ShaNo8 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNagashi2ShaNo7 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnNagashi2Tenkai2RT As System.Windows.Forms.Button
    Friend WithEvents ChkNagashi2ShaNo6 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNagashi2ShaNo5 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNagashi2ShaNo4 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNagashi2ShaNo3 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNagashi2ShaNo2 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNagashi2ShaNo1 As System.Windows.Forms.CheckBox

#Region "買目追加フォーム変数定数等"

    '色指定

    '引数
    Private _Addkaime() As KaimeStruct      '追加買目データ保持配列
    ''' <summary>
    ''' These string fields and the two arrays are Nothing until they are assigned. Code that reads
    ''' them earlier gets Nothing, not an empty value.
    ''' </summary>
    Private _Kaisaibi As String
    ''' <summary>
    ''' These identifiers are kept as plain strings, so no numeric range or format is checked when
    ''' they are assigned.
    ''' </summary>
    Private _KaijyoNo As String
    Private _RaceNo As String

#End Region


End Class
