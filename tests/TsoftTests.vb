Imports NebimToTsoft

Public Class TsoftTests
    <Fact>
    Public Sub KaydetWithAStaleTokenLogsInAndSavesTheNewToken()
        Using form = OpenForm()
            form.txtServisToken.Text = "stale"
            Click(form, form.btnTokenAl)
            Dim token As String = form.txtServisToken.Text
            ' After a stale token, the click logs in again and gets a 32-character lower-case hex
            ' token. It saves that token together with the address.
            Assert.Matches("^[0-9a-f]{32}$", token)
            Assert.Equal(token, GetSetting(SettingsName, "Tsoft", "token"))
            Assert.Equal(ShopAddress, GetSetting(SettingsName, "Tsoft", "Adresi"))
        End Using
    End Sub

    <Fact>
    Public Sub KaydetKeepsAValidTokenAndAWrongPasswordKeepsTheOldText()
        Using form = OpenForm()
            form.txtServisToken.Text = ""
            Click(form, form.btnTokenAl)
            Dim token As String = form.txtServisToken.Text
            ' A second click with a working token leaves the token as it is.
            Click(form, form.btnTokenAl)
            Assert.Equal(token, form.txtServisToken.Text)

            form.txtServisToken.Text = "stale"
            form.txtServisParola.Text = "wrong"
            Click(form, form.btnTokenAl)
            ' When the login fails, the box keeps the text it had before.
            Assert.Equal("stale", form.txtServisToken.Text)
        End Using
    End Sub
End Class
