' Declares the controls of a Windows settings and transfer form and handles its disposal. A tab
' control with four pages holds the settings text boxes, action buttons, two data grids and the
' order filter inputs. The constructor calls InitializeComponent, which fills these fields.
' Dispose later releases the component container before the base form. Because every control field
' is declared WithEvents, other Form1 partial class code can attach handlers with Handles clauses.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even when disposing the component container throws,
        ' so the window handle and child controls are still released.
        Try
            ' A false disposing means the call came from the finalizer, where managed objects must
            ' not be touched. The Nothing check covers a form whose designer never created a
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Form's own Dispose tears down the handle and the controls in its Controls
            ' collection, so it runs last, after the container.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these controls reachable from anywhere in the assembly. They stay Nothing until
    ''' InitializeComponent assigns them, so reading them earlier raises NullReferenceException.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtKategoriS As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDepo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSatisFT As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtListeFT As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNebimParola As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNebimKullanici As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNebimVT As System.Windows.Forms.TextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents btnNebimKaydet As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtUrunAdKomb As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtMinAdet As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtSecimK As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtSecimS As System.Windows.Forms.TextBox
    Friend WithEvents btnTokenAl As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtServisToken As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtServisParola As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtServisKullanici As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtServisAdresi As System.Windows.Forms.TextBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents btnSatisFiyat As System.Windows.Forms.Button
    Friend WithEvents btnStokUpd As System.Windows.Forms.Button
    Friend WithEvents btnSiteAdd As System.Windows.Forms.Button
    Friend WithEvents btnStokListe As System.Windows.Forms.Button
    ''' <summary>
    ''' Both grids are plain DataGridView fields here. Their columns and data sources are not set in
    ''' this declaration, so code that fills them decides their layout.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtNebimSunucu As System.Windows.Forms.TextBox
    Friend WithEvents btnOrderTransfered As System.Windows.Forms.Button
    Friend WithEvents btnNebimAdd As System.Windows.Forms.Button
    Friend WithEvents btnOrderList As System.Windows.Forms.Button
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents numLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtOrderCode As System.Windows.Forms.TextBox
    Friend WithEvents dteTarih As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtOrderStatusID As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtMagazaKodu As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtKasaKodu As System.Windows.Forms.TextBox
    Friend WithEvents txtKasiyerKodu As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtHareketTipi As System.Windows.Forms.TextBox
    Friend WithEvents cbxTransfered As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Dim at class level is Private, so only Form1 members can use this text. It starts empty for
    ''' every new form instance.
    ''' </summary>
    Dim kodlar As String = ""
    ''' <summary>
    ''' InitializeComponent must come first, because any code placed after it that touches the
    ''' controls would otherwise meet Nothing fields.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
