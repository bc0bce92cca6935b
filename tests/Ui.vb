Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Reflection

' Drives the program's windows as a user does. A test queues what the user does in each window that
' opens (Cuando) and how each message box is answered (Responder), then starts the job (Ejecutar): a timer
' runs each step as soon as its window is shown, inside the modal loops the program opens. A message box
' no step answers gets OK (or No); an exception that leaves a handler fails the test.
Friend Module Ui
    Private Class Paso
        Public Tipo As Type             ' Nothing: a message box
        Public Texto As String          ' message box: a part of its text, or Nothing for any
        Public Accion As Action(Of Form)
    End Class

    Private ReadOnly pasos As New List(Of Paso)
    Private ReadOnly vistos As New HashSet(Of Form)
    Private ReadOnly abiertas As New HashSet(Of Form)
    Private enCurso As Integer
    Private ReadOnly errores As New List(Of Exception)
    ''' <summary>Texts of the message boxes shown during the last Ejecutar.</summary>
    Public ReadOnly Mensajes As New List(Of String)

    ''' <summary>What the user does in the next window of type T that opens.</summary>
    Public Sub Cuando(Of T As Form)(accion As Action(Of T))
        pasos.Add(New Paso With {.Tipo = GetType(T), .Accion = Sub(f) accion(CType(f, T))})
    End Sub

    ''' <summary>The button (OK, Yes, No, Cancel) the user clicks in the next message box, or in the next one whose text holds texto.</summary>
    Public Sub Responder(boton As String, Optional texto As String = Nothing)
        pasos.Add(New Paso With {.Texto = If(texto, ""), .Accion = Sub(f) Pulsar(f, boton)})
    End Sub

    ''' <summary>What the user does in the next window of type T, run once the driver's step has returned, so that the
    ''' windows and message boxes it opens get their own steps.</summary>
    Public Sub Luego(Of T As Form)(accion As Action(Of T))
        Cuando(Of T)(Sub(f) Luego(f, Sub() accion(f)))
    End Sub

    ''' <summary>What the user does next in a step's window, from the window's message loop once the step has returned,
    ''' so the driver can answer the windows it opens; what it throws fails the job.</summary>
    Public Sub Luego(f As Form, accion As Action)
        f.BeginInvoke(Sub()
                          Try
                              accion()
                          Catch ex As Exception
                              Application.OnThreadException(ex)
                          End Try
                      End Sub)
    End Sub

    ''' <summary>Runs the start of a job and every queued step; fails when a step's window never opened or a handler threw.</summary>
    Public Sub Ejecutar(inicio As Action, Optional segundos As Integer = 60)
        Mensajes.Clear() : errores.Clear() : vistos.Clear() : enCurso = 0
        Dim antes As New HashSet(Of Form)(Ventanas())
        Dim limite = Date.Now.AddSeconds(segundos)
        Dim t As New Timer With {.Interval = 100}
        Dim enPaso = False
        AddHandler t.Tick, Sub()
                               If enPaso Then Return
                               enPaso = True
                               Try
                                   Avanzar(antes, limite)
                               Finally
                                   enPaso = False
                               End Try
                           End Sub
        Dim alError As Threading.ThreadExceptionEventHandler = Sub(s, e) errores.Add(e.Exception)
        AddHandler Application.ThreadException, alError
        t.Start()
        Try
            inicio()
            ' Windows opened without ShowDialog get their steps while the loop runs here.
            Do While (pasos.Count > 0 OrElse enCurso > 0) AndAlso errores.Count = 0 AndAlso Date.Now < limite
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            Bombear()
        Catch ex As Exception
            errores.Add(ex)
        Finally
            t.Stop() : t.Dispose()
            RemoveHandler Application.ThreadException, alError
            ' Windows the job closed without disposing would fail in Mono's finalizer at the end of the run.
            For Each f In abiertas.Where(Function(x) Not x.Visible AndAlso Not x.IsDisposed)
                f.Dispose()
            Next
            abiertas.Clear()
        End Try
        Dim pendientes = pasos.Select(Function(p) If(p.Tipo Is Nothing, "mensaje '" & p.Texto & "'", p.Tipo.Name)).ToList()
        pasos.Clear()
        If errores.Count > 0 Then Throw New Exception("Un manejador falló: " & errores(0).Message, errores(0))
        If pendientes.Count > 0 Then Throw New Exception("No se abrió: " & String.Join(", ", pendientes) & ". Mensajes: " & String.Join(" | ", Mensajes))
    End Sub

    ' The open windows. A message box the program shows from a worker thread (frmMainAlmacen's product sync) joins
    ' Application.OpenForms on that thread, so a copy that it interrupts is taken again.
    Private Function Ventanas() As List(Of Form)
        Do
            Try
                Return Application.OpenForms.Cast(Of Form).ToList()
            Catch ex As InvalidOperationException
            End Try
        Loop
    End Function

    ''' <summary>Lets the message loop paint and run its timers, as the screen does between a user's actions.</summary>
    Public Sub Bombear()
        For i = 1 To 5
            For Each f In Ventanas()
                If f.Visible Then f.Refresh()
            Next
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    ' Starts the step whose window is shown. The step runs from the window's message queue, not inside the timer
    ' (Mono does not tick a timer again while its Tick runs): the windows a step opens get their own steps.
    Private Sub Avanzar(antes As HashSet(Of Form), ByRef limite As Date)
        For Each f In Ventanas()
            If antes.Contains(f) OrElse vistos.Contains(f) OrElse Not f.Visible OrElse f.IsDisposed Then Continue For
            abiertas.Add(f)
            Dim paso = If(EsMensaje(f), Nothing, pasos.FirstOrDefault(Function(x) x.Tipo IsNot Nothing AndAlso x.Tipo.IsInstanceOfType(f)))
            If EsMensaje(f) Then
                Dim texto = TextoMensaje(f)
                Mensajes.Add(texto)
                paso = If(pasos.FirstOrDefault(Function(x) x.Tipo Is Nothing AndAlso texto.Contains(x.Texto)),
                          New Paso With {.Accion = Sub(m) Pulsar(m, If(Boton(m, "OK") IsNot Nothing, "OK", "No"))})
            End If
            If paso Is Nothing Then Continue For
            vistos.Add(f) : pasos.Remove(paso) : enCurso += 1
            f.BeginInvoke(Sub()
                              Try
                                  paso.Accion(f)
                              Catch ex As Exception
                                  errores.Add(ex)
                              Finally
                                  enCurso -= 1
                              End Try
                          End Sub)
            Return
        Next
        If Date.Now > limite Then
            ' Nothing more will happen: close the dialogs the job left open so the test ends.
            limite = Date.MaxValue
            errores.Add(New TimeoutException("El trabajo no terminó a tiempo"))
            For Each f In Ventanas().Where(Function(x) x.Modal AndAlso Not antes.Contains(x))
                f.DialogResult = DialogResult.Cancel
            Next
        End If
    End Sub

    Private Function EsMensaje(f As Form) As Boolean
        Return f.GetType().Name = "MessageBoxForm"
    End Function

    Private Function TextoMensaje(f As Form) As String
        Dim campo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(campo Is Nothing, f.Text, CStr(campo.GetValue(f)))
    End Function

    Private Function Boton(f As Form, texto As String) As Button
        Return f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = texto)
    End Function

    Private Sub Pulsar(f As Form, texto As String)
        Dim b = Boton(f, texto)
        If b Is Nothing Then Throw New Exception("El mensaje '" & TextoMensaje(f) & "' no tiene el botón " & texto)
        b.PerformClick()
    End Sub

    ''' <summary>A control of the form by its name, searched through its children.</summary>
    Public Function Control(Of T As Control)(f As Control, nombre As String) As T
        Dim c = f.Controls.Find(nombre, True)
        If c.Length = 0 Then Throw New Exception(f.Name & " no tiene el control " & nombre)
        Return CType(c(0), T)
    End Function

    ''' <summary>Clicks a button of the form by its name.</summary>
    Public Sub Clic(f As Control, nombre As String)
        DirectCast(Control(Of Control)(f, nombre), IButtonControl).PerformClick()
        Bombear()
    End Sub

    ''' <summary>A user's mouse click (or double click) on a grid cell: the mouse messages the window receives.</summary>
    Public Sub ClicCelda(grid As DataGridView, fila As Integer, columna As Integer, Optional doble As Boolean = False)
        grid.FirstDisplayedScrollingRowIndex = fila
        Dim r = grid.GetCellDisplayRectangle(columna, fila, False)
        Dim lp = New IntPtr(((r.Top + r.Height \ 2) << 16) Or (r.Left + r.Width \ 2))
        Cursor.Position = grid.PointToScreen(New Drawing.Point(r.Left + r.Width \ 2, r.Top + r.Height \ 2))
        Raton(grid, &H201, lp) : Raton(grid, &H202, lp)                  ' WM_LBUTTONDOWN, WM_LBUTTONUP
        If doble Then Raton(grid, &H203, lp) : Raton(grid, &H202, lp)    ' WM_LBUTTONDBLCLK
        Bombear()
    End Sub

    ''' <summary>A right click on a grid cell (what opens the context menus).</summary>
    Public Sub ClicDerechoCelda(grid As DataGridView, fila As Integer, columna As Integer)
        grid.FirstDisplayedScrollingRowIndex = fila
        Dim r = grid.GetCellDisplayRectangle(columna, fila, False)
        Dim lp = New IntPtr(((r.Top + r.Height \ 2) << 16) Or (r.Left + r.Width \ 2))
        Cursor.Position = grid.PointToScreen(New Drawing.Point(r.Left + r.Width \ 2, r.Top + r.Height \ 2))
        Raton(grid, &H204, lp, 2) : Raton(grid, &H205, lp, 0)            ' WM_RBUTTONDOWN, WM_RBUTTONUP
        Bombear()
    End Sub

    Private Sub Raton(c As Control, msg As Integer, lp As IntPtr, Optional wp As Integer = 1)
        Dim m = Message.Create(c.Handle, msg, New IntPtr(If(msg = &H202, 0, wp)), lp)
        GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {m})
    End Sub

    ''' <summary>A key the user presses in a control (what its KeyDown handlers see).</summary>
    Public Sub Tecla(c As Control, tecla As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {New KeyEventArgs(tecla)})
        Bombear()
    End Sub

    ''' <summary>The user's main window as frmLogin opens it after the user logs in (globals of Modulo set), shown;
    ''' its load runs as a job (a message box it shows is answered, a failure fails the test).</summary>
    Public Function Principal(Of T As {Form, New})(usuario As String) As T
        abrirConexion()
        usuarioRegistrado(usuario)
        isShopping = (tipoUsuario = 3)
        Dim f As New T
        Dim luego = pasos.ToList()   ' steps queued for the job that follows
        pasos.Clear()
        Try
            Ejecutar(Sub() f.Show())
        Finally
            pasos.AddRange(luego)
        End Try
        Return f
    End Function

    ''' <summary>A value read from the database (parameters @p0, @p1, ...).</summary>
    Public Function Valor(sql As String, ParamArray args() As Object) As Object
        Using cn As New SqlConnection(ConfigurationManager.ConnectionStrings("REQUISDb").ConnectionString), cmd As New SqlCommand(sql, cn)
            cn.Open()
            For i = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, args(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function
End Module
