' Hosts a WPF dashboard view, bound to a new view model, inside this Windows Forms form.
Imports System.Windows.Forms.Integration

Public Class frmDashboard
    Public Sub New()


        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Dim view As New dashCompras
        Dim vm As New dashboardViewModel
        view.DataContext = vm
        ElementHost3.Child = view

    End Sub

End Class
