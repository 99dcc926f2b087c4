Imports System.Reflection
Imports NebimToTsoft

''' <summary>
''' Drives Form1 as a user would: the sample values of the stand-ins typed into the Nebim and T-Soft
''' tabs, a button clicked on its tab, and each dialog that the click opens read and closed.
''' </summary>
Module FormDriver
    Public Const ShopAddress As String = "http://127.0.0.1:8080/rest1/"
    ''' <summary>The program's product name, under which it saves its settings.</summary>
    Public Const SettingsName As String = "NebimToTsoft"

    Function OpenForm() As Form1
        Dim form As New Form1
        form.Show()
        form.txtNebimSunucu.Text = "127.0.0.1"
        form.txtNebimVT.Text = "nebim"
        form.txtNebimKullanici.Text = "nebim"
        form.txtNebimParola.Text = "nebim"
        form.txtDepo.Text = "'D1','D2'"
        form.txtListeFT.Text = "LST"
        form.txtSatisFT.Text = "PSF"
        form.txtKategoriS.Text = "2"
        form.txtSecimS.Text = "1"
        form.txtSecimK.Text = "'WEB'"
        form.txtMagazaKodu.Text = "D1"
        form.txtKasaKodu.Text = "K1"
        form.txtKasiyerKodu.Text = "KSY1"
        form.txtServisAdresi.Text = ShopAddress
        form.txtServisKullanici.Text = "demo"
        form.txtServisParola.Text = "PASSWORD"
        form.dteTarih.Value = New Date(2026, 12, 5)
        Return form
    End Function

    ''' <summary>
    ''' Clicks button on its tab and returns what each dialog opened meanwhile showed: a message
    ''' box's text, or frmHata's rows as "Islem|Kodu|Aciklamasi" lines, closed by its Kapat button.
    ''' </summary>
    Function Click(form As Form1, button As Button) As List(Of String)
        Dim shown As New List(Of String)
        Dim page As Control = button.Parent
        While TypeOf page IsNot TabPage
            page = page.Parent
        End While
        form.TabControl1.SelectedTab = page
        Dim watcher As New Timer With {.Interval = 50}
        AddHandler watcher.Tick,
            Sub()
                For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                    Dim errors As frmHata = TryCast(dialog, frmHata)
                    If errors Is Nothing Then
                        shown.Add(CStr(dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)))
                        dialog.Close()
                    Else
                        shown.Add(String.Join(vbLf, CType(errors.dgvHata.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray))))
                        errors.Button1.PerformClick()
                    End If
                Next
            End Sub
        watcher.Start()
        Try
            button.PerformClick()
        Finally
            watcher.Stop()
        End Try
        Return shown
    End Function
End Module

''' <summary>What the tests read from the stand-ins behind the program.</summary>
Module StandIns
    ''' <summary>Runs sql on the sample Nebim database through the program's own GDTable.</summary>
    Function Nebim(sql As String) As DataTable
        Return Form1.GDTable(sql, NebimConnection())
    End Function

    Function NebimConnection() As SqlClient.SqlConnection
        Return New SqlClient.SqlConnection("Server=127.0.0.1;Database=nebim;User Id=nebim;Password=nebim")
    End Function

    ''' <summary>Posts fields to the T-Soft stand-in with a fresh token and returns its reply.</summary>
    Function Shop(path As String, ParamArray fields() As String) As Newtonsoft.Json.Linq.JObject
        Dim web As New Net.WebClient With {.Encoding = Text.Encoding.UTF8}
        Dim login = Newtonsoft.Json.Linq.JObject.Parse(web.UploadString(ShopAddress & "auth/login/demo", "pass=PASSWORD"))
        Dim body As String = "token=" & login("data")("token").ToString()
        For i As Integer = 0 To fields.Length - 1 Step 2
            body &= "&" & fields(i) & "=" & Net.WebUtility.UrlEncode(fields(i + 1))
        Next
        web.Headers(Net.HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
        Return Newtonsoft.Json.Linq.JObject.Parse(web.UploadString(ShopAddress & path, body))
    End Function

    ''' <summary>The site's product with code, with the given columns.</summary>
    Function ShopProduct(code As String, columns As String) As Newtonsoft.Json.Linq.JObject
        Dim reply = Shop("product/getProducts", "columns", "ProductCode," & columns, "start", "0", "limit", "500")
        Return reply("data").Children(Of Newtonsoft.Json.Linq.JObject)().Single(Function(p) p("ProductCode").ToString() = code)
    End Function
End Module
