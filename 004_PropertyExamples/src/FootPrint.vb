Imports System.ComponentModel

''' <summary>
''' The expandable converter lets the grid show Width and Height as child rows under one entry.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class FootPrint
   Private _Width, _Height As Int32

   Public Property Width() As Int32
      Get
         Return _Width
      End Get
      Set(ByVal Value As Int32)
         _Width = Value
      End Set
   End Property

   Public Property Height() As Int32
      Get
         Return _Height
      End Get
      Set(ByVal Value As Int32)
         _Height = Value
      End Set
   End Property

   ''' <summary>
   ''' This is the text shown on the collapsed grid row.
   ''' </summary>
   Public Overrides Function ToString() As String
      Return "(FootPrint)"
   End Function

End Class
