' Builds the data behind a requisitions dashboard: filter lists, summary totals and LiveCharts
' series, all published through INotifyPropertyChanged for WPF binding. The constructor sets the
' date range, then SeedData loads the filter lists and runs four DbManager queries into private
' lists, and PageLoad turns those lists into observable collections, sums and chart series.
' PageLoad reads only what SeedData stored, so SeedData has to run first whenever fresh data is
' wanted. The segment and status filters arrive as comma-separated id strings, which are parsed
' into integer lists and passed to the queries. After each query the DbManager's _result flag
' decides whether the matching list is replaced or keeps its previous rows.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports LiveCharts
Imports LiveCharts.Wpf
Imports System.Data.SqlClient

''' <summary>
''' Every property setter raises PropertyChanged with its own name on each assignment, without
''' comparing against the old value, so bound views refresh even when an equal value is written.
''' </summary>
Public Class dashboardViewModel
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' These four lists hold the last successful result of each dashboard query. SeedData replaces
    ''' a list only when its query reports success, and PageLoad and SetupCharts read them as they
    ''' stand.
    ''' </summary>
    Private _requisDepartmentList As New List(Of RequisDepartment)
    Private _requisStatusList As New List(Of RequiStatusPercentage)
    Private _requisDeliverList As New List(Of RequisDelivered)
    Private _requisDepartmentCost As New List(Of RequiDepartmentCost)

    'filter properties
    Private _unidadesNegocio As New List(Of UnidadNegocio)
    ''' <summary>
    ''' Holds the segments of every business unit. The bound SegmentoNegocioObserv is always a
    ''' filtered copy of this list for the selected unit.
    ''' </summary>
    Private _segmentosNegocio As New List(Of SegmentoNegocio)
    Private _statusRequis As New List(Of StatusRequis)

    Public Property UnidadNegocioObserv As ObservableCollection(Of UnidadNegocio)
        Get
            Return _unidadNegocioObserv
        End Get
        Set(value As ObservableCollection(Of UnidadNegocio))
            _unidadNegocioObserv = value
            OnPropertyChanged("UnidadNegocioObserv")
        End Set
    End Property
    Public Property SegmentoNegocioObserv As ObservableCollection(Of SegmentoNegocio)
        Get
            Return _segmentoNegocioObserv
        End Get
        Set(value As ObservableCollection(Of SegmentoNegocio))
            _segmentoNegocioObserv = value
            OnPropertyChanged("SegmentoNegocioObserv")
        End Set
    End Property
    ''' <summary>
    ''' Expected to hold comma-separated segment ids, for example "3, 5,x", which
    ''' ConvertStringToIntegers turns into [3, 5] before the queries use it.
    ''' </summary>
    Public Property SelectedSegmentoValues As String
        Get
            Return _selectedSegmentoValues
        End Get
        Set(value As String)
            _selectedSegmentoValues = value
            OnPropertyChanged("SelectedSegmentoValues")
        End Set
    End Property

    Public Property StatusRequiObserv As ObservableCollection(Of StatusRequis)
        Get
            Return _statusRequisObserv
        End Get
        Set(value As ObservableCollection(Of StatusRequis))
            _statusRequisObserv = value
            OnPropertyChanged("StatusRequiObserv")
        End Set
    End Property
    Public Property SelectedStatusValues As String
        Get
            Return _selectedStatusValues
        End Get
        Set(value As String)
            _selectedStatusValues = value
            OnPropertyChanged("SelectedStatusValues")
        End Set
    End Property
    Public Property SelectedUnidadNegocio As UnidadNegocio
        Get
            Return _selectedUnidadNegocio
        End Get
        Set(value As UnidadNegocio)
            ' Nothing is ignored, so the previous unit and its segment list stay in place.
            ' Reselecting an equal unit skips the rebuild, but the change notification below is
            ' still raised. The filter keeps the unit's own segments plus any row with segment id
            ' -1; for unit 2, that means every segment with id_UnidadNegocio 2 and the -1 entry.
            If (value IsNot Nothing AndAlso Not Object.Equals(_selectedUnidadNegocio, value)) Then
                _selectedUnidadNegocio = value
                ' Filtrar los segmentos de la unidad de negocio seleccionada
                SegmentoNegocioObserv = New ObservableCollection(Of SegmentoNegocio)(
                _segmentosNegocio.Where(Function(s) s.id_UnidadNegocio = value.id_unidadNegocio Or s.id_SegmentoNegocio = -1).ToList())
            End If
            OnPropertyChanged("SelectedUnidadNegocio")
        End Set
    End Property

    Private _unidadNegocioObserv As ObservableCollection(Of UnidadNegocio)
    Private _segmentoNegocioObserv As ObservableCollection(Of SegmentoNegocio)
    Private _statusRequisObserv As ObservableCollection(Of StatusRequis)
    Private _selectedSegmentoValues As String
    Private _selectedStatusValues As String
    Private _selectedUnidadNegocio As UnidadNegocio

    'collection properties
    Public Property AxisLabelDepartments As List(Of String)
        Get
            Return _axisLabelDepartments
        End Get
        Set(value As List(Of String))
            _axisLabelDepartments = value
            OnPropertyChanged("AxisLabelDepartments")
        End Set
    End Property
    Public Property AxisLabelStatus As List(Of String)
        Get
            Return _axisLabelStatus
        End Get
        Set(value As List(Of String))
            _axisLabelStatus = value
            OnPropertyChanged("AxisLabelStatus")
        End Set
    End Property

    Private _axisLabelDepartments As List(Of String)
    Private _axisLabelStatus As List(Of String)
    Private _requisDepartmentCollection As SeriesCollection
    Private _requisStatusCollection As SeriesCollection
    Private _requisDeliverCollection As SeriesCollection
    Private _requisDepartmentCostCollection As SeriesCollection
    Public Property RequisDepartmentCollection As SeriesCollection
        Get
            Return _requisDepartmentCollection
        End Get
        Set(value As SeriesCollection)
            _requisDepartmentCollection = value
            OnPropertyChanged("RequisDepartmentCollection")
        End Set
    End Property
    Public Property RequisStatusCollection As SeriesCollection
        Get
            Return _requisStatusCollection
        End Get
        Set(value As SeriesCollection)
            _requisStatusCollection = value
            OnPropertyChanged("RequisStatusCollection")
        End Set
    End Property
    Public Property RequisDeliverCollection As SeriesCollection
        Get
            Return _requisDeliverCollection
        End Get
        Set(value As SeriesCollection)
            _requisDeliverCollection = value
            OnPropertyChanged("RequisDeliverCollection")
        End Set
    End Property
    Public Property RequisDepartmentCostCollection As SeriesCollection
        Get
            Return _requisDepartmentCostCollection
        End Get
        Set(value As SeriesCollection)
            _requisDepartmentCostCollection = value
            OnPropertyChanged("RequisDepartmentCostCollection")
        End Set
    End Property
    'data properties

    Public Property TotalCost As Integer
        Get
            ' The backing field is a Double, but the setter only accepts Integer, so the stored
            ' value is already whole when it is read back here.
            Return CInt(_totalCost)
        End Get
        Set(value As Integer)
            _totalCost = value
            OnPropertyChanged("TotalCost")
        End Set
    End Property

    Public Property TotalGeneratedRequis As Integer
        Get
            Return _totalGeneratedRequis
        End Get
        Set(value As Integer)
            _totalGeneratedRequis = value
            OnPropertyChanged("TotalGeneratedRequis")
        End Set
    End Property
    Public Property TotalDeliveredRequis As Integer
        Get
            Return _totalDeliveredRequis
        End Get
        Set(value As Integer)
            _totalDeliveredRequis = value
            OnPropertyChanged("TotalDeliveredRequis")
        End Set
    End Property
    Public Property TotalPendingRequis As Integer
        Get
            Return _totalPendingRequis
        End Get
        Set(value As Integer)
            _totalPendingRequis = value
            OnPropertyChanged("TotalPendingRequis")
        End Set
    End Property

    Public Property TotalRequisOnTime As Integer
        Get
            Return _totalRequisOnTime
        End Get
        Set(value As Integer)
            _totalRequisOnTime = value
            OnPropertyChanged("TotalRequisOnTime")
        End Set
    End Property

    Public Property TotalRequisOnDeliveredOnPeriod As Integer
        Get
            Return _totalRequisDeliveredOnPeriod
        End Get
        Set(value As Integer)
            _totalRequisDeliveredOnPeriod = value
            OnPropertyChanged("TotalRequisOnDeliveredOnPeriod")
        End Set
    End Property
    Public Property TotalToDeliverRequis As Integer
        Get
            Return _totalToDeliverRequis
        End Get
        Set(value As Integer)
            _totalToDeliverRequis = value
            OnPropertyChanged("TotalToDeliverRequis")
        End Set
    End Property

    Private _totalCost As Double
    Private _totalGeneratedRequis As Integer
    Private _totalDeliveredRequis As Integer
    Private _totalPendingRequis As Integer
    Private _totalRequisOnTime As Integer
    Private _totalRequisDeliveredOnPeriod As Integer
    Private _totalToDeliverRequis As Integer
    Public Property YFormatter As Func(Of Double, String)
        Get
            Return _yFormatter
        End Get
        Set(value As Func(Of Double, String))
            _yFormatter = value
            OnPropertyChanged("YFormatter")
        End Set
    End Property
    Private _yFormatter As Func(Of Double, String)
    Public Property StartDate As Date
        Get
            Return _startDate
        End Get
        Set(value As Date)
            _startDate = value
            OnPropertyChanged("StartDate")
        End Set
    End Property
    Public Property EndDate As Date
        Get
            Return _endDate
        End Get
        Set(value As Date)
            _endDate = value
            OnPropertyChanged("EndDate")
        End Set
    End Property
    Private _startDate As Date
    Private _endDate As Date
    ''' <summary>
    ''' StartDate and EndDate must be set before SeedData, because every query reads them. The
    ''' resulting range runs from January 1 of the current year up to now, and the 01-01 string
    ''' parses to that date whether the day or the month is read first.
    ''' </summary>
    Public Sub New()
        StartDate = Date.Now().AddMonths(-1)
        StartDate = Date.Parse($"01-01-{Date.Now.Year}")
        EndDate = Date.Now()
        SeedData()
        PageLoad()
    End Sub

    ''' <summary>
    ''' Splits on commas, trims each piece and keeps only the pieces that parse as Integer, in their
    ''' original order and including duplicates. For example " 4,,7 ,a" gives [4, 7]; the empty
    ''' piece and "a" are only written to the console. A Nothing, empty or whitespace-only input
    ''' returns an empty list.
    ''' </summary>
    Public Function ConvertStringToIntegers(input As String) As List(Of Integer)
        Dim integerList As New List(Of Integer)()

        ' Check if the input is null or empty
        If String.IsNullOrWhiteSpace(input) Then
            Return integerList ' return an empty list
        End If

        ' Split the string by commas
        Dim values As String() = input.Split(","c)

        ' Iterate through each value and attempt to convert it to an integer
        For Each item As String In values
            Dim trimmedValue As String = item.Trim() ' remove leading/trailing whitespace
            Dim result As Integer

            ' Try to convert the trimmed string to an integer
            If Integer.TryParse(trimmedValue, result) Then
                integerList.Add(result) ' add the parsed integer to the list
            Else
                Console.WriteLine($"Warning: '{trimmedValue}' is not a valid integer.") ' log the invalid value
            End If
        Next

        Return integerList
    End Function

    ''' <summary>
    ''' Runs in two phases: a one-time load of the filter lists, whose failure only shows a message
    ''' box, and then the four dashboard queries with the current unit, segment and status
    ''' selections. The queries still run when the filter load fails.
    ''' </summary>
    Public Sub SeedData(Optional filter As Integer = 0)
        Dim _db As New DbManager()
        Dim selectedUnidadNegocioId As Integer? = Nothing
        Dim selectedSegmentoNegocioId As Integer?
        Dim selectedStatusId As Integer?

        Try

            ' The field starts as an empty list, so this block runs on the first call. Later calls
            ' reload the filters only if the database previously returned no units.
            If _unidadesNegocio Is Nothing Or _unidadesNegocio.Count = 0 Then
                _unidadesNegocio = _db.GetUnidadNegocio()
                _segmentosNegocio = _db.GetSegmentoNegocio()
                _statusRequis = _db.GetStatusRequis()
                ' OrderBy is stable, so statuses appear by id and segments are grouped by unit
                ' while segments of the same unit keep their database order.
                _statusRequis = _statusRequis.OrderBy(Function(r) r.id_status).ToList()
                _segmentosNegocio = _segmentosNegocio.OrderBy(Function(r) r.id_UnidadNegocio).ToList()
                ' Going through the property setter also fills SegmentoNegocioObserv for unit 1.
                ' If no unit has id 1, FirstOrDefault returns Nothing and the setter ignores it,
                ' which leaves no unit selected.
                SelectedUnidadNegocio = _unidadesNegocio.Where(Function(u) u.id_unidadNegocio = 1).FirstOrDefault()
            End If

        Catch ex As Exception
            MessageBox.Show("Ocurrio un error al obtener listas de filtro.")
        End Try

        ' Without a selected unit the id stays Nothing, and that null value is what the queries
        ' receive.
        If SelectedUnidadNegocio IsNot Nothing Then
            selectedUnidadNegocioId = SelectedUnidadNegocio.id_unidadNegocio
        End If
        ' The whole parsed list is what the queries use. An unset selection string gives an empty
        ' list rather than Nothing.
        Dim segmentoList As List(Of Integer) = ConvertStringToIntegers(SelectedSegmentoValues)

        If Not String.IsNullOrEmpty(SelectedSegmentoValues) Then
            selectedSegmentoNegocioId = segmentoList.FirstOrDefault()
        End If
        Dim listStatus = ConvertStringToIntegers(SelectedStatusValues)
        If Not String.IsNullOrEmpty(SelectedStatusValues) Then
            selectedStatusId = listStatus.FirstOrDefault()
        End If

        ' On the first call the filter lists loaded above have chosen the default unit, so the
        ' queries run with it.
        _db.GetRequisByDpt(StartDate, EndDate, segmentoList, listStatus, selectedUnidadNegocioId)
        ' _result and _dataTable are shared state on the DbManager that each query overwrites.
        ' Each table therefore has to be converted right after its own query, before the next call
        ' replaces it.
        If _db._result Then
            _requisDepartmentList = _db.ConvertRequisDepartmentToList(_db._dataTable)
        End If

        _db.GetTotalRequisPercentage(StartDate, EndDate, segmentoList, listStatus, selectedUnidadNegocioId)
        If _db._result Then
            _requisStatusList = _db.ConvertRequisStatusToList(_db._dataTable)
        End If

        ' Unlike the two queries above, the delivery and cost queries receive no status list, so
        ' the status filter does not change those figures.
        _db.GetRequisDelivery(StartDate, EndDate, segmentoList, selectedUnidadNegocioId)
        If _db._result Then
            _requisDeliverList = _db.ConvertRequisDeliveredToList(_db._dataTable)
        End If
        _db.GetRequisByDptCost(StartDate, EndDate, segmentoList, selectedUnidadNegocioId)
        If _db._result Then
            _requisDepartmentCost = _db.ConvertRequisCostList(_db._dataTable)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds both filter collections from the loaded lists on every call, so bound lists are
    ''' replaced with fresh instances even when their contents are unchanged.
    ''' </summary>
    Public Sub PageLoad()
        UnidadNegocioObserv = New ObservableCollection(Of UnidadNegocio)(_unidadesNegocio)
        StatusRequiObserv = New ObservableCollection(Of StatusRequis)(_statusRequis)
        ' With no department rows the method returns early. Totals and charts then keep their
        ' previous values, or stay unset on the first load.
        If _requisDepartmentList.Count = 0 Then
            Return
        End If
        'Calculate Totals
        TotalGeneratedRequis = _requisDepartmentList.Sum(Function(r) r.Requisiciones)
        ' Costo sums as a Double and is narrowed to Integer on assignment, rounding to the nearest
        ' whole number with halves going to even, so 1500.5 becomes 1500 and 1501.5 becomes 1502.
        TotalCost = _requisDepartmentCost.Sum(Function(r) r.Costo)
        TotalToDeliverRequis = _requisDeliverList.Sum(Function(r) r.TotalRequisToDeliver)
        TotalRequisOnDeliveredOnPeriod = _requisDeliverList.Sum(Function(r) r.TotalRequisDelivered_OfThePeriod)
        TotalDeliveredRequis = _requisDeliverList.Sum(Function(r) r.TotalRequisDelivered)
        TotalPendingRequis = _requisDeliverList.Sum(Function(r) r.TotalRequisPending)
        TotalRequisOnTime = _requisDeliverList.Sum(Function(r) r.TotalRequisOnTime)
        ' Filtrar los segmentos de la unidad de negocio seleccionada
        If SelectedUnidadNegocio IsNot Nothing Then
            SegmentoNegocioObserv = New ObservableCollection(Of SegmentoNegocio)(
                _segmentosNegocio.Where(Function(s) s.id_UnidadNegocio = SelectedUnidadNegocio.id_unidadNegocio Or s.id_SegmentoNegocio = -1).ToList())
        End If

        SetupCharts()
    End Sub

    ''' <summary>
    ''' Each call creates new SeriesCollection objects and assigns them through the properties, so
    ''' bound charts receive replacements instead of having existing series changed in place.
    ''' </summary>
    Private Sub SetupCharts()
        'Requis By Department
        RequisDepartmentCollection = New SeriesCollection()
        Dim seriesRequis As New ColumnSeries()
        Dim seriesAlmacen As New ColumnSeries()

        ' Labels and both value lists are projected from the same list in the same order, so the
        ' i-th label matches the i-th column of both the "Generadas" and "Almacen >" series.
        AxisLabelDepartments = _requisDepartmentList.Select(Function(requis) requis.segmentoNegocio).ToList()
        Dim dataPointsRequis As List(Of Integer) = _requisDepartmentList.Select(Function(requis) requis.Requisiciones).ToList()
        Dim dataPointsAlmacen As List(Of Integer) = _requisDepartmentList.Select(Function(requis) requis.Entregadas).ToList()
        seriesRequis.Values = New ChartValues(Of Integer)(dataPointsRequis)
        seriesRequis.Title = "Generadas"

        seriesAlmacen.Values = New ChartValues(Of Integer)(dataPointsAlmacen)
        seriesAlmacen.Title = "Almacen >"
        RequisDepartmentCollection.Add(seriesRequis)
        RequisDepartmentCollection.Add(seriesAlmacen)

        'Requis Status
        RequisStatusCollection = New SeriesCollection()
        Dim seriesStatus As New RowSeries()

        ' The status labels and percentages also come from one list in the same order, which keeps
        ' each bar aligned with its status name.
        AxisLabelStatus = _requisStatusList.Select(Function(requis) requis.nombre_status).ToList()
        Dim dataPointsStatus As List(Of Double) = _requisStatusList.Select(Function(requis) requis.Percentage).ToList()
        seriesStatus.Values = New ChartValues(Of Double)(dataPointsStatus)
        seriesStatus.Title = "Porcentaje"
        RequisStatusCollection.Add(seriesStatus)

        'Requis Delivery Time
        RequisDeliverCollection = New SeriesCollection()
        Dim seriesDelvery As New Gauge()

        'Requis Department Costs
        RequisDepartmentCostCollection = New SeriesCollection
        Dim seriesDepartmentCosts As New ColumnSeries

        ' The cost columns follow the row order of _requisDepartmentCost. No label list is built
        ' for them here.
        Dim dataPointsDptCosts As List(Of Double) = _requisDepartmentCost.Select(Function(requis) requis.Costo).ToList()
        seriesDepartmentCosts.Values = New ChartValues(Of Double)(dataPointsDptCosts)
        seriesDepartmentCosts.Title = "Gasto"
        RequisDepartmentCostCollection.Add(seriesDepartmentCosts)

        ' The axis formatter uses the "C2" currency format of the current culture, so 1500 is
        ' shown as "$1,500.00" under en-US.
        YFormatter = Function(value) value.ToString("C2")
    End Sub


    Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Passes Me as the sender. The event is raised only when at least one handler is attached;
    ''' otherwise the call does nothing.
    ''' </summary>
    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' One row of the department query, used as one category in SetupCharts: segmentoNegocio becomes
''' the axis label, while Requisiciones and Entregadas become the heights of its two columns.
''' </summary>
Public Class RequisDepartment
    Public Property id_SegmentoNegocio As Integer
    Public Property segmentoNegocio As String
    Public Property Requisiciones As Integer
    Public Property Entregadas As Integer
End Class
