' Code-behind for a WPF window that passes button clicks and filter selection changes to the
' dashboardViewModel held in DataContext. Every refresh handler calls SeedData and then PageLoad
' on that view model, and the back button shows frmMainValida before closing the host window.
Imports LiveCharts
Imports LiveCharts.Wpf
Imports WinFormAnimation
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports System.Timers
Public Class dashCompras

    Private Sub BackButton_Click(sender As Object, e As RoutedEventArgs)
        frmMainValida.Show()
        ' Window.GetWindow finds whichever Window hosts this element, so the close does not depend
        ' on a fixed window reference.
        Dim thisWindow As Window = Window.GetWindow(Me)
        thisWindow.Close()
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        ' DirectCast throws InvalidCastException when DataContext holds any other type.
        Dim vm As dashboardViewModel = DirectCast(Me.DataContext, dashboardViewModel)
        ' Only this button passes 1; all three selection handlers pass 0.
        vm.SeedData(1)
        vm.PageLoad()
    End Sub

    Private Sub chkStatusRequi_SelectionChanged(sender As Object, e As RoutedEventArgs)
        Dim vm As dashboardViewModel = DirectCast(Me.DataContext, dashboardViewModel)
        vm.SeedData(0)
        vm.PageLoad()
    End Sub

    Private Sub chkSegmentNegocio_SelectionChanged(sender As Object, e As RoutedEventArgs)
        Dim vm As dashboardViewModel = DirectCast(Me.DataContext, dashboardViewModel)
        vm.SeedData(0)
        vm.PageLoad()
    End Sub

    Private Sub chkUnidadNegocio_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Dim vm As dashboardViewModel = DirectCast(Me.DataContext, dashboardViewModel)
        vm.SeedData(0)
        vm.PageLoad()
    End Sub
End Class
