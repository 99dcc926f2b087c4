Option Compare Text

Imports System.Data.SqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " addtbStokFisiDetayi "

    ''' <summary>
    ''' Writes one tbStokFisiDetayi row for each line in xDet and links every row to the sale number
    ''' nAlisVerisID that addtbAlisVeris returned. The shipping line that addNebim appends is
    ''' written here too.
    ''' </summary>
    Private Sub addtbStokFisiDetayi(ByVal xdata As DataRow, ByVal xDet As DataTable, ByVal nAlisVerisID As String)


        Dim nebimConnection As New SqlConnection("Server=" & txtNebimSunucu.Text & ";Database=" & txtNebimVT.Text & " ;User Id=" & txtNebimKullanici.Text & ";Password=" & txtNebimParola.Text & "")
        Dim nStokFisiID As String
        Dim kdvTutari As Decimal
        Dim KDVOrani As Double
        Dim sKodu As String
        For Each satir As DataRow In xDet.Rows


            nStokFisiID = ""

            ' The increment runs before the select in the same batch, so each line gets a new
            ' number from the shared tbStokSiraNo counter. A stored nSonID of 100 becomes 101, and
            ' 101 is used. This counter is not filtered by sDepo.
            nStokFisiID = nStokFisiID & " Update tbStokSiraNo set nSonID = nSonID + 1 where nSiraIndex  = 1 "
            nStokFisiID = nStokFisiID & vbCr
            nStokFisiID = nStokFisiID & " select nSonID from tbStokSiraNo Where nSiraIndex = 1 "
            ' GDCell returns Nothing when the select finds no row. Joining Nothing into the string
            ' gives an empty literal at the first value.
            nStokFisiID = GDCell(nStokFisiID, nebimConnection)

            Dim xSql As String = ""
            ' Uses the same conversion that addNebim checks against tbStok, so a line that passed
            ' that check finds its nStokID here. The shipping line has empty properties and
            ' becomes plain "KARGOBEDELI1".
            sKodu = StokKoduCevir(satir("ProductCode"), satir("Property1"), satir("Property2"))

            ' There is no column list, so the values are positional and must stay in
            ' tbStokFisiDetayi column order. Inserting or removing one shifts every later column.
            xSql = xSql & " INSERT INTO tbStokFisiDetayi "
            xSql = xSql & " VALUES( "
            xSql = xSql & "'" & nStokFisiID & "'"
            ' The subquery gives NULL when no stock row matches. If more than one row matches, SQL
            ' Server raises an error.
            xSql = xSql & ",(select nStokID from tbStok where sKodu='" & EscapeSql(sKodu) & "')"
            xSql = xSql & ",convert (char(10),'" & EscapeSql(Mid(xdata("OrderDate"), 1, 10)) & "' , 103)"
            xSql = xSql & ",0"
            xSql = xSql & ",(select nMusteriID from tbMusteri where lKodu='" & EscapeSql(xdata("CustomerId")) & "')"
            xSql = xSql & ",'P'"
            xSql = xSql & ",convert (char(10),'" & EscapeSql(Mid(xdata("OrderDate"), 1, 10)) & "' , 103)"
            xSql = xSql & ",'" & EscapeSql(xdata("OrderID")) & "'"
            xSql = xSql & ",3"
            xSql = xSql & ",'" & EscapeSql(txtMagazaKodu.Text) & "'"
            xSql = xSql & ",0"
            xSql = xSql & ",'P'"
            xSql = xSql & ",'" & EscapeSql(txtKasiyerKodu.Text) & "'"
            xSql = xSql & ",''"
            xSql = xSql & ",''"
            xSql = xSql & ",convert (char(10),'" & EscapeSql(Mid(xdata("OrderDate"), 1, 10)) & "' , 103)"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",'" & EscapeSql(satir("Quantity")) & "'"
            xSql = xSql & ",'0'"

            ' The VAT amount is the gross price minus the net price, and an empty net price counts
            ' as 0. With a gross of 236 and a net of 200, kdvTutari is 36.
            kdvTutari = satir("SellingPriceWithoutDiscount") - IIf(IsDBNull(satir("SellingPriceWithoutVat")), 0, satir("SellingPriceWithoutVat"))
            ' The rate is VAT over net times 100. In the example, 36 / (236 − 36) * 100 = 18. When
            ' there is no VAT amount, the rate is 0.
            KDVOrani = IIf(kdvTutari > 0, (kdvTutari / (satir("SellingPriceWithoutDiscount") - kdvTutari)) * 100, 0)
            ' Caps the rate at 99.99, so a net price near zero cannot give a larger rate.
            KDVOrani = IIf(KDVOrani > 99.99, 99.99, KDVOrani)
            ' Net unit price is (gross − VAT) / Quantity. With 236, 36 and a quantity of 2, this
            ' gives 100.
            xSql = xSql & ",'" & (satir("SellingPriceWithoutDiscount") - kdvTutari) / satir("Quantity") & "'"
            xSql = xSql & ",'" & satir("SellingPriceWithoutDiscount") - kdvTutari & "'"
            xSql = xSql & ",''"
            ' Adds the VAT to SellingPrice and divides by the quantity. A SellingPrice of 200 with
            ' 36 VAT and a quantity of 2 gives 118 per unit and 236 in total.
            xSql = xSql & ",'" & (satir("SellingPrice") + kdvTutari) / satir("Quantity") & "'"
            xSql = xSql & ",'" & satir("SellingPrice") + kdvTutari & "'"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",'" & KDVOrani & "'"
            xSql = xSql & ",'" & kdvTutari & "'"
            xSql = xSql & ",''"
            xSql = xSql & ",0"
            xSql = xSql & ",Null"
            xSql = xSql & ",0"
            xSql = xSql & ",Null"
            xSql = xSql & ",null"
            xSql = xSql & ",'" & EscapeSql(satir("Vat")) & "'"
            xSql = xSql & ",0"
            xSql = xSql & ",'" & EscapeSql(sKodu) & "'"
            xSql = xSql & ",'1'"
            xSql = xSql & ",0"
            xSql = xSql & ",'sa'"
            xSql = xSql & ",getdate()"
            xSql = xSql & ",''"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",''"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",null"
            ' Holds the sale header number, which ties this line to its tbAlisVeris row.
            xSql = xSql & ",'" & nAlisVerisID & "'"
            xSql = xSql & ",null"
            xSql = xSql & ",null"
            xSql = xSql & ",''"
            xSql = xSql & ",''"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",'sa'"
            xSql = xSql & ",getdate()"
            xSql = xSql & ")"
            GDSql(xSql, nebimConnection, "ymd")
        Next

    End Sub

#End Region

#Region " addtbAlisVeris "

    ''' <summary>
    ''' Totals the order lines, takes a store-scoped sale number, inserts one tbAlisVeris row and
    ''' returns that number. addNebim passes the number on to addtbStokFisiDetayi and addtbOdeme.
    ''' </summary>
    Private Function addtbAlisVeris(ByVal xdata As DataRow, ByVal xDet As DataTable) As String


        Dim nFaturaAlisVerisID As String

        Dim MalToplami As Decimal = 0
        Dim KDVOrani As Decimal = 0
        Dim KDVOrani1 As Decimal = 0
        Dim KDVOrani2 As Decimal = 0
        Dim KDVTutari As Decimal = 0
        Dim KDVTutari1 As Decimal = 0
        Dim KDVTutari2 As Decimal = 0
        Dim KDVsizToplam As Decimal = 0
        Dim KDVsizToplam1 As Decimal = 0
        Dim KDVsizToplam2 As Decimal = 0

        For Each rw As DataRow In xDet.Rows

            ' Counts units, not money. Lines with quantities 2 and 3 give 5.
            MalToplami = MalToplami + rw("Quantity")

            ' Fills up to three rate slots in the order the rates first appear. The rates 18, 8,
            ' 18, 1 give KDVOrani 18, KDVOrani1 8 and KDVOrani2 1. A fourth distinct rate gets no
            ' slot, so its lines are not added to any total.
            If KDVOrani = 0 Then
                KDVOrani = rw("Vat")
            End If

            If KDVOrani <> rw("Vat") Then
                If KDVOrani1 = 0 Then
                    KDVOrani1 = rw("Vat")
                End If
                If KDVOrani1 <> rw("Vat") Then
                    If KDVOrani2 = 0 Then
                        KDVOrani2 = rw("Vat")
                    End If
                End If
            End If

            ' The first slot that equals the line's rate takes that line. A line with an empty or
            ' non-positive net price adds nothing. A gross of 118 with a net of 100 adds 18 to the
            ' tax and 100 to the net total.
            Select Case rw("Vat")

                Case KDVOrani

                    If IIf(IsDBNull(rw("SellingPriceWithoutVat")), 0, rw("SellingPriceWithoutVat")) > 0 Then
                        KDVTutari = KDVTutari + (rw("SellingPriceWithoutDiscount") - rw("SellingPriceWithoutVat"))
                        KDVsizToplam = KDVsizToplam + rw("SellingPriceWithoutVat")
                    End If

                Case KDVOrani1

                    If IIf(IsDBNull(rw("SellingPriceWithoutVat")), 0, rw("SellingPriceWithoutVat")) > 0 Then
                        KDVTutari1 = KDVTutari1 + (rw("SellingPriceWithoutDiscount") - rw("SellingPriceWithoutVat"))
                        KDVsizToplam1 = KDVsizToplam1 + rw("SellingPriceWithoutVat")
                    End If

                Case KDVOrani2

                    If IIf(IsDBNull(rw("SellingPriceWithoutVat")), 0, rw("SellingPriceWithoutVat")) > 0 Then
                        KDVTutari2 = KDVTutari2 + (rw("SellingPriceWithoutDiscount") - rw("SellingPriceWithoutVat"))
                        KDVsizToplam2 = KDVsizToplam2 + rw("SellingPriceWithoutVat")
                    End If

            End Select

        Next

        Dim nebimConnection As New SqlConnection("Server=" & txtNebimSunucu.Text & ";Database=" & txtNebimVT.Text & " ;User Id=" & txtNebimKullanici.Text & ";Password=" & txtNebimParola.Text & "")

        Dim xSql As String
        xSql = ""
        ' The counter is per store (sDepo) with index 1. addtbOdeme uses index 2 of the same table
        ' for payment numbers.
        xSql = xSql & " update tbAVSiraNo set nSonID = nSonID + 1 where nSiraIndex = 1 and sDepo = '" + EscapeSql(txtMagazaKodu.Text) + "' "
        xSql = xSql & vbCr
        xSql = xSql & " select nSonID from tbAVSiraNo Where nSiraIndex = 1 and sDepo = '" + EscapeSql(txtMagazaKodu.Text) + "' "
        ' If the store has no counter row, this is Nothing. The insert then gets an empty number
        ' and the function returns Nothing.
        nFaturaAlisVerisID = GDCell(xSql, nebimConnection)

        Dim xSql1 As String
        xSql1 = ""
        ' The values are positional, so their order must match the tbAlisVeris columns exactly.
        xSql1 = xSql1 & " insert into tbAlisVeris "
        xSql1 = xSql1 & " VALUES ("
        xSql1 = xSql1 & "'" & nFaturaAlisVerisID & "'"
        xSql1 = xSql1 & ",'P'"
        xSql1 = xSql1 & ",convert (char(10),'" & EscapeSql(Mid(xdata("OrderDate"), 1, 10)) & "' , 103)"
        xSql1 = xSql1 & ",'3'"
        xSql1 = xSql1 & ",'" & EscapeSql(xdata("OrderID")) & "'"
        xSql1 = xSql1 & ",(select nMusteriID from tbMusteri where lKodu='" & EscapeSql(xdata("CustomerId")) & "')"
        xSql1 = xSql1 & ",'" & EscapeSql(txtMagazaKodu.Text) & "'"
        xSql1 = xSql1 & ",'" & EscapeSql(txtKasiyerKodu.Text) & "'"
        xSql1 = xSql1 & ",'" & EscapeSql(xdata("CustomerName")) & "'"
        xSql1 = xSql1 & ",'" & EscapeSql(xdata("CustomerName")) & "'"
        xSql1 = xSql1 & ",'" & MalToplami & "'"
        ' Adds the voucher back onto the total. Val reads text up to the first non-numeric
        ' character, so an empty voucher is 0. A total of 90 with a voucher of 10 gives 100.
        xSql1 = xSql1 & ",'" & EscapeSql(Val(xdata("OrderTotalPrice")) + Val(xdata("VoucherDiscountValue"))) & "'"
        ' An empty voucher value is stored as 0.
        xSql1 = xSql1 & ",'" & EscapeSql(IIf(xdata("VoucherDiscountValue") = "", 0, xdata("VoucherDiscountValue"))) & "'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'0'"
        ' The cargo rate, net and VAT are filled only when there is a cargo charge. A charge of
        ' 23.6 with 20 net gives 3.6 VAT. IIf evaluates both branches, so these columns are read
        ' even when the charge is 0.
        xSql1 = xSql1 & ",'" & EscapeSql(IIf(xdata("CargoChargeWithVat") > 0, xdata("CargoVatPercent"), 0)) & "'"
        xSql1 = xSql1 & ",'" & EscapeSql(IIf(xdata("CargoChargeWithVat") > 0, xdata("CargoChargeWithoutVat"), 0)) & "'"
        xSql1 = xSql1 & ",'" & EscapeSql(IIf(xdata("CargoChargeWithVat") > 0, xdata("CargoChargeWithVat") - xdata("CargoChargeWithoutVat"), 0)) & "'"
        ' The three slots follow in order as rate, VAT and net. Unused slots stay 0.
        xSql1 = xSql1 & ",'" & KDVOrani & "'"
        xSql1 = xSql1 & ",'" & KDVTutari & "'"
        xSql1 = xSql1 & ",'" & KDVsizToplam & "'"
        xSql1 = xSql1 & ",'" & KDVOrani1 & "'"
        xSql1 = xSql1 & ",'" & KDVTutari1 & "'"
        xSql1 = xSql1 & ",'" & KDVsizToplam1 & "'"
        xSql1 = xSql1 & ",'" & KDVOrani2 & "'"
        xSql1 = xSql1 & ",'" & KDVTutari2 & "'"
        xSql1 = xSql1 & ",'" & KDVsizToplam2 & "'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'" & EscapeSql(xdata("OrderTotalPrice")) & "'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",''"
        xSql1 = xSql1 & ",'" & EscapeSql(xdata("OrderTotalPrice")) & "'"
        xSql1 = xSql1 & ",'1'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'" & EscapeSql(txtKasaKodu.Text) & "'"
        xSql1 = xSql1 & ",'sa'"
        xSql1 = xSql1 & ",getdate()"
        xSql1 = xSql1 & ",'" & SayiYazi.yaziyacevir(xdata("OrderTotalPrice")) & "'"
        xSql1 = xSql1 & ")"

        GDSql(xSql1, nebimConnection, "ymd")
        ' addNebim uses this number to link the stock lines and the payment.
        Return nFaturaAlisVerisID
    End Function

#End Region

    ''' <summary>
    ''' Returns the first column of the first row as text, or Nothing when there are no rows. Any
    ''' further rows or columns are ignored, and a DBNull cell becomes an empty string.
    ''' </summary>
    Public Shared Function GDCell(ByVal sqlCumle As String, ByVal connection As SqlConnection) As String
        Dim gdt As DataTable = GDTable(sqlCumle, connection, "dmy")

        If gdt.Rows.Count = 0 Then
            Return Nothing
        Else
            Return (gdt.Rows(0)(0).ToString)
        End If
    End Function

#Region " Row "

    ''' <summary>
    ''' Returns the whole first row, or Nothing when the query finds no rows. addtbOdeme indexes the
    ''' result straight away, so it relies on a matching row being present.
    ''' </summary>
    Public Shared Function GDRow(ByVal sqlCumle As String, ByVal connection As SqlConnection) As DataRow

        Dim gdt As DataTable = GDTable(sqlCumle, connection, "dmy")

        If gdt.Rows.Count = 0 Then
            Return Nothing
        Else
            Return (gdt.Rows(0))
        End If

    End Function

#End Region

    Private Sub btnSatisFiyat_Click(sender As Object, e As EventArgs) Handles btnSatisFiyat.Click

    End Sub
End Class
