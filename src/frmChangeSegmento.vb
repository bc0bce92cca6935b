Imports System.Data.SqlClient

''' <summary>
''' Lets the user move one requisition to another business unit and department. The constructor
''' receives the requisition id and current segment name. On load, SeedData reads the signed-in
''' user's department, fills the unit list, then fills the department list under rules keyed on that
''' department and on tipoUsuario. Changing the unit refills the department list under the same
''' rules. Saving writes the chosen department id to every detail line and the chosen unit to the
''' requisition header, then closes with DialogResult.OK.
''' </summary>
Public Class frmChangeSegmento
    Public idRequi As Integer = 0
    Public nombreSegmento As String = 0
    ''' <summary>
    ''' The user's own department id, preselected in cbSegmentoNegocio; stays 0 if the user row is
    ''' not found or the lookup fails.
    ''' </summary>
    Private IDDEPARTAMENTOSELECION As Integer
    Private idSegmentoNegocioSelected As Integer = 0
    Private idUnidadNegocio As Integer = 0

    ''' <summary>
    ''' lblIdRequi is hidden and carries the id as text; Button5_Click parses it back with CInt
    ''' rather than reading the idRequi field.
    ''' </summary>
    Public Sub New(ByVal idRequi As Integer, nombreSegmento As String)
        InitializeComponent()
        Me.idRequi = idRequi
        Me.nombreSegmento = nombreSegmento
        lblProductoTemp.Text = nombreSegmento
        lblIdRequi.Text = idRequi
    End Sub

    Private Sub frmChangeSegmento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SeedData()
    End Sub
    ''' <summary>
    ''' Order matters: the department id must be known before the department list tries to preselect
    ''' it, and the unit combo must be bound before its selected unit id can be read.
    ''' </summary>
    Public Sub SeedData()
        obtener_departamento()
        llenar_UnidadNegocio()
        llenar_segmentoNegocioAgro()
    End Sub
    Private Sub obtener_departamento()

        Try

            Dim cmd As New SqlCommand("SELECT nombre_departamento, Departamento.id_departamento 
            FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento
            WHERE id_usuario = @UsuarioID", conexion)
            cmd.Parameters.AddWithValue("@UsuarioID", usuarioID)
            ' ExecuteReader needs conexion to be open already, since nothing here opens it; errors
            ' are only shown in a message box.
            Dim lector As SqlDataReader = cmd.ExecuteReader()
            If lector.Read() Then
                ' Obtener el id_departamento del usuario
                IDDEPARTAMENTOSELECION = lector("id_departamento")
            End If
            lector.Close()

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try

    End Sub

    Private Sub llenar_UnidadNegocio()
        Dim queryC As String = "SELECT * FROM unidadNegocio"
        Dim dataAdapter As New SqlDataAdapter(queryC, conexion)
        Dim dataTable As New DataTable("UnidadNegocio")
        dataAdapter.Fill(dataTable)

        With cbUnidadNegocio
            .DataSource = dataTable
            .ValueMember = "id_unidadNegocio"
            .DisplayMember = "nombre_unidadNegocio"
        End With
    End Sub

    ''' <summary>
    ''' Finds the user's department again, builds a department query according to it, binds the
    ''' result and preselects the user's own department.
    ''' </summary>
    Private Sub llenar_segmentoNegocioAgro()
        ' SelectedItem is a DataRowView from the bound table; with no business unit rows it is
        ' Nothing and this lookup throws.
        Dim idUnidadNegocioSelected As Object = cbUnidadNegocio.SelectedItem("id_unidadNegocio")
        Dim valorSegmentoPorUsuario As Object
        Dim queryValueSegmento As String = "SELECT id_departamento FROM Usuarios WHERE id_usuario=@UsuarioID"

        Using cmdValueSegmento As New SqlCommand(queryValueSegmento, conexion)
            cmdValueSegmento.Parameters.AddWithValue("@UsuarioID", usuarioID)
            Dim resultValueSegmento = cmdValueSegmento.ExecuteScalar()
            ' If the user row is missing, ExecuteScalar returns Nothing, which passes this check,
            ' so valorSegmentoPorUsuario stays Nothing and compares as 0 below.
            If Not IsDBNull(resultValueSegmento) Then
                valorSegmentoPorUsuario = resultValueSegmento
            End If
        End Using
        Dim queryDepartamento As String = ""

        ' Branches are tested in order, so a department match wins over tipoUsuario. Example:
        ' department 17 with tipoUsuario 4 gets only departments 17, 23 and 42. Department 42 with
        ' tipoUsuario 4 fails this test, then reaches the tipoUsuario = 4 branch, which runs the
        ' same query.
        If (valorSegmentoPorUsuario = 5 Or valorSegmentoPorUsuario = 8 Or valorSegmentoPorUsuario = 9 Or valorSegmentoPorUsuario = 14 Or
                valorSegmentoPorUsuario = 10 Or valorSegmentoPorUsuario = 35 Or valorSegmentoPorUsuario = 12 Or valorSegmentoPorUsuario = 34 Or valorSegmentoPorUsuario = 37 Or valorSegmentoPorUsuario = 42 Or
                valorSegmentoPorUsuario = 24 Or valorSegmentoPorUsuario = 58 Or valorSegmentoPorUsuario = 52 Or valorSegmentoPorUsuario = 51 Or valorSegmentoPorUsuario = 30 Or valorSegmentoPorUsuario = 49) And tipoUsuario <> 4 Then

            queryDepartamento = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        ElseIf valorSegmentoPorUsuario = 17 Then
            queryDepartamento = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 17 OR id_departamento = 23 OR id_departamento = 42)"
        ElseIf valorSegmentoPorUsuario = 48 Then
            queryDepartamento = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 48 OR id_departamento = 46 OR id_departamento = 33)"
        ElseIf valorSegmentoPorUsuario = 3 Then
            ' Department 3 users see their own department plus department 1, without the 14 and 39
            ' exclusions.
            queryDepartamento = "SELECT * FROM Departamento WHERE (id_departamento = @idDepartamento OR id_departamento = 1) AND id_UnidadNegocio = @idUnidadNegocio"
        ElseIf tipoUsuario = 4 Then
            queryDepartamento = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        Else
            queryDepartamento = "SELECT * FROM Departamento WHERE id_departamento = @idDepartamento AND id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        End If
        Dim dataAdapter As New SqlDataAdapter(queryDepartamento, conexion)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@idUnidadNegocio", idUnidadNegocioSelected)
        ' When no department was found, @idDepartamento is NULL, so the last branch's
        ' id_departamento = @idDepartamento matches no row and the list is empty.
        dataAdapter.SelectCommand.Parameters.AddWithValue("@idDepartamento", If(valorSegmentoPorUsuario, DBNull.Value))
        Dim dataTable As New DataTable("Departmento")
        dataAdapter.Fill(dataTable)

        dataTable.Columns.Add("DisplayColumn", GetType(String), "segmento_Negocio + ' - ' + nombre_departamento")


        With cbSegmentoNegocio
            .DataSource = dataTable
            .ValueMember = "id_departamento"
            .DisplayMember = "DisplayColumn"
        End With
        ' Nothing converts to 0 here, which skips the preselection.
        idSegmentoNegocioSelected = valorSegmentoPorUsuario
        If idSegmentoNegocioSelected <> 0 Then
            cbSegmentoNegocio.SelectedValue = IDDEPARTAMENTOSELECION
        End If
    End Sub

    ''' <summary>
    ''' Runs whenever the unit changes and rebuilds the department list for the new unit, under the
    ''' same rules as at load, with the requisition's department selected again.
    ''' </summary>
    Private Sub cbUnidadNegocio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbUnidadNegocio.SelectedIndexChanged
        llenar_segmentoNegocioAgro()
        cbSegmentoNegocio.SelectedValue = IDDEPARTAMENTOSELECION

    End Sub
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        Try
            ' --- DATOS QUE CAMBIAR ---
            Dim idRequi As Integer = CInt(lblIdRequi.Text)
            ' The department id is written as the segment. With nothing selected, SelectedValue is
            ' Nothing and nothing is saved.
            If cbSegmentoNegocio.SelectedValue Is Nothing Then
                MessageBox.Show("Seleccione un departamento")
                Exit Sub
            End If
            idSegmentoNegocioSelected = CInt(cbSegmentoNegocio.SelectedValue)
            idUnidadNegocio = CInt(cbUnidadNegocio.SelectedValue)
            ' --- ACTUALIZACION EN REQUISICION DETALLE ---
            Dim queryActualizar As New SqlCommand("UPDATE requisicion_detalle
                                                        SET id_segmentoNegocio = @idSegmento
                                                        WHERE id_requi = @IdRequi", conexion)
            queryActualizar.Parameters.AddWithValue("@idSegmento", idSegmentoNegocioSelected)

            queryActualizar.Parameters.AddWithValue("@IdRequi", idRequi)
            queryActualizar.ExecuteNonQuery()

            ' The two updates run separately with no transaction. If this one fails, the detail
            ' lines keep the new segment while the header keeps its old unit.
            queryActualizar = New SqlCommand("UPDATE Requisicion
                                                        SET id_unidadNegocio = @idUnidadNegocio
                                                        WHERE id_requi = @IdRequi", conexion)

            queryActualizar.Parameters.AddWithValue("@IdRequi", idRequi)
            queryActualizar.Parameters.AddWithValue("@idUnidadNegocio", idUnidadNegocio)
            queryActualizar.ExecuteNonQuery()
            MessageBox.Show("Se guardo correctamente")
            ' Setting OK tells a caller using ShowDialog that the save succeeded. Cancel only
            ' closes the form and writes nothing.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
End Class
