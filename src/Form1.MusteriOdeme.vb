' Copies an order's customer and payment data from DataRow objects into SQL Server tables. The
' connection details and the store, cashier and till codes come from text boxes on the form.
' addtbMusteri either inserts a new customer, with its related class, guarantor and population
' rows, or updates the existing one, keyed on the customer code in lKodu. addtbOdeme takes the
' next payment number from a per-store counter and inserts one payment row for a given shopping
' record ID. Row and form values are spliced into SQL text through EscapeSql, and Option Compare
' Text makes string comparisons here, such as the payment type check, case-insensitive.
Option Compare Text

Imports System.Data.SqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a '...' SQL literal. Joining with ""
    ''' turns Nothing or DBNull into an empty string.
    ''' </summary>
    Private Function EscapeSql(value As Object) As String
        ' For example, O'Brien becomes O''Brien, which SQL Server reads back as O'Brien.
        Return (value & "").Replace("'", "''")
    End Function

    Private Sub addtbMusteri(xdata As DataRow)

        Dim cn As SqlConnection
        Dim xSQL As String
        Dim rs As DataTable
        cn = New SqlConnection("Server=" & txtNebimSunucu.Text & ";Database=" & txtNebimVT.Text & " ;User Id=" & txtNebimKullanici.Text & ";Password=" & txtNebimParola.Text)
        ' This matches lkodu against the incoming CustomerId, and the row count alone chooses
        ' between the insert and update branches below.
        rs = GDTable("select * from tbMusteri where lkodu='" & EscapeSql(xdata("CustomerId")) & "'", cn, "dmy")

        xSQL = ""
        If rs.Rows.Count = 0 Then
            ' The values are positional, so their order and count must match the tbMusteri column
            ' layout exactly; adding or reordering a table column breaks this statement.
            xSQL = xSQL & " insert into tbMusteri "
            xSQL = xSQL & " values("
            xSQL = xSQL & "'" & EscapeSql(txtMagazaKodu.Text) & "'"
            xSQL = xSQL & ",'" & EscapeSql(xdata("CustomerId")) & "'"
            xSQL = xSQL & ",'" & EscapeSql(xdata("CustomerName")) & "'"
            xSQL = xSQL & ",'" & EscapeSql(xdata("CustomerName")) & "'"
            xSQL = xSQL & ",'3'"
            xSQL = xSQL & ",'0'"
            xSQL = xSQL & ",getdate()"
            xSQL = xSQL & ",0"
            xSQL = xSQL & ",0"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",'" & EscapeSql(xdata("InvoiceTaxdep")) & "'"
            xSQL = xSQL & ",'" & EscapeSql(xdata("InvoiceTaxno")) & "'"
            xSQL = xSQL & ",'1'"
            xSQL = xSQL & ",'" & EscapeSql(xdata("CustomerUsername")) & "'"
            xSQL = xSQL & ",'" & EscapeSql(xdata("InvoiceCompany")) & "'"
            ' Mid splits the address across two 60-character fields. A 75-character address puts
            ' characters 1–60 here and 61–75 on the next line, an address of 60 or fewer
            ' characters leaves the second field empty, and anything past 120 is dropped.
            xSQL = xSQL & ",'" & EscapeSql(Mid(xdata("InvoiceAddress"), 1, 60)) & "'"
            xSQL = xSQL & ",'" & EscapeSql(Mid(xdata("InvoiceAddress"), 61, 60)) & "'"
            xSQL = xSQL & ",'" & EscapeSql(xdata("InvoiceTown")) & "'"
            xSQL = xSQL & ",'" & EscapeSql(xdata("InvoiceCity")) & "'"
            xSQL = xSQL & ",'" & EscapeSql(xdata("InvoiceZipcode")) & "'"
            xSQL = xSQL & ",'" & EscapeSql(xdata("InvoiceMobile")) & "'"
            xSQL = xSQL & ",'" & EscapeSql(Mid(xdata("DeliveryAddress"), 1, 60)) & "'"
            xSQL = xSQL & ",'" & EscapeSql(Mid(xdata("DeliveryAddress"), 61, 60)) & "'"
            xSQL = xSQL & ",'" & EscapeSql(xdata("DeliveryTown")) & "'"
            xSQL = xSQL & ",'" & EscapeSql(xdata("DeliveryZipcode")) & "'"
            xSQL = xSQL & ",'" & EscapeSql(xdata("DeliveryCity")) & "'"
            xSQL = xSQL & ",'" & EscapeSql(xdata("DeliveryMobile")) & "'"
            xSQL = xSQL & ",'" & EscapeSql(xdata("CustomerCode")) & "'"
            xSQL = xSQL & ",'0'"
            xSQL = xSQL & ",'01/01/1900'"
            xSQL = xSQL & ",'01/01/1900'"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",'" & EscapeSql(xdata("DeliveryCountry")) & "'"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",'telreno'"
            xSQL = xSQL & ",getdate()"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",'" & EscapeSql(xdata("CustomerPhone")) & "'"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ")"
            ' This insert runs on its own before the batch below, because each following statement
            ' finds the new nMusteriID through a subquery on lKodu and needs the row to exist
            ' already.
            GDSql(xSQL, cn, "dmy") 'ilk müşteri 

            xSQL = ""
            xSQL = xSQL & " insert into tbMusteriSinifi "
            xSQL = xSQL & " values("
            ' The scalar subquery expects a single tbMusteri row per lKodu; if more than one
            ' matched, SQL Server would reject the statement.
            xSQL = xSQL & "(select nMusteriID from tbMusteri where lKodu='" & EscapeSql(xdata("CustomerId")) & "')"
            xSQL = xSQL & ",'" & EscapeSql(xdata("CustomerGroupId")) & "'"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ",''"
            xSQL = xSQL & ")"
            ' The vbCr separators join the class, two guarantor and population inserts into one
            ' batch sent by a single GDSql call.
            xSQL = xSQL & vbCr
            xSQL = xSQL & " Insert  Into tbMusteriKefil1 values ((select nMusteriID from tbMusteri where lKodu='" & EscapeSql(xdata("CustomerId")) & "'), '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , 0, '' , '' , 'sa' , getdate() )"
            xSQL = xSQL & vbCr
            xSQL = xSQL & " Insert  Into tbMusteriKefil2 values ((select nMusteriID from tbMusteri where lKodu='" & EscapeSql(xdata("CustomerId")) & "'), '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , 0, '' , '' , 'sa' , getdate() )"
            xSQL = xSQL & vbCr
            xSQL = xSQL & " Insert  Into tbMusteriNufusu values ((select nMusteriID from tbMusteri where lKodu='" & EscapeSql(xdata("CustomerId")) & "'), '' , '' , '' , '' , '' , '' , '01/01/1900' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '' , '')"
            GDSql(xSQL, cn, "dmy")

        Else
            xSQL = ""
            ' For an existing customer only the tax, e-mail, workplace, address and phone fields
            ' are refreshed; the name, codes and other columns set on insert stay as they are.
            xSQL = xSQL & " update tbMusteri "
            xSQL = xSQL & " set "
            xSQL = xSQL & "sVergiDairesi='" & EscapeSql(xdata("InvoiceTaxdep")) & "'"
            xSQL = xSQL & ",sVergiNo='" & EscapeSql(xdata("InvoiceTaxno")) & "'"
            xSQL = xSQL & ",bYazismaEvAdresinemi=0"
            xSQL = xSQL & ",sEmail='" & EscapeSql(xdata("CustomerUsername")) & "'"
            xSQL = xSQL & ",sIsYeriAdi='" & EscapeSql(xdata("InvoiceCompany")) & "'"
            xSQL = xSQL & ",sIsAdresi1='" & EscapeSql(Mid(xdata("InvoiceAddress"), 1, 60)) & "'"
            xSQL = xSQL & ",sIsadresi2='" & EscapeSql(Mid(xdata("InvoiceAddress"), 61, 60)) & "'"
            xSQL = xSQL & ",sIsSemt='" & EscapeSql(xdata("InvoiceTown")) & "'"
            xSQL = xSQL & ",sIsIl='" & EscapeSql(xdata("InvoiceCity")) & "'"
            xSQL = xSQL & ",sIsPostaKodu='" & EscapeSql(xdata("InvoiceZipcode")) & "'"
            xSQL = xSQL & ",sIsTelefonu='" & EscapeSql(xdata("InvoiceMobile")) & "'"
            xSQL = xSQL & ",sEvAdresi1='" & EscapeSql(Mid(xdata("DeliveryAddress"), 1, 60)) & "'"
            xSQL = xSQL & ",sEvAdresi2='" & EscapeSql(Mid(xdata("DeliveryAddress"), 61, 60)) & "'"
            xSQL = xSQL & ",sEvSemt='" & EscapeSql(xdata("DeliveryTown")) & "'"
            xSQL = xSQL & ",sEvPostaKodu='" & EscapeSql(xdata("DeliveryZipcode")) & "'"
            xSQL = xSQL & ",sEvIl='" & EscapeSql(xdata("DeliveryCity")) & "'"
            xSQL = xSQL & ",sEvTelefonu='" & EscapeSql(xdata("DeliveryMobile")) & "'"
            xSQL = xSQL & " where lKodu='" & EscapeSql(xdata("CustomerId")) & "'"
            GDSql(xSQL, cn, "dmy")

            xSQL = ""
            xSQL = xSQL & " update tbMusteriSinifi "
            xSQL = xSQL & " set "
            xSQL = xSQL & "sSinifKodu1='" & EscapeSql(xdata("CustomerGroupId")) & "'"
            ' Only the first class code is rewritten, matched to the customer through nMusteriID.
            xSQL = xSQL & " where nMusteriID=(select nMusteriID from tbMusteri where lKodu='" & EscapeSql(xdata("CustomerId")) & "')"
            GDSql(xSQL, cn, "dmy")

        End If

    End Sub

    Private Sub addtbOdeme(xdata As DataRow, nAlisVerisID As String)

        Dim cn As SqlConnection
        Dim xSQL, nOdeme As String

        Dim dr As DataRow
        cn = New SqlConnection("Server=" & txtNebimSunucu.Text & ";Database=" & txtNebimVT.Text & " ;User Id=" & txtNebimKullanici.Text & ";Password=" & txtNebimParola.Text)
        xSQL = ""
        ' The counter row for index 2 and this store is incremented and then read back in the same
        ' batch, so GDCell returns the new value as the payment number.
        xSQL = xSQL & " update tbAVSiraNo set nSonID = nSonID + 1 where nSiraIndex = 2 and sDepo = '" & EscapeSql(txtMagazaKodu.Text) & "' "
        xSQL = xSQL & vbCr
        xSQL = xSQL & " select nSonID from tbAVSiraNo Where nSiraIndex = 2 and sDepo = '" & EscapeSql(txtMagazaKodu.Text) & "' "
        nOdeme = GDCell(xSQL, cn)

        ' With Option Compare Text, PaymentType matches "Kredi Kartı" regardless of case and maps
        ' to the fixed PAYU description; any other type looks up the payment method by the Bank
        ' column. IIf evaluates both branches, so Bank is read from the row even for card
        ' payments.
        dr = GDRow("select  * from tbOdemeSekli where sAciklama='" & EscapeSql(IIf(xdata("PaymentType") = "Kredi Kartı", "PAYU KREDİ KARTI", xdata("Bank"))) & "'", cn)

        xSQL = ""
        xSQL = xSQL & " INSERT INTO tbOdeme "
        xSQL = xSQL & " VALUES("
        ' The freshly taken counter value becomes the payment's first column, and
        ' dr("sOdemeSekli") below relies on the lookup above having found a row.
        xSQL = xSQL & "'" & nOdeme & "'"
        xSQL = xSQL & ",'" & EscapeSql(nAlisVerisID) & "'"
        xSQL = xSQL & ",'" & EscapeSql(dr("sOdemeSekli")) & "'"
        xSQL = xSQL & ",'1'"
        xSQL = xSQL & ",'" & EscapeSql(txtKasiyerKodu.Text) & "'"
        ' Only the first 10 characters of OrderDate are used, and style 103 reads them day first,
        ' so OrderDate must start with dd/mm/yyyy. The same value fills both date columns.
        xSQL = xSQL & ",convert (char(10),'" & EscapeSql(Mid(xdata("OrderDate"), 1, 10)) & "' , 103)" ' 21/01/2020 stringden date formatta
        xSQL = xSQL & ",convert (char(10),'" & EscapeSql(Mid(xdata("OrderDate"), 1, 10)) & "' , 103)" '21/01/2020 stringden date formatta 21/01/2020
        xSQL = xSQL & ",'" & EscapeSql(xdata("OrderTotalPrice")) & "'"
        xSQL = xSQL & ",''"
        xSQL = xSQL & ",0"
        xSQL = xSQL & ",'" & EscapeSql(xdata("OrderID")) & "'"
        xSQL = xSQL & ",1"
        xSQL = xSQL & ",''"
        xSQL = xSQL & ",''"
        xSQL = xSQL & ",0"
        ' The till code from the form and, further down, the store code tie the payment to the
        ' same store whose counter supplied nOdeme.
        xSQL = xSQL & ",'" & EscapeSql(txtKasaKodu.Text) & "'"
        xSQL = xSQL & ",''"
        xSQL = xSQL & ",'sa'"
        xSQL = xSQL & ",getdate()"
        xSQL = xSQL & ",'" & EscapeSql(txtMagazaKodu.Text) & "'"
        xSQL = xSQL & ")"
        GDSql(xSQL, cn, "ymd")

    End Sub


End Class
