Option Compare Text

Imports System.Data.SqlClient
Imports System.Xml

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For the selected grid rows, builds three JSON arrays by hand: products, sub-products with
    ''' one entry per size, and customer-group price entries with one per group per product.
    ''' Products go first in a single request; only if it succeeds are sub-products and group prices
    ''' posted and each model's colours linked as related products. Returns True only when those
    ''' three requests succeed; relatedproduct results are not checked.
    ''' </summary>
    Private Function addproduct(xrows As DataGridViewSelectedRowCollection)
        Dim result = False
        Dim addproductUrl As String = txtServisAdresi.Text & "product/createProducts"
        Dim postData As New Dictionary(Of String, Object)()
        postData.Add("token", txtServisToken.Text)
        Dim dt As DataTable
        Dim prdts As String = ""
        Dim doc As New XmlDocument
        Dim subprdts As String = ""
        ' Customer groups are fetched once for all rows; the reply must contain a data table with
        ' Code and Name columns.
        dt = getCustomerGroup()
        Dim MusteriGrupKodlari As String = ""
        Dim altUrunStr As String = ""
        Dim indirimStr As String = ""
        ' Builds one price entry per group with the placeholder stokkodu as product code; the
        ' template is filled per product below and restored after. MusteriGrupKodlari joins the
        ' codes with a pipe, so groups G1 and G2 give G1|G2.
        For Each dr As DataRow In dt.Rows
            MusteriGrupKodlari &= IIf(MusteriGrupKodlari <> "", "|", "") & dr("Code")
            altUrunStr &= IIf(altUrunStr <> "", ",", "")
            altUrunStr &= "{"
            altUrunStr &= """ProductCode"": ""stokkodu"","
            altUrunStr &= """CustomerGroupCode"": """ & dr("Code") & ""","
            altUrunStr &= """DiscountType"": ""1"","
            Dim indirimy As String = Mid(dr("Name"), Len(dr("Name")) - 1, 2)
            Dim sing As String = ""
            If IsNumeric(indirimy) Then
                sing = IIf(IsNumeric(indirimy), CDbl(indirimy) * -1, "")
            End If
            altUrunStr &= """Percentage"": """ & 0 & ""","
            altUrunStr &= """DiscountedPrice"": """ & "" & ""","
            altUrunStr &= """IsVisible"": ""true"""
            altUrunStr &= "}"
        Next
        For Each xrow As DataGridViewRow In xrows

            Dim xdt As DataTable
            Dim nebimconn As New SqlConnection("Server=" & txtNebimSunucu.Text & ";Database=" & txtNebimVT.Text & " ;User Id=" & txtNebimKullanici.Text & ";Password=" & txtNebimParola.Text)
            Dim sqlstng As String = ""
            sqlstng &= " select sBeden, "
            sqlstng &= " (select top 1 sBarkod from tbStokBarkodu where tbStokBarkodu.nStokID=tbStok.nStokID) Barkod, "
            sqlstng &= " (select sum(lGirisMiktar1)-sum(lCikisMiktar1) "
            ' Only warehouses listed in txtDepo are counted, so it must be a ready SQL list such
            ' as '01','02'.
            sqlstng &= " from tbStokFisiDetayi where tbStokfisiDetayi.nStokID=tbStok.nStokID and sDepo in (" & txtDepo.Text & ")) as Miktar"
            ' The LIKE is a prefix match, so every stock code starting with model plus colour is
            ' included, one row per size.
            sqlstng &= " from tbStok where sKodu like '" & Replace(RTrim(xrow.Cells("sModel").Value) & RTrim(xrow.Cells("srenk").Value), "'", "''") & "%'"
            xdt = GDTable(sqlstng, nebimconn, "dmy")
            Dim stkmik As Long = 0

            ' The placeholder becomes this product's code; the reverse Replace at the end of the
            ' loop puts it back so the next row starts from the template again.
            altUrunStr = Replace(altUrunStr, "stokkodu", RTrim(xrow.Cells("sModel").Value) & RTrim(xrow.Cells("srenk").Value))
            For Each xdr As DataRow In xdt.Rows
                ' subprdts grows across all selected rows into one array; the opening bracket is
                ' written only for the very first entry.
                subprdts &= IIf(subprdts <> "", ",", "[")
                subprdts &= "{"
                subprdts &= "" & """MainProductCode"": """ & RTrim(xrow.Cells("sModel").Value) & RTrim(xrow.Cells("srenk").Value) & ""","
                subprdts &= """SubProductCode"": """ & RTrim(xrow.Cells("sModel").Value) & RTrim(xrow.Cells("srenk").Value) & RTrim(xdr("sBeden")) & ""","
                subprdts &= """Barcode"": """ & RTrim(IIf(IsDBNull(xdr("Barkod")), "", xdr("Barkod"))) & ""","
                subprdts &= """SupplierSubProductCode"": """ & "" & ""","
                subprdts &= """Property1"": """ & "" & ""","
                subprdts &= """Property2"": """ & RTrim(xdr("sBeden")) & ""","
                subprdts &= """BuyingPrice"": ""0"","
                subprdts &= """SellingPrice"": """ & 0 & ""","
                subprdts &= """VendorSellingPrice"": """ & 0 & ""","
                subprdts &= """Stock"": """ & xdr("Miktar") & ""","
                subprdts &= """CBM"": """ & "" & ""","
                subprdts &= """IsActive"": ""1"""
                subprdts &= "}"
                ' stkmik sums the size quantities, NULL as 0, and becomes the product's Stock.
                stkmik += IIf(IsDBNull(xdr("Miktar")), 0, xdr("Miktar"))
            Next

            ' Related Products
            Dim renkler As DataTable
            renkler = GDTable("select distinct sRenk from tbStok where sModel = '" & Replace(RTrim(xrow.Cells("sModel").Value), "'", "''") & "'", nebimconn, "dmy")
            Dim relatedstr As String = ""
            For Each colorRow As DataRow In renkler.Rows
                relatedstr &= IIf(relatedstr <> "", "|", "") & RTrim(xrow.Cells("sModel").Value) & RTrim(colorRow("srenk"))
            Next
            ' Line breaks are removed from the long note, and the cleaned text is written back
            ' into the grid cell.
            xrow.Cells("sUzunNot").Value = Replace(Replace(IIf(IsDBNull(xrow.Cells("sUzunNot").Value), "", xrow.Cells("sUzunNot").Value), vbLf, ""), vbCr, "")
            Dim notParcalari() As String = Split(IIf(IsDBNull(xrow.Cells("sUzunNot").Value), "", xrow.Cells("sUzunNot").Value), ";")
            Dim aciklama2 As String = ""
            Dim aciklama1 As String = ""
            ' The part before the first semicolon becomes Details and the second ShortDescription;
            ' later parts are dropped. Cotton;Soft gives Details Cotton and ShortDescription Soft,
            ' and a note without a semicolon fills Details only.
            If notParcalari.Length > 1 Then
                aciklama2 = notParcalari(1) : aciklama1 = notParcalari(0)
            Else
                aciklama1 = notParcalari(0)
            End If
            prdts &= IIf(prdts <> "", ",", "[") & "{"

            prdts &= """ProductCode"": """ & RTrim(xrow.Cells("sModel").Value) & RTrim(xrow.Cells("srenk").Value) & ""","
            ' Double quotes in the name become single quotes so they cannot close the hand-built
            ' JSON string; stokAciklama1 Shirt and colour Red give Shirt - Red.
            prdts &= """ProductName"": """ & Replace(RTrim(xrow.Cells("stokAciklama1").Value) & " - " & RTrim(xrow.Cells("sRenkAdi").Value), """", "'") & ""","
            prdts &= """DefaultCategoryCode"": ""T25"","
            prdts &= """SupplierProductCode"": """ & RTrim(IIf(IsDBNull(xrow.Cells("stokAciklama5").Value), "", xrow.Cells("stokAciklama5").Value)) & ""","
            prdts &= """Barcode"": """ & "" & """, "
            prdts &= " ""Stock"": """ & stkmik & ""","
            prdts &= """StockUnit"": ""adet"","
            prdts &= """IsActive"": ""-1"","
            prdts &= """Vat"": """ & RTrim(xrow.Cells("nKdvOrani").Value) & ""","
            prdts &= """Currency"": ""TL"","
            prdts &= """BuyingPrice"": ""0"","
            ' The sale price is sent without VAT: SatisFiyati 118 at nKdvOrani 18 gives 118 / 1.18
            ' = 100.
            prdts &= """SellingPrice"": """ & ((xrow.Cells("SatisFiyati").Value) / (1 + (xrow.Cells("nKdvOrani").Value / 100))) & ""","
            prdts &= """SearchKeywords"": """ & (xrow.Cells("SinifAdi4").Value) & """, "
            prdts &= """IsNewProduct"": ""0"",  "
            prdts &= """OnSale"": """","
            prdts &= """ImageUrl"": """ & "" & """, "
            prdts &= """IsDisplayProduct"": """","
            prdts &= """VendorDisplayOnly"": """"" & ", "
            prdts &= """DisplayWithVat"": ""1"", "
            prdts &= """Brand"": ""telreno"","
            prdts &= """Model"": """","
            prdts &= """HasSubProducts"": ""true"","
            prdts &= """Supplier"": """ & (xrow.Cells("SinifAdi4").Value) & ""","
            prdts &= """CustomerGroupDisplay"": """ & MusteriGrupKodlari & ""","
            prdts &= """Additional1"": """ & (xrow.Cells("stokAciklama4").Value) & ""","
            prdts &= """Additional2"": """","
            prdts &= """Additional3"": """","
            prdts &= """Additional4"": """","
            prdts &= """Additional5"": """","
            prdts &= """RelatedProductsBlock1"": """","
            prdts &= """RelatedProductsBlock2"": """","
            prdts &= """RelatedProductsBlock3"": """","
            prdts &= """Magnifier"": ""1"","
            prdts &= """MemberMinOrder"": ""1"","
            prdts &= """MemberMaxOrder"": """", "
            prdts &= """VendorMinOrder"": ""1"", "
            prdts &= """VendorMaxOrder"": """", "
            prdts &= """FreeDeliveryMember"": ""0"","
            prdts &= """FreeDeliveryVendor"": ""0"","
            prdts &= """ShortDescription"": """ & Replace(aciklama2, """", "'") & """, "
            prdts &= """Details"": """ & Replace(aciklama1, """", "'") & """, "
            prdts &= """Width"": """","
            prdts &= """Height"": """","
            prdts &= """Depth"": """","
            prdts &= """Weight"": """ & (xrow.Cells("stokAciklama2").Value) & ""","
            prdts &= """CBM"": """", "
            prdts &= """Document"": ""DocumentDocumentDocument"", "
            prdts &= """WarrantyInfo"": """", "
            prdts &= """DeliveryInfo"": """","
            prdts &= """ProductNote"": ""ProductNoteProductNote"","
            prdts &= " ""SeoTitle"": """","
            prdts &= """SeoKeywords"": """","
            prdts &= """SeoDescription"": """","
            prdts &= """ListNo"": """","
            prdts &= """Label1"": " & 0 & ","
            prdts &= """Label2"": {""Value"": " & 0 & "},"
            prdts &= """Label3"": " & 0 & ","
            prdts &= """Label4"": " & 0 & ","
            prdts &= """Label5"": " & 0 & ","
            prdts &= """Label6"": " & 0 & ","
            prdts &= """Label7"": " & 0 & ","
            ' Labels 8 to 10 are flags from the numeric value of SinifKodu8: code 09 has Val 9 and
            ' sets only Label9, and an empty code gives 0 and sets none.
            prdts &= """Label8"": " & IIf(Val(xrow.Cells("SinifKodu8").Value & "") = 8, 1, 0) & ","
            prdts &= """Label9"": " & IIf(Val(xrow.Cells("SinifKodu8").Value & "") = 9, 1, 0) & ","
            prdts &= """Label10"": " & IIf(Val(xrow.Cells("SinifKodu8").Value & "") = 10, 1, 0) & " "
            prdts &= "}"

            ' Each product appends its filled copy of the template, so two products and three
            ' groups give six entries.
            indirimStr &= IIf(indirimStr <> "", ",", "[")
            indirimStr &= altUrunStr
            altUrunStr = Replace(altUrunStr, RTrim(xrow.Cells("sModel").Value) & RTrim(xrow.Cells("srenk").Value), "stokkodu")
        Next
        prdts &= "]"
        subprdts &= "]"
        indirimStr &= "]"
        ' All selected rows go in one request, so one refusal stops every product in the batch.
        postData.Add("data", prdts)
        doc.LoadXml(PostEt(addproductUrl, postData))
        result = PostSonucu(doc)
        If result = True Then
            ' And evaluates both sides, so group prices are posted even when the sub-product
            ' request fails; the result is True only if both succeed.
            result = addsubproduct(subprdts) And addcustomergroupprice(indirimStr)

            ' Each colour code of a selected row's model is linked to the model's other colour
            ' codes: with colours 01, 02 and 03 of model M, M01 gets M02 and M03. Selecting two
            ' colours of one model repeats this linking.
            Dim nebimconn As New SqlConnection("Server=" & txtNebimSunucu.Text & ";Database=" & txtNebimVT.Text & " ;User Id=" & txtNebimKullanici.Text & ";Password=" & txtNebimParola.Text)
            For Each xrow As DataGridViewRow In xrows
                Dim renkKodlari As DataTable = GDTable("select distinct rtrim(sModel)+rtrim(sRenk) from tbStok where sModel='" & Replace(CStr(xrow.Cells("sModel").Value), "'", "''") & "'", nebimconn, "dmy")
                For Each renkKodu As DataRow In renkKodlari.Rows
                    Dim relatedprdsdt As DataTable = GDTable("select distinct rtrim(sModel)+rtrim(sRenk) from tbStok where sModel='" & Replace(CStr(xrow.Cells("sModel").Value), "'", "''") & "' and  rtrim(sModel)+rtrim(sRenk)<>'" & Replace(renkKodu(0).ToString(), "'", "''") & "'", nebimconn, "dmy")
                    Dim relatedCodes As List(Of String) = New List(Of String)
                    For Each rrow As DataRow In relatedprdsdt.Rows
                        If rrow(0) <> renkKodu(0) Then
                            relatedCodes.Add(rrow(0))
                        End If

                    Next
                    relatedproduct(renkKodu(0), relatedCodes)
                Next

            Next

        End If
        Return result
    End Function

    ''' <summary>
    ''' Saves the four service fields, then logs in and shows the returned token; the token saved is
    ''' the one in the box before login, and the new one is stored on the next press.
    ''' </summary>
    Private Sub btnTokenAl_Click(sender As Object, e As EventArgs) Handles btnTokenAl.Click

        SaveSetting(Application.ProductName, "Tsoft", "Adresi", txtServisAdresi.Text)
        SaveSetting(Application.ProductName, "Tsoft", "Kullanici", txtServisKullanici.Text)
        SaveSetting(Application.ProductName, "Tsoft", "Parola", txtServisParola.Text)
        SaveSetting(Application.ProductName, "Tsoft", "token", txtServisToken.Text)
        txtServisToken.Text = ServisLogin()
    End Sub

End Class
