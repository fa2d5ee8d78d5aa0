' Declares the main window's designer-managed controls and the form-level fields that the rest of
' Form1 reads and writes, and overrides Dispose so that designer-created components are released
' along with the form. The controls include text boxes, a list box, a rich text box, a picture
' box, group boxes, labels, a link label, buttons, menu items and eight timers. They are declared
' WithEvents, so handler methods can attach to them through Handles clauses. Friend fields are
' reachable from any code in the same assembly, while Private ones are visible only inside Form1.
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Net.Mail
Imports Microsoft.Win32
Imports ZXing
Imports System.Security.Cryptography
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Threading
Imports System.Drawing
Imports System.Windows.Forms
Imports AForge.Video
Imports AForge.Video.DirectShow
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base disposal run even if releasing the components throws.
        Try
            ' Components are released only on an explicit Dispose call, when disposing is True,
            ' and not during finalization. The Nothing check covers a form whose container was
            ' never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base class releases the window handle and child controls, so this call must come
            ' last and must run on every path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because the field is WithEvents, assigning a new instance moves any Handles-bound handlers
    ''' to that instance, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so their handlers can update these
    ''' controls directly without marshalling.
    ''' </summary>
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Timer6 As System.Windows.Forms.Timer
    Friend WithEvents Timer7 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer8 As System.Windows.Forms.Timer
    Friend WithEvents TurniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ModificaPasswordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegistrazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SingolaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GlobaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AmministratoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModificaPasswordToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModificaPercorsoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImpostazioniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModificaElencoPersonaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FotoConWebcamToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DimensioniMonitorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImpronteDigitaliMemorizzazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImpronteDigitaliOpzioniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AggiuntaTimbraturaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UsciteAutomaticheToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatiCriptatiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RicreaTimbratureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' Imports the Win32 SetForegroundWindow function from user32.dll so the form can ask Windows
    ''' to bring a window to the front.
    ''' </summary>
    Private Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hwnd As Long) As Long

    ''' <summary>
    ''' As a ReadOnly field, it can be assigned only in its declaration or in a constructor of Form1
    ''' and cannot be replaced afterwards.
    ''' </summary>
    Private ReadOnly camDevices As TimbraCam.AForgeDemo.CameraDevices

    Private currentBitmapForDecoding As System.Drawing.Bitmap
    ''' <summary>
    ''' Like the camera field, the thread and the pen below are ReadOnly, so they are fixed once
    ''' construction ends.
    ''' </summary>
    Private ReadOnly decodingThread As System.Threading.Thread
    ''' <summary>
    ''' ZXing.Result is the ZXing decoder's output, holding the decoded text and its format.
    ''' </summary>
    Private currentResult As ZXing.Result
    Private ReadOnly resultRectPen As System.Drawing.Pen

    Private ultimoCodice As String
    Private ultimatimbr As String
    Private questaSi As Boolean
    Friend timbrachiu As Boolean
    Friend usernome As String
    Friend FinPri As String
    ''' <summary>
    ''' A Date field that has not been assigned holds Date.MinValue, not Nothing.
    ''' </summary>
    Private oravilla As Date
    Private oggiX As String
    Friend PortaIDT As String
    Private HReader As Integer
    Friend PortaRFID As String
    Friend Versione As String
    Friend Turni As Boolean
    Friend FormatoFile As String

    Private codiceDaCodFisc As String
    Private tentativi As Integer
    Private fatto As Boolean
    ''' <summary>
    ''' These string and integer fields start as Nothing and 0 until some method assigns them, so
    ''' code reading them first must allow for those values.
    ''' </summary>
    Private plainText As String
    Private controlla As String
    Private passPhrase As String
    Private saltValue As String
    Private hashAlgorithm As String
    Private passwordIterations As Integer
    Private initVector As String
    Private keySize As Integer
    ''' <summary>
    ''' Short fields are limited to the range -32768 to 32767; a larger value assigned to them
    ''' throws an OverflowException.
    ''' </summary>
    Private oggiContr As Short
    Friend OpzioneCliente As String
    Friend maxDip As Short
    Friend maxComm As Short
    Friend prova As String
    ''' <summary>
    ''' The array is Nothing until it is assigned or ReDim'd, so indexing it before then throws a
    ''' NullReferenceException.
    ''' </summary>
    Friend elencoCam() As String

    ''' <summary>
    ''' Shared fields hold a single value for the whole application instead of one per Form1
    ''' instance; the Boolean flag starts as False.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Form1
    Private Shared m_InitializingDefInstance As Boolean
End Class
