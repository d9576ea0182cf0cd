Imports System
Imports System.Drawing
Imports System.ComponentModel

Public Class PlutonicNebulizer
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' None is 0, so this matches the enum's default value.
    ''' </summary>
    Private tTarget As Target = Target.None
    ''' <summary>
    ''' Unset, this is Color.Empty.
    ''' </summary>
    Private cBlastColor As Color
    Private bWideBlast As Boolean = False
    ''' <summary>
    ''' Unset, this is DateTime.MinValue.
    ''' </summary>
    Private dDateToNebulize As DateTime
    Private fFileName As String = String.Empty
    Private iTargetImage As Image = Nothing
    Private rPhone As String = String.Empty
    Private sCurrentDrive As String = String.Empty
    Private iDistance As Integer

#Region " Component Designer generated code "

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' MyClass.New runs this class's own parameterless constructor, so InitializeComponent
        ' finishes before the component joins the container.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only explicit disposal releases the container, and finalizer-time calls leave managed
        ' members alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

        components = New System.ComponentModel.Container
    End Sub

#End Region

#Region "Properties"


    ''' <summary>
    ''' The grid picks a date editor from the DateTime type, so no editor attribute is needed.
    ''' </summary>
    <CategoryAttribute("Siting Information"), _
    DescriptionAttribute("When to Nebulize Target")> _
    Public Property DateToNebulize() As DateTime
        Get
            Return dDateToNebulize
        End Get
        Set(ByVal Value As DateTime)
            dDateToNebulize = Value
        End Set
    End Property

    ' Enumeration type property...

    <CategoryAttribute("Siting Information"), _
    DescriptionAttribute("Where to aim the Nebulizer")> _
    Public Property Targeting() As Target
        Get
            ' The grid lists the Target members as a drop-down through the enum converter.
            Return tTarget
        End Get
        Set(ByVal Value As Target)
            tTarget = Value
        End Set
    End Property


    ' Color type property...

    <CategoryAttribute("Siting Information"), _
      DescriptionAttribute("Color of plasma blast to emit")> _
    Public Property BlastColor() As Color
        Get
            ' Colors get the grid's palette editor from the Color type itself.
            Return cBlastColor
        End Get
        Set(ByVal Value As Color)
            cBlastColor = Value
        End Set
    End Property

    ' Primitive type property...

    <CategoryAttribute("Siting Information"), _
      DescriptionAttribute("Wide blast to encompass object")> _
  Public Property WideBlast() As Boolean
        Get
            Return bWideBlast
        End Get
        Set(ByVal Value As Boolean)
            bWideBlast = Value
        End Set
    End Property

    ' String type property w/ FileName editor.

    <EditorAttribute(GetType(System.Windows.Forms.Design.FileNameEditor), _
    GetType(System.Drawing.Design.UITypeEditor)), _
    CategoryAttribute("Storage"), _
    DescriptionAttribute("Where to store configuration")> _
    Public Property ConfigFile() As String
        Get
            ' FileNameEditor opens a file dialog and stores the chosen path.
            Return fFileName
        End Get
        Set(ByVal Value As String)
            fFileName = Value
        End Set
    End Property

    ' Image type property w/ Image editor.

    <EditorAttribute(GetType(System.Drawing.Design.ImageEditor), _
    GetType(System.Drawing.Design.UITypeEditor)), _
    CategoryAttribute("Siting Information"), _
    DescriptionAttribute("Photo of target to Nebulize")> _
    Public Property TargetImage() As Image
        Get
            Return iTargetImage
        End Get
        Set(ByVal Value As Image)
            iTargetImage = Value
        End Set
    End Property

    ' String type property w/ RegExp editor.

    <EditorAttribute(GetType(System.Web.UI.Design.WebControls.RegexTypeEditor), _
    GetType(System.Drawing.Design.UITypeEditor)), _
    DescriptionAttribute("Earthling B Bunny's Telephone Number"), _
    CategoryAttribute("Storage")> _
    Public Property PhoneNumber() As String
        Get
            Return rPhone
        End Get
        Set(ByVal Value As String)
            rPhone = Value
        End Set
    End Property

    ' String type property w/ Custom Drive editor.

    <DescriptionAttribute("Drive to store Earthling information"), _
    CategoryAttribute("Storage"), _
    [EditorAttribute](GetType(DriveEditor), _
                      GetType(Drawing.Design.UITypeEditor))> _
    Public Property Drive() As String
        Get
            ' Drive text comes from DriveEditor's dialog or is typed directly.
            Return sCurrentDrive
        End Get

        Set(ByVal Value As String)
            sCurrentDrive = Value
        End Set
    End Property

    ' Primitive type property w/ Custom Numeric Distance editor.

    <CategoryAttribute("Siting"), _
    [EditorAttribute](GetType(DistanceEditor), _
    GetType(Drawing.Design.UITypeEditor)), _
    DescriptionAttribute("Relative distance to target")> _
    Public Property Distance() As Integer
        Get
            ' The setter takes any Integer, but DistanceEditor throws on values outside 0 to
            ' 10000.
            Return iDistance
        End Get
        Set(ByVal Value As Integer)
            iDistance = Value
        End Set
    End Property

    ' Class type w/ expandable type converter...

    Private _Coords As New Coords

    <DescriptionAttribute("Target location in HyperSpace"), _
    CategoryAttribute("Coordinates")> _
    Public Property FourDimensions() As Coords
        Get
            ' Each component gets its own Coords, and the setter accepts Nothing.
            Return _Coords
        End Get
        Set(ByVal Value As Coords)
            _Coords = Value
        End Set
    End Property

    ' Class type w/ expandable type converter, serialized as its Width and Height...

    Private _FootPrint As New FootPrint

    <DescriptionAttribute("Area the blast covers"), _
    CategoryAttribute("Coordinates"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property FootPrint() As FootPrint
        Get
            Return _FootPrint
        End Get
        Set(ByVal Value As FootPrint)
            _FootPrint = Value
        End Set
    End Property

#End Region

End Class

Public Enum Target
    ''' <summary>
    ''' Later members number on from 1 to 6.
    ''' </summary>
    None = 0
    Earth
    Mars
    Venus
    Zeta_Reticuli
    M31_Andromeda
    Orion_Nebula
End Enum
