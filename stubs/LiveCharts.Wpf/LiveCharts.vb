' Stand-ins for LiveCharts / LiveCharts.Wpf and Xceed.Wpf.Toolkit (not served here). They hold the data the
' dashboard view model hands them and give the XAML page its element types; they draw no chart. The real
' names are kept, and the extra namespaces exist only because some files import them.
Imports System.Collections.ObjectModel
Imports System.Windows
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
    ''' <summary>
    ''' Draws nothing, unlike the LiveCharts chart, which renders its series; here Series only keeps
    ''' the collection it is given.
    ''' </summary>
    Public MustInherit Class Chart
        Inherits UserControl
        Implements Definitions.Charts.IChartView
        Public Shared ReadOnly SeriesProperty As DependencyProperty = DependencyProperty.Register("Series", GetType(SeriesCollection), GetType(Chart))
        Public Property Series As SeriesCollection
            Get
                Return GetValue(SeriesProperty)
            End Get
            Set(value As SeriesCollection)
                SetValue(SeriesProperty, value)
            End Set
        End Property
        ''' <summary>
        ''' AxisX and AxisY are plain properties here, while LiveCharts registers them as dependency
        ''' properties, so they cannot be the target of a XAML binding in this stub.
        ''' </summary>
        Public Property AxisX As New Wpf.AxesCollection
        Public Property AxisY As New Wpf.AxesCollection
    End Class
End Namespace

Namespace LiveCharts.Wpf
    ''' <summary>
    ''' A plain data holder here; in LiveCharts the series types are visual elements that draw their
    ''' values.
    ''' </summary>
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
        Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Double), GetType(Gauge))
        Public Property Value As Double
            Get
                Return GetValue(ValueProperty)
            End Get
            Set(value As Double)
                SetValue(ValueProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ToProperty As DependencyProperty = DependencyProperty.Register("To", GetType(Double), GetType(Gauge))
        Public Property [To] As Double
            Get
                Return GetValue(ToProperty)
            End Get
            Set(value As Double)
                SetValue(ToProperty, value)
            End Set
        End Property
    End Class

    Public Class Axis
        Inherits FrameworkElement
        Public Shared ReadOnly LabelsProperty As DependencyProperty = DependencyProperty.Register("Labels", GetType(IList(Of String)), GetType(Axis))
        Public Property Labels As IList(Of String)
            Get
                Return GetValue(LabelsProperty)
            End Get
            Set(value As IList(Of String))
                SetValue(LabelsProperty, value)
            End Set
        End Property
        Public Shared ReadOnly LabelFormatterProperty As DependencyProperty = DependencyProperty.Register("LabelFormatter", GetType(Func(Of Double, String)), GetType(Axis))
        Public Property LabelFormatter As Func(Of Double, String)
            Get
                Return GetValue(LabelFormatterProperty)
            End Get
            Set(value As Func(Of Double, String))
                SetValue(LabelFormatterProperty, value)
            End Set
        End Property
    End Class

    Public Class AxesCollection
        Inherits ObservableCollection(Of Axis)
    End Class
End Namespace

Namespace Xceed.Wpf.Toolkit.Primitives
    Public MustInherit Class Selector
        Inherits ItemsControl
        Public Shared ReadOnly SelectedValueProperty As DependencyProperty = DependencyProperty.Register("SelectedValue", GetType(String), GetType(Selector), New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault))
        Public Property SelectedValue As String
            Get
                Return GetValue(SelectedValueProperty)
            End Get
            Set(value As String)
                SetValue(SelectedValueProperty, value)
            End Set
        End Property
        Public Property ValueMemberPath As String
        ''' <summary>
        ''' Never raised in this stub, whereas the toolkit raises it when an item is checked or
        ''' unchecked.
        ''' </summary>
        Public Event ItemSelectionChanged As ItemSelectionChangedEventHandler
    End Class

    Public Delegate Sub ItemSelectionChangedEventHandler(sender As Object, e As ItemSelectionChangedEventArgs)

    Public Class ItemSelectionChangedEventArgs
        Inherits RoutedEventArgs
    End Class
End Namespace

Namespace Xceed.Wpf.Toolkit
    Public Class CheckComboBox
        Inherits Primitives.Selector
    End Class
End Namespace
