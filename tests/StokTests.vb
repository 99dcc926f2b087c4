Imports NebimToTsoft

''' <summary>
''' The stock tab's tests list Nebim's selection class, send products to the site, update quantities
''' and fetch customer groups. Tests that change Nebim's tables undo the change in a Finally block.
''' </summary>
Public Class StokTests
    ''' <summary>
    ''' This assumes DataGridView1 is bound to a DataTable. After a failed listing, the tests expect
    ''' an empty table rather than no table.
    ''' </summary>
    Private Shared Function Grid(form As Form1) As List(Of DataRow)
        Return CType(form.DataGridView1.DataSource, DataTable).Rows.Cast(Of DataRow)().ToList()
    End Function

    <Fact>
    Public Sub ListeYenileListsTheSelectionClassFromNebim()
        Using form = OpenForm()
            Assert.Empty(Click(form, form.btnStokListe))
            Dim rows = Grid(form)
            ' One row per model and colour. The sizes are gathered into the Bedenler column (see
            ' below).
            Assert.Equal({"ELBISE2026A KRM", "ELBISE2026A LCV", "MDL100 BYZ", "MDL100 SYH"},
                         rows.Select(Function(r) r("sModel") & " " & r("sRenk")).OrderBy(Function(s) s).ToArray())
            Dim black = rows.Single(Function(r) r("sRenk") = "SYH")
            Assert.Equal("Siyah", black("sRenkAdi"))
            Assert.Equal(60.0, black("SatisFiyati"))
            Assert.Equal(75.0, black("ListeFiyati"))
            Assert.Equal(20.0, black("nKdvOrani"))
            Assert.Equal("Tişört", black("kategoriler"))
            Assert.Equal("Yeni Sezon", black("SinifAdi8"))
            Assert.Equal("Basic Tişört", black("stokAciklama1"))
            Assert.Equal("%100 pamuk basic tişört;Rahat kesim", black("sUzunNot"))
            Assert.Equal("<bedenler>", Left(black("Bedenler"), 10))
            ' The sizes of the black row are kept as XML text, one row each for S, M and L.
            Assert.Equal(3, Text.RegularExpressions.Regex.Matches(black("Bedenler"), "<row><sBeden>[SML]</sBeden></row>").Count)
            Assert.Contains("SatisFiyati", form.DataGridView1.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.Name))
        End Using
    End Sub

    <Fact>
    Public Sub ListeYenileWithAWrongNebimPasswordShowsTheLoginError()
        Using form = OpenForm()
            form.txtNebimParola.Text = "wrong"
            Dim shown = Click(form, form.btnStokListe)
            ' The SQL Server login error is shown as the only dialog.
            Assert.StartsWith("Login failed for user 'nebim'.", Assert.Single(shown))
            Assert.Empty(Grid(form))
        End Using
    End Sub

    <Fact>
    Public Sub ListeYenileShowsTheDatabasesErrorForAnUnknownClassType()
        Using form = OpenForm()
            form.txtSecimS.Text = "99"
            ' A class type of 99 makes the program ask for a column named ssinifkodu99. The
            ' database's error names that column, and it is shown as the only dialog.
            Assert.Contains("ssinifkodu99", Assert.Single(Click(form, form.btnStokListe)))
            Assert.Empty(Grid(form))
        End Using
    End Sub

    <Fact>
    Public Sub SiteyeAktarSendsTheSelectedProductsWithSubProductsPricesAndRelations()
        ' black MDL100 has no class 8 code
        Form1.GDSql("update tbStokSinifi set sSinifKodu8 = null where nStokID between 1 and 3", NebimConnection())
        Try
            Using form = OpenForm()
                Click(form, form.btnStokListe)
                form.DataGridView1.ClearSelection()
                For Each row As DataGridViewRow In form.DataGridView1.Rows
                    ' And binds tighter than OrElse, so this selects the navy ELBISE2026A row plus
                    ' every black row.
                    row.Selected = row.Cells("sModel").Value = "ELBISE2026A" AndAlso row.Cells("sRenk").Value = "LCV" OrElse row.Cells("sRenk").Value = "SYH"
                Next
                ' An empty result means the site accepted every product and no error dialog was
                ' opened.
                Assert.Empty(Click(form, form.btnSiteAdd))
            End Using
        Finally
            ' Class 8 code '8' is put back for stocks 1 to 3, so later tests see the usual data.
            Form1.GDSql("update tbStokSinifi set sSinifKodu8 = '8' where nStokID between 1 and 3", NebimConnection())
        End Try
        Dim navy = ShopProduct("ELBISE2026ALCV", "SellingPrice,Stock,Vat,ShortDescription,Details,Label9,SubProducts,CustomerGroupPrices,RelatedProductsBlock1")
        ' The price is compared to 6 decimal places.
        Assert.Equal(200.0, CDbl(navy("SellingPrice")), 6)
        Assert.Equal("10", navy("Vat").ToString())
        Assert.Equal("Askılı, diz boyu", navy("ShortDescription").ToString())
        Assert.Equal("Yazlık viskon elbise", navy("Details").ToString())
        Assert.Equal(1, CInt(navy("Label9")))
        ' sizes S, M, L are stock 10, 11, 12: D1 holds id + 2 and D2 2; D3's 10 stay out
        Assert.Equal({"ELBISE2026ALCVS=14", "ELBISE2026ALCVM=15", "ELBISE2026ALCVL=16"},
                     navy("SubProducts").Select(Function(s) s("SubProductCode").ToString() & "=" & s("Stock").ToString()).ToArray())
        ' The product's stock is the sum of its sizes: 14 + 15 + 16 = 45.
        Assert.Equal("45", navy("Stock").ToString())
        Assert.Equal({"B10", "B20", "PRK"}, navy("CustomerGroupPrices").Select(Function(p) p("CustomerGroupCode").ToString()).ToArray())
        ' Each product is related to the other colour of the same model.
        Assert.Equal("ELBISE2026AKRM", navy("RelatedProductsBlock1").ToString())
        Dim black = ShopProduct("MDL100SYH", "RelatedProductsBlock1,Label8")
        Assert.Equal("MDL100BYZ", black("RelatedProductsBlock1").ToString())
        ' Label8 is 0 for the black product, whose class 8 code was cleared above.
        Assert.Equal(0, CInt(black("Label8")))
    End Sub

    ''' <summary>Nebim's stock of each size of the site's products, over all depots.</summary>
    Private Shared Function NebimStock() As Dictionary(Of String, Double)
        ' The key is the trimmed model, colour and size joined into the site's sub-product code.
        ' The value is the in-minus-out balance over every depot. A stock with no movements sums
        ' to null and is counted as 0.
        Return Nebim("select rtrim(sModel)+rtrim(sRenk)+rtrim(sBeden) as Kod, (select sum(lGirisMiktar1)-sum(lCikisMiktar1) from tbStokFisiDetayi where tbStokFisiDetayi.nStokID=tbStok.nStokID) as Miktar from tbStok") _
            .Rows.Cast(Of DataRow)().ToDictionary(Function(r) CStr(r("Kod")), Function(r) If(IsDBNull(r("Miktar")), 0.0, CDbl(r("Miktar"))))
    End Function

    <Fact>
    Public Sub MiktarGuncelleGivesTheSiteNebimsStock()
        ' the first size of black MDL100 moves to the end of the table, apart from its other sizes
        Form1.GDSql("update tbStok set sAciklama = sAciklama where nStokID = 1", NebimConnection())
        Using form = OpenForm()
            ' A limit of 2 splits the products over several requests, which matters once the moved
            ' size lands apart from its other sizes.
            form.numLimit.Value = 2
            Assert.Empty(Click(form, form.btnStokUpd))
        End Using
        Dim stock = NebimStock()
        Dim products = Shop("product/getProducts", "columns", "ProductCode,Stock,SubProducts", "start", "0", "limit", "500")("data")
        Assert.NotEmpty(products)
        For Each product In products
            ' Only sizes that Nebim knows are compared. The product's stock must then equal the
            ' sum of those sizes.
            Dim sizes = product("SubProducts").Where(Function(s) stock.ContainsKey(s("SubProductCode").ToString())).ToList()
            For Each size In sizes
                Assert.Equal(stock(size("SubProductCode").ToString()), CDbl(size("Stock")))
            Next
            Assert.Equal(sizes.Sum(Function(s) stock(s("SubProductCode").ToString())), CDbl(product("Stock")))
        Next
    End Sub

    <Fact>
    Public Sub MiktarGuncelleRefusedByTheServiceShowsTheError()
        ' a size that Nebim holds and the site does not
        Form1.GDSql("insert into tbStok values (99, 'MDL100SYHXL', 'Basic Tişört', 'MDL100', 'SYH', 'XL', 'K20')", NebimConnection())
        Try
            Using form = OpenForm()
                Assert.Equal({"Hata Oluştu Stok Miktarlari Güncellenemedi..."}, Click(form, form.btnStokUpd))
            End Using
        Finally
            ' The extra size is removed even when the assertion fails.
            Form1.GDSql("delete from tbStok where nStokID = 99", NebimConnection())
        End Try
        ' a login that keeps failing ends the paging with the same error
        Using form = OpenForm()
            ' The stale token forces a new login, and the wrong password makes that login fail
            ' every time.
            form.txtServisToken.Text = "stale"
            form.txtServisParola.Text = "wrong"
            Assert.Equal({"Hata Oluştu Stok Miktarlari Güncellenemedi..."}, Click(form, form.btnStokUpd))
        End Using
    End Sub

    <Fact>
    Public Sub ListeFiyatlariFetchesTheCustomerGroups()
        Using form = OpenForm()
            ' An empty token makes the click fetch a new one before it asks for the groups.
            form.txtServisToken.Text = ""
            Assert.Empty(Click(form, form.Button6))
            Assert.NotEqual("", form.txtServisToken.Text)
        End Using
        ' The log path comes from TSOFT_LOG when it is set, and otherwise from the default below.
        ' Its last line records the groups request.
        Dim log As String = If(Environment.GetEnvironmentVariable("TSOFT_LOG"), "/tmp/tsoft-stub.log")
        Assert.Equal("customer/getCustomerGroups: 3 groups", IO.File.ReadAllLines(log).Last())
    End Sub
End Class
