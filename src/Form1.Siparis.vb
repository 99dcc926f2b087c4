' Pulls orders from a web service as XML, writes the valid ones into a SQL Server database, and
' then marks them as transferred on the service. getOrders posts the filter fields and loads the
' XML reply into a DataSet. For each selected grid row, addNebim fetches the full order again and
' checks its payment type and each line's stock code, which StokKoduCevir derives. Orders that
' pass are written through the addtb routines, and their ids go to OrderIsTransferred, which
' builds a JSON array for setOrderTransferred. Option Compare Text makes every string equality
' here case-insensitive.
Option Compare Text

Imports System.Xml
Imports System.Data.SqlClient


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With IslemSekli 2 the whole DataSet is returned, which addNebim needs for its "data" and
    ''' "OrderDetails" tables. Any other value returns only the "data" table, which the grid binds
    ''' to.
    ''' </summary>
    Private Function getOrders(ByVal orderCode As String, IslemSekli As Integer)
        Dim dsData As New DataSet


        ' ServisLogin runs before the token box is read below, so the request is built only after
        ' it returns.
        ServisLogin()
        Dim xUrl As String = txtServisAdresi.Text & "order2/getOrders"


        Dim data As New Dictionary(Of String, Object)


        data.Add("token", txtServisToken.Text)
        ' A checked box sends "0" and an unchecked box sends "1".
        data.Add("IsTransferred", IIf(cbxTransfered.Checked, "0", "1"))
        data.Add("start", "0")
        data.Add("limit", numLimit.Value)
        data.Add("OrderCode", orderCode)
        data.Add("OrderStatusId", txtOrderStatusID.Text)
        ' Date parts are joined without zero padding, so month 3 and day 5 give "-3-5". The two
        ' bounds span the whole selected day.
        data.Add("OrderDateTimeStart", (dteTarih.Value.Year & "-" & dteTarih.Value.Month & "-" & dteTarih.Value.Day & "T00:00:00Z"))
        data.Add("OrderDateTimeEnd", (dteTarih.Value.Year & "-" & dteTarih.Value.Month & "-" & dteTarih.Value.Day & "T23:59:59Z"))

        Dim doc As New XmlDocument()
        ' LoadXml throws on a reply that is not well-formed. ReadXml infers tables from element
        ' names, so "data" and "OrderDetails" exist only when the reply holds those elements.
        doc.LoadXml(PostEt(xUrl, data))
        dsData.ReadXml(New XmlNodeReader(doc))


        If IslemSekli = 2 Then
            Return dsData
        Else
            Return dsData.Tables("data")
        End If

    End Function

#Region "ListeOrder"

    ''' <summary>
    ''' Posts a ready-made JSON array string as the "data" field and returns the verdict of
    ''' PostSonucu. The callers shown ignore that result.
    ''' </summary>
    Private Function setOrderTransferred(ByVal xdata As String)
        Dim PostSonuc As Boolean = False
        Dim xUrl As String = txtServisAdresi.Text & "order2/setTransferredStatus"
        Dim data As New Dictionary(Of String, Object)


        data.Add("token", txtServisToken.Text)

        data.Add("data", xdata)

        Dim doc As New XmlDocument()
        doc.LoadXml(PostEt(xUrl, data))

        PostSonuc = PostSonucu(doc)

        Return PostSonuc
    End Function
    ''' <summary>
    ''' Returns True whenever the list is non-empty, whatever the service answers. An empty list
    ''' posts nothing and returns False.
    ''' </summary>
    Public Function OrderIsTransferred(ByVal xorders As List(Of String))
        Dim gonderildi As Boolean = False

        Dim xdata As String = ""
        If xorders.Count > 0 Then
            For Each satir As String In xorders
                ' The first element opens the array with "[" and later ones add a comma. For ids
                ' 10 and 11 this yields [{"OrderId": "10","IsTransferred": "1"},{"OrderId":
                ' "11","IsTransferred": "1"}].
                xdata = xdata & IIf(xdata <> "", ",", "[")
                xdata = xdata & "{"
                xdata = xdata & """OrderId"": """ & satir & ""","
                xdata = xdata & """IsTransferred"": ""1"""
                xdata = xdata & "}"

            Next
            xdata = xdata & "]"
            setOrderTransferred(xdata)

            gonderildi = True
        End If
        Return gonderildi
    End Function
    Private Sub btnOrderTransfered_Click(sender As System.Object, e As System.EventArgs) Handles btnOrderTransfered.Click
        Dim xdata As String = ""
        ' Builds the same JSON as OrderIsTransferred, taken from the orderID cell of each selected
        ' row.
        For Each satir As DataGridViewRow In DataGridView2.SelectedRows
            xdata = xdata & IIf(xdata <> "", ",", "[")
            xdata = xdata & "{"
            xdata = xdata & """OrderId"": """ & satir.Cells("orderID").Value & ""","
            xdata = xdata & """IsTransferred"": ""1"""
            xdata = xdata & "}"

        Next
        xdata = xdata & "]"

        setOrderTransferred(xdata)
        DataGridView2.DataSource = getOrders(txtOrderCode.Text, 1)
    End Sub


    Private Sub btnNebimAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnNebimAdd.Click
        addNebim(DataGridView2.SelectedRows)
    End Sub
    ''' <summary>
    ''' Builds the stock code from the product code plus a size suffix. DBNull becomes "", "Standart
    ''' Beden" becomes "std", and an empty Property2 falls back to Property1.
    ''' </summary>
    Public Function StokKoduCevir(ByVal xproductcode As String, ByVal xproperty1 As Object, ByVal xproperty2 As Object) As String
        Dim xdeger As String = ""
        If IsDBNull(xproperty1) Then
            xproperty1 = ""
        End If
        If IsDBNull(xproperty2) Then
            xproperty2 = ""
        End If

        If xproperty2 = "Standart Beden" Then
            xproperty2 = "std"
        End If
        If xproperty2 = "" Then
            xproperty2 = xproperty1
        End If
        ' When both properties are empty the suffix is "std", except on the shipping row that
        ' addNebim appends, which keeps the bare code "KARGOBEDELI1".
        If xproperty1 = "" And xproperty2 = "" And xproductcode <> "KARGOBEDELI1" Then
            xproperty2 = "std"
        End If

        ' Len counts the untrimmed code. A 14-character code like "ABCDEFGHIJKLMN" with size "M"
        ' gives "ABCDEFGHIJKLMN M", while shorter codes get no space.
        xdeger = Trim(xproductcode) & IIf(Len(xproductcode) = 14, " ", "") & xproperty2

        Return xdeger
    End Function
    Private Sub addNebim(ByVal xSelectedRows As DataGridViewSelectedRowCollection)

        Dim alisVerisNo As String
        Dim stokKodu As String


        Dim hataTablosu As New DataTable
        Dim hataSatiri As DataRow


        Dim transItem As New List(Of String)


        hataTablosu.Columns.Add("Islem")
        hataTablosu.Columns.Add("Kodu")
        hataTablosu.Columns.Add("Aciklamasi")


        For Each row As DataGridViewRow In xSelectedRows


            Dim dsData As DataSet
            ' Each row is fetched again by its code in mode 2 so its detail lines are available.
            dsData = getOrders(row.Cells("OrderCode").Value, 2)


            alisVerisNo = ""
            Dim Nebimcon As SqlConnection
            Nebimcon = New SqlConnection("Server=" & txtNebimSunucu.Text & ";Database=" & txtNebimVT.Text & " ;User Id=" & txtNebimKullanici.Text & ";Password=" & txtNebimParola.Text)
            Dim ddata As DataTable
            Dim onay As Boolean = True



            ' Matches the payment type on its trimmed description, the one that addtbOdeme records:
            ' card payments go to "PAYU KREDİ KARTI", others to the Bank text. Quotes are doubled for SQL.
            Dim odemeAciklama As String = Convert.ToString(IIf(row.Cells("PaymentType").Value = "Kredi Kartı", "PAYU KREDİ KARTI", row.Cells("Bank").Value))
            ddata = GDTable("select sOdemeSekli from tbOdemeSekli where rtrim(sAciklama)='" & EscapeSql(odemeAciklama) & "'", Nebimcon, "dmy")
            ' A missing payment type is logged but the line checks still run, so each order
            ' reports all of its problems together.
            If ddata.Rows.Count = 0 Then

                hataSatiri = hataTablosu.NewRow()

                hataSatiri("Islem") = row.Cells("OrderCode").Value
                hataSatiri("Kodu") = odemeAciklama
                hataSatiri("Aciklamasi") = "Odeme Şekli Nebim Sisteminde bulunamadi"
                hataTablosu.Rows.Add(hataSatiri)

                onay = False
            End If

            For Each satir As DataRow In dsData.Tables("OrderDetails").Rows

                stokKodu = StokKoduCevir(satir("ProductCode"), satir("Property1"), satir("Property2"))


                ddata = GDTable("select nstokID from tbStok where sKodu='" & EscapeSql(stokKodu) & "'", Nebimcon, "dmy")

                If ddata.Rows.Count = 0 Then

                    hataSatiri = hataTablosu.NewRow()

                    hataSatiri("Islem") = row.Cells("OrderCode").Value
                    ' The error shows the raw ProductCode plus Property2, not the derived stock
                    ' code that was searched.
                    hataSatiri("Kodu") = satir("ProductCode") & satir("Property2")
                    hataSatiri("Aciklamasi") = satir("ProductName") & " Stok Nebim Sisteminde bulunamadi"
                    hataTablosu.Rows.Add(hataSatiri)


                    onay = False


                End If

            Next

            ' Only orders without errors are written. The customer goes first, and the number
            ' returned by addtbAlisVeris links the detail and payment records that follow.
            If onay = True Then

                addtbMusteri(dsData.Tables("data").Rows(0))
                alisVerisNo = addtbAlisVeris(dsData.Tables("data").Rows(0), dsData.Tables("OrderDetails"))

                ' The cargo line is added after stock validation, so it is never looked up in
                ' tbStok. It exists only in the in-memory table passed to addtbStokFisiDetayi.
                If dsData.Tables("data").Rows(0)("CargoChargeWithVat") > 0 Then
                    Dim kargoSatiri As DataRow

                    kargoSatiri = dsData.Tables("OrderDetails").NewRow
                    kargoSatiri("ProductCode") = "KARGOBEDELI1"
                    kargoSatiri("Quantity") = "1"
                    kargoSatiri("SellingPriceWithoutDiscount") = dsData.Tables("data").Rows(0)("CargoChargeWithoutVat")
                    kargoSatiri("SellingPriceWithoutVat") = dsData.Tables("data").Rows(0)("CargoChargeWithoutVat")
                    kargoSatiri("SellingPrice") = dsData.Tables("data").Rows(0)("CargoChargeWithVat")
                    kargoSatiri("Vat") = dsData.Tables("data").Rows(0)("CargoVatPercent")
                    kargoSatiri("Property2") = ""
                    kargoSatiri("Property1") = ""

                    dsData.Tables("OrderDetails").Rows.Add(kargoSatiri)

                End If

                addtbStokFisiDetayi(dsData.Tables("data").Rows(0), dsData.Tables("OrderDetails"), alisVerisNo)
                addtbOdeme(dsData.Tables("data").Rows(0), alisVerisNo)

                transItem.Add(dsData.Tables("data").Rows(0)("OrderId"))

            End If

        Next

        ' Errors are shown together in a modal dialog after every selected row has been processed.
        If hataTablosu.Rows.Count > 0 Then
            Dim hataFormu As New frmHata
            hataFormu.dgvHata.DataSource = hataTablosu
            hataFormu.ShowDialog(Me)
        End If

        ' The grid reloads only when at least one order was written.
        If OrderIsTransferred(transItem) = True Then
            DataGridView2.DataSource = getOrders(txtOrderCode.Text, 1)
        End If
    End Sub
#End Region


End Class
