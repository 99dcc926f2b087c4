Option Compare Text

Imports System.Xml
Imports System.Data.SqlClient


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Function getOrders(ByVal orderCode As String, IslemSekli As Integer)
        Dim dsData As New DataSet


        ServisLogin()
        Dim xUrl As String = txtServisAdresi.Text & "order2/getOrders"


        Dim data As New Dictionary(Of String, Object)


        data.Add("token", txtServisToken.Text)
        data.Add("IsTransferred", IIf(cbxTransfered.Checked, "0", "1"))
        data.Add("start", "0")
        data.Add("limit", numLimit.Value)
        data.Add("OrderCode", orderCode)
        data.Add("OrderStatusId", txtOrderStatusID.Text)
        ' Month and day are not zero-padded. The window covers the picked day, stamped as UTC.
        data.Add("OrderDateTimeStart", (dteTarih.Value.Year & "-" & dteTarih.Value.Month & "-" & dteTarih.Value.Day & "T00:00:00Z"))
        data.Add("OrderDateTimeEnd", (dteTarih.Value.Year & "-" & dteTarih.Value.Month & "-" & dteTarih.Value.Day & "T23:59:59Z"))

        Dim doc As New XmlDocument()
        doc.LoadXml(PostEt(xUrl, data))
        dsData.ReadXml(New XmlNodeReader(doc))


        ' Mode 2 returns the whole DataSet, with its "data" and "OrderDetails" tables. Any other
        ' value returns just the "data" table for binding to the grid.
        If IslemSekli = 2 Then
            Return dsData
        Else
            Return dsData.Tables("data")
        End If

    End Function

