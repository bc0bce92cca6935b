' Stand-ins for LiveCharts / LiveCharts.Wpf and Xceed.Wpf.Toolkit (not served here). They hold the data the
' dashboard view model hands them and give the XAML page its element types; they draw no chart. The real
' names are kept, and the extra namespaces exist only because some files import them.
Imports System.Collections.ObjectModel
Imports System.Windows.Controls
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://schemas.xceed.com/wpf/xaml/toolkit", "Xceed.Wpf.Toolkit")>

Namespace LiveCharts
    Public Class SeriesCollection
        Inherits ObservableCollection(Of Object)
    End Class

    Public Class ChartValues(Of T)
        Inherits ObservableCollection(Of T)
        Public Sub New()
        End Sub
        Public Sub New(collection As IEnumerable(Of T))
            MyBase.New(collection)
        End Sub
    End Class
End Namespace

Namespace LiveCharts.Definitions.Charts
    Public Interface IChartView
    End Interface
End Namespace

Namespace LiveCharts.Wpf.Charts.Base
    Public MustInherit Class Chart
        Inherits UserControl
        Implements Definitions.Charts.IChartView
    End Class
End Namespace

Namespace LiveCharts.Wpf
    Public Class ColumnSeries
        Public Property Values As Object
        Public Property Title As String
    End Class

    Public Class RowSeries
        Public Property Values As Object
        Public Property Title As String
    End Class

    Public Class CartesianChart
        Inherits Charts.Base.Chart
    End Class

    Public Class Gauge
        Inherits UserControl
    End Class
End Namespace

Namespace Xceed.Wpf.Toolkit.Primitives
    Public MustInherit Class Selector
        Inherits ItemsControl
    End Class
End Namespace

Namespace Xceed.Wpf.Toolkit
    Public Class CheckComboBox
        Inherits Primitives.Selector
    End Class
End Namespace
