' Holds everything known about one drawn part: its outline and name paths, the region built from
' them, its hover and click state, its placement values, and the texts used to print its labels.
' Every member except CreateShallowCopy is a plain get/set pair over one private field, with no
' checks or derived values, so the class keeps no rules of its own. Callers must keep related
' fields consistent themselves, such as the path and the region formed from it. The object keeps
' no back-reference and raises no events when a value changes.
Imports System.Drawing.Drawing2D

''' <summary>
''' Each property reads or writes its backing field directly, so any value is accepted, including
''' Nothing, negative numbers and duplicates across instances.
''' </summary>
Public Class clsDrawing

    ''' <summary>
    ''' This is the only string field given a starting value, so Filename reads back as an empty
    ''' string before it is set, while PartName, SheetId and the other strings read back as Nothing
    ''' until assigned.
    ''' </summary>
    Private sFilename As String = ""
    ''' <summary>
    ''' Path and region are stored separately, and nothing here builds r from gp, so replacing one
    ''' leaves the other describing the old shape until the caller resets it too.
    ''' </summary>
    Private gp As GraphicsPath ' polygon path for parts
    Private partNameGP As GraphicsPath ' polygon path for drawing the part name
    Private r As Region ' region formed from polygon path
    Private ncolorIndex As Integer = 0
    ''' <summary>
    ''' Index and NestId hold Single values, so whole numbers above 16,777,216 cannot all be stored
    ''' exactly, and reads may differ from what was written.
    ''' </summary>
    Private nindex As Single = 0.0F
    ''' <summary>
    ''' Both flags start False and change only when a caller assigns them, so clearing a previous
    ''' hover or click is the caller's job.
    ''' </summary>
    Private bClicked As Boolean = False
    Private bMouseOver As Boolean = False
    Private nNestId As Single

    ''' <summary>
    ''' The position, symmetry and rotation values are stored as Single with a dbl prefix. No
    ''' transform is applied here, and the units of the rotation angle are not set by this class.
    ''' </summary>
    Private dblVecX As Single
    Private dblVecY As Single
    Private dblSymX As Single
    Private dblSymY As Single
    Private dblRotAngle As Single

    Private sPartName As String
    Private dblPartCenterX As Single
    Private dblPartCenterY As Single
    ''' <summary>
    ''' The text centre is independent of the part centre, so moving the part through PartCenterX
    ''' and PartCenterY does not move the label text.
    ''' </summary>
    Private dblTextCenterX As Single
    Private dblTextCenterY As Single

    Private gpText As GraphicsPath ' polygon path for drawing the text in textboxes

    ''' <summary>
    ''' PartNestId is a String, while NestId above is a Single, and nothing here links the two.
    ''' </summary>
    Private sPartNestId As String
    Private nLabelQty As Integer

    ' this info will be passed in as a parameter
    Private sWMFFilePath As String
    Private sSheetId As String
    Private sMatDesc As String
    Private sPartDesc As String
    Private sLabelInfo1 As String
    Private sLabelInfo2 As String
    Private sLabelInfo3 As String
    Private sLabelInfo4 As String
    Private sLabelInfo5 As String
    Private sLabelInfo6 As String
    Private sLabelInfo7 As String
    Private sLabelInfo8 As String
    ''' <summary>
    ''' Integer fields start at 0, so LabelMultiplier and LabelQty read 0 until set.
    ''' </summary>
    Private intLabelMultiplier As Integer

    ' label file
    Private rcimLabelingFile As String

    ''' <summary>
    ''' MemberwiseClone copies each field value into a new object. The GraphicsPath and Region
    ''' objects end up shared by both copies, so transforming or disposing gp, partNameGP, gpText or
    ''' r through one copy affects the other. Assigning a new string or number on one copy leaves
    ''' the other unchanged.
    ''' </summary>
    Public Function CreateShallowCopy() As clsDrawing
        Return CType(Me.MemberwiseClone(), clsDrawing)
    End Function

    Public Property Filename() As String
        Get
            Return sFilename
        End Get
        Set(ByVal Value As String)
            sFilename = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter only swaps the reference; the previous path is neither copied nor disposed, so
    ''' whoever created it still has to release it.
    ''' </summary>
    Public Property Path() As GraphicsPath
        Get
            Return gp
        End Get
        Set(ByVal Value As GraphicsPath)
            gp = Value
        End Set
    End Property

    ''' <summary>
    ''' The property takes the name of its own type; Visual Basic resolves the name by context, so
    ''' the getter returns the stored Region unchanged.
    ''' </summary>
    Public Property region() As Region
        Get
            Return r
        End Get
        Set(ByVal Value As Region)
            r = Value
        End Set
    End Property

    Public Property ColorIndex() As Integer
        Get
            Return ncolorIndex
        End Get
        Set(ByVal Value As Integer)
            ncolorIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Any Single is accepted here, including fractions and negative values, with no range check.
    ''' </summary>
    Public Property Index() As Single
        Get
            Return nindex
        End Get
        Set(ByVal Value As Single)
            nindex = Value
        End Set
    End Property

    Public Property WasClicked() As Boolean
        Get
            Return bClicked
        End Get
        Set(ByVal Value As Boolean)
            bClicked = Value
        End Set
    End Property

    Public Property MouseOver() As Boolean
        Get
            Return bMouseOver
        End Get
        Set(ByVal Value As Boolean)
            bMouseOver = Value
        End Set
    End Property

    Public Property NestId() As Single
        Get
            Return nNestId
        End Get
        Set(ByVal Value As Single)
            nNestId = Value
        End Set
    End Property

    Public Property VecX() As Single
        Get
            Return dblVecX
        End Get
        Set(ByVal Value As Single)
            dblVecX = Value
        End Set
    End Property

    Public Property VecY() As Single
        Get
            Return dblVecY
        End Get
        Set(ByVal Value As Single)
            dblVecY = Value
        End Set
    End Property

    Public Property SymX() As Single
        Get
            Return dblSymX
        End Get
        Set(ByVal Value As Single)
            dblSymX = Value
        End Set
    End Property

    Public Property SymY() As Single
        Get
            Return dblSymY
        End Get
        Set(ByVal Value As Single)
            dblSymY = Value
        End Set
    End Property

    Public Property RotationAngle() As Single
        Get
            Return dblRotAngle
        End Get
        Set(ByVal Value As Single)
            dblRotAngle = Value
        End Set
    End Property

    Public Property PartName() As String
        Get
            Return sPartName
        End Get
        Set(ByVal Value As String)
            sPartName = Value
        End Set
    End Property

    Public Property PartCenterX() As Single
        Get
            Return dblPartCenterX
        End Get
        Set(ByVal Value As Single)
            dblPartCenterX = Value
        End Set
    End Property

    Public Property PartCenterY() As Single
        Get
            Return dblPartCenterY
        End Get
        Set(ByVal Value As Single)
            dblPartCenterY = Value
        End Set
    End Property

    Public Property TextCenterX() As Single
        Get
            Return dblTextCenterX
        End Get
        Set(ByVal Value As Single)
            dblTextCenterX = Value
        End Set
    End Property

    Public Property TextCenterY() As Single
        Get
            Return dblTextCenterY
        End Get
        Set(ByVal Value As Single)
            dblTextCenterY = Value
        End Set
    End Property

    ''' <summary>
    ''' TextPath holds gpText, which is separate from the part-name path in partNameGP; this class
    ''' gives partNameGP no property, so it is only reachable through a shallow copy.
    ''' </summary>
    Public Property TextPath() As GraphicsPath
        Get
            Return gpText
        End Get
        Set(ByVal Value As GraphicsPath)
            gpText = Value
        End Set
    End Property

    Public Property PartNestId() As String
        Get
            Return sPartNestId
        End Get
        Set(ByVal Value As String)
            sPartNestId = Value
        End Set
    End Property

    Public Property LabelQty() As Integer
        Get
            Return nLabelQty
        End Get
        Set(ByVal Value As Integer)
            nLabelQty = Value
        End Set
    End Property

    Public Property WMFFilePath() As String
        Get
            Return sWMFFilePath
        End Get
        Set(ByVal Value As String)
            sWMFFilePath = Value
        End Set
    End Property

    Public Property SheetId() As String
        Get
            Return sSheetId
        End Get
        Set(ByVal Value As String)
            sSheetId = Value
        End Set
    End Property

    Public Property MatDesc() As String
        Get
            Return sMatDesc
        End Get
        Set(ByVal Value As String)
            sMatDesc = Value
        End Set
    End Property

    Public Property PartDesc() As String
        Get
            Return sPartDesc
        End Get
        Set(ByVal Value As String)
            sPartDesc = Value
        End Set
    End Property

    ''' <summary>
    ''' The eight LabelInfo fields are independent free-text slots with no required order or format;
    ''' leaving any of them unset leaves it as Nothing.
    ''' </summary>
    Public Property LabelInfo1() As String
        Get
            Return sLabelInfo1
        End Get
        Set(ByVal Value As String)
            sLabelInfo1 = Value
        End Set
    End Property

    Public Property LabelInfo2() As String
        Get
            Return sLabelInfo2
        End Get
        Set(ByVal Value As String)
            sLabelInfo2 = Value
        End Set
    End Property

    Public Property LabelInfo3() As String
        Get
            Return sLabelInfo3
        End Get
        Set(ByVal Value As String)
            sLabelInfo3 = Value
        End Set
    End Property

    Public Property LabelInfo4() As String
        Get
            Return sLabelInfo4
        End Get
        Set(ByVal Value As String)
            sLabelInfo4 = Value
        End Set
    End Property

    Public Property LabelInfo5() As String
        Get
            Return sLabelInfo5
        End Get
        Set(ByVal Value As String)
            sLabelInfo5 = Value
        End Set
    End Property

    Public Property LabelInfo6() As String
        Get
            Return sLabelInfo6
        End Get
        Set(ByVal Value As String)
            sLabelInfo6 = Value
        End Set
    End Property

    Public Property LabelInfo7() As String
        Get
            Return sLabelInfo7
        End Get
        Set(ByVal Value As String)
            sLabelInfo7 = Value
        End Set
    End Property

    Public Property LabelInfo8() As String
        Get
            Return sLabelInfo8
        End Get
        Set(ByVal Value As String)
            sLabelInfo8 = Value
        End Set
    End Property

    ''' <summary>
    ''' The multiplier is stored as given, with no link to LabelQty and no multiplication done here.
    ''' </summary>
    Public Property LabelMultiplier() As Integer
        Get
            Return intLabelMultiplier
        End Get
        Set(ByVal Value As Integer)
            intLabelMultiplier = Value
        End Set
    End Property

    ''' <summary>
    ''' This setter stores only the file name string, and the class does not open or check the file.
    ''' </summary>
    Public Property RCIMLabelFile() As String
        Get
            Return rcimLabelingFile
        End Get
        Set(ByVal Value As String)
            rcimLabelingFile = Value
        End Set
    End Property
End Class
