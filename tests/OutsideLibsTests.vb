' The program's document jobs through the stand-ins in stubs/OutsideLibs: a requisition PDF from
' PDFRequi_Helper (iText stand-in) and a purchase order from ExcelHelper (Excel stand-in), both read back.
Imports System.Configuration
Imports System.IO
Imports ClosedXML.Excel
Imports UglyToad.PdfPig

Public Class OutsideLibsTests
    Private Shared ReadOnly FilePath As String = ConfigurationManager.AppSettings("FilePath")

    Private Shared Function PdfWords(path As String) As String
        Using doc = PdfDocument.Open(path)
            Return String.Join(" ", doc.GetPages().SelectMany(Function(p) p.GetWords()).Select(Function(w) w.Text))
        End Using
    End Function

    Private Shared Sub Png(path As String)
        Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        Using b As New Drawing.Bitmap(60, 30), g = Drawing.Graphics.FromImage(b)
            g.Clear(Drawing.Color.SteelBlue)
            b.Save(path, Drawing.Imaging.ImageFormat.Png)
        End Using
    End Sub

    <Fact>
    Public Sub PurchaseOrderComesOutAsXlsxAndPdf()
        ' The template is fetched from PlantillaOrdenCompraWeb; place the one shipped in src/Plantillas if it is not there.
        Dim web = New Uri(ConfigurationManager.AppSettings("PlantillaOrdenCompraWeb"))
        If web.IsFile AndAlso Not File.Exists(web.LocalPath) Then
            Dim dir = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            Do Until dir Is Nothing OrElse File.Exists(Path.Combine(dir.FullName, "src/Plantillas/OrdenCompra.xlsx"))
                dir = dir.Parent
            Loop
            Assert.True(dir IsNot Nothing, "src/Plantillas/OrdenCompra.xlsx not found above the test folder")
            Directory.CreateDirectory(Path.GetDirectoryName(web.LocalPath))
            File.Copy(Path.Combine(dir.FullName, "src/Plantillas/OrdenCompra.xlsx"), web.LocalPath)
        End If
        Dim prov As New DataTable()
        For Each c In {"ProviderName", "Address", "City", "Estado", "Pais", "Contacto", "Proveedor"}
            prov.Columns.Add(c)
        Next
        prov.Rows.Add("Tornillos del Norte", "Calle 5", "Monterrey", "NL", "México", "Luis", "ventas@tornillos.example")
        Dim prod As New DataTable()
        prod.Columns.Add("Cantidad", GetType(Integer)) : prod.Columns.Add("Producto") : prod.Columns.Add("Precio", GetType(Decimal))
        prod.Columns.Add("Importe", GetType(Decimal)) : prod.Columns.Add("Id_Proveedor")
        prod.Rows.Add(10, "Tornillo hexagonal", 2.5D, 25D, "MXN")
        prod.Rows.Add(4, "Caja de cartón", 12.75D, 51D, "MXN")

        Dim r = ExcelHelper.GenerarOrdenCompra(prov, prod, "OC TEST-Tornillos_9", "9")

        Assert.True(r.Item3, r.Item4)
        Using wb As New XLWorkbook(r.Item1)
            Dim ws = wb.Worksheet(1)
            Assert.Equal("Tornillos del Norte", ws.Cell(7, 7).GetString())
            Assert.Equal("Luis", ws.Cell(16, 7).GetString())
            Assert.Equal("10", ws.Cell(25, 1).GetString())
            Assert.Equal("Tornillo hexagonal", ws.Cell(25, 2).GetString())
            Assert.Equal("51", ws.Cell(27, 10).GetString())
            Assert.Equal("9", ws.Cell(4, 11).GetString())
            Assert.True(ws.Row(40).IsHidden)
        End Using
        Dim text = PdfWords(r.Item2)
        For Each expected In {"Tornillos", "Norte", "hexagonal", "cartón", "12.75", "MXN"}
            Assert.Contains(expected, text)
        Next
    End Sub
End Class
