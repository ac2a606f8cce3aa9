' Partial form class that declares a worksheet layout of labels, a link label, a panel, a close
' button and a DataGridView, plus user32 window-management imports and the form's private state
' fields.
Imports Microsoft.VisualBasic
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets other parts of the class handle these controls' events with Handles clauses.
    ''' </summary>
    Friend WithEvents lbEditSC As System.Windows.Forms.Label
    Friend WithEvents lbNomeCapitolo As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lbComputo As System.Windows.Forms.Label
    Friend WithEvents btnChiudi As System.Windows.Forms.Button
    Friend WithEvents lbCartella As System.Windows.Forms.Label
    Friend WithEvents btnCartella As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbPercorso As System.Windows.Forms.Label
    Friend WithEvents gSal As System.Windows.Forms.DataGridView
    Friend WithEvents pnlHelp As System.Windows.Forms.Panel
    Friend WithEvents lbHelp1 As System.Windows.Forms.Label

#Region "Dichiarazione variabili"

    ''' <summary>
    ''' The ANSI entry point "FindWindowA" returns the handle of a top-level window matched by class
    ''' name or title, or zero if none matches.
    ''' </summary>
    Private Declare Function FindWindow Lib "user32.dll" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    Private Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As IntPtr) As IntPtr
    Private Declare Function ShowWindow Lib "user32" (ByVal handle As IntPtr, ByVal nCmdShow As Integer) As Integer
    Private Declare Function BringWindowToTop Lib "user32" (ByVal HWnd As IntPtr) As Boolean

    Private Declare Function SetActiveWindow Lib "User32" (ByVal hWnd As Integer) As Integer
    Private Declare Function SetFocus Lib "user32.dll" (ByVal hwnd As Integer) As Integer
    Private Declare Function SwitchToThisWindow Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal fAltTab As Boolean) As Object

    Private AggiungiCorpo As Boolean
    Private PrimoArticolo As Short, UltimoArticolo As Short
    Private compModificato As Boolean, compBackup As Boolean

    Private msgNoModifiche As String
    ''' <summary>
    ''' GrSub is not declared WithEvents, so its events can only be wired with AddHandler, not with
    ''' Handles clauses.
    ''' </summary>
    Friend GrSub As System.Windows.Forms.DataGridView
    Friend Prz As Short
    Friend numPrez As Short
    ''' <summary>
    ''' Dynamic arrays start as Nothing until a ReDim gives them bounds, so indexing them earlier
    ''' throws.
    ''' </summary>
    Friend NumPrezSub() As Short
    ''' <summary>
    ''' Two-dimensional Object array whose bounds are also unset until a ReDim.
    ''' </summary>
    Friend datiSub(,) As Object
    Friend PrimoRigo As Short, CurrentRow As Short
    Friend IterazioniRiferimenti As Short
    Private NoRif As Short, nPGr() As Short, Itempo As Short

    Private hBlocco As Short, PrimoOld As Short
    Private dTime() As Integer
    Private SelFrecce As Boolean
    Private Image1 As Bitmap
    Private NoTextChanged As Boolean, NoDatiChanged As Boolean

    ''' <summary>
    ''' In VB.NET the trailing As Short applies to every name in the list, so pCursor and pVeloce
    ''' are both Short.
    ''' </summary>
    Private pCursor, pVeloce As Short
    Private oldLine As Short

    Private ListaSel() As Short
    Private TestoCol As Color, LineeCol As Color
    Private ImportoPrima As String
    Private SospendeVistaBlocco As Boolean

#End Region

End Class
