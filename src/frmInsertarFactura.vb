Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Registers an invoice for the purchase list IId_ListaCompra of requisition idRequi. The attach
''' button copies the chosen file and fills SnombreFinal and SRutaFinal, and the insert button then
''' stores those values.
''' </summary>
Public Class frmInsertarFactura

    ''' <summary>
    ''' Full destination path of the copied invoice file. Set only by Button2_Click_1 after a
    ''' successful copy, and stored as ruta_archivo.
    ''' </summary>
    Dim SRutaFinal As String = ""
    Dim SnombreFinal As String = ""


    ''' <summary>
    ''' Runs in this order: validate, insert the archivos row, flag the list as invoiced, recompute
    ''' the list percentage, and then recompute the requisition percentage as the average of its
    ''' lists. Every command runs on conexion, and nothing here opens it, so it must already be
    ''' open.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Dim idArchivo As Integer = 0
        Dim idListaCompra As Integer = 0
        Dim flag As Boolean = False
        Dim porcentaje As Double
        Dim sumCantidadRecibida As Double = 0
        Dim porcentaje3 As Double = 0
        Dim sumCantidadRequerida As Double = 0
        Dim suma_Porcentaje As Double = 0
        Dim ponderacion As Double = 0
        Dim NFactura As String = txtNoFactura.Text


        '--------- LISTA COMPRA PARA EXCLUSIVIDAD
        idListaCompra = IId_ListaCompra

        ' txtTipoArchivo is read-only and is filled only after a file copy, so a non-empty value
        ' means SnombreFinal and SRutaFinal hold a real file.
        If txtTipoArchivo.Text = "" Or txtMonto.Text = "" Then
            MsgBox("AGREGAR DATOS NECESARIOS U OBLIGATORIOS")
            Exit Sub
        End If

        '-----------------  INSERTAR FACTURA -- ARCHIVO

        Dim cmdInsertarArchivos As SqlCommand = New SqlCommand("INSERT INTO archivos (nombre_archivo, ruta_archivo, terminado_archivos, id_tipoArchivo, id_requi, id_listaCompra, opc_Principal, " &
                                                               " importe, id_proveedor, no_factura ) VALUES (@nombre_archivo, @ruta_archivo, '0', " & 2 & ", @id_requi, @id_listaCompra, '1', @importe, " &
                                                                "@id_proveedor, @no_factura)", conexion)
        cmdInsertarArchivos.Parameters.AddWithValue("@nombre_archivo", SnombreFinal)
        cmdInsertarArchivos.Parameters.AddWithValue("@ruta_archivo", SRutaFinal)
        cmdInsertarArchivos.Parameters.AddWithValue("@id_requi", idRequi)
        cmdInsertarArchivos.Parameters.AddWithValue("@id_listaCompra", idListaCompra)
        ' The amount is sent as the text typed or loaded into txtMonto, not as a parsed number.
        cmdInsertarArchivos.Parameters.AddWithValue("@importe", txtMonto.Text)
        ' This is id_proveedor from the supplier query in the Load handler.
        cmdInsertarArchivos.Parameters.AddWithValue("@id_proveedor", cmbProveedores.SelectedValue)
        cmdInsertarArchivos.Parameters.AddWithValue("@no_factura", NFactura)

        ' ExecuteNonQuery returns the affected row count, and VB converts it to Boolean, so any
        ' nonzero count marks the list as invoiced.
        If cmdInsertarArchivos.ExecuteNonQuery Then
            ' Se inserto correctamente.... 
            Dim UpdateListaCompraFactura As SqlCommand = New SqlCommand("UPDATE ListaCompra SET FacturaRecibida = 1 WHERE id_ListaCompra = '" & idListaCompra & "' ", conexion)
            UpdateListaCompraFactura.ExecuteNonQuery
        End If

        '------------------ PORCENTAJE ARCHIVO
        porcentaje = 0

        ' RECORRER REQUISICION DETALLE POR EL ID LISTACOMPRA
        Dim cmdCantidades As SqlCommand = New SqlCommand("select cantidad, cantidad_recibida from requisicion_detalle where id_listaCompra= '" & idListaCompra & "'", conexion)

        Dim CantReadercmd As SqlDataReader = cmdCantidades.ExecuteReader()

            ' The required quantities and received quantities of every detail row for this list
            ' are summed separately.
            While CantReadercmd.Read = True ' CONTINUAR MIENTRAS EXISTAN REGISTROS EN LA CONSULTA
                sumCantidadRequerida += CantReadercmd(0) ' CANTIDAD REQUERIDA
                sumCantidadRecibida += CantReadercmd(1) 'CANTIDAD RECIBIDA
            End While
            CantReadercmd.Close()

            'VALIDACION DE EXISTENCIA DE FACTURA.....
            Dim CmdFactura As New SqlCommand("Select count(*) from Listacompra where id_requisicion= @id_requisicion and id_listaCompra='" & idListaCompra & "' and FacturaRecibida=1", conexion)
            CmdFactura.Parameters.AddWithValue("@id_requisicion", idRequi)
            ' Because the earlier update normally just set FacturaRecibida = 1, the count is
            ' usually 1, which adds the fixed 10 points.
            Dim contador As Integer = CmdFactura.ExecuteScalar.ToString
            If contador > 0 Then
                porcentaje3 = 10
            Else
                porcentaje3 = 0
            End If

            ' Received quantity is worth up to 90 points and the invoice is worth 10. For example,
            ' 7 received of 12 gives 630/12 = 52.5, and CInt rounds half to even, so this becomes
            ' 52 + 10 = 62. With no detail rows the divisor is 0, so only the invoice points count.
            If sumCantidadRequerida <> 0 Then
                porcentaje = CInt((sumCantidadRecibida * 90) / sumCantidadRequerida) + porcentaje3
            Else
                porcentaje = porcentaje3
            End If

            cmdInsertarArchivos = New SqlCommand("UPDATE ListaCompra SET porcentaje=" & porcentaje & " where id_listaCompra= " & idListaCompra & "", conexion)
        cmdInsertarArchivos.ExecuteNonQuery()

        ' PORCENTAJE REQUISICION

        Dim cmdPorcentajeListaCompra As SqlCommand = New SqlCommand("select porcentaje from ListaCompra where id_requisicion= @id_requisicion", conexion)
        cmdPorcentajeListaCompra.Parameters.AddWithValue("@id_requisicion", idRequi)
        Dim PorcentajeReader As SqlDataReader = cmdPorcentajeListaCompra.ExecuteReader()
        Dim contador2 As Double = 0

            ' All lists of the requisition are read, including the one just updated.
            While PorcentajeReader.Read
                suma_Porcentaje += PorcentajeReader(0)
                contador2 = contador2 + 1
            End While
            PorcentajeReader.Close()
            ' This is a plain average. For example, lists at 62 and 100 give 81.
            ponderacion = suma_Porcentaje / contador2


            cmdInsertarArchivos = New SqlCommand("UPDATE requisicion SET porcentaje=" & ponderacion & " where id_requi= @id_requi" & "", conexion)
            cmdInsertarArchivos.Parameters.AddWithValue("@id_requi", idRequi)
            cmdInsertarArchivos.ExecuteNonQuery()

            ' Clearing the fields and setting DialogResult closes the form when it was shown with
            ' ShowDialog.
            txtMonto.Text = ""
            txtTipoArchivo.Text = ""
            DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub frmInsertarFactura_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MaximizeBox = False
        '------------------------- COMBO BOX PROVEEDOR
        Dim consulta As String
        ' Only suppliers that appear on this list's detail rows are loaded. DISTINCT keeps one
        ' entry per supplier, and the names come from a table in another database.
        consulta = "SELECT  DISTINCT(det.id_proveedor), ProviderName FROM requisicion_detalle as Det inner join [BD_RenveMex].[dbo].[UTIL_Provider] as Prov on det.id_proveedor= prov.Provider_ID where id_ListaCompra=" & IId_ListaCompra & " "

        Dim adaptador As New SqlDataAdapter(consulta, conexion)
        Dim dtProveedor As New DataTable("Proveedores")
        adaptador.Fill(dtProveedor)

        'Con el contenedor de datos y en el evento Load del Formulario llenamos el ComboBox
        With cmbProveedores
            .DataSource = dtProveedor
            .DisplayMember = "ProviderName"
            .ValueMember = "id_proveedor"
        End With


        'TIPO DOCUMENTO

        Dim consulta2 As String
        consulta2 = "SELECT id_tipoArchivo, tipo_Archivo FROM tipoArchivo"
        Dim adaptador2 As New SqlDataAdapter(consulta2, conexion)
        Dim dtDocumento As New DataTable("Documentos")
        adaptador2.Fill(dtDocumento)

        'Con el contenedor de datos y en el evento Load del Formulario llenamos el ComboBox
        With cmbTipoDocumento
            .DataSource = dtDocumento
            .DisplayMember = "tipo_Archivo"
            .ValueMember = "id_TipoArchivo"
        End With

        ' Type 2 matches the value the insert always writes to id_tipoArchivo. The combo selection
        ' itself is never read by the insert.
        cmbTipoDocumento.SelectedValue = 2

        '--------------RECIBIR MONTO TOTAL 
        Dim cmdMontoTotal As SqlCommand = New SqlCommand("SELECT monto_total FROM ListaCompra WHERE id_ListaCompra = '" & IId_ListaCompra & "'", conexion)

        ' ExecuteScalar returns Nothing when no row matches and DBNull when monto_total is null.
        ' Both cases fall into the else branch.
        Dim valorMontoTotal As Object = cmdMontoTotal.ExecuteScalar()

        If valorMontoTotal IsNot Nothing AndAlso Not IsDBNull(valorMontoTotal) Then
            ' El valor no es nulo, puedes convertirlo de manera segura
            Dim cantidad As Decimal = Convert.ToDecimal(valorMontoTotal)
            ' The Decimal is turned into text with the current culture's formatting.
            txtMonto.Text = cantidad
        Else
            ' El resultado es nulo, maneja el caso en consecuencia
            MsgBox("Monto total no existe")
        End If
    End Sub

    Private Sub cmbTipoDocumento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoDocumento.SelectedIndexChanged
    End Sub

    Private Sub cmbTipoDocumento_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbTipoDocumento.SelectionChangeCommitted
        Dim v1 As Integer

        ' SelectedValue holds id_tipoArchivo from the bound table, and it is converted to Integer
        ' just to show it.
        v1 = cmbTipoDocumento.SelectedValue

        MsgBox(v1)
    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click


        OpenFileDialog1.Title = "Seleccione archivo"
        ' The first filter accepts pdf, xlsx and xml files. The second filter accepts any file.
        OpenFileDialog1.Filter = "Image files (*.PDF, *.xlsx) | *.pdf; *.xlsx; *.xml |All files (*.*)|*.*"

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' LA CADENA ESTA FORMADA POR FAC - REQUISICION - USUARIO - MILISEGUNDOS
            Dim FechaDash As String = Format(Date.Today, "ddMMyy")
            Dim extension As String = Path.GetExtension(OpenFileDialog1.FileName)
            ' Millisecond is always 0 to 999, so masking with Integer.MaxValue leaves it
            ' unchanged.
            Dim random As Integer = DateTime.Now.Millisecond And Integer.MaxValue


            ' The name joins idRequi, usuarioID and the millisecond with no separator between the
            ' last two. For example, requisition 15, user 3, millisecond 42 and ".pdf" give
            ' "FAC15-342.pdf".
            SnombreFinal = "FAC" & idRequi & "-" & usuarioID & random & extension

            ' SRuta is prefixed directly, so it must already end with a path separator.
            SRutaFinal = SRuta & SnombreFinal
            While System.IO.File.Exists(SRutaFinal)
                random += 1
                SnombreFinal = "FAC" & idRequi & "-" & usuarioID & random & extension
                SRutaFinal = SRuta & SnombreFinal
            End While

            ' GRABAR ARCHIVO
            System.IO.File.Copy(OpenFileDialog1.FileName, SRutaFinal, True)
            ' The loop above picked a name no file has yet, so the overwrite replaces nothing.
            ' Filling this box is what lets the insert button pass its check.
            txtTipoArchivo.Text = SnombreFinal
        Else
            MsgBox("No seleccionaste nada")
        End If

    End Sub
End Class
