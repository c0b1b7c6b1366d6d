' Holds the state of a partial Windows Forms form: connection settings, flags and counters, with a
' constructor that builds the designer controls and a Dispose that releases them; Option Compare
' Text makes string comparisons here case-insensitive.
Option Compare Text
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_pedido
    Inherits System.Windows.Forms.Form

#Region "Variables"
    Friend openConPedido As Boolean = False


    Dim objseguridad As New Seguridad
    Private objExcel As Microsoft.Office.Interop.Excel.Application
    ''' <summary>
    ''' Friend, so other code in the same assembly can read these values.
    ''' </summary>
    Friend con_server, con_login, con_pass As String
    Dim con_dirped As String
    Friend con_pasivo As String
    Friend con_dpp As Integer
    Dim con_corre, con_insta As String
    Dim existeprod As Boolean = False
    Dim lista() As String
    Dim contImg As Integer = 0
    Dim ultautoped As String = ""
    Dim rechazo As Boolean = False
    Dim unidcero As Boolean = True
    Dim cincomin As Boolean = False
#End Region

    ''' <summary>
    ''' InitializeComponent must run before any control on the form is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' The components container is Nothing when the designer created no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class
