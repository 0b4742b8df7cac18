' Declares the contract for objects that supply a Brush, with a type converter and an editor
' attached for property grid editing.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design

Namespace HisabSys.ListViewPrinter
''' <summary>
''' Define the IBrushData Interface
''' </summary>
<TypeConverter(GetType(BrushDataConverter)), Editor(GetType(BrushDataEditor), GetType(UITypeEditor))>
Public Interface IBrushData
    ''' <summary>
    ''' Implementers build and return the Brush used for painting.
    ''' </summary>
    Function GetBrush() As Brush
End Interface

End Namespace
