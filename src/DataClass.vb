Imports System.ComponentModel

''' <summary>
''' Settings shown in a PropertyGrid. The "(1)" to "(4)" prefixes make the grid's alphabetical
''' category sort follow that order.
''' </summary>
Public Class DataClass
    ''' <summary>
    ''' Each field backs one property below and holds its type's default until that property is set:
    ''' 0 for the numbers and False for the flags.
    ''' </summary>
    Private mXSize As Double
    Private mYSize As Double
    Private mRowNum As Integer
    Private mColNum As Integer
    Private mClipMargin As Integer
    Private mThreshold As Integer
    Private mSmooth As Integer
    Private mBackResize As Boolean
    ''' <summary>
    ''' Stays Nothing until a value is assigned, so code that reads FileName must handle a null
    ''' string as well as an empty one.
    ''' </summary>
    Private mFileName As String
    Private mAutoSearch As Boolean


    ''' <summary>
    ''' Millimetres, per the description. The setter stores any value, including zero or negative.
    ''' </summary>
    <Category("(1) Image Data"), Browsable(True), Description("Horizontal dimension [mm]"), DesignOnly(False), DefaultValue(""), Bindable(False), [ReadOnly](False)> _
    Public Property XSize() As Double
        Get
            Return mXSize
        End Get
        Set(ByVal Value As Double)
            ' The value is stored as given and no change event is raised, so code that copied a
            ' setting earlier must read the property again after the grid edits it.
            mXSize = Value
        End Set

    End Property

    ''' <summary>
    ''' Shares the "(1) Image Data" category with XSize, so the grid shows both under one heading;
    ''' the same millimetre unit applies, and this setter also stores any value.
    ''' </summary>
    <Category("(1) Image Data"), Browsable(True), Description("Vertical Dimension [mm]"), DesignOnly(False), DefaultValue(""), Bindable(False), [ReadOnly](False)> _
    Public Property YSize() As Double
        Get
            Return mYSize
        End Get
        Set(ByVal Value As Double)
            mYSize = Value
        End Set

    End Property

    ''' <summary>
    ''' Row and column counts of the picture layout. The setters store any integer, zero and
    ''' negative included.
    ''' </summary>
    <Category("(2) Image pattern"), Browsable(True), Description("Rows number"), DesignOnly(False), DefaultValue(""), Bindable(False), [ReadOnly](False)> _
    Public Property RowNum() As Integer
        Get
            Return mRowNum
        End Get
        Set(ByVal Value As Integer)
            ' Stored as given; nothing here ties RowNum to ColNum or to the image size.
            mRowNum = Value
        End Set

    End Property

    ''' <summary>
    ''' Within a category the grid sorts by property name, so ColNum appears above RowNum whatever
    ''' order they are declared in.
    ''' </summary>
    <Category("(2) Image pattern"), Browsable(True), Description("Columns number"), DesignOnly(False), DefaultValue(""), Bindable(False), [ReadOnly](False)> _
    Public Property ColNum() As Integer
        Get
            Return mColNum
        End Get
        Set(ByVal Value As Integer)
            mColNum = Value
        End Set

    End Property

    ''' <summary>
    ''' The 1-255 range is not enforced.
    ''' </summary>
    <Category("(3) Filters"), Browsable(True), Description("Threshold for white recognition (1-255)"), DesignOnly(False), DefaultValue(""), Bindable(False), [ReadOnly](False)> _
    Public Property Threshold() As Integer
        Get
            Return mThreshold
        End Get
        Set(ByVal Value As Integer)
            mThreshold = Value
        End Set

    End Property

    ''' <summary>
    ''' Unlike XSize and YSize, this value is in pixels, not millimetres, and any integer is stored,
    ''' negative included. Alphabetical sorting lists it first under "(3) Filters", before Smooth
    ''' and Threshold.
    ''' </summary>
    <Category("(3) Filters"), Browsable(True), Description("Clip Margin (discard area arround the picture) in pixels"), DesignOnly(False), DefaultValue(""), Bindable(False), [ReadOnly](False)> _
    Public Property ClipMargin() As Integer
        Get
            Return mClipMargin
        End Get
        Set(ByVal Value As Integer)
            mClipMargin = Value
        End Set

    End Property


    ''' <summary>
    ''' The 1-100 range appears only in the description; any integer is stored.
    ''' </summary>
    <Category("(3) Filters"), Browsable(True), Description("Pixel smoothing % (1-100)"), DesignOnly(False), DefaultValue(""), Bindable(False), [ReadOnly](False)> _
    Public Property Smooth() As Integer
        Get
            Return mSmooth
        End Get
        Set(ByVal Value As Integer)
            mSmooth = Value
        End Set

    End Property

    ''' <summary>
    ''' False until set, like every Boolean setting in this class.
    ''' </summary>
    <Category("(3) Filters"), Browsable(True), Description("Back Resize"), DesignOnly(False), DefaultValue(""), Bindable(False), [ReadOnly](False)> _
    Public Property BackResize() As Boolean
        Get
            Return mBackResize
        End Get
        Set(ByVal Value As Boolean)
            mBackResize = Value
        End Set

    End Property

    ''' <summary>
    ''' Any string is accepted; the setter does no checking of the path or name.
    ''' </summary>
    <Category("(4) Results"), Browsable(True), Description("File name of result images"), DesignOnly(False), DefaultValue(""), Bindable(False), [ReadOnly](False)> _
    Public Property FileName() As String
        Get
            Return mFileName
        End Get
        Set(ByVal Value As String)
            mFileName = Value
        End Set

    End Property

    ''' <summary>
    ''' Sorts into the last category because of its "(4)" prefix, and reads False until set.
    ''' </summary>
    <Category("(4) Results"), Browsable(True), Description("Autosearch of biggest empty area"), DesignOnly(False), DefaultValue(""), Bindable(False), [ReadOnly](False)> _
    Public Property AutoSearch() As Boolean
        Get
            Return mAutoSearch
        End Get
        Set(ByVal Value As Boolean)
            mAutoSearch = Value
        End Set

    End Property

End Class
