' Font resolver for PDFsharp on Linux (it finds no system fonts there). Every family the stand-ins ask for
' (Helvetica, Arial, Calibri, ...) is drawn with Liberation Sans (Debian fonts-liberation2, metric-compatible
' with Helvetica/Arial), or DejaVu Sans (fonts-dejavu-core) when Liberation is missing.
Imports System.IO
Imports PdfSharp.Fonts

Friend Class PdfFonts
    Implements IFontResolver

    Private Shared ReadOnly Candidates As String()() = {
        New String() {"/usr/share/fonts/truetype/liberation2/LiberationSans-", "Regular", "Bold", "Italic", "BoldItalic"},
        New String() {"/usr/share/fonts/truetype/liberation/LiberationSans-", "Regular", "Bold", "Italic", "BoldItalic"},
        New String() {"/usr/share/fonts/truetype/dejavu/DejaVuSans", "", "-Bold", "-Oblique", "-BoldOblique"}}
    Private Shared installed As Boolean

    ''' <summary>Sets this resolver once per process (unless running on Windows, where PDFsharp finds fonts).</summary>
    Friend Shared Sub Install()
        SyncLock Candidates
            If installed Then Return
            installed = True
            If Environment.OSVersion.Platform <> PlatformID.Win32NT AndAlso GlobalFontSettings.FontResolver Is Nothing Then
                GlobalFontSettings.FontResolver = New PdfFonts()
            End If
        End SyncLock
    End Sub

    Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
        Return New FontResolverInfo("sans|" & (If(bold, 1, 0) + If(italic, 2, 0)).ToString())
    End Function

    Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
        Dim style = CInt(faceName.Split("|"c)(1))
        For Each c In Candidates
            Dim f = c(0) & c(1 + style) & ".ttf"
            If File.Exists(f) Then Return File.ReadAllBytes(f)
        Next
        Throw New FileNotFoundException("No TrueType font for PDF output: install fonts-liberation2 or fonts-dejavu-core.")
    End Function
End Class
