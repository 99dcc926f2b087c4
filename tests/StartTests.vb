Imports NebimToTsoft

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The settings live in the program's shared settings store under SettingsName, and they outlast
''' each test. For that reason, each test writes every key it later reads.
''' </summary>
Public Class StartTests
    ''' <summary>The Nebim tab's 16 boxes with the names the program saves them under.</summary>
    Private Shared Function NebimBoxes(form As Form1) As Dictionary(Of String, TextBox)
        ' Both tests loop over this map. A Nebim box saved by the program must be added here too,
        ' or it goes unchecked.
        Return New Dictionary(Of String, TextBox) From {
            {"Sunucu", form.txtNebimSunucu}, {"VeriTabani", form.txtNebimVT}, {"Kullanici", form.txtNebimKullanici},
            {"Parola", form.txtNebimParola}, {"Depo", form.txtDepo}, {"ListeFT", form.txtListeFT}, {"SatisFT", form.txtSatisFT},
            {"KategoriSinifi", form.txtKategoriS}, {"SecimSinifi", form.txtSecimS}, {"SecimKodu", form.txtSecimK},
            {"MinimumAdet", form.txtMinAdet}, {"UrunAdiKomb", form.txtUrunAdKomb}, {"MagazaKodu", form.txtMagazaKodu},
            {"KasaKodu", form.txtKasaKodu}, {"KasiyerKodu", form.txtKasiyerKodu}, {"HareketTipi", form.txtHareketTipi}}
    End Function

    <Fact>
    Public Sub StartShowsTheTitleAndTheSavedSettings()
        Using form As New Form1
            For Each name In NebimBoxes(form).Keys
                ' The settings are written before Show, because the saved values are only expected
                ' in the boxes once the form has been shown.
                SaveSetting(SettingsName, "Nebim", name, "saved " & name)
            Next
            SaveSetting(SettingsName, "Tsoft", "Adresi", "http://127.0.0.1:1/rest1/")
            SaveSetting(SettingsName, "Tsoft", "Kullanici", "saved user")
            SaveSetting(SettingsName, "Tsoft", "Parola", "saved pass")
            SaveSetting(SettingsName, "Tsoft", "token", "saved token")
            form.Show()
            Assert.Equal("Nebim To T-Soft V:1.0.0", form.Text)
            For Each box In NebimBoxes(form)
                Assert.Equal("saved " & box.Key, box.Value.Text)
            Next
            Assert.Equal("http://127.0.0.1:1/rest1/", form.txtServisAdresi.Text)
            Assert.Equal("saved user", form.txtServisKullanici.Text)
            Assert.Equal("saved pass", form.txtServisParola.Text)
            Assert.Equal("saved token", form.txtServisToken.Text)
            ' The date is not saved; on start it is set to today.
            Assert.Equal(Today, form.dteTarih.Value.Date)
        End Using
    End Sub

    <Fact>
    Public Sub NebimKaydetKeepsTheTypedValuesForTheNextStart()
        Using form As New Form1
            form.Show()
            For Each box In NebimBoxes(form)
                box.Value.Text = "typed " & box.Key
            Next
            ' Saving happens on the click. The second form then proves that the values come back
            ' from the store, not from the first form's controls.
            Click(form, form.btnNebimKaydet)
        End Using
        Using again As New Form1
            again.Show()
            For Each box In NebimBoxes(again)
                Assert.Equal("typed " & box.Key, box.Value.Text)
            Next
        End Using
    End Sub
End Class
