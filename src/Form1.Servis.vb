' Wraps calls to a remote web service whose address, user, password and token come from the form's
' text boxes. Each call builds a parameter dictionary, sends it through PostEt and loads the reply
' as XML. Every call except login turns that reply into a Boolean through PostSonucu. The product
' calls send whatever token txtServisToken holds at that moment, so ServisLogin should run first.
' Option Compare Text makes all string comparisons here case-insensitive.
Option Compare Text

Imports System.Xml

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True if any direct child of a top-level "root" element is named "success" and has
    ''' the text "true", so "TRUE" also counts. A reply missing either element gives False.
    ''' </summary>
    Private Function PostSonucu(ByVal xmldoc As XmlDocument) As Boolean

        Dim post As Boolean = False
        For Each xmlnode As XmlNode In xmldoc.ChildNodes
            If xmlnode.Name = "root" Then
                For Each xnode As XmlNode In xmlnode.ChildNodes
                    If xnode.Name = "success" And xnode.InnerText = "true" Then post = True
                Next
            End If
        Next
        Return post

    End Function

    Private Function TokenGecerlimi()

        Dim tokengecerli As Boolean = False

        ' The base address is joined with no separator, so it must already end in "/".
        Dim url As String = txtServisAdresi.Text & "auth/isLogin"
        Dim parameters As Dictionary(Of String, Object) = New Dictionary(Of String, Object)()
        parameters.Add("token", txtServisToken.Text)
        Dim xmldoc As New XmlDocument
        xmldoc.LoadXml(PostEt(url, parameters))

        tokengecerli = PostSonucu(xmldoc)

        Return tokengecerli

    End Function

    ''' <summary>
    ''' Logs in only when the current token is rejected; otherwise it returns the existing token
    ''' text unchanged.
    ''' </summary>
    Private Function ServisLogin()

        Dim token As String = txtServisToken.Text

        If TokenGecerlimi() = False Then
            ' The user name goes in the URL path and the password goes in the "pass" parameter.
            Dim url As String = txtServisAdresi.Text & "auth/login/" & txtServisKullanici.Text
            Dim parameters As Dictionary(Of String, Object) = New Dictionary(Of String, Object)()
            parameters.Add("pass", txtServisParola.Text)
            Dim xmldoc As New XmlDocument
            xmldoc.LoadXml(PostEt(url, parameters))
            For Each xmlnode As XmlNode In xmldoc.ChildNodes
                If xmlnode.Name = "root" Then
                    For Each xnode As XmlNode In xmlnode.ChildNodes
                        If xnode.Name = "data" Then
                            For Each dnode As XmlNode In xnode.ChildNodes
                                If dnode.Name = "token" Then
                                    token = dnode.InnerText
                                    txtServisToken.Text = dnode.InnerText
                                    ' Stores the new token in application settings under "Tsoft".
                                    ' If the reply has no root/data/token node, the old token text
                                    ' is returned.
                                    SaveSetting(Application.ProductName, "Tsoft", "token", txtServisToken.Text)
                                End If
                            Next

                        End If
                    Next


                End If
            Next

        End If
        Return token
    End Function

    ''' <summary>
    ''' Sends xdata unchanged as the "data" parameter.
    ''' </summary>
    Private Function addsubproduct(ByVal xdata As String)

        Dim postsonuc As Boolean = False

        Dim url As String = txtServisAdresi.Text & "subProduct/addSubProducts"
        Dim parameters As Dictionary(Of String, Object) = New Dictionary(Of String, Object)()
        parameters.Add("token", txtServisToken.Text)
        parameters.Add("data", xdata)

        Dim xmldoc As New XmlDocument
        xmldoc.LoadXml(PostEt(url, parameters))

        postsonuc = PostSonucu(xmldoc)

        Return postsonuc
    End Function

    Private Function relatedproduct(ByVal productcode As String, ByVal products As List(Of String))

        Dim postsonuc As Boolean = False

        Dim url As String = txtServisAdresi.Text & "product/setRelatedProducts/" & productcode
        Dim comment As String = ""
        ' Joins the codes with "|". For example, {"A1","B2"} gives data
        ' {"RelatedProductsBlock1":"A1|B2"}, and an empty list sends an empty string value.
        For Each product As String In products
            If comment <> "" Then comment &= "|"
            comment &= product
        Next
        comment = """RelatedProductsBlock1"":""" & comment & """"

        Dim parameters As Dictionary(Of String, Object) = New Dictionary(Of String, Object)()
        parameters.Add("token", txtServisToken.Text)
        parameters.Add("data", "{" & comment & "}")

        Dim xmldoc As New XmlDocument
        xmldoc.LoadXml(PostEt(url, parameters))

        postsonuc = PostSonucu(xmldoc)

        Return postsonuc
    End Function

    Private Function addcustomergroupprice(ByVal xdata As String)

        Dim postsonuc As Boolean = False

        ' Uses the same request shape as addsubproduct; only the endpoint differs.
        Dim url As String = txtServisAdresi.Text & "product/updateCustomerGroupPrice"
        Dim parameters As Dictionary(Of String, Object) = New Dictionary(Of String, Object)()
        parameters.Add("token", txtServisToken.Text)
        parameters.Add("data", xdata)

        Dim xmldoc As New XmlDocument
        xmldoc.LoadXml(PostEt(url, parameters))

        postsonuc = PostSonucu(xmldoc)

        Return postsonuc
    End Function

End Class
