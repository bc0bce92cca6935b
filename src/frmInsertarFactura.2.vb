' Lets the user attach an invoice file to a purchase list and then records it and recalculates
' progress percentages. Button2_Click_1 copies the chosen file into the SRuta folder under a
' unique name and stores that name and path in the form's two fields. Button4_Click reads those
' fields, inserts the archivos row, and flags the list as invoiced. It then rewrites the list's
' percentage and the requisition's average percentage. The load handler fills both combos and the
' amount box, so the user must pick a file before saving, because saving refuses an empty file
' name box.
Imports System.Data.SqlClient
Imports System.IO

Public Class frmInsertarFactura
    ''' <summary>
    ''' Path and name of the copied file, set by Button2_Click_1 and written to the archivos row on
    ''' save; they stay empty until a file is chosen.
    ''' </summary>
    Dim SRutaFinal As String = ""
    Dim SnombreFinal As String = ""


    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim contador As Integer = 0
        Dim id_listaC As Integer = 0
        Dim opc_Principal As Boolean = False
        Dim porcentaje As Double = 0
        Dim sumCantidadEstimada As Double = 0
        Dim sumCantidadRecibida As Double = 0
        Dim cantidadPrincipal As Double = 0
        Dim subtotalPrincipal As Double = 0
        Dim promedio As Double = 0



        'ADJUNTAR RUTA A BD 
        Dim nFactura As String = txtNoFactura.Text
        id_listaC = IId_ListaCompra

        If txtTipoArchivo.Text = "" Or txtMonto.Text = "" Then
            MsgBox("AGREGAR DATOS NECESARIOS U OBLIGATORIOS")
            Exit Sub

        Else
        ' The document type is fixed at 2 and opc_Principal at '1' here, so the value chosen in
        ' cmbTipoDocumento does not reach this insert.
        Dim AnexarComprobante As New SqlCommand("INSERT INTO archivos (nombre_archivo, ruta_archivo, terminado_archivos, id_tipoArchivo, id_requi, id_listaCompra, opc_Principal,  importe, id_proveedor, no_factura ) VALUES (@nombre_archivo, @ruta_archivo, '0', " & 2 & ",@id_requi , @id_listaCompra, '1', @importe, @id_proveedor, @no_factura)", conexion)
        AnexarComprobante.Parameters.AddWithValue("@nombre_archivo", SnombreFinal)
        AnexarComprobante.Parameters.AddWithValue("@ruta_archivo", SRutaFinal)
        AnexarComprobante.Parameters.AddWithValue("@id_requi", idRequi)
        AnexarComprobante.Parameters.AddWithValue("@id_listaCompra", id_listaC)
        AnexarComprobante.Parameters.AddWithValue("@importe", txtMonto.Text)
        AnexarComprobante.Parameters.AddWithValue("@id_proveedor", cmbProveedores.SelectedValue)
        AnexarComprobante.Parameters.AddWithValue("@no_factura", nFactura)

        ' ExecuteNonQuery returns the affected row count, and any nonzero count is taken as True,
        ' so the list is flagged only when the insert stored a row.
        If AnexarComprobante.ExecuteNonQuery() Then
                Dim AnexarFactura As New SqlCommand("UPDATE ListaCompra SET FacturaRecibida = 1 WHERE id_ListaCompra = '" & id_listaC & "' ", conexion)
                AnexarFactura.ExecuteNonQuery()
            End If

            porcentaje = 0
            Dim sumarProducts As SqlCommand
            sumarProducts = New SqlCommand("select cantidad, cantidad_recibida from requisicion_detalle where id_listaCompra= '" & id_listaC & "'", conexion)
            Dim sumarProductsReader As SqlDataReader = sumarProducts.ExecuteReader()

            ' Totals the ordered and received quantities over every detail line of this purchase
            ' list.
            While (sumarProductsReader.Read() = True)

                sumCantidadEstimada += sumarProductsReader(0)
                sumCantidadRecibida += sumarProductsReader(1)

            End While
            sumarProductsReader.Close()

            'VERIFICAR SI HAY FACTURA PRINCIPAL SELECCIONADA
            Dim FacturaPRINCIPAL As SqlCommand
            FacturaPRINCIPAL = New SqlCommand("Select count(*) from Listacompra where id_requisicion= '" & idRequi & "' and id_listaCompra='" & id_listaC & "' and FacturaRecibida=1", conexion)
            Dim count As Integer = FacturaPRINCIPAL.ExecuteScalar.ToString()
            ' Because the update above sets FacturaRecibida, this count is normally nonzero after
            ' a stored insert, which adds the 10-point invoice bonus.
            If count > 0 Then

                cantidadPrincipal = 10

            Else
                cantidadPrincipal = 0

            End If


            If sumCantidadEstimada > 0 Then
                ' Received quantities supply up to 90 points and the invoice supplies the other
                ' 10; for example, 3 received of 4 estimated gives 67.5, which CInt rounds to 68,
                ' plus 10 gives 78.
                porcentaje = CInt((sumCantidadRecibida * 90) / sumCantidadEstimada) + cantidadPrincipal
            Else
                porcentaje = cantidadPrincipal
            End If
            Dim ActualizarListaC As New SqlCommand("UPDATE ListaCompra SET porcentaje=" & porcentaje & " where id_listaCompra= " & id_listaC & "", conexion)
            ActualizarListaC.ExecuteNonQuery()

            'CALCULAR PORCENTAJE GENERAL DE REQUISICION


            Dim sumarpromedio As SqlCommand
            ' Reads the percentage of every list in the requisition, including the one just
            ' updated, so that the average can be taken.
            sumarpromedio = New SqlCommand("select porcentaje from ListaCompra where id_requisicion= '" & idRequi & "'", conexion)
            Dim sumPromedio As SqlDataReader = sumarpromedio.ExecuteReader()
            Dim divisor As Double = 0

            While (sumPromedio.Read() = True)

                subtotalPrincipal += sumPromedio(0)
                divisor += 1

            End While
            sumPromedio.Close()

            ' Plain mean of the list percentages; for example, lists at 78 and 100 give 89.
            promedio = subtotalPrincipal / divisor

            Dim ActualizarRequi As New SqlCommand("UPDATE requisicion SET porcentaje=" & promedio & " where id_requi= " & idRequi & "", conexion)
            ActualizarRequi.ExecuteNonQuery()

            txtMonto.Text = ""
            txtTipoArchivo.Text = ""

            ' Setting DialogResult closes a form that was shown with ShowDialog, and the caller
            ' receives OK.
            DialogResult = DialogResult.OK

        End If


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub frmInsertarFactura_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MaximizeBox = False
        ' DISTINCT gives one row per supplier on this list, and id_proveedor becomes the value
        ' that Button4_Click saves.
        Dim proveedoresListcompra As String = "SELECT  DISTINCT(det.id_proveedor), ProviderName FROM requisicion_detalle as Det inner join [BD_RenveMex].[dbo].[UTIL_Provider] as Prov on det.id_proveedor= prov.Provider_ID where id_ListaCompra=" & IId_ListaCompra & " "
        Dim adapProveedores As SqlDataAdapter = New SqlDataAdapter(proveedoresListcompra, conexion)
        Dim dtProveedoresVVLIST As DataTable = New DataTable("Proveedores")

        adapProveedores.Fill(dtProveedoresVVLIST)
        With cmbProveedores
            .DataSource = dtProveedoresVVLIST
            .DisplayMember = "ProviderName"
            .ValueMember = "id_proveedor"
        End With

        'CARGAR COMBO BOX TIPO DE DOCUMETO
        Dim ARCHIVOS As String = "SELECT id_tipoArchivo, tipo_Archivo FROM tipoArchivo"
        Dim adapArchivos As New SqlDataAdapter(ARCHIVOS, conexion)
        Dim dtArchivos As DataTable = New DataTable("Documentos")

        adapArchivos.Fill(dtArchivos)

        With cmbTipoDocumento
            .DataSource = dtArchivos
            .DisplayMember = "tipo_Archivo"
            .ValueMember = "id_TipoArchivo"
        End With

        ' Preselects the entry whose id_TipoArchivo is 2, which matches the type the insert always
        ' writes.
        cmbTipoDocumento.SelectedValue = 2 'FACTURA

        Dim montoListacom As SqlCommand
        montoListacom = New SqlCommand("SELECT monto_total FROM ListaCompra WHERE id_ListaCompra = '" & IId_ListaCompra & "'", conexion)
        Dim montoT = montoListacom.ExecuteScalar()

        ' ExecuteScalar gives Nothing when no row matches and DBNull when the column is null, and
        ' either case leaves the amount box unfilled.
        If montoT IsNot Nothing AndAlso Not IsDBNull(montoT) Then
            Dim monto As Decimal = Convert.ToDecimal(montoT)
            txtMonto.Text = monto
        Else
            MsgBox("Monto total no existe")

        End If


    End Sub

    Private Sub cmbTipoDocumento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoDocumento.SelectedIndexChanged

    End Sub

    Private Sub cmbTipoDocumento_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbTipoDocumento.SelectionChangeCommitted
        ' Shows the raw id of the newly chosen document type.
        Dim num As Integer = cmbTipoDocumento.SelectedValue
        MsgBox(num)
    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click


        'ABRIR DIALOGO PARA SELECCIONAR ARCHIVO Y COPIARLO AL SERVER
        OpenFileDialog1.Title = "Seleccione archivo"
        ' The first filter entry lists pdf, xlsx and xml files, and the second lists all files.
        OpenFileDialog1.Filter = "Image files (*.PDF, *.xlsx) | *.pdf; *.xlsx; *.xml |All files (*.*)|*.*"

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then

            Dim hora As String = Format(Date.Today, "ddMMyy")
            Dim extension As String = System.IO.Path.GetExtension(OpenFileDialog1.FileName)

            ' Millisecond is 0 to 999, so this is a small counter seed for the file name.
            Dim Val As Integer = DateTime.Now.Millisecond And Integer.MaxValue

            ' For example, idRequi 12, usuarioID 5, Val 347 and ".pdf" give "FAC12-5347.pdf".
            SnombreFinal = "FAC" & idRequi & "-" & usuarioID & Val & extension
            ' SRuta is joined with no separator, so it must already end with one.
            SRutaFinal = SRuta + SnombreFinal
            ' Bumps the numeric suffix until the path is free, e.g. FAC12-5347 then FAC12-5348.
            While File.Exists(SRutaFinal)
                Val += 1
                SnombreFinal = "FAC" & idRequi & "-" & usuarioID & Val & extension
                SRutaFinal = SRuta + SnombreFinal
            End While

            ' The loop above picked a name no file has yet, so the overwrite replaces nothing.
            File.Copy(OpenFileDialog1.FileName, SRutaFinal, True)

            ' Filling this box is what lets Button4_Click pass its empty-field check.
            txtTipoArchivo.Text = SnombreFinal
        Else
            MsgBox("No seleccionaste nada")

        End If
    End Sub
End Class
