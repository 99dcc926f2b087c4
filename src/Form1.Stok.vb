Option Compare Text

Imports System.Data.SqlClient
Imports System.Xml

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Restores each connection and filter field from the per-user settings store under the
    ''' application's product name, using the section and key names that btnNebimKaydet_Click and
    ''' btnTokenAl_Click write. A key never saved comes back empty, so a first run shows blank
    ''' fields. The date picker is set to the current moment on every start and is not restored.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Nebim To T-Soft V:" & Application.ProductVersion
        txtServisAdresi.Text = GetSetting(Application.ProductName, "Tsoft", "Adresi", "")
        txtServisKullanici.Text = GetSetting(Application.ProductName, "Tsoft", "Kullanici", "")
        txtServisParola.Text = GetSetting(Application.ProductName, "Tsoft", "Parola", "")
        txtServisToken.Text = GetSetting(Application.ProductName, "Tsoft", "token", "")
        txtNebimSunucu.Text = GetSetting(Application.ProductName, "Nebim", "Sunucu", "")
        txtNebimVT.Text = GetSetting(Application.ProductName, "Nebim", "VeriTabani", "")
        txtNebimKullanici.Text = GetSetting(Application.ProductName, "Nebim", "Kullanici", "")
        txtNebimParola.Text = GetSetting(Application.ProductName, "Nebim", "Parola", "")
        txtDepo.Text = GetSetting(Application.ProductName, "Nebim", "Depo", "")
        txtListeFT.Text = GetSetting(Application.ProductName, "Nebim", "ListeFT", "")
        txtSatisFT.Text = GetSetting(Application.ProductName, "Nebim", "SatisFT", "")
        txtKategoriS.Text = GetSetting(Application.ProductName, "Nebim", "KategoriSinifi", "")
        txtSecimS.Text = GetSetting(Application.ProductName, "Nebim", "SecimSinifi", "")
        txtSecimK.Text = GetSetting(Application.ProductName, "Nebim", "SecimKodu", "")
        txtMinAdet.Text = GetSetting(Application.ProductName, "Nebim", "MinimumAdet", "")
        txtUrunAdKomb.Text = GetSetting(Application.ProductName, "Nebim", "UrunAdiKomb", "")
        txtMagazaKodu.Text = GetSetting(Application.ProductName, "Nebim", "MagazaKodu", "")
        txtKasaKodu.Text = GetSetting(Application.ProductName, "Nebim", "KasaKodu", "")
        txtKasiyerKodu.Text = GetSetting(Application.ProductName, "Nebim", "KasiyerKodu", "")
        txtHareketTipi.Text = GetSetting(Application.ProductName, "Nebim", "HareketTipi", "")
        dteTarih.Value = Now
    End Sub
  
    ''' <summary>
    ''' Saves the database and filter fields under the keys Form1_Load reads; the service fields are
    ''' saved in btnTokenAl_Click. A key spelled differently here would save without error but never
    ''' be restored.
    ''' </summary>
    Private Sub btnNebimKaydet_Click(sender As Object, e As EventArgs) Handles btnNebimKaydet.Click
        SaveSetting(Application.ProductName, "Nebim", "Sunucu", txtNebimSunucu.Text)
        SaveSetting(Application.ProductName, "Nebim", "VeriTabani", txtNebimVT.Text)
        SaveSetting(Application.ProductName, "Nebim", "Kullanici", txtNebimKullanici.Text)
        SaveSetting(Application.ProductName, "Nebim", "Parola", txtNebimParola.Text)
        SaveSetting(Application.ProductName, "Nebim", "Depo", txtDepo.Text)
        SaveSetting(Application.ProductName, "Nebim", "ListeFT", txtListeFT.Text)
        SaveSetting(Application.ProductName, "Nebim", "SatisFT", txtSatisFT.Text)
        SaveSetting(Application.ProductName, "Nebim", "KategoriSinifi", txtKategoriS.Text)
        SaveSetting(Application.ProductName, "Nebim", "SecimSinifi", txtSecimS.Text)
        SaveSetting(Application.ProductName, "Nebim", "SecimKodu", txtSecimK.Text)
        SaveSetting(Application.ProductName, "Nebim", "MinimumAdet", txtMinAdet.Text)
        SaveSetting(Application.ProductName, "Nebim", "UrunAdiKomb", txtUrunAdKomb.Text)
        SaveSetting(Application.ProductName, "Nebim", "MagazaKodu", txtMagazaKodu.Text)
        SaveSetting(Application.ProductName, "Nebim", "KasaKodu", txtKasaKodu.Text)
        SaveSetting(Application.ProductName, "Nebim", "KasiyerKodu", txtKasiyerKodu.Text)
        SaveSetting(Application.ProductName, "Nebim", "HareketTipi", txtHareketTipi.Text)
    End Sub
    ''' <summary>
    ''' Logs in, pages through product/getProducts asking only for ProductCode, and returns the
    ''' codes as one comma-separated list of single-quoted SQL literals with inner quotes doubled,
    ''' ready for an IN (...) clause as getMiktar uses it. Codes A1 and O'K give 'A1','O''K'; no
    ''' codes give an empty string.
    ''' </summary>
    Private Function SiteKodlari()
        ServisLogin()
        ' Allows one re-login per call: the first refused page sets it, and a second refusal
        ' returns what was gathered since the restart.
        Dim yenidenGiris As Boolean = False
