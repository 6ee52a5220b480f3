' Partial main form that holds construction, disposal, a SetWindowTheme import and six
' AssemblyInfo lists as per-instance state. InitializeComponent runs first in the constructor, and
' Dispose frees designer components before the base form.
Imports System.Text
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Each list is created empty with every form instance.
    ''' </summary>
    Private assemblies As New List(Of AssemblyInfo)
    Private assemblies_Administrativo As New List(Of AssemblyInfo)
    Private assemblies_Comercial As New List(Of AssemblyInfo)
    Private assemblies_Atendimento As New List(Of AssemblyInfo)
    Private assemblies_DeptoTecnico As New List(Of AssemblyInfo)
    Private assemblies_Contabil As New List(Of AssemblyInfo)

    ''' <summary>
    ''' CharSet.Unicode passes both theme strings as UTF-16.
    ''' </summary>
    <DllImport("uxtheme.dll", EntryPoint:="SetWindowTheme", CharSet:=CharSet.Unicode)> _
    Public Shared Function SetWindowTheme(ByVal hWnd As IntPtr, ByVal textSubAppName As String, ByVal textSubIdList As String) As Integer
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally still disposes the base form if releasing components throws.
        Try
            ' Components are released only when disposing is True, not from a finalizer path.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
