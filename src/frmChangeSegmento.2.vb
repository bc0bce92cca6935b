' Lets the user move one requisition to a different business unit and segment. The constructor
' puts the requisition id and the current segment name into labels. On load, SeedData runs three
' steps in order: it reads the user's department into IDDEPARTAMENTOSELECION, fills the unit list,
' then fills the segment list from the selected unit, so the unit and department must be known
' before the segment query runs. Changing the unit rebuilds the segment list with the same rules.
' Saving writes the chosen segment to the requisition's detail rows and the chosen unit to its
' header.
Imports System.Data.SqlClient

Public Class frmChangeSegmento
    Public idRequi As Integer = 0
    Public nombreSegmento As String = 0
    ''' <summary>
    ''' The logged-in user's department, read by obtener_departamento; the segment lists preselect
    ''' it and it stays 0 if no user row is found.
    ''' </summary>
    Private IDDEPARTAMENTOSELECION As Integer
    ''' <summary>
    ''' Holds the user's department while the segment list is built at load, then the chosen segment
    ''' id when Button5_Click saves.
    ''' </summary>
    Dim idSegmentoNegocioSelected As Integer = 0
    Dim idUnidadNegocio As Integer = 0
    ''' <summary>
    ''' InitializeComponent has to run first because it creates the labels written below.
    ''' Button5_Click later reads the requisition id back from lblIdRequi, not from the field.
    ''' </summary>
    Public Sub New(ByVal idRequi As Integer, nombreSegmento As String)
        Me.InitializeComponent()
        Me.idRequi = idRequi
        Me.nombreSegmento = nombreSegmento
        lblProductoTemp.Text = nombreSegmento
        lblIdRequi.Text = idRequi
    End Sub

    Private Sub frmChangeSegmento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SeedData()
    End Sub
    
    Public Sub SeedData()
       obtener_departamento()
       llenar_UnidadNegocio()
       llenar_segmentoNegocioAgro()
    End Sub
    
    Private Sub obtener_departamento()
        Try
            Dim command As New SqlCommand("SELECT nombre_departamento, Departamento.id_departamento 
            FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento
            WHERE id_usuario = @UsuarioID", conexion)
            command.Parameters.AddWithValue("@UsuarioID", usuarioID)
        
            ' ExecuteReader does not open conexion itself, so the connection must already be open
            ' when this runs.
            Dim reader As SqlDataReader = command.ExecuteReader()
        
            If reader.Read() Then
                IDDEPARTAMENTOSELECION = reader("id_departamento")
            End If
            ' The reader is closed before the next queries because the same connection is reused
            ' for them.
            reader.Close()
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
    
    Private Sub llenar_UnidadNegocio()
        Dim query As String
        query = "SELECT * FROM unidadNegocio"
        Dim adapter As New SqlDataAdapter(query, conexion)

        Dim data As New DataTable("UnidadNegocio")
        adapter.Fill(data)

        Dim cb As ComboBox
        cb = cbUnidadNegocio
        cb.DataSource = data
        cb.ValueMember = "id_unidadNegocio"
        cb.DisplayMember = "nombre_unidadNegocio"
    End Sub
       
    Private Sub llenar_segmentoNegocioAgro()
       ' SelectedItem is the bound DataRowView of the unit list, so indexing it by column name
       ' gives the unit id shown in the combo.
       Dim idUnidadNegocio As Object = cbUnidadNegocio.SelectedItem("id_unidadNegocio")

       Dim idDepartamento As Object

       ' Consulta SQL para obtener el departamento basado en el ID del usuario
       Dim consultaSQL As String = "SELECT id_departamento FROM Usuarios WHERE id_usuario=@UsuarioID"
   
       ' Ejecutar la consulta y manejar los resultados
       Using command As New SqlCommand(consultaSQL, conexion)
           command.Parameters.AddWithValue("@UsuarioID", usuarioID)
           ' ExecuteScalar returns Nothing when no user row matches and DBNull when the column is
           ' NULL; only the DBNull case is filtered here.
           Dim resultado As Object = command.ExecuteScalar()
       
           ' Verificar si se obtuvo algún resultado
           If Not IsDBNull(resultado) Then
               idDepartamento = resultado
           End If
       End Using

       ' Declarar e inicializar la variable de consulta
       Dim query As String = ""

       ' Verificar el departamento y ajustar la consulta según sea necesario
       If ((idDepartamento = 5) Or (idDepartamento = 8) Or (idDepartamento = 9) Or (idDepartamento = 14) Or (idDepartamento = 10) Or (idDepartamento = 35) Or (idDepartamento = 12) Or (idDepartamento = 34) Or (idDepartamento = 37) Or (idDepartamento = 42) Or (idDepartamento = 24) Or (idDepartamento = 58) Or (idDepartamento = 52) Or (idDepartamento = 51) Or (idDepartamento = 30) Or (idDepartamento = 49)) And (tipoUsuario <> 4) Then
           ' This department list and the tipoUsuario check match those in
           ' cbUnidadNegocio_SelectedIndexChanged, so the segments offered after a unit change
           ' match the ones shown at load.
           query = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
       ElseIf idDepartamento = 17 Then
           ' Users in department 17 see only departments 17, 23 and 42 within the unit; the 48
           ' branch below works the same way for 48, 46 and 33.
           query = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 17 OR id_departamento = 23 OR id_departamento = 42)"
       ElseIf idDepartamento = 48 Then
           query = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 48 OR id_departamento = 46 OR id_departamento = 33)"
       ElseIf idDepartamento = 3 Then
           ' Department 3 sees its own rows plus department 1, still limited to the selected unit.
           query = "SELECT * FROM Departamento WHERE (id_departamento = @idDepartamento OR id_departamento = 1) AND id_UnidadNegocio = @idUnidadNegocio"
       Else
           If tipoUsuario = 4 Then
               ' In the remaining departments, a tipoUsuario of 4 sees every department of the
               ' unit except 14 and 39, and any other user sees only their own department.
               query = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
           Else
               query = "SELECT * FROM Departamento WHERE id_departamento = @idDepartamento AND id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
           End If
       End If

       ' Crear el adaptador de datos y el DataTable
       Dim adapter As New SqlDataAdapter(query, conexion)
       ' A missing id is sent as DBNull, so the comparison in SQL is NULL and the query returns no
       ' rows instead of failing.
       adapter.SelectCommand.Parameters.AddWithValue("@idUnidadNegocio", If(idUnidadNegocio, DBNull.Value))
       adapter.SelectCommand.Parameters.AddWithValue("@idDepartamento", If(idDepartamento, DBNull.Value))
       ' Unlike ExecuteReader, Fill opens a closed connection for the query and closes it again
       ' afterwards.
       Dim data As New DataTable("Departmento")
       adapter.Fill(data)

       ' Agregar la columna DisplayColumn
       data.Columns.Add("DisplayColumn", GetType(String), "segmento_Negocio + ' - ' + nombre_departamento")
   
       ' Asignar el DataTable al ComboBox
       Dim cb As ComboBox = cbSegmentoNegocio
       ' The computed column joins the two fields, so segment "Agro" and department "Ventas"
       ' display as "Agro - Ventas".
       cb.DataSource = data
       cb.ValueMember = "id_departamento"
       cb.DisplayMember = "DisplayColumn"
       
       idSegmentoNegocioSelected = idDepartamento
       
       ' The department is preselected only at load and only if one was found; a value that is not
       ' in the list leaves no matching item.
       If idSegmentoNegocioSelected <> 0 Then
            cbSegmentoNegocio.SelectedValue = IDDEPARTAMENTOSELECION 
       End If
    End Sub
   
    ''' <summary>
    ''' Repeats the load-time segment rules for the newly chosen unit, so both copies must be
    ''' changed together.
    ''' </summary>
    Private Sub cbUnidadNegocio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbUnidadNegocio.SelectedIndexChanged
        Dim idUnidadNegocio As Object = cbUnidadNegocio.SelectedItem("id_unidadNegocio")
        Dim idDepartamento As Object

       ' Consulta SQL para obtener el departamento basado en el ID del usuario
       Dim consultaSQL As String = "SELECT id_departamento FROM Usuarios WHERE id_usuario=@UsuarioID"
   
       ' Ejecutar la consulta y manejar los resultados
       Using command As New SqlCommand(consultaSQL, conexion)
           command.Parameters.AddWithValue("@UsuarioID", usuarioID)
           Dim resultado As Object = command.ExecuteScalar()
       
           ' Verificar si se obtuvo algún resultado
           If Not IsDBNull(resultado) Then
               idDepartamento = resultado
           End If
       End Using

       ' Declarar e inicializar la variable de consulta
       Dim query As String = ""
        
       ' Verificar el departamento y ajustar la consulta según sea necesario
       If ((idDepartamento = 5) Or (idDepartamento = 8) Or (idDepartamento = 9) Or (idDepartamento = 14) Or (idDepartamento = 10) Or (idDepartamento = 35) Or (idDepartamento = 12) Or (idDepartamento = 34) Or (idDepartamento = 37) Or (idDepartamento = 42) Or (idDepartamento = 24) Or (idDepartamento = 58) Or (idDepartamento = 52) Or (idDepartamento = 51) Or (idDepartamento = 30) Or (idDepartamento = 49)) And (tipoUsuario <> 4) Then
           query = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
       ElseIf idDepartamento = 17 Then
           query = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 17 OR id_departamento = 23 OR id_departamento = 42)"
       ElseIf idDepartamento = 48 Then
           query = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 48 OR id_departamento = 46 OR id_departamento = 33)"
       ElseIf idDepartamento = 3 Then
           query = "SELECT * FROM Departamento WHERE (id_departamento = @idDepartamento OR id_departamento = 1) AND id_UnidadNegocio = @idUnidadNegocio"

       Else
           If tipoUsuario = 4 Then
               query = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
           Else
               query = "SELECT * FROM Departamento WHERE id_departamento = @idDepartamento AND id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
           End If
       End If

       ' Crear el adaptador de datos y el DataTable
       Dim adapter As New SqlDataAdapter(query, conexion)
       adapter.SelectCommand.Parameters.AddWithValue("@idUnidadNegocio", If(idUnidadNegocio, DBNull.Value))
       adapter.SelectCommand.Parameters.AddWithValue("@idDepartamento", If(idDepartamento, DBNull.Value))
       Dim data As New DataTable("Departmento")
       adapter.Fill(data)

       ' Agregar la columna DisplayColumn
       data.Columns.Add("DisplayColumn", GetType(String), "segmento_Negocio + ' - ' + nombre_departamento")
   
       ' Asignar el DataTable al ComboBox
       Dim cb As ComboBox = cbSegmentoNegocio
       cb.DataSource = data
       cb.ValueMember = "id_departamento"
       cb.DisplayMember = "DisplayColumn"
       
      ' Unlike the load path, this tries to preselect the user's department every time, even when
      ' it is 0.
      cbSegmentoNegocio.SelectedValue = IDDEPARTAMENTOSELECION 
   End Sub

    ''' <summary>
    ''' Closes without setting DialogResult; only Button5_Click sets it to OK.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
       Try
            ' The label text is converted to an Integer here, so non-numeric text throws and the
            ' Catch below reports it.
            Dim idStr As Integer = lblIdRequi.Text
            ' SelectedValue is Nothing when the segment query returned no rows or nothing is
            ' selected.
            If cbSegmentoNegocio.SelectedValue Is Nothing Then
                MessageBox.Show("Seleccione un segmento de negocio")
                Return
            End If
            idSegmentoNegocioSelected = cbSegmentoNegocio.SelectedValue
            idUnidadNegocio = cbUnidadNegocio.SelectedValue
            
            
            ' Every detail line of the requisition gets the same segment, because the filter is
            ' id_requi only.
            Dim sql As New SqlCommand("UPDATE requisicion_detalle
                                                        SET id_segmentoNegocio = @idSegmento
                                                        WHERE id_requi = @IdRequi", conexion)
             sql.Parameters.AddWithValue("@idSegmento", idSegmentoNegocioSelected)
             sql.Parameters.AddWithValue("@IdRequi", idStr)

             sql.ExecuteNonQuery()
             
              ' The two updates run as separate commands without a transaction, so if this second
              ' one fails the segment change above stays written.
              sql = New SqlCommand("UPDATE Requisicion
                                                        SET id_unidadNegocio = @idUnidadNegocio
                                                        WHERE id_requi = @IdRequi", conexion)
              sql.Parameters.AddWithValue("@IdRequi", idStr)
              sql.Parameters.AddWithValue("@idUnidadNegocio", idUnidadNegocio)

             sql.ExecuteNonQuery()

             MessageBox.Show("Se guardo correctamente")
             ' Setting OK before closing tells the caller that both updates finished.
             DialogResult = DialogResult.OK
             Me.Close()
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
End Class
