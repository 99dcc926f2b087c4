Imports NebimToTsoft

''' <summary>
''' The sales tab's tests share one database and one shop service, so their writes carry over:
''' orders they transfer stay marked, and the rows they insert remain. Tests that change shared
''' settings restore them in a Finally block.
''' </summary>
Public Class SatisTests
    ''' <summary>
    ''' Returns the codes of the listed orders, sorted so that assertions do not depend on the
    ''' grid's row order. When no table has been bound yet, it returns an empty array.
    ''' </summary>
    Private Shared Function OrderCodes(form As Form1) As String()
        Dim table As DataTable = form.DataGridView2.DataSource
        If table Is Nothing Then Return {}
        Return table.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("OrderCode"))).OrderBy(Function(c) c).ToArray()
    End Function

    ''' <summary>
    ''' The selection is cleared first, so after this call exactly the rows whose OrderCode is among
    ''' codes are selected, and any earlier selection is dropped.
    ''' </summary>
    Private Shared Sub SelectOrders(form As Form1, ParamArray codes() As String)
        form.DataGridView2.ClearSelection()
        For Each row As DataGridViewRow In form.DataGridView2.Rows
            row.Selected = codes.Contains(CStr(row.Cells("OrderCode").Value))
        Next
    End Sub

    ''' <summary>
    ''' Asks the shop for orders with this code that are marked transferred, within the month the
    ''' sample orders fall in. It returns the count as text, so "1" means the order is marked and
    ''' "0" means it is not.
    ''' </summary>
    Private Shared Function Transferred(code As String) As String
        Return Shop("order2/getOrders", "IsTransferred", "1", "start", "0", "limit", "50", "OrderCode", code, "OrderStatusId", "",
                    "OrderDateTimeStart", "2026-12-1T00:00:00Z", "OrderDateTimeEnd", "2026-12-31T23:59:59Z")("data").Count.ToString()
    End Function

    <Fact>
    Public Sub ListeleFiltersByDayCodeAndTransfer()
        Using form = OpenForm()
            ' An empty result means the listing opened no message box and no error dialog.
            Assert.Empty(Click(form, form.btnOrderList))
            Dim listed = OrderCodes(form)
            Assert.Contains("TS1003", listed)
            Assert.Contains("TS1004", listed)
            Assert.DoesNotContain("TS1005", listed)
            Assert.DoesNotContain("TS1006", listed)

            ' A code in the box narrows the same day's listing to that one order.
            form.txtOrderCode.Text = "TS1004"
            Click(form, form.btnOrderList)
            Assert.Equal({"TS1004"}, OrderCodes(form))

            ' The code box is cleared so that only the checkbox differs from the first listing.
            ' Unchecking it swaps the listing to the other set of orders: TS1005 appears and
            ' TS1004 drops out.
            form.txtOrderCode.Text = ""
            form.cbxTransfered.Checked = False
            Click(form, form.btnOrderList)
            Assert.Contains("TS1005", OrderCodes(form))
            Assert.DoesNotContain("TS1004", OrderCodes(form))
        End Using
    End Sub

    <Fact>
    Public Sub AktIsaretleMarksTheSelectedOrdersAndReloads()
        Using form = OpenForm()
            ' One day earlier than the form's default date, only TS1006 is listed.
            form.dteTarih.Value = New Date(2026, 12, 4)
            Click(form, form.btnOrderList)
            Assert.Equal({"TS1006"}, OrderCodes(form))
            SelectOrders(form, "TS1006")
            ' After marking, the list is reloaded, and the marked order no longer matches the
            ' listing, so the grid is empty.
            Assert.Empty(Click(form, form.btnOrderTransfered))
            Assert.Empty(OrderCodes(form))
        End Using
        ' The mark is checked on the service itself after the form has been disposed.
        Assert.Equal("1", Transferred("TS1006"))
    End Sub

    <Fact>
    Public Sub NebimeAktarWritesTheCardAndTheTransferOrder()
        ' This is the balance (in minus out) of stock 2 in depot D1. It is read before and after
        ' the transfer to show how much left the depot.
        Dim stockSql As String = "select sum(lGirisMiktar1)-sum(lCikisMiktar1) from tbStokFisiDetayi where sDepo='D1' and nStokID=2"
        Dim before As Double = Nebim(stockSql).Rows(0)(0)
        Using form = OpenForm()
            Click(form, form.btnOrderList)
            SelectOrders(form, "TS1001", "TS1002")
            ' No dialog means neither selected order had an unknown product or payment.
            Assert.Empty(Click(form, form.btnNebimAdd))
            Assert.DoesNotContain("TS1001", OrderCodes(form))
        End Using
        Assert.Equal("1", Transferred("TS1001"))
        Assert.Equal("1", Transferred("TS1002"))

        ' All sales are read with their VAT groups, and the customer's name is added by a
        ' subquery. The sales are then picked out by invoice number.
        Dim sales = Nebim("select lFaturaNo, lMalBedeli, lMalIskontoTutari, lNetTutar, nKargoKdvOrani, lKargoTutari, sYaziIle, nAlisverisID, " &
                          "nKdvOrani1, lKdv1, lKdvMatrahi1, nKdvOrani2, lKdv2, lKdvMatrahi2, " &
                          "(select sAdi from tbMusteri where tbMusteri.nMusteriID=tbAlisVeris.nMusteriID) as Musteri from tbAlisVeris").Rows.Cast(Of DataRow)()
        Dim card = sales.Single(Function(r) r("lFaturaNo") = "1001")
        Assert.Equal("Ayşe Yılmaz", card("Musteri"))
        Assert.Equal(280.0, card("lNetTutar"))
        ' The amount in words follows the same format as the theory at the end of this class, here
        ' for the net total of 280.
        Assert.Equal(" İKİ YÜZ SEKSEN  TL,   KRŞ", card("sYaziIle"))
        ' VAT groups: rate, VAT and the VAT-exclusive total of the 60 (50 + 10) and 220 (200 + 20) lines
        Assert.Equal({20.0, 10.0, 50.0, 10.0, 20.0, 200.0},
                     {"nKdvOrani1", "lKdv1", "lKdvMatrahi1", "nKdvOrani2", "lKdv2", "lKdvMatrahi2"}.Select(Function(c) CDbl(card(c))).ToArray())
        ' The second sale has goods of 100 less a discount of 10. Its spelled amount is for 90, so
        ' the cargo fee of 10 at 20% VAT is kept apart from that figure.
        Dim transfer = sales.Single(Function(r) r("lFaturaNo") = "1002")
        Assert.Equal(100.0, transfer("lMalBedeli"))
        Assert.Equal(10.0, transfer("lMalIskontoTutari"))
        Assert.Equal(20.0, transfer("nKargoKdvOrani"))
        Assert.Equal(10.0, transfer("lKargoTutari"))
        Assert.Equal(" DOKSAN  TL,   KRŞ", transfer("sYaziIle"))
        Assert.Equal("Mehmet", transfer("Musteri"))

        ' the new customer with its class, guarantor and ID rows; the existing one updated
        Assert.Equal(1, Nebim("select * from tbMusteri where lKodu='601'").Rows.Count)
        ' Each of these four tables must hold exactly one row for the customer code 601 that the
        ' transfer created.
        For Each table In {"tbMusteriSinifi", "tbMusteriKefil1", "tbMusteriKefil2", "tbMusteriNufusu"}
            Assert.Equal(1, Nebim("select * from " & table & " where nMusteriID=(select nMusteriID from tbMusteri where lKodu='601')").Rows.Count)
        Next
        ' For the existing customer 501, the email and the class code are overwritten rather than
        ' duplicated.
        Assert.Equal("mehmet@example.com", Nebim("select sEmail from tbMusteri where lKodu='501'").Rows(0)(0))
        Assert.Equal("B10", Nebim("select sSinifKodu1 from tbMusteriSinifi where nMusteriID=(select nMusteriID from tbMusteri where lKodu='501')").Rows(0)(0))

        ' a stock line per order line and the cargo line, each tied to its sale
        Dim lines = Nebim("select sStokKodu, lCikisMiktar1, sDepo, nAlisverisID, nKdvYuzdesi from tbStokFisiDetayi where nAlisverisID is not null").Rows.Cast(Of DataRow)()
        ' The pairs are sorted as "code=quantity". Each order line and the cargo fee get their own
        ' stock line.
        Assert.Equal({"ELBISE2026AKRM S=2", "KARGOBEDELI1=1", "MDL100BYZL=1", "MDL100SYHM=1"},
                     lines.Select(Function(r) r("sStokKodu") & "=" & r("lCikisMiktar1")).OrderBy(Function(s) s).ToArray())
        ' The cargo line belongs to the second sale, which is the one that carries the cargo
        ' fields.
        Assert.Equal(transfer("nAlisverisID"), lines.Single(Function(r) r("sStokKodu") = "KARGOBEDELI1")("nAlisverisID"))
        Assert.Equal(20.0, CDbl(lines.Single(Function(r) r("sStokKodu") = "MDL100SYHM")("nKdvYuzdesi")), 6)
        ' Exactly one unit of stock 2 left depot D1 across both sales.
        Assert.Equal(before - 1, CDbl(Nebim(stockSql).Rows(0)(0)))

        Dim payments = Nebim("select nAlisverisID, sOdemeSekli, lOdemeTutar from tbOdeme").Rows.Cast(Of DataRow)()
        ' The card sale's payment is written as method PY, and the second sale's as H.
        Assert.Equal("PY", payments.Single(Function(r) r("nAlisverisID") = card("nAlisverisID"))("sOdemeSekli"))
        Assert.Equal("H", payments.Single(Function(r) r("nAlisverisID") = transfer("nAlisverisID"))("sOdemeSekli"))
    End Sub

    <Fact>
    Public Sub NebimeAktarListsUnknownProductsAndPaymentsAndWritesNothingForThem()
        Using form = OpenForm()
            Click(form, form.btnOrderList)
            SelectOrders(form, "TS1003", "TS1004")
            ' Both problems come back as rows of a single error dialog. Each row reads
            ' "order|item|message".
            Dim shown = Assert.Single(Click(form, form.btnNebimAdd))
            Assert.Equal({"TS1003|MDL999SYHM|Eski Sezon Gömlek - Siyah Stok Nebim Sisteminde bulunamadi",
                          "TS1004|Kapıda Ödeme|Odeme Şekli Nebim Sisteminde bulunamadi"}, shown.Split(CChar(vbLf)).OrderBy(Function(s) s).ToArray())
            ' An order with a problem stays in the list, unmarked. The checks below show that
            ' neither order was marked and that no sale row was written.
            Assert.Contains("TS1003", OrderCodes(form))
        End Using
        Assert.Equal("0", Transferred("TS1003"))
        Assert.Equal("0", Transferred("TS1004"))
        Assert.Empty(Nebim("select * from tbAlisVeris where lFaturaNo in ('1003','1004')").Rows)
    End Sub

    <Fact>
    Public Sub NebimeAktarChecksTheCardMethodAndTakesLinesWithoutColourOrNetPrice()
        ' TS1007 is paid by card; its second line has no colour (Property1) and no VAT-exclusive price
        Form1.GDSql("update tbOdemeSekli set sAciklama = 'PAYU' where sOdemeSekli = 'PY'", NebimConnection())
        ' The Finally block restores the description even if an assertion fails. Later runs depend
        ' on PY being found by its full description.
        Try
            Using form = OpenForm()
                form.dteTarih.Value = New Date(2026, 12, 6)
                Click(form, form.btnOrderList)
                SelectOrders(form, "TS1007")
                ' With the description renamed, the card payment's text no longer matches any
                ' method, so the order is refused as an unknown payment.
                Assert.Equal({"TS1007|PAYU KREDİ KARTI|Odeme Şekli Nebim Sisteminde bulunamadi"}, Click(form, form.btnNebimAdd))
            End Using
            Assert.Empty(Nebim("select * from tbAlisVeris where lFaturaNo = '1007'").Rows)
        Finally
            Form1.GDSql("update tbOdemeSekli set sAciklama = 'PAYU KREDİ KARTI' where sOdemeSekli = 'PY'", NebimConnection())
        End Try
        ' Once the description is restored, the same order goes through.
        Using form = OpenForm()
            form.dteTarih.Value = New Date(2026, 12, 6)
            Click(form, form.btnOrderList)
            SelectOrders(form, "TS1007")
            Assert.Empty(Click(form, form.btnNebimAdd))
        End Using
        Assert.Equal("1", Transferred("TS1007"))
        Dim sale = Nebim("select nAlisverisID, nKdvOrani1, lKdv1, lKdvMatrahi1 from tbAlisVeris where lFaturaNo = '1007'").Rows(0)
        ' Only VAT group 1 is filled: rate 20, VAT 10 and a VAT-exclusive total of 50.
        Assert.Equal({20.0, 10.0, 50.0}, {"nKdvOrani1", "lKdv1", "lKdvMatrahi1"}.Select(Function(c) CDbl(sale(c))).ToArray())
        ' Both lines are written, including the one that has no colour and no VAT-exclusive price.
        Assert.Equal({"MDL100BYZS", "MDL100SYHL"}, Nebim("select sStokKodu from tbStokFisiDetayi where nAlisverisID = " & sale("nAlisverisID") & " order by 1").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray())
        Assert.Equal("PY", Nebim("select sOdemeSekli from tbOdeme where nAlisverisID = " & sale("nAlisverisID")).Rows(0)(0))
    End Sub

    ''' <summary>
    ''' The expected strings show the format: a leading space, then the lira part, "TL,", then the
    ''' part after the point as kuruş. A double space appears before TL when the lira words end on a
    ''' round hundred or thousand, as with 1500 and 120000. The fraction is read as two digits, so
    ''' ".5" and ".05" give different kuruş words.
    ''' </summary>
    <Theory>
    <InlineData("7", " YEDİ TL,   KRŞ")>
    <InlineData("45", " KIRK BEŞ TL,   KRŞ")>
    <InlineData("305", " ÜÇ YÜZ BEŞ TL,   KRŞ")>
    <InlineData("1500", " BİN BEŞ YÜZ  TL,   KRŞ")>
    <InlineData("2005", " İKİ BİN BEŞ TL,   KRŞ")>
    <InlineData("12345", " ON İKİ BİN ÜÇ YÜZ KIRK BEŞ TL,   KRŞ")>
    <InlineData("120000", " YÜZ YİRMİ BİN  TL,   KRŞ")>
    <InlineData("12.5", " ON İKİ TL,  ELLİ  KRŞ")>
    <InlineData("100.05", " YÜZ  TL,  BEŞ KRŞ")>
    Public Sub SayiYaziSpellsTheAmount(amount As String, words As String)
        Assert.Equal(words, SayiYazi.yaziyacevir(amount))
    End Sub
End Class
