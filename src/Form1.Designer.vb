Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtNebimSunucu = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtMinAdet = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtSecimS = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSecimK = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNebimKullanici = New System.Windows.Forms.TextBox()
        Me.txtKategoriS = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNebimVT = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDepo = New System.Windows.Forms.TextBox()
        Me.txtNebimParola = New System.Windows.Forms.TextBox()
        Me.txtSatisFT = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtListeFT = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtUrunAdKomb = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtMagazaKodu = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtKasaKodu = New System.Windows.Forms.TextBox()
        Me.txtKasiyerKodu = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtHareketTipi = New System.Windows.Forms.TextBox()
        Me.btnNebimKaydet = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnTokenAl = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtServisToken = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtServisParola = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtServisKullanici = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtServisAdresi = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.btnSatisFiyat = New System.Windows.Forms.Button()
        Me.btnStokUpd = New System.Windows.Forms.Button()
        Me.btnSiteAdd = New System.Windows.Forms.Button()
        Me.btnStokListe = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.cbxTransfered = New System.Windows.Forms.CheckBox()
        Me.txtOrderStatusID = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.dteTarih = New System.Windows.Forms.DateTimePicker()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtOrderCode = New System.Windows.Forms.TextBox()
        Me.btnOrderTransfered = New System.Windows.Forms.Button()
        Me.btnNebimAdd = New System.Windows.Forms.Button()
        Me.btnOrderList = New System.Windows.Forms.Button()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.numLimit = New System.Windows.Forms.NumericUpDown()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(-2, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(634, 357)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(626, 331)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Nebim"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.txtNebimSunucu, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label12, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtMinAdet, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.txtSecimS, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.txtSecimK, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtNebimKullanici, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtKategoriS, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtNebimVT, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDepo, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtNebimParola, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtSatisFT, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtListeFT, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.txtUrunAdKomb, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Label21, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtMagazaKodu, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label22, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label23, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtKasaKodu, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtKasiyerKodu, 3, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label24, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.txtHareketTipi, 3, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.btnNebimKaydet, 3, 11)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(20, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 12
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(592, 293)
        Me.TableLayoutPanel1.TabIndex = 31
        '
        'txtNebimSunucu
        '
        Me.txtNebimSunucu.Location = New System.Drawing.Point(103, 3)
        Me.txtNebimSunucu.Name = "txtNebimSunucu"
        Me.txtNebimSunucu.Size = New System.Drawing.Size(100, 20)
        Me.txtNebimSunucu.TabIndex = 27
        '
        'Label12
        '
        Me.Label12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(47, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 24)
        Me.Label12.TabIndex = 28
        Me.Label12.Text = "Sunucu :"
        '
        'txtMinAdet
        '
        Me.txtMinAdet.Location = New System.Drawing.Point(103, 219)
        Me.txtMinAdet.Name = "txtMinAdet"
        Me.txtMinAdet.Size = New System.Drawing.Size(38, 20)
        Me.txtMinAdet.TabIndex = 18
        '
        'Label10
        '
        Me.Label10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(24, 216)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(73, 24)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Minimum Adet"
        '
        'txtSecimS
        '
        Me.txtSecimS.Location = New System.Drawing.Point(103, 171)
        Me.txtSecimS.Name = "txtSecimS"
        Me.txtSecimS.Size = New System.Drawing.Size(38, 20)
        Me.txtSecimS.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 168)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 24)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Seçim Sınıf Tipi :"
        '
        'txtSecimK
        '
        Me.txtSecimK.Location = New System.Drawing.Point(103, 195)
        Me.txtSecimK.Name = "txtSecimK"
        Me.txtSecimK.Size = New System.Drawing.Size(38, 20)
        Me.txtSecimK.TabIndex = 16
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 192)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(94, 24)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Seçim Sınıf Kodları :"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(341, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Kullanıcı :"
        '
        'txtNebimKullanici
        '
        Me.txtNebimKullanici.Location = New System.Drawing.Point(399, 3)
        Me.txtNebimKullanici.Name = "txtNebimKullanici"
        Me.txtNebimKullanici.Size = New System.Drawing.Size(100, 20)
        Me.txtNebimKullanici.TabIndex = 2
        '
        'txtKategoriS
        '
        Me.txtKategoriS.Location = New System.Drawing.Point(103, 147)
        Me.txtKategoriS.Name = "txtKategoriS"
        Me.txtKategoriS.Size = New System.Drawing.Size(38, 20)
        Me.txtKategoriS.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(5, 144)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 24)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Kategori Sınıf Tipi :"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(37, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Veritabanı :"
        '
        'txtNebimVT
        '
        Me.txtNebimVT.Location = New System.Drawing.Point(103, 27)
        Me.txtNebimVT.Name = "txtNebimVT"
        Me.txtNebimVT.Size = New System.Drawing.Size(100, 20)
        Me.txtNebimVT.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(47, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 24)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Depolar :"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(350, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Parola :"
        '
        'txtDepo
        '
        Me.txtDepo.Location = New System.Drawing.Point(103, 75)
        Me.txtDepo.Name = "txtDepo"
        Me.txtDepo.Size = New System.Drawing.Size(100, 20)
        Me.txtDepo.TabIndex = 10
        '
        'txtNebimParola
        '
        Me.txtNebimParola.Location = New System.Drawing.Point(399, 27)
        Me.txtNebimParola.Name = "txtNebimParola"
        Me.txtNebimParola.Size = New System.Drawing.Size(100, 20)
        Me.txtNebimParola.TabIndex = 4
        '
        'txtSatisFT
        '
        Me.txtSatisFT.Location = New System.Drawing.Point(103, 123)
        Me.txtSatisFT.Name = "txtSatisFT"
        Me.txtSatisFT.Size = New System.Drawing.Size(38, 20)
        Me.txtSatisFT.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 24)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Satış Fiyat Tipi :"
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 24)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Liste Fiyat Tipi :"
        '
        'txtListeFT
        '
        Me.txtListeFT.Location = New System.Drawing.Point(103, 99)
        Me.txtListeFT.Name = "txtListeFT"
        Me.txtListeFT.Size = New System.Drawing.Size(38, 20)
        Me.txtListeFT.TabIndex = 6
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 240)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(87, 24)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Ürün Adı Komb. :"
        '
        'txtUrunAdKomb
        '
        Me.txtUrunAdKomb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUrunAdKomb.Location = New System.Drawing.Point(103, 243)
        Me.txtUrunAdKomb.Name = "txtUrunAdKomb"
        Me.txtUrunAdKomb.Size = New System.Drawing.Size(190, 20)
        Me.txtUrunAdKomb.TabIndex = 20
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(314, 72)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(79, 13)
        Me.Label21.TabIndex = 30
        Me.Label21.Text = "Mağaza Kodu :"
        '
        'txtMagazaKodu
        '
        Me.txtMagazaKodu.Location = New System.Drawing.Point(399, 75)
        Me.txtMagazaKodu.Name = "txtMagazaKodu"
        Me.txtMagazaKodu.Size = New System.Drawing.Size(115, 20)
        Me.txtMagazaKodu.TabIndex = 29
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(328, 96)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(65, 13)
        Me.Label22.TabIndex = 31
        Me.Label22.Text = "Kasa Kodu :"
        '
        'Label23
        '
        Me.Label23.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(318, 120)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(75, 13)
        Me.Label23.TabIndex = 32
        Me.Label23.Text = "Kasiyer Kodu :"
        '
        'txtKasaKodu
        '
        Me.txtKasaKodu.Location = New System.Drawing.Point(399, 99)
        Me.txtKasaKodu.Name = "txtKasaKodu"
        Me.txtKasaKodu.Size = New System.Drawing.Size(115, 20)
        Me.txtKasaKodu.TabIndex = 33
        '
        'txtKasiyerKodu
        '
        Me.txtKasiyerKodu.Location = New System.Drawing.Point(399, 123)
        Me.txtKasiyerKodu.Name = "txtKasiyerKodu"
        Me.txtKasiyerKodu.Size = New System.Drawing.Size(115, 20)
        Me.txtKasiyerKodu.TabIndex = 34
        '
        'Label24
        '
        Me.Label24.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(322, 144)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(71, 13)
        Me.Label24.TabIndex = 35
        Me.Label24.Text = "Hareket Tipi :"
        '
        'txtHareketTipi
        '
        Me.txtHareketTipi.Location = New System.Drawing.Point(399, 147)
        Me.txtHareketTipi.Name = "txtHareketTipi"
        Me.txtHareketTipi.Size = New System.Drawing.Size(115, 20)
        Me.txtHareketTipi.TabIndex = 36
        '
        'btnNebimKaydet
        '
        Me.btnNebimKaydet.Location = New System.Drawing.Point(399, 267)
        Me.btnNebimKaydet.Name = "btnNebimKaydet"
        Me.btnNebimKaydet.Size = New System.Drawing.Size(75, 23)
        Me.btnNebimKaydet.TabIndex = 26
        Me.btnNebimKaydet.Text = "Kaydet"
        Me.btnNebimKaydet.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnTokenAl)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.txtServisToken)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.txtServisParola)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.txtServisKullanici)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.txtServisAdresi)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(626, 331)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "T-Soft"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'btnTokenAl
        '
        Me.btnTokenAl.Location = New System.Drawing.Point(443, 210)
        Me.btnTokenAl.Name = "btnTokenAl"
        Me.btnTokenAl.Size = New System.Drawing.Size(84, 23)
        Me.btnTokenAl.TabIndex = 12
        Me.btnTokenAl.Text = "Kaydet"
        Me.btnTokenAl.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(305, 35)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(44, 13)
        Me.Label17.TabIndex = 11
        Me.Label17.Text = "Token :"
        '
        'txtServisToken
        '
        Me.txtServisToken.Location = New System.Drawing.Point(355, 32)
        Me.txtServisToken.Name = "txtServisToken"
        Me.txtServisToken.Size = New System.Drawing.Size(172, 20)
        Me.txtServisToken.TabIndex = 10
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(178, 35)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(43, 13)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Parola :"
        '
        'txtServisParola
        '
        Me.txtServisParola.Location = New System.Drawing.Point(227, 32)
        Me.txtServisParola.Name = "txtServisParola"
        Me.txtServisParola.Size = New System.Drawing.Size(72, 20)
        Me.txtServisParola.TabIndex = 8
        Me.txtServisParola.Tag = ""
        Me.txtServisParola.Text = "PASSWORD"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 35)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(52, 13)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "Kullanıcı :"
        '
        'txtServisKullanici
        '
        Me.txtServisKullanici.Location = New System.Drawing.Point(88, 32)
        Me.txtServisKullanici.Name = "txtServisKullanici"
        Me.txtServisKullanici.Size = New System.Drawing.Size(84, 20)
        Me.txtServisKullanici.TabIndex = 6
        Me.txtServisKullanici.Tag = ""
        Me.txtServisKullanici.Text = "demo"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(9, 9)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(74, 13)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "Servis Adresi :"
        '
        'txtServisAdresi
        '
        Me.txtServisAdresi.Location = New System.Drawing.Point(89, 6)
        Me.txtServisAdresi.Name = "txtServisAdresi"
        Me.txtServisAdresi.Size = New System.Drawing.Size(438, 20)
        Me.txtServisAdresi.TabIndex = 2
        Me.txtServisAdresi.Text = "http://www.shop.example/rest1/"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Button6)
        Me.TabPage3.Controls.Add(Me.btnSatisFiyat)
        Me.TabPage3.Controls.Add(Me.btnStokUpd)
        Me.TabPage3.Controls.Add(Me.btnSiteAdd)
        Me.TabPage3.Controls.Add(Me.btnStokListe)
        Me.TabPage3.Controls.Add(Me.DataGridView1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(626, 331)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Stok"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button6.Location = New System.Drawing.Point(533, 120)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(90, 23)
        Me.Button6.TabIndex = 5
        Me.Button6.Text = "Liste Fiyatları"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'btnSatisFiyat
        '
        Me.btnSatisFiyat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSatisFiyat.Location = New System.Drawing.Point(533, 91)
        Me.btnSatisFiyat.Name = "btnSatisFiyat"
        Me.btnSatisFiyat.Size = New System.Drawing.Size(90, 23)
        Me.btnSatisFiyat.TabIndex = 4
        Me.btnSatisFiyat.Text = "Satış Fiyatları"
        Me.btnSatisFiyat.UseVisualStyleBackColor = True
        '
        'btnStokUpd
        '
        Me.btnStokUpd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStokUpd.Location = New System.Drawing.Point(533, 62)
        Me.btnStokUpd.Name = "btnStokUpd"
        Me.btnStokUpd.Size = New System.Drawing.Size(90, 23)
        Me.btnStokUpd.TabIndex = 3
        Me.btnStokUpd.Text = "Miktar Güncelle"
        Me.btnStokUpd.UseVisualStyleBackColor = True
        '
        'btnSiteAdd
        '
        Me.btnSiteAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSiteAdd.Location = New System.Drawing.Point(533, 33)
        Me.btnSiteAdd.Name = "btnSiteAdd"
        Me.btnSiteAdd.Size = New System.Drawing.Size(90, 23)
        Me.btnSiteAdd.TabIndex = 2
        Me.btnSiteAdd.Text = "Siteye Aktar"
        Me.btnSiteAdd.UseVisualStyleBackColor = True
        '
        'btnStokListe
        '
        Me.btnStokListe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStokListe.Location = New System.Drawing.Point(533, 4)
        Me.btnStokListe.Name = "btnStokListe"
        Me.btnStokListe.Size = New System.Drawing.Size(90, 23)
        Me.btnStokListe.TabIndex = 1
        Me.btnStokListe.Text = "Liste Yenile"
        Me.btnStokListe.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(4, 4)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(523, 324)
        Me.DataGridView1.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.cbxTransfered)
        Me.TabPage4.Controls.Add(Me.txtOrderStatusID)
        Me.TabPage4.Controls.Add(Me.Label20)
        Me.TabPage4.Controls.Add(Me.Label19)
        Me.TabPage4.Controls.Add(Me.dteTarih)
        Me.TabPage4.Controls.Add(Me.Label18)
        Me.TabPage4.Controls.Add(Me.txtOrderCode)
        Me.TabPage4.Controls.Add(Me.btnOrderTransfered)
        Me.TabPage4.Controls.Add(Me.btnNebimAdd)
        Me.TabPage4.Controls.Add(Me.btnOrderList)
        Me.TabPage4.Controls.Add(Me.DataGridView2)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(626, 331)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Satış"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'cbxTransfered
        '
        Me.cbxTransfered.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxTransfered.AutoSize = True
        Me.cbxTransfered.Checked = True
        Me.cbxTransfered.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxTransfered.Location = New System.Drawing.Point(529, 124)
        Me.cbxTransfered.Name = "cbxTransfered"
        Me.cbxTransfered.Size = New System.Drawing.Size(86, 17)
        Me.cbxTransfered.TabIndex = 14
        Me.cbxTransfered.Text = "Aktarılmayan"
        Me.cbxTransfered.UseVisualStyleBackColor = True
        '
        'txtOrderStatusID
        '
        Me.txtOrderStatusID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrderStatusID.Location = New System.Drawing.Point(529, 97)
        Me.txtOrderStatusID.Name = "txtOrderStatusID"
        Me.txtOrderStatusID.Size = New System.Drawing.Size(87, 20)
        Me.txtOrderStatusID.TabIndex = 13
        Me.txtOrderStatusID.Text = "13"
        '
        'Label20
        '
        Me.Label20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(529, 79)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(86, 13)
        Me.Label20.TabIndex = 12
        Me.Label20.Text = "Sipariş Durum ID"
        '
        'Label19
        '
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(529, 40)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(82, 13)
        Me.Label19.TabIndex = 10
        Me.Label19.Text = "Başlangıç Tarihi"
        '
        'dteTarih
        '
        Me.dteTarih.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dteTarih.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dteTarih.Location = New System.Drawing.Point(529, 57)
        Me.dteTarih.Name = "dteTarih"
        Me.dteTarih.Size = New System.Drawing.Size(86, 20)
        Me.dteTarih.TabIndex = 9
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(537, 3)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(69, 13)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "Sipariş Kodu "
        '
        'txtOrderCode
        '
        Me.txtOrderCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrderCode.Location = New System.Drawing.Point(529, 19)
        Me.txtOrderCode.Name = "txtOrderCode"
        Me.txtOrderCode.Size = New System.Drawing.Size(87, 20)
        Me.txtOrderCode.TabIndex = 7
        '
        'btnOrderTransfered
        '
        Me.btnOrderTransfered.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOrderTransfered.Location = New System.Drawing.Point(529, 207)
        Me.btnOrderTransfered.Name = "btnOrderTransfered"
        Me.btnOrderTransfered.Size = New System.Drawing.Size(90, 23)
        Me.btnOrderTransfered.TabIndex = 6
        Me.btnOrderTransfered.Text = "Akt. İşaretle"
        Me.btnOrderTransfered.UseVisualStyleBackColor = True
        '
        'btnNebimAdd
        '
        Me.btnNebimAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNebimAdd.Location = New System.Drawing.Point(529, 178)
        Me.btnNebimAdd.Name = "btnNebimAdd"
        Me.btnNebimAdd.Size = New System.Drawing.Size(90, 23)
        Me.btnNebimAdd.TabIndex = 5
        Me.btnNebimAdd.Text = "Nebime Aktar"
        Me.btnNebimAdd.UseVisualStyleBackColor = True
        '
        'btnOrderList
        '
        Me.btnOrderList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOrderList.Location = New System.Drawing.Point(529, 149)
        Me.btnOrderList.Name = "btnOrderList"
        Me.btnOrderList.Size = New System.Drawing.Size(90, 23)
        Me.btnOrderList.TabIndex = 4
        Me.btnOrderList.Text = "Listele"
        Me.btnOrderList.UseVisualStyleBackColor = True
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCellsExceptHeader
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Location = New System.Drawing.Point(0, 5)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(523, 323)
        Me.DataGridView2.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(531, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(34, 13)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Limit :"
        '
        'numLimit
        '
        Me.numLimit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numLimit.Location = New System.Drawing.Point(571, 4)
        Me.numLimit.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.numLimit.Name = "numLimit"
        Me.numLimit.Size = New System.Drawing.Size(43, 20)
        Me.numLimit.TabIndex = 8
        Me.numLimit.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(630, 360)
        Me.Controls.Add(Me.numLimit)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numLimit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
