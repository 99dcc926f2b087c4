Option Compare Text

Imports System.Data.SqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " addtbStokFisiDetayi "

    Private Sub addtbStokFisiDetayi(ByVal xdata As DataRow, ByVal xDet As DataTable, ByVal nAlisVerisID As String)


        Dim nebimConnection As New SqlConnection("Server=" & txtNebimSunucu.Text & ";Database=" & txtNebimVT.Text & " ;User Id=" & txtNebimKullanici.Text & ";Password=" & txtNebimParola.Text & "")
        Dim nStokFisiID As String
        Dim kdvTutari_ As Decimal
        Dim KDVOrani As Double
        Dim sKodu As String
        For Each ROW_ As DataRow In xDet.Rows


            nStokFisiID = ""

            nStokFisiID = nStokFisiID & " Update tbStokSiraNo set nSonID = nSonID + 1 where nSiraIndex  = 1 "
            nStokFisiID = nStokFisiID & vbCr
            nStokFisiID = nStokFisiID & " select nSonID from tbStokSiraNo Where nSiraIndex = 1 "
            nStokFisiID = GDCell(nStokFisiID, nebimConnection)

            Dim xSql As String = ""
            sKodu = StokKoduCevir(ROW_("ProductCode"), ROW_("Property1"), ROW_("Property2"))

            xSql = xSql & " INSERT INTO tbStokFisiDetayi "
            xSql = xSql & " VALUES( "
            xSql = xSql & "'" & nStokFisiID & "'"
            xSql = xSql & ",(select nStokID from tbStok where sKodu='" & SqlMetni(sKodu) & "')"
            xSql = xSql & ",convert (char(10),'" & SqlMetni(Mid(xdata("OrderDate"), 1, 10)) & "' , 103)"
            xSql = xSql & ",0"
            xSql = xSql & ",(select nMusteriID from tbMusteri where lKodu='" & SqlMetni(xdata("CustomerId")) & "')"
            xSql = xSql & ",'P'"
            xSql = xSql & ",convert (char(10),'" & SqlMetni(Mid(xdata("OrderDate"), 1, 10)) & "' , 103)"
            xSql = xSql & ",'" & SqlMetni(xdata("OrderID")) & "'"
            xSql = xSql & ",3"
            xSql = xSql & ",'" & SqlMetni(txtMagazaKodu.Text) & "'"
            xSql = xSql & ",0"
            xSql = xSql & ",'P'"
            xSql = xSql & ",'" & SqlMetni(txtKasiyerKodu.Text) & "'"
            xSql = xSql & ",''"
            xSql = xSql & ",''"
            xSql = xSql & ",convert (char(10),'" & SqlMetni(Mid(xdata("OrderDate"), 1, 10)) & "' , 103)"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",'" & SqlMetni(ROW_("Quantity")) & "'"
            xSql = xSql & ",'0'"

            kdvTutari_ = ROW_("SellingPriceWithoutDiscount") - IIf(IsDBNull(ROW_("SellingPriceWithoutVat")), 0, ROW_("SellingPriceWithoutVat"))
            KDVOrani = IIf(kdvTutari_ > 0, (kdvTutari_ / (ROW_("SellingPriceWithoutDiscount") - kdvTutari_)) * 100, 0)
            KDVOrani = IIf(KDVOrani > 99.99, 99.99, KDVOrani)
            xSql = xSql & ",'" & (ROW_("SellingPriceWithoutDiscount") - kdvTutari_) / ROW_("Quantity") & "'"
            xSql = xSql & ",'" & ROW_("SellingPriceWithoutDiscount") - kdvTutari_ & "'"
            xSql = xSql & ",''"
            xSql = xSql & ",'" & (ROW_("SellingPrice") + kdvTutari_) / ROW_("Quantity") & "'"
            xSql = xSql & ",'" & ROW_("SellingPrice") + kdvTutari_ & "'"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",0"
            xSql = xSql & ",'" & KDVOrani & "'"
            xSql = xSql & ",'" & kdvTutari_ & "'"
            xSql = xSql & ",''"
            xSql = xSql & ",0"
            xSql = xSql & ",Null"
            xSql = xSql & ",0"
            xSql = xSql & ",Null"
            xSql = xSql & ",null"
            xSql = xSql & ",'" & SqlMetni(ROW_("Vat")) & "'"
            xSql = xSql & ",0"
            xSql = xSql & ",'" & SqlMetni(sKodu) & "'"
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

    Private Function addtbAlisVeris(ByVal xdata As DataRow, ByVal xDet As DataTable) As String


        Dim nFaturaAlisVerisID As String

        Dim MalToplami As Decimal = 0
        Dim KDVsiz As Decimal = 0
        Dim KDVsiz1 As Decimal = 0
        Dim KDVsiz2 As Decimal = 0
        Dim KDVTutari As Decimal = 0
        Dim KDVTutari1 As Decimal = 0
        Dim KDVTutari2 As Decimal = 0
        Dim KDVsizToplam As Decimal = 0
        Dim KDVsizToplam1 As Decimal = 0
        Dim KDVsizToplam2 As Decimal = 0

        For Each rw As DataRow In xDet.Rows

            MalToplami = MalToplami + rw("Quantity")

            If KDVsiz = 0 Then
                KDVsiz = rw("Vat")
            End If

            If KDVsiz <> rw("Vat") Then
                If KDVsiz1 = 0 Then
                    KDVsiz1 = rw("Vat")
                End If
                If KDVsiz1 <> rw("Vat") Then
                    If KDVsiz2 = 0 Then
                        KDVsiz2 = rw("Vat")
                    End If
                End If
            End If

            Select Case rw("Vat")

                Case KDVsiz

                    If IIf(IsDBNull(rw("SellingPriceWithoutVat")), 0, rw("SellingPriceWithoutVat")) > 0 Then
                        KDVTutari = KDVTutari + (rw("SellingPriceWithoutDiscount") - rw("SellingPriceWithoutVat"))
                        KDVsizToplam = KDVsizToplam + rw("SellingPriceWithoutVat")
                    End If

                Case KDVsiz1

                    If IIf(IsDBNull(rw("SellingPriceWithoutVat")), 0, rw("SellingPriceWithoutVat")) > 0 Then
                        KDVTutari1 = KDVTutari1 + (rw("SellingPriceWithoutDiscount") - rw("SellingPriceWithoutVat"))
                        KDVsizToplam1 = KDVsizToplam1 + rw("SellingPriceWithoutVat")
                    End If

                Case KDVsiz2

                    If IIf(IsDBNull(rw("SellingPriceWithoutVat")), 0, rw("SellingPriceWithoutVat")) > 0 Then
                        KDVTutari2 = KDVTutari2 + (rw("SellingPriceWithoutDiscount") - rw("SellingPriceWithoutVat"))
                        KDVsizToplam2 = KDVsizToplam2 + rw("SellingPriceWithoutVat")
                    End If

            End Select

        Next

        Dim nebimConnection As New SqlConnection("Server=" & txtNebimSunucu.Text & ";Database=" & txtNebimVT.Text & " ;User Id=" & txtNebimKullanici.Text & ";Password=" & txtNebimParola.Text & "")

        Dim xSql As String
        xSql = ""
        xSql = xSql & " update tbAVSiraNo set nSonID = nSonID + 1 where nSiraIndex = 1 and sDepo = '" + SqlMetni(txtMagazaKodu.Text) + "' "
        xSql = xSql & vbCr
        xSql = xSql & " select nSonID from tbAVSiraNo Where nSiraIndex = 1 and sDepo = '" + SqlMetni(txtMagazaKodu.Text) + "' "
        nFaturaAlisVerisID = GDCell(xSql, nebimConnection)

        Dim xSql1 As String
        xSql1 = ""
        xSql1 = xSql1 & " insert into tbAlisVeris "
        xSql1 = xSql1 & " VALUES ("
        xSql1 = xSql1 & "'" & nFaturaAlisVerisID & "'"
        xSql1 = xSql1 & ",'P'"
        xSql1 = xSql1 & ",convert (char(10),'" & SqlMetni(Mid(xdata("OrderDate"), 1, 10)) & "' , 103)"
        xSql1 = xSql1 & ",'3'"
        xSql1 = xSql1 & ",'" & SqlMetni(xdata("OrderID")) & "'"
        xSql1 = xSql1 & ",(select nMusteriID from tbMusteri where lKodu='" & SqlMetni(xdata("CustomerId")) & "')"
        xSql1 = xSql1 & ",'" & SqlMetni(txtMagazaKodu.Text) & "'"
        xSql1 = xSql1 & ",'" & SqlMetni(txtKasiyerKodu.Text) & "'"
        xSql1 = xSql1 & ",'" & xdata("CustomerName").ToString().Replace("'", "''") & "'"
        xSql1 = xSql1 & ",'" & xdata("CustomerName").ToString().Replace("'", "''") & "'"
        xSql1 = xSql1 & ",'" & MalToplami & "'"
        xSql1 = xSql1 & ",'" & SqlMetni(Val(xdata("OrderTotalPrice")) + Val(xdata("VoucherDiscountValue"))) & "'"
        xSql1 = xSql1 & ",'" & SqlMetni(IIf(xdata("VoucherDiscountValue") = "", 0, xdata("VoucherDiscountValue"))) & "'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'" & SqlMetni(IIf(xdata("CargoChargeWithVat") > 0, xdata("CargoVatPercent"), 0)) & "'"
        xSql1 = xSql1 & ",'" & SqlMetni(IIf(xdata("CargoChargeWithVat") > 0, xdata("CargoChargeWithoutVat"), 0)) & "'"
        xSql1 = xSql1 & ",'" & SqlMetni(IIf(xdata("CargoChargeWithVat") > 0, xdata("CargoChargeWithVat") - xdata("CargoChargeWithoutVat"), 0)) & "'"
        xSql1 = xSql1 & ",'" & KDVsiz & "'"
        xSql1 = xSql1 & ",'" & KDVTutari & "'"
        xSql1 = xSql1 & ",'" & KDVsizToplam & "'"
        xSql1 = xSql1 & ",'" & KDVsiz1 & "'"
        xSql1 = xSql1 & ",'" & KDVTutari1 & "'"
        xSql1 = xSql1 & ",'" & KDVsizToplam1 & "'"
        xSql1 = xSql1 & ",'" & KDVsiz2 & "'"
        xSql1 = xSql1 & ",'" & KDVTutari2 & "'"
        xSql1 = xSql1 & ",'" & KDVsizToplam2 & "'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'" & SqlMetni(xdata("OrderTotalPrice")) & "'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",''"
        xSql1 = xSql1 & ",'" & SqlMetni(xdata("OrderTotalPrice")) & "'"
        xSql1 = xSql1 & ",'1'"
        xSql1 = xSql1 & ",'0'"
        xSql1 = xSql1 & ",'" & SqlMetni(txtKasaKodu.Text) & "'"
        xSql1 = xSql1 & ",'sa'"
        xSql1 = xSql1 & ",getdate()"
        xSql1 = xSql1 & ",'" & SayiYazi.yaziyacevir(xdata("OrderTotalPrice")) & "'"
        xSql1 = xSql1 & ")"

        GDSql(xSql1, nebimConnection, "ymd")
        Return nFaturaAlisVerisID
    End Function

#End Region

    Private Shared Function SqlMetni(ByVal deger As Object) As String
        Return (deger & "").Replace("'", "''")
    End Function

    Public Shared Function GDCell(ByVal sqlCumle As String, ByVal connection As SqlConnection) As String
        Dim gdt As DataTable = GDTable(sqlCumle, connection, "dmy")

        If gdt.Rows.Count = 0 Then
            Return Nothing
        Else
            Return (gdt.Rows(0)(0).ToString)
        End If
    End Function

#Region " Row "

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
