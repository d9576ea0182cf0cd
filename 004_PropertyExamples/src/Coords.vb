' Plain holder for three integer coordinates and a DateTime. The ExpandableObjectConverter lets a
' property grid expand an instance into these sub-properties, and ToString gives the fixed label
' shown when it is collapsed.
Imports System.ComponentModel

<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class Coords
   Private _X, _Y, _Z As Int32
   ''' <summary>
   ''' Assigning Nothing gives DateTime's default value, DateTime.MinValue.
   ''' </summary>
   Private _Time As DateTime = Nothing
   ''' <summary>
   ''' Every construction shows a message box, including field initialisers that create a Coords.
   ''' </summary>
   Public Sub New()
      MessageBox.Show("In prop example - coords new")
   End Sub
   Public Property X() As Int32
      Get
         Return _X
      End Get
      Set(ByVal Value As Int32)
         _X = Value
      End Set
   End Property
   Public Property Y() As Int32
      Get
         Return _Y
      End Get
      Set(ByVal Value As Int32)
         _Y = Value
      End Set
   End Property

   Public Property Z() As Int32
      Get
         Return _Z
      End Get
      Set(ByVal Value As Int32)
         _Z = Value
      End Set
   End Property

   Public Property TimeDimension() As DateTime
      Get
         Return _Time
      End Get
      Set(ByVal Value As DateTime)
         _Time = Value
      End Set
   End Property


   Public Overrides Function ToString() As String
      Return "(Coordinates)"
   End Function

End Class
