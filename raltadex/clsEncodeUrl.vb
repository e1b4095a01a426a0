Imports System.IO

Public Class clsEncodeUrl

    'Tableau des caractères accentés minuscules
    Private Shared MinusculesAccentuees() As Char = { _
        "à"c, "â"c, "ä"c, "é"c, "è"c, _
         "ê"c, "ë"c, "î"c, "ï"c, "ô"c, _
         "ö"c, "ù"c, "û"c, "ü"c, "ç"c}


    'Tableau des caractères accentés majuscules
    Private Shared MajusculesAccentuees() As Char = { _
        "À"c, "Â"c, "Ä"c, "É"c, "È"c, _
         "Ê"c, "Ë"c, "Î"c, "Ï"c, "Ô"c, _
         "Ö"c, "Ù"c, "Û"c, "Ü"c, "Ç"c}

    ''' <summary>
    ''' Each of the 30 listed accented characters becomes "&amp;#code;" using Asc, which follows the
    ''' ANSI code page, e.g. "é" gives "&amp;#233;" under Windows-1252; other characters pass
    ''' through and empty input returns "".
    ''' </summary>
    Public Shared Function TextToHtml(ByVal Ch As String) As String

        'Concaténation des tableaux ensemble ( Accentué Minuscules+ Majuscules)
        Dim CarAAccent() As Char = (New String(MinusculesAccentuees) & New String(MajusculesAccentuees)).ToCharArray
        Dim CarAccent As String
        TextToHtml = ""


        'Parcourir jusq'à la fin {Longeur de bas}
        Dim bas As Integer = Ch.Length
        For i As Integer = 0 To bas - 1

            'Vérifier si on a trouvé le caractère accentué
            If Array.IndexOf(CarAAccent, Ch.Chars(i)) <> -1 Then
                'oui, récupérer son numero html
                CarAccent = "&#" & Asc(Ch.Chars(i)) & ";"
            Else
                'Non, garder le caractère actuel
                CarAccent = Ch.Chars(i)
            End If
            TextToHtml = TextToHtml & CarAccent
        Next i
    End Function

    Public Shared Sub WriteTextToHtml(ByVal Ch As String, ByRef xmlWriter As System.Xml.XmlTextWriter)
        'Concaténation des tableaux ensemble ( Accentué Minuscules+ Majuscules)
        Dim CarAAccent() As Char = (New String(MinusculesAccentuees) & New String(MajusculesAccentuees)).ToCharArray
        'Parcourir jusq'à la fin {Longeur de bas}
        Dim bas As Integer = Ch.Length
        For i As Integer = 0 To bas - 1

            'Vérifier si on a trouvé le caractère accentué
            If Array.IndexOf(CarAAccent, Ch.Chars(i)) <> -1 Then
                'oui, récupérer son numero html
                xmlWriter.WriteRaw("&")
                xmlWriter.WriteRaw("#")
                xmlWriter.WriteString(Asc(Ch.Chars(i)))
                xmlWriter.WriteRaw(";")
            Else
                'Non, garder le caractère actuel
                xmlWriter.WriteString(Ch.Chars(i))
            End If
        Next i
    End Sub

    Public Shared Sub Check(ByVal filename As String)

        ' Read as UTF-8 and rewritten in place as ASCII; any unlisted character above 127 is
        ' written as "?".
        Dim sr As StreamReader = New StreamReader(filename, New System.Text.UTF8Encoding)
        Dim toEncode As String = sr.ReadToEnd
        sr.Close()
        toEncode = TextToHtml(toEncode)

        Dim sw As StreamWriter = New StreamWriter(filename, False, New System.Text.ASCIIEncoding)
        sw.Write(toEncode)
        sw.Close()

    End Sub
    ''' <summary>
    ''' False for any code below 32 or above 122, so tab, newline and "{", "|", "}", "~" also fail;
    ''' an empty string returns True.
    ''' </summary>
    Shared Function CheckStringContainsNoStressedChar(ByVal s As String)
        Dim array As System.Array = s.ToCharArray
        Dim Val As Int32
        For i As Integer = 0 To s.Length - 1

            Val = Asc(array(i))
            If Val < 32 Or Val > 122 Then Return False
        Next
        Return True
    End Function


End Class
