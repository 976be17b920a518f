' Stand-in for the sharpPDF library, with only what the report calls. It writes a real PDF file:
' pages in order, text in the standard Helvetica fonts (WinAnsi, so Italian accented letters are
' kept), and images as JPEG at their size in points where they are placed.
Namespace Global.sharpPDF.Enumerators
    Public Enum predefinedFont
        csHelvetica
        csHelveticaBold
    End Enum
End Namespace

Namespace Global.sharpPDF.Elements
    Public Class pdfImageReference
        Friend Nome As String
        Friend Jpeg As Byte()
        Friend Larghezza, Altezza As Integer
    End Class
End Namespace

Namespace Global.sharpPDF
    Public Class pdfColor
        Public Shared ReadOnly Black As New pdfColor
    End Class

    Public Class pdfPage
        Friend ReadOnly Contenuto As New System.Text.StringBuilder
        Friend ReadOnly Immagini As New List(Of Elements.pdfImageReference)

        Private Shared Function Numero(ByVal valore As Double) As String
            Return valore.ToString("0.##", Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' The color argument is ignored in this stub, so all text comes out in the PDF default
        ''' fill color, black; sharpPDF draws the text in the color it is given.
        ''' </summary>
        Public Sub addText(ByVal text As String, ByVal x As Double, ByVal y As Double, ByVal font As Enumerators.predefinedFont, ByVal size As Double, Optional ByVal color As pdfColor = Nothing)
            Contenuto.Append("BT /F" & CInt(font) & " " & Numero(size) & " Tf " & Numero(x) & " " & Numero(y) & " Td (")
            For Each c As Char In text
                Dim codice As Integer = AscW(c)
                If c = "("c Or c = ")"c Or c = "\"c Then
                    Contenuto.Append("\" & c)
                ElseIf codice >= 32 And codice < 127 Then
                    Contenuto.Append(c)
                ElseIf codice < 256 Then
                    Contenuto.Append("\" & Convert.ToString(codice, 8).PadLeft(3, "0"c))
                Else
                    Contenuto.Append("?")
                End If
            Next
            Contenuto.Append(") Tj ET" & vbLf)
        End Sub

        Public Sub addImage(ByVal image As Elements.pdfImageReference, ByVal x As Double, ByVal y As Double)
            If Not Immagini.Contains(image) Then Immagini.Add(image)
            Contenuto.Append("q " & image.Larghezza & " 0 0 " & image.Altezza & " " & Numero(x) & " " & Numero(y) & " cm /" & image.Nome & " Do Q" & vbLf)
        End Sub
    End Class

    Public Class pdfDocument
        Private ReadOnly titolo, autore As String
        Private ReadOnly pagine As New List(Of pdfPage)
        Private ReadOnly immagini As New Dictionary(Of String, Elements.pdfImageReference)

        Public Sub New(ByVal title As String, ByVal author As String)
            titolo = title
            autore = author
        End Sub

        Public Function addPage() As pdfPage
            pagine.Add(New pdfPage)
            Return pagine(pagine.Count - 1)
        End Function

        Public Sub addImageReference(ByVal image As Image, ByVal name As String)
            Using flusso As New IO.MemoryStream
                image.Save(flusso, Imaging.ImageFormat.Jpeg)
                immagini(name) = New Elements.pdfImageReference With {.Nome = "Im" & immagini.Count, .Jpeg = flusso.ToArray(), .Larghezza = image.Width, .Altezza = image.Height}
            End Using
        End Sub

        Public Function getImageReference(ByVal name As String) As Elements.pdfImageReference
            Return immagini(name)
        End Function

        Public Function getFontReference(ByVal font As Enumerators.predefinedFont) As Enumerators.predefinedFont
            Return font
        End Function

        ' Objects: 1 catalog, 2 page tree, 3 and 4 the fonts, 5 the information, then the images,
        ' then a page and its content for each page.
        Public Sub createPDF(ByVal fileName As String)
            Dim ascii As Text.Encoding = Text.Encoding.ASCII
            Dim elenco As New List(Of Elements.pdfImageReference)(immagini.Values)
            Dim primaPagina As Integer = 6 + elenco.Count
            Using flusso As New IO.FileStream(fileName, IO.FileMode.Create)
                Dim posizioni As New List(Of Long)
                Dim scrivi = Sub(testo As String) flusso.Write(ascii.GetBytes(testo), 0, ascii.GetByteCount(testo))
                Dim oggetto = Sub(corpo As String)
                                  posizioni.Add(flusso.Position)
                                  scrivi(posizioni.Count & " 0 obj" & vbLf & corpo & vbLf & "endobj" & vbLf)
                              End Sub
                scrivi("%PDF-1.4" & vbLf)
                oggetto("<< /Type /Catalog /Pages 2 0 R >>")
                Dim figli As String = ""
                For p As Integer = 0 To pagine.Count - 1
                    figli &= (primaPagina + 2 * p) & " 0 R "
                Next
                oggetto("<< /Type /Pages /Kids [" & figli & "] /Count " & pagine.Count & " >>")
                oggetto("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>")
                oggetto("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica-Bold /Encoding /WinAnsiEncoding >>")
                oggetto("<< /Title (" & titolo & ") /Author (" & autore & ") >>")
                Dim risorseImmagini As String = ""
                For i As Integer = 0 To elenco.Count - 1
                    Dim im As Elements.pdfImageReference = elenco(i)
                    risorseImmagini &= "/" & im.Nome & " " & (6 + i) & " 0 R "
                    posizioni.Add(flusso.Position)
                    scrivi(posizioni.Count & " 0 obj" & vbLf & "<< /Type /XObject /Subtype /Image /Width " & im.Larghezza & " /Height " & im.Altezza & " /ColorSpace /DeviceRGB /BitsPerComponent 8 /Filter /DCTDecode /Length " & im.Jpeg.Length & " >>" & vbLf & "stream" & vbLf)
                    flusso.Write(im.Jpeg, 0, im.Jpeg.Length)
                    scrivi(vbLf & "endstream" & vbLf & "endobj" & vbLf)
                Next
                For Each pagina As pdfPage In pagine
                    Dim contenuto As String = pagina.Contenuto.ToString()
                    oggetto("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F0 3 0 R /F1 4 0 R >> /XObject << " & risorseImmagini & ">> >> /Contents " & (posizioni.Count + 2) & " 0 R >>")
                    oggetto("<< /Length " & contenuto.Length & " >>" & vbLf & "stream" & vbLf & contenuto & "endstream")
                Next
                Dim inizioXref As Long = flusso.Position
                scrivi("xref" & vbLf & "0 " & (posizioni.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
                For Each posizione As Long In posizioni
                    scrivi(posizione.ToString("0000000000") & " 00000 n " & vbLf)
                Next
                scrivi("trailer" & vbLf & "<< /Size " & (posizioni.Count + 1) & " /Root 1 0 R /Info 5 0 R >>" & vbLf & "startxref" & vbLf & inizioXref & vbLf & "%%EOF" & vbLf)
            End Using
        End Sub
    End Class
End Namespace
