' Spells out a money amount in uppercase Turkish words as lira and kuruş. yaziyacevir rounds the
' input to two decimals, splits it at the decimal comma, and sends the whole part and a two-digit
' kuruş string to tlcevir. tlcevir picks a word for each digit by its place, then cleans up zero
' and "one" forms with text replacements.
Option Compare Text

Module SayiYazi
    ''' <summary>
    ''' Handles one to six digits. Longer input keeps the starting " # SIFIR TL, " text, which the
    ''' cleanup below turns into " # TL, ".
    ''' </summary>
    Public Function tlcevir(ByVal tl)
        Dim sonuc As String
        Dim birler(10) As String
        Dim onlar(13) As String
        Dim gelen(13) As String

        sonuc = " # SIFIR TL, "

        birler(0) = " SIFIR"
        birler(1) = " BİR"
        birler(2) = " İKİ"
        birler(3) = " ÜÇ"
        birler(4) = " DÖRT"
        birler(5) = " BEŞ"
        birler(6) = " ALTI"
        birler(7) = " YEDİ"
        birler(8) = " SEKİZ"
        birler(9) = " DOKUZ"

        onlar(1) = " ON"
        onlar(2) = " YİRMİ"
        onlar(3) = " OTUZ"
        onlar(4) = " KIRK"
        onlar(5) = " ELLİ"
        onlar(6) = " ALTMIŞ"
        onlar(7) = " YETMİŞ"
        onlar(8) = " SEKSEN"
        onlar(9) = " DOKSAN"

        ' Digits are stored from index 1 upward. Each digit character is later used directly as an
        ' array index through implicit conversion.
        For i = Len(tl) To 1 Step -1

            gelen(i) = Mid(tl, i, 1)
        Next

        If Len(tl) > 1 Then
            If Len(tl) > 2 Then
                If Len(tl) > 3 Then
                    If Len(tl) > 4 Then
                        If Len(tl) > 5 Then
                            If Len(tl) > 6 Then
                            Else
                                ' The leading digits are indexed from the length and the last two
                                ' by fixed position. For "250300" this builds " İKİ YÜZ ELLİ SIFIR
                                ' BİN ÜÇ YÜZ SIFIR".
                                sonuc = birler(gelen(Len(tl) - 5)) & " YÜZ" & onlar(gelen(Len(tl) - 4)) & birler(gelen(Len(tl) - 3)) & " BİN" & birler(gelen(Len(tl) - 2)) & " YÜZ" & onlar(gelen(5)) & birler(gelen(6))
                                sonuc = Replace(sonuc, "SIFIR BİN", " BİN")
                            End If
                        Else
                            sonuc = onlar(gelen(Len(tl) - 4)) & birler(gelen(Len(tl) - 3)) & " BİN" & birler(gelen(Len(tl) - 2)) & " YÜZ" & onlar(gelen(4)) & birler(gelen(5))
                            sonuc = Replace(sonuc, "SIFIR BİN", " BİN")
                        End If
                    Else
                        sonuc = birler(gelen(Len(tl) - 3)) & " BİN" & birler(gelen(Len(tl) - 2)) & " YÜZ" & onlar(gelen(3)) & birler(gelen(4))
                        ' Turkish says BİN, not BİR BİN, for one thousand.
                        sonuc = Replace(sonuc, "BİR BİN", "BİN")
                    End If
                Else
                    sonuc = birler(gelen(Len(tl) - 2)) & " YÜZ" & onlar(gelen(2)) & birler(gelen(3))

                End If
            Else
                ' onlar(0) is never set, so a zero tens digit adds nothing. "05" gives " BEŞ".
                sonuc = onlar(gelen(1)) & birler(gelen(2))

            End If
        Else
            sonuc = birler(gelen(1))
        End If

        sonuc = Replace(sonuc, "SIFIR BİN", "")
        ' Drops a zero hundreds group, so 2005 becomes " İKİ BİN  BEŞ" until the double spaces are
        ' folded below.
        sonuc = Replace(sonuc, "SIFIR YÜZ", "")
        sonuc = Replace(sonuc, "BİR YÜZ", "YÜZ")
        ' A lone "0" ends up as " ", so zero kuruş produces no words.
        sonuc = Replace(sonuc, " SIFIR", " ")
        ' Two passes fold runs of up to four spaces into one.
        sonuc = Replace(sonuc, "  ", " ")
        sonuc = Replace(sonuc, "  ", " ")

        Return sonuc

    End Function


    Public Function yaziyacevir(ByVal gelen As String)
        Dim krs As String
        Dim tutar As String
        Dim nokta As Integer
        If gelen = "" Then
            gelen = "0,00"
        End If
        gelen = Math.Round(CDbl(gelen), 2)
        ' Makes the split work whether the current culture writes the rounded value with a dot or
        ' a comma.
        gelen = Replace(gelen, ".", ",")
        nokta = InStr(gelen, ",", vbTextCompare)

        If Not nokta = 0 Then
            tutar = Left(gelen, nokta - 1)
        Else
            tutar = gelen
        End If

        If Not nokta = 0 Then
            krs = Mid(gelen, nokta + 1, 2)
        Else
            krs = 0
        End If

        ' A single fraction digit such as "5" from 0,5 is padded to "50" kuruş. A missing fraction
        ' becomes "00".
        If Len(krs) < 2 Then
            krs = krs & "0"
        End If

        yaziyacevir = "" & tlcevir(tutar) & " TL, " & tlcevir(krs) & " KRŞ"

    End Function
End Module