' Jumping back here after a re-login resets the counters, the offset and, a few lines down, the
' result string, so paging restarts at the first page and no code is collected twice.
ilkSayfa:
        Dim sayfaOncesiKodSayisi As Int64 = 0
        Dim alinanKodSayisi As Int64 = 0
        Dim toplamKodSayisi As Int64 = 0
        Dim limit As Int64 = CLng(numLimit.Value)
        Dim offset As Int64 = 0

        Dim strAdress As String = txtServisAdresi.Text & "product/getProducts"
        Dim DataResults As Dictionary(Of String, Object)
        Dim results As String
        Dim rNode As XmlNode
        Dim subNode As XmlNode

        results = ""

sonrakiSayfa:
        sayfaOncesiKodSayisi = alinanKodSayisi
        ' The token is read from the text box on every page, so a token replaced by the re-login
        ' is used from the next request on.
        DataResults = New Dictionary(Of String, Object) From {
      {"token", txtServisToken.Text},
      {"columns", "ProductCode"},
      {"start", offset},
      {"limit", limit}
    }

        Dim xDoc As New XmlDocument()
        xDoc.LoadXml(PostEt(strAdress, DataResults))
        For Each rNode In xDoc.ChildNodes
            If rNode.Name = "root" Then
                For Each subNode In rNode.ChildNodes
                    Select Case subNode.Name
                        Case "success"
                            ' Option Compare Text makes these string comparisons case-insensitive,
                            ' so False or FALSE also counts as a refusal.
                            If subNode.InnerText = "false" Then
                                ' One new login is tried; if the service still refuses, paging ends here.
                                If yenidenGiris Then Return results
                                yenidenGiris = True
                                txtServisToken.Text = ""
                                ServisLogin()
                                GoTo ilkSayfa
                            End If
                        Case "data"
                            Dim dNode As XmlNode
                            For Each dNode In subNode.ChildNodes
                                If dNode.Name = "ProductCode" Then
                                    results &= IIf(Len(results) > 0, ",", "") & "'" & Replace(dNode.InnerText, "'", "''") & "'"
                                    alinanKodSayisi += 1
                                End If
                            Next
                        Case "summary"
                            Dim oNode As XmlNode
                            For Each oNode In subNode.ChildNodes
                                If oNode.Name = "totalRecordCount" Then
                                    ' The text is converted to Int64 implicitly, and a non-numeric
                                    ' value throws. If no summary arrives the total stays 0, so
                                    ' paging ends after the first page.
                                    toplamKodSayisi = oNode.InnerText
                                End If
                            Next
                    End Select
                Next
            End If
        Next

        ' Pages are asked for until the reported total is reached or a page brings no new code.
        If alinanKodSayisi < toplamKodSayisi And alinanKodSayisi > sayfaOncesiKodSayisi Then
            ' With limit 100 and a total of 250, pages start at 0, 100 and 200; after the third
            ' the count equals 250 and the loop ends. A page that adds nothing also ends it, so a
            ' total the service never delivers cannot loop forever.
            offset += limit
            GoTo sonrakiSayfa
        End If
        Return results
    End Function
    ''' <summary>
    ''' Prefixes the query with set dateformat so date literals are read in the given order
    ''' (day-month-year by default), opens the caller's connection, fills a new table and always
    ''' closes the connection. The connection must be closed on entry. On error the message and SQL
    ''' go to a message box and the empty or partly filled table is returned, so callers cannot tell
    ''' a failure from no rows.
    ''' </summary>
    Public Shared Function GDTable(ByVal sqlCumle As String, ByVal connection As SqlConnection, Optional ByVal xdateformat As String = "dmy") As DataTable
        Dim com As New SqlDataAdapter("set dateformat " & xdateformat & " " & sqlCumle, connection)
        Dim tablo As New DataTable
        Try
            connection.Open()
            com.Fill(tablo)
        Catch ex As Exception
            MsgBox(ex.Message & " (" & sqlCumle & ")")
        End Try
        com.Dispose()
        connection.Close()
        Return tablo
    End Function

    ''' <summary>
    ''' Runs a statement like GDTable and turns the affected-row count into a Boolean: zero gives
    ''' False, and any other count, including the -1 reported when no row count applies, gives True.
    ''' An error leaves False.
    ''' </summary>
    Public Shared Function GDSql(ByVal sqlCumle As String, ByVal connection As SqlConnection, Optional ByVal xdateformat As String = "dmy") As Boolean
        Dim sonuc As Boolean = False
        Dim cmd As New SqlCommand("set dateformat " & xdateformat & " " & sqlCumle, connection)
        Try
            connection.Open()
            sonuc = cmd.ExecuteNonQuery
        Catch ex As Exception
            MsgBox(ex.Message & " (" & sqlCumle & ")")
        End Try
        cmd.Dispose()
        connection.Close()
        Return sonuc
    End Function

    ''' <summary>
    ''' Builds one SELECT over stock rows whose selection class value is in txtSecimK and binds it
    ''' to DataGridView1. Aliases such as sModel, sRenk, sRenkAdi, SatisFiyati, nKdvOrani,
    ''' SinifAdi4, SinifKodu8, stokAciklama1 to stokAciklama5 and sUzunNot are read by name from the
    ''' grid in addproduct, so renaming one breaks product creation.
    ''' </summary>
    Private Sub btnStokListe_Click(sender As Object, e As EventArgs) Handles btnStokListe.Click
        ServisLogin()


        Dim nebimconn As New SqlConnection("Server=" & txtNebimSunucu.Text & ";Database=" & txtNebimVT.Text & " ;User Id=" & txtNebimKullanici.Text & ";Password=" & txtNebimParola.Text)
        Dim sqlCumle As String = ""

        ' Size is left out of the columns and gathered into Bedenler, so with distinct the
        ' per-size rows of one model and colour collapse into one row when their other columns
        ' agree.
        sqlCumle = "select  distinct tbstok.sModel,tbStok.sRenk"
        sqlCumle += " ,(select sRenkAdi from tbRenk where tbRenk.sRenk=tbStok.sRenk) as sRenkAdi"
        sqlCumle += " ,tbStok.sAciklama"
        ' txtSecimS is spliced into a column name and a table name, so it must be a class number
        ' from 1 to 15 with a tbSSinif join below, or the query fails; txtKategoriS follows the
        ' same rule.
        sqlCumle += " , sSinifkodu" & txtSecimS.Text
        sqlCumle += " ,isnull(tbSSinif" & txtSecimS.Text & ".sAciklama,'')  as SecimAdi"
        sqlCumle += " ,isnull(sSinifkodu" & txtKategoriS.Text & ",'')"
        sqlCumle += " ,isnull(tbSSinif" & txtKategoriS.Text & ".sAciklama,'') as kategoriler"
        ' isnull inside the subquery only covers a stored null price; with no price row for the
        ' type the column is still NULL, and more than one matching row makes the subquery fail.
        sqlCumle += " ,(select isnull(lfiyat,0) from tbStokFiyati where sFiyatTipi='" & Replace(txtSatisFT.Text, "'", "''") & "' and tbStokFiyati.nStokID=tbStok.nStokID) as SatisFiyati"
        sqlCumle += " ,(select isnull(lfiyat,0) from tbStokFiyati where sFiyatTipi='" & Replace(txtListeFT.Text, "'", "''") & "' and tbStokFiyati.nStokID=tbStok.nStokID) as ListeFiyati"
        ' FOR XML PATH with no element name wraps each size in a row element, so sizes S and M
        ' give <bedenler><row><sBeden>S</sBeden></row><row><sBeden>M</sBeden></row></bedenler>.
        sqlCumle += " , '<bedenler>' + (select rtrim(Beden.sBeden) as sBeden from tbStok Beden where Beden.sModel=tbStok.sModel and Beden.sRenk=tbStok.sRenk for xml path) + '</bedenler>' as Bedenler"
        sqlCumle += " , nKdvOrani"
        sqlCumle += " ,isnull(sSinifkodu1,'') as SinifKodu1 "
        sqlCumle += " ,isnull(tbSSinif1.sAciklama,'') as SinifAdi1"

        sqlCumle += " ,isnull(sSinifkodu2,'') as SinifKodu2"
        sqlCumle += " ,isnull(tbSSinif2.sAciklama,'') as SinifAdi2"
        sqlCumle += " ,isnull(sSinifkodu2,'') as SinifKodu2"
        sqlCumle += " ,isnull(tbSSinif2.sAciklama,'') as SinifAdi2"

        sqlCumle += " ,isnull(sSinifkodu3,'') as SinifKodu3"
        sqlCumle += " ,isnull(tbSSinif3.sAciklama,'') as SinifAdi3"

        sqlCumle += " ,isnull(sSinifkodu4,'') as SinifKodu4"
        sqlCumle += " ,isnull(tbSSinif4.sAciklama,'') as SinifAdi4"

        sqlCumle += " ,isnull(sSinifkodu5,'') as SinifKodu5"
        sqlCumle += " ,isnull(tbSSinif5.sAciklama,'') as SinifAdi5"

        sqlCumle += " ,isnull(sSinifkodu6,'') as SinifKodu6"
        sqlCumle += " ,isnull(tbSSinif6.sAciklama,'') as SinifAdi6"

        sqlCumle += " ,isnull(sSinifkodu7,'') as SinifKodu7"
        sqlCumle += " ,isnull(tbSSinif7.sAciklama,'') as SinifAdi7"

        sqlCumle += " ,isnull(sSinifkodu8,'') as SinifKodu8"
        sqlCumle += " ,isnull(tbSSinif8.sAciklama,'') as SinifAdi8"

        sqlCumle += " ,isnull(sSinifkodu9,'') as SinifKodu9"
        sqlCumle += " ,isnull(tbSSinif9.sAciklama,'') as SinifAdi9"

        sqlCumle += " ,isnull(sSinifkodu10,'') as SinifKodu10"
        sqlCumle += " ,isnull(tbSSinif10.sAciklama,'') as SinifAdi10"

        sqlCumle += " ,isnull(sSinifkodu11,'') as SinifKodu11"
        sqlCumle += " ,isnull(tbSSinif11.sAciklama,'') as SinifAdi11"

        sqlCumle += " ,isnull(sSinifkodu12,'') as SinifKodu12"
        sqlCumle += " ,isnull(tbSSinif12.sAciklama,'') as SinifAdi12"

        sqlCumle += " ,isnull(sSinifkodu13,'') as SinifKodu13"
        sqlCumle += " ,isnull(tbSSinif13.sAciklama,'') as SinifAdi13"

        sqlCumle += " ,isnull(sSinifkodu14,'') as SinifKodu14"
        sqlCumle += " ,isnull(tbSSinif14.sAciklama,'') as SinifAdi14"

        sqlCumle += " ,isnull(sSinifkodu15,'') as SinifKodu15"
        sqlCumle += " ,isnull(tbSSinif15.sAciklama,'') as SinifAdi15"

        sqlCumle += ", isnull(tbStokAciklama.sAciklama1,'') as stokAciklama1"
        sqlCumle += ", isnull(tbStokAciklama.sAciklama2,'') as stokAciklama2"
        sqlCumle += ", isnull(tbStokAciklama.sAciklama3,'') as stokAciklama3"
        sqlCumle += ", isnull(tbStokAciklama.sAciklama4,'') as stokAciklama4"
        sqlCumle += ", isnull(tbStokAciklama.sAciklama5,'') as stokAciklama5"

        sqlCumle += ", isnull(tbStokAciklama.sAciklama6,'') as stokAciklama6"
        sqlCumle += ", isnull(tbStokAciklama.sAciklama7,'') as stokAciklama7"
        sqlCumle += ", isnull(tbStokAciklama.sAciklama8,'') as stokAciklama8"
        sqlCumle += ", isnull(tbStokAciklama.sAciklama9,'') as stokAciklama9"
        sqlCumle += ", isnull(tbStokAciklama.sAciklama10,'') as stokAciklama10"

        sqlCumle += ",(select isnull(sUzunNot,'') from tbStokUzunNot where sModel=tbStok.sModel) as sUzunNot"

        sqlCumle += " from tbStok left join tbKdv  on tbStok.sKdvTipi=tbKdv.sKdvTipi"
        ' The comma after this join adds tbStokSinifi in old style; the equality in the WHERE
        ' clause makes it an inner join, so stock rows without a class row are left out. The
        ' tbSSinif joins below attach to tbStokSinifi.
        sqlCumle += " left join tbStokAciklama on tbStok.nStokID=tbStokAciklama.nStokID , tbStokSinifi "

        sqlCumle += " left join tbSSinif1 on tbSSinif1.sSinifkodu=tbStokSinifi.sSinifKodu1 "
        sqlCumle += " left join tbSSinif2 on tbSSinif2.sSinifkodu=tbStokSinifi.sSinifKodu2 "
        sqlCumle += " left join tbSSinif3 on tbSSinif3.sSinifkodu=tbStokSinifi.sSinifKodu3 "
        sqlCumle += " left join tbSSinif4 on tbSSinif4.sSinifkodu=tbStokSinifi.sSinifKodu4"

        sqlCumle += " left join tbSSinif5 on tbSSinif5.sSinifkodu=tbStokSinifi.sSinifKodu5 "
        sqlCumle += " left join tbSSinif6 on tbSSinif6.sSinifkodu=tbStokSinifi.sSinifKodu6 "
        sqlCumle += " left join tbSSinif7 on tbSSinif7.sSinifkodu=tbStokSinifi.sSinifKodu7 "
        sqlCumle += " left join tbSSinif8 on tbSSinif8.sSinifkodu=tbStokSinifi.sSinifKodu8 "

        sqlCumle += " left join tbSSinif9 on tbSSinif9.sSinifkodu=tbStokSinifi.sSinifKodu9 "
        sqlCumle += " left join tbSSinif10 on tbSSinif10.sSinifkodu=tbStokSinifi.sSinifKodu10 "
        sqlCumle += " left join tbSSinif11 on tbSSinif11.sSinifkodu=tbStokSinifi.sSinifKodu11 "
        sqlCumle += " left join tbSSinif12 on tbSSinif12.sSinifkodu=tbStokSinifi.sSinifKodu12 "

        sqlCumle += " left join tbSSinif13 on tbSSinif13.sSinifkodu=tbStokSinifi.sSinifKodu13 "
        sqlCumle += " left join tbSSinif14 on tbSSinif14.sSinifkodu=tbStokSinifi.sSinifKodu14 "
        sqlCumle += " left join tbSSinif15 on tbSSinif15.sSinifkodu=tbStokSinifi.sSinifKodu15 "

        sqlCumle += " where tbStok.nStokID=tbStokSinifi.nStokID "
        ' txtSecimK is inserted unchanged, so it must already be a SQL list such as '01','02'; an
        ' empty box yields in (), which GDTable reports before the grid gets an empty table.
        sqlCumle += " and sSinifKodu" & txtSecimS.Text & " in (" & txtSecimK.Text & ")"

        DataGridView1.DataSource = GDTable(sqlCumle, nebimconn)
    End Sub

    Private Sub txtNebimParola_TextChanged(sender As Object, e As EventArgs) Handles txtNebimParola.TextChanged

    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

    End Sub

    Private Sub txtNebimKullanici_TextChanged(sender As Object, e As EventArgs) Handles txtNebimKullanici.TextChanged

    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub

    Private Sub btnSiteAdd_Click(sender As Object, e As EventArgs) Handles btnSiteAdd.Click
        addproduct(DataGridView1.SelectedRows)
    End Sub

    Private Sub btnStokUpd_Click(sender As Object, e As EventArgs) Handles btnStokUpd.Click
        ' getMiktar runs first and fetches the code list from the service itself; updatestok
        ' returns False for an empty quantity table and for a refused request alike, and both show
        ' the same message.
        If updatestok(getMiktar()) = False Then

            MsgBox("Hata Oluştu Stok Miktarlari Güncellenemedi...")
        End If

    End Sub
    ''' <summary>
    ''' Stores the service's code list in the form-level kodlar, then reads per-size quantities for
    ''' stock rows whose trimmed model plus colour is in it. The order by model and colour is what
    ''' updatestok needs to group sizes into products.
    ''' </summary>
    Private Function getMiktar() As DataTable
        kodlar = SiteKodlari()
        Dim nebimconn As New SqlConnection("Server=" & txtNebimSunucu.Text & ";Database=" & txtNebimVT.Text & " ;User Id=" & txtNebimKullanici.Text & ";Password=" & txtNebimParola.Text)
        Dim sqlCumle As String
        Dim dttbl As DataTable
        sqlCumle = ""
        sqlCumle &= "select sModel,sRenk,sBeden"

        ' Quantity is receipts minus issues over every warehouse, unlike addproduct, which counts
        ' only txtDepo; an item with no movement lines gets NULL, which updatestok treats as 0.
        sqlCumle &= ",(select sum(lGirisMiktar1)-sum(lCikisMiktar1) "
        sqlCumle &= " from tbStokFisiDetayi where tbStokFisiDetayi.nStokID=tbStok.nStokID) as Miktar "

        sqlCumle &= " from tbStok "
        sqlCumle &= " where trim(sModel)+trim(sRenk) in (" & IIf(kodlar = "", "''", kodlar) & ")"
        sqlCumle &= " order by sModel, sRenk"
        dttbl = GDTable(sqlCumle, nebimconn)
        Return dttbl
    End Function

    ''' <summary>
    ''' Posts the token to customer/getCustomerGroups and loads the XML reply into a DataSet, which
    ''' infers tables from element names; the table named data holds the groups whose Code and Name
    ''' columns addproduct reads. Without a data element the result is Nothing.
    ''' </summary>
    Private Function getCustomerGroup() As DataTable
        Dim DataResults As Dictionary(Of String, Object)
        Dim ds As New DataSet
        ServisLogin()
        Dim strAdress As String = txtServisAdresi.Text & "customer/getCustomerGroups"
        DataResults = New Dictionary(Of String, Object) _
      From {
        {"token", txtServisToken.Text}
      }

        Dim xml As New XmlDocument()
        xml.LoadXml(PostEt(strAdress, DataResults))
        ds.ReadXml(New XmlNodeReader(xml))
        getCustomerGroup = ds.Tables("data")
    End Function

    ''' <summary>
    ''' Turns the quantity table into two hand-built JSON arrays: one entry per size with model plus
    ''' colour plus size as SubProductCode, and one per model plus colour with the summed quantity.
    ''' Sizes are posted first, product totals only if that succeeds, so totals never change without
    ''' their sizes.
    ''' </summary>
    Private Function updatestok(xtbl As DataTable)
        Dim sonuc As Boolean = False
        Dim DataResults As Dictionary(Of String, Object)
        Dim StokSayisi As Int64
        Dim stokbilgileri As String = ""
        Dim UrunBilgileri As String = ""

        Dim strAdress As String
        Dim xDoc As XmlDocument
        Dim stokAdres As String
        Dim DataSt As Dictionary(Of String, Object)
        Dim urunKodu As String = ""
        StokSayisi = 0
        If xtbl.Rows.Count = 0 Then Return sonuc

        For Each drw As DataRow In xtbl.Rows

            If urunKodu = "" Then
                urunKodu = RTrim(drw("sModel")) & RTrim(drw("sRenk"))
            End If
            stokbilgileri &= IIf(stokbilgileri <> "", ",", "[")
            stokbilgileri &= "{"
            stokbilgileri &= """SubProductCode"": """ & RTrim(drw("sModel")) & RTrim(drw("sRenk")) & RTrim(drw("sBeden")) & ""","
            stokbilgileri &= """Stock"": """ & IIf(IsDBNull(drw("Miktar")), 0, drw("Miktar")) & """"
            stokbilgileri &= "}"

            ' Control break on model plus colour, which needs rows grouped by that code. Rows A1/S
            ' 3, A1/M 2, B2/S 4 sum A1 to 5; the B2 row writes A1 with 5 and restarts the sum at
            ' 4.
            If urunKodu = RTrim(drw("sModel")) & RTrim(drw("sRenk")) Then

                StokSayisi += IIf(IsDBNull(drw("Miktar")), 0, drw("Miktar"))
            Else 'Ürün kırıldı...
                UrunBilgileri &= IIf(UrunBilgileri <> "", ",", "[")
                UrunBilgileri &= "{"
                UrunBilgileri &= """ProductCode"": """ & urunKodu & ""","
                UrunBilgileri &= """Stock"": """ & StokSayisi & """"
                UrunBilgileri &= "}"
                urunKodu = RTrim(drw("sModel")) & RTrim(drw("sRenk"))
                StokSayisi = IIf(IsDBNull(drw("Miktar")), 0, drw("Miktar"))

            End If

        Next
        ' The loop writes a group only when the next one starts, so the last group is flushed
        ' here; a non-empty table always has one.
        UrunBilgileri &= IIf(UrunBilgileri <> "", ",", "[")
        UrunBilgileri &= "{"
        UrunBilgileri &= """ProductCode"": """ & urunKodu & ""","
        UrunBilgileri &= """Stock"": """ & StokSayisi & """"
        UrunBilgileri &= "}"

        UrunBilgileri &= "]"
        stokbilgileri &= "]"
        strAdress = txtServisAdresi.Text & "subProduct/updateStock"

        DataResults = New Dictionary(Of String, Object) From {
      {"token", txtServisToken.Text},
      {"data", stokbilgileri}
    }

        xDoc = New XmlDocument()
        xDoc.LoadXml(PostEt(strAdress, DataResults))
        sonuc = PostSonucu(xDoc)

        If sonuc Then
            stokAdres = txtServisAdresi.Text & "product/updateStock"

            DataSt = New Dictionary(Of String, Object) From {
        {"token", txtServisToken.Text},
        {"data", UrunBilgileri}
      }

            xDoc.LoadXml(PostEt(stokAdres, DataSt))
            sonuc = PostSonucu(xDoc)
        End If

        Return sonuc
    End Function

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        getCustomerGroup()
    End Sub


    Private Sub btnOrderList_Click(sender As Object, e As EventArgs) Handles btnOrderList.Click
        DataGridView2.DataSource = getOrders(txtOrderCode.Text, 1)
    End Sub

End Class
