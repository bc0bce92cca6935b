' Builds a purchase-order workbook and PDF on the user's desktop from a copy of an Excel template,
' driving Excel through COM interop. GenerarOrdenCompra first calls ObtenerPlantilla, which
' downloads the template into the Documents folder when it is absent and stores its full path in
' the shared pathLocalTemplateFull field. That call must therefore come before the copy. Provider
' values then go down one column, product rows go across fixed columns and the folio goes into one
' cell, and unused rows are hidden before the workbook is saved and exported.
Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop

Public Class ExcelHelper
    Shared rutaPlantillaWeb As String = System.Configuration.ConfigurationManager.AppSettings("PlantillaOrdenCompraWeb")
    Shared pathTemplate = System.Configuration.ConfigurationManager.AppSettings("PlantillaOrdenCompraLocal")
    Private Shared pathLocalTemplateFull

    ''' <summary>
    ''' Returns (Excel path, PDF path, success flag, message). On any failure both paths are empty
    ''' strings.
    ''' </summary>
    Public Shared Function GenerarOrdenCompra(tb_provider As DataTable, tb_productos As DataTable, nombreReporte As String, folio As String) As (String, String, Boolean, String)
        Dim result As (String, String, Boolean, String)
        Dim errorMessage As String
        Dim desktopPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop) 'ruta de escritorio local
        Dim excelPath = $"{desktopPath}\{nombreReporte}.xlsx"
        Dim pdfPath = $"{desktopPath}\{nombreReporte}.pdf"

        ' This is declared as Object, so Item1 and item2 below are resolved late-bound.
        Dim tplobj As Object = ObtenerPlantilla()
        Dim isPlantillaAsequible As Boolean = tplobj.Item1
        If isPlantillaAsequible Then
            ' Overwrites any earlier report with the same name, so each call starts from the
            ' unmodified template.
            File.Copy(pathLocalTemplateFull, excelPath, True)

            Dim appExcel As New Excel.Application
            Dim workBook As Excel.Workbook = Nothing
            Dim workSheet As Excel.Worksheet = Nothing

            Try
                workBook = appExcel.Workbooks.Open(excelPath)
                workSheet = workBook.Sheets(1)
                Dim fila As Integer = 7
                Dim columna As Integer
                ' ==================================== LLENAMOS LA TABLA DE PROVEEDORES ====================================
                For Each r As DataRow In tb_provider.Rows
                    For i As Integer = 0 To (tb_provider.Columns.Count - 1)
                        ' Rows 12 to 15 are skipped: the fifth value lands on row 11 and the sixth
                        ' jumps to row 16. fila carries across provider rows, so a second row
                        ' continues below the first.
                        If fila > 11 And fila < 16 Then fila = 16

                        Dim value As String
                        Try
                            ' Assigning a DBNull to a String throws, so null fields become empty
                            ' cells.
                            value = r(i)
                        Catch ex As Exception
                            value = ""
                        End Try

                        workSheet.Cells(fila, 7).Value = value

                        fila += 1
                    Next
                Next

                ' ==================================== LLENAMOS LA TABLA DE PRODUCTOS ====================================
                fila = 25
                For Each r As DataRow In tb_productos.Rows
                    columna = 1
                    For i As Integer = 0 To (tb_productos.Columns.Count - 1)
                        ' Columns 3 to 8 are skipped, so a row with four fields writes to columns
                        ' 1, 2, 9 and 10.
                        If columna >= 3 And columna < 10 Then columna = 9

                        Dim value As String
                        Try
                            value = r(i)
                        Catch ex As Exception
                            value = ""
                        End Try

                        workSheet.Cells(fila, columna).Value = value
                        ' The text format keeps Excel from reinterpreting codes or quantities as
                        ' numbers.
                        workSheet.Cells(fila, columna).NumberFormat = "@"

                        columna += 1
                    Next
                    ' Each product occupies two sheet rows.
                    fila += 2

                Next

                ' ==============================================================================================================================
                ' ==================================== ESCRIBIMOS EL COMODIN DEL FOLIO DE LA REQUISICION ====================================
                workSheet.Cells(4, 11).Value = folio

                ' Hides everything from six rows below the last product down to row 54. With three
                ' products fila ends at 31, so rows 37:54 are hidden.
                workSheet.Rows(fila + 6 & ":54").Hidden = True

                workBook.Save()

                ' GUARADR PDF
                Try
                    ' Exports pages 1 to 10 with document properties, ignores print areas and does
                    ' not open the PDF. A failure here only shows a message, and the result still
                    ' reports success with the PDF path.
                    workBook.ExportAsFixedFormat(Excel.XlFixedFormatType.xlTypePDF, pdfPath, Excel.XlFixedFormatQuality.xlQualityStandard, True, True, 1, 10, False)
                Catch ex As Exception
                    MessageBox.Show("Error al generar PDF: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                ' ==================================== RETORNAMOS LA RUTA Y EL NOMBRE DEL REPORTE ====================================
                result = (excelPath, pdfPath, True, "Exito al generar Excel")
            Catch ex As Exception
                errorMessage = "Error al generar Excel: " & ex.Message
                result = ("", "", False, errorMessage)
            Finally
                ' Quit sits in an inner Finally so Excel shuts down even if Close throws. Closing
                ' without saving loses nothing because Save already ran.
                Try
                    If workBook IsNot Nothing Then workBook.Close(False)
                Finally
                    appExcel.Quit()
                End Try
                ReleaseObject(workSheet)
                ReleaseObject(workBook)
                ReleaseObject(appExcel)
            End Try
        Else
            errorMessage = tplobj.item2
            result = ("", "", False, errorMessage)
        End If
        Return result

    End Function
    ''' <summary>
    ''' Errors are written to the console and swallowed, so the remaining objects are still
    ''' released. This includes the error for a Nothing worksheet when Open failed.
    ''' </summary>
    Private Shared Sub ReleaseObject(ByVal obj As Object)
        Try
            Try
                Marshal.ReleaseComObject(obj)
            Catch ex As Exception
                ' Manejar cualquier error
                Console.WriteLine("Error liberando el objeto: " & ex.Message)
            End Try
        Finally
            obj = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns (available, message). When the file already exists nothing is downloaded and the
    ''' message stays Nothing.
    ''' </summary>
    Private Shared Function ObtenerPlantilla() As (Boolean, String)
        Dim fileUrl As String = rutaPlantillaWeb
        Dim status = True
        Dim plmessage As String

        Try
            Dim pathLocal As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

            ' The template setting is a format string whose {0} is replaced by the Documents
            ' folder path.
            pathLocalTemplateFull = String.Format(pathTemplate, pathLocal)

            ' Verificar si el archivo ya existe
            If Not File.Exists(pathLocalTemplateFull) Then
                ' Crear la carpeta si no existe
                Dim directoryPath As String = Path.GetDirectoryName(pathLocalTemplateFull)
                If Not Directory.Exists(directoryPath) Then
                    Directory.CreateDirectory(directoryPath)
                End If

                Using client As New WebClient()
                    Try
                        client.DownloadFile(fileUrl, pathLocalTemplateFull)
                        plmessage = "Archivo descargado correctamente."
                        status = True
                    Catch ex As Exception
                        plmessage = $"Error al descargar el archivo: {ex.Message}"
                        status = False
                    End Try
                End Using
            End If
        Catch ex As Exception
            plmessage = $"Error inesperado al obtener plantilla: {ex.Message}"
            status = False
        End Try

        Return (status, plmessage)
    End Function

End Class
