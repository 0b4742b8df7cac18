Imports System


Namespace HisabSys.ListViewPrinter


    ''' <summary>
    ''' Define the side of the tile to use the single border pen
    ''' </summary>
    Public Enum Sides
      ''' <summary>
      ''' There are no explicit values: Left is 0 and All is 4.
      ''' </summary>
      Left
      Top
      Right
      Bottom
      All
    End Enum

End Namespace
