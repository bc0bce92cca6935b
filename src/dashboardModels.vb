''' <summary>
''' Plain data records with auto-properties and no behavior. Several classes share key-named
''' properties (id_SegmentoNegocio, id_UnidadNegocio, id_status) whose names match across classes,
''' such as segment costs and segments, or segments and business units.
''' </summary>
Public Class RequiDepartmentCost
    Public Property id_SegmentoNegocio As Integer
    Public Property segmentoNegocio As String
    Public Property Costo As Double
End Class

Public Class RequisDelivered
    Public Property TotalRequisToDeliver As Integer
    Public Property TotalRequisDelivered As Integer
    Public Property TotalRequisPending As Integer
    Public Property TotalRequisOnTime As Integer
    Public Property TotalRequisDelivered_OfThePeriod As Integer
End Class

Public Class RequiStatusPercentage
    Public Property id_status As Integer
    Public Property nombre_status As String
    ''' <summary>
    ''' A Double with no range check, so nothing here enforces a 0–100 or 0–1 scale.
    ''' </summary>
    Public Property Percentage As Double
End Class

Public Class UnidadNegocio
    Public Property id_unidadNegocio As Integer
    Public Property nombre_unidadNegocio As String
End Class

Public Class SegmentoNegocio
    Public Property id_SegmentoNegocio As Integer
    Public Property no_SegmentoNegocio As String
    Public Property segmentoNegocio As String
    Public Property id_UnidadNegocio As Integer
End Class

Public Class StatusRequis
    Public Property id_status As Integer
    Public Property nombre_status As String

    ''' <summary>
    ''' Four independent Boolean flags, each False by default, so one status may have several flags
    ''' set or none.
    ''' </summary>
    Public Property tipo_almacen As Boolean
    Public Property tipo_solicitante As Boolean
    Public Property tipo_autorizante As Boolean
    Public Property tipo_validante As Boolean


End Class
