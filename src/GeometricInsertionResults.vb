''' <summary>
''' What the CAM system writes to &lt;task&gt;\&lt;material code&gt;_sym.xml: the nested stock
''' sheets, read by LoadSYMData with the XmlSerializer.
''' </summary>
Public Class GeometricInsertionResults
    Public StockList As New List(Of StockGeometry)
    Public IRStockList As New List(Of StockGeometry)
End Class

''' <summary>
''' One nested sheet: its sizes (SizeX becomes the nest's materialXDIM, SizeY its materialYDIM),
''' how many times it is run, and where each of its parts is placed, in label file order.
''' </summary>
Public Class StockGeometry
    Public SizeX As Double
    Public SizeY As Double
    Public NestedQty As Integer
    Public Parts As New List(Of PartGeometry)
End Class

''' <summary>
''' The placement of one part on a sheet, as TransformPart applies it: rotation in degrees about
''' the part centre (CenterX, CenterY in VEC coordinates), then the part origin moved to X, Y.
''' </summary>
Public Class PartGeometry
    Public X As Single
    Public Y As Single
    Public Rotation As Single
    Public CenterX As Single
    Public CenterY As Single
End Class