#Region "ListeOrder"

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
    Public Function OrderIsTransferred(ByVal xorders As List(Of String))
        Dim PostSonucu As Boolean = False

        Dim xdata As String = ""
        ' An empty list posts nothing and returns False, so the grid is not reloaded.
        If xorders.Count > 0 Then
            For Each satir As String In xorders
                ' The first item opens the array with "[" and later ones are joined with ",",
                ' giving [{"OrderId": "7","IsTransferred": "1"}].
                xdata = xdata & IIf(xdata <> "", ",", "[")
                xdata = xdata & "{"
                xdata = xdata & """OrderId"": """ & satir & ""","
                xdata = xdata & """IsTransferred"": ""1"""
                xdata = xdata & "}"

            Next
            xdata = xdata & "]"
            setOrderTransferred(xdata)

            ' True means the list was posted; the service's answer is not read.
            PostSonucu = True
        End If
        Return PostSonucu
    End Function
    Private Sub btnOrderTransfered_Click(sender As System.Object, e As System.EventArgs) Handles btnOrderTransfered.Click
        Dim xdata As String = ""
        For Each satir As DataGridViewRow In DataGridView2.SelectedRows
            ' With no rows selected, only "]" is posted.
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
    ''' Builds the ERP stock code from the product code plus a size suffix. A 14-character code gets
    ''' a space before the suffix: "ABCDEFGHIJ1234" with "M" gives "ABCDEFGHIJ1234 M", while "AB12"
    ''' with "M" gives "AB12M".
    ''' </summary>
    Public Function StokKoduCevir(ByVal xproductcode As String, ByVal xpropert1 As Object, ByVal xproperty2 As Object) As String
        Dim xdeger As String = ""
        If IsDBNull(xpropert1) Then
            xpropert1 = ""
        End If
        If IsDBNull(xproperty2) Then
            xproperty2 = ""
        End If

        If xproperty2 = "Standart Beden" Then
            xproperty2 = "std"
        End If
        If xproperty2 = "" Then
            xproperty2 = xpropert1
        End If
        ' The shipping code keeps an empty suffix, so it comes back as plain "KARGOBEDELI1".
        If xpropert1 = "" And xproperty2 = "" And xproductcode <> "KARGOBEDELI1" Then
            xproperty2 = "std"
        End If

        xdeger = Trim(xproductcode) & IIf(Len(xproductcode) = 14, " ", "") & xproperty2

        Return xdeger
    End Function
    Private Sub addNebim(ByVal xSelectedRows As DataGridViewSelectedRowCollection)

        Dim XsonucNo As String
        Dim XstokNo As String


        Dim stokdegerleriDataTable As New DataTable
        Dim satirdata As DataRow


        Dim transItem As New List(Of String)


        stokdegerleriDataTable.Columns.Add("Islem")
        stokdegerleriDataTable.Columns.Add("Kodu")
        stokdegerleriDataTable.Columns.Add("Aciklamasi")


        For Each row As DataGridViewRow In DataGridView2.SelectedRows


            Dim dsData As New DataSet
            ' The order is fetched again by code so its detail lines are available.
            dsData = getOrders(row.Cells("OrderCode").Value, "2")


            XsonucNo = ""
            Dim Nebimcon As SqlClient.SqlConnection
            Nebimcon = New SqlClient.SqlConnection("Server=" & txtNebimSunucu.Text & ";Database=" & txtNebimVT.Text & " ;User Id=" & txtNebimKullanici.Text & ";Password=" & txtNebimParola.Text)
            Dim ddata As New DataTable
            Dim OnayTrue As Boolean = True



            ' Matches the payment type on its trimmed description, the one that addtbOdeme records:
            ' card payments go to "PAYU KREDİ KARTI", others to the Bank text. Quotes are doubled for SQL.
            Dim odemeAciklama As String = Convert.ToString(IIf(row.Cells("PaymentType").Value = "Kredi Kartı", "PAYU KREDİ KARTI", row.Cells("Bank").Value))
            ddata = GDTable("select sOdemeSekli from tbOdemeSekli where rtrim(sAciklama)='" & odemeAciklama.Replace("'", "''") & "'", Nebimcon, "dmy")
            If ddata.Rows.Count = 0 Then

                satirdata = stokdegerleriDataTable.NewRow()

                satirdata("Islem") = row.Cells("OrderCode").Value
                satirdata("Kodu") = odemeAciklama
                satirdata("Aciklamasi") = "Odeme Şekli Nebim Sisteminde bulunamadi"
                stokdegerleriDataTable.Rows.Add(satirdata)

                OnayTrue = False
            End If

            ' Every line is checked even after a miss, so all missing codes for an order are
            ' listed at once.
            For Each satir As DataRow In dsData.Tables("OrderDetails").Rows

                ddata = New DataTable
                XstokNo = StokKoduCevir(satir("ProductCode"), satir("Property1"), satir("Property2"))


                ddata = GDTable("select nstokID from tbStok where sKodu='" & XstokNo.Replace("'", "''") & "'", Nebimcon, "dmy")

                If ddata.Rows.Count = 0 Then

                    satirdata = stokdegerleriDataTable.NewRow()

                    satirdata("Islem") = row.Cells("OrderCode").Value
                    satirdata("Kodu") = satir("ProductCode") & satir("Property2")
                    satirdata("Aciklamasi") = satir("ProductName") & " Stok Nebim Sisteminde bulunamadi"
                    stokdegerleriDataTable.Rows.Add(satirdata)


                    OnayTrue = False


                End If

            Next

            ' Only orders whose payment type and every stock code matched are written. Customer
            ' goes first, then the sale, whose returned number links the stock lines and payment.
            If OnayTrue = True Then

                addtbMusteri(dsData.Tables("data").Rows(0))
                XsonucNo = addtbAlisVeris(dsData.Tables("data").Rows(0), dsData.Tables("OrderDetails"))

                ' The shipping row is added after the stock check and the sale-header call, so
                ' only the stock lines and later steps see it.
                If dsData.Tables("data").Rows(0)("CargoChargeWithVat") > 0 Then
                    Dim Kargodata As DataRow

                    Kargodata = dsData.Tables("OrderDetails").NewRow
                    Kargodata("ProductCode") = "KARGOBEDELI1"
                    Kargodata("Quantity") = "1"
                    Kargodata("SellingPriceWithoutDiscount") = dsData.Tables("data").Rows(0)("CargoChargeWithoutVat")
                    Kargodata("SellingPriceWithoutVat") = dsData.Tables("data").Rows(0)("CargoChargeWithoutVat")
                    Kargodata("SellingPrice") = dsData.Tables("data").Rows(0)("CargoChargeWithVat")
                    Kargodata("Vat") = dsData.Tables("data").Rows(0)("CargoVatPercent")
                    Kargodata("Property2") = ""
                    Kargodata("Property1") = ""

                    dsData.Tables("OrderDetails").Rows.Add(Kargodata)

                End If

                addtbStokFisiDetayi(dsData.Tables("data").Rows(0), dsData.Tables("OrderDetails"), XsonucNo)
                addtbOdeme(dsData.Tables("data").Rows(0), XsonucNo)

                ' Only orders actually written here are marked transferred.
                transItem.Add(dsData.Tables("data").Rows(0)("OrderId"))

            End If

        Next

        ' Problems are shown only after every selected order has been tried.
        If stokdegerleriDataTable.Rows.Count > 0 Then
            Dim frmSwt As New frmHata
            frmSwt.dgvHata.DataSource = stokdegerleriDataTable
            frmSwt.ShowDialog(Me)
        End If

        If OrderIsTransferred(transItem) = True Then
            DataGridView2.DataSource = getOrders(txtOrderCode.Text, 1)
        End If
    End Sub
#End Region


End Class
