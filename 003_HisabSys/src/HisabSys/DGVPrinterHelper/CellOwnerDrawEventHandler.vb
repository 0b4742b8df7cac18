' Declares the delegate for handlers that draw a printed grid cell themselves, receiving the
' cell's drawing data.
Option Strict On
Option Explicit On

Imports System
Imports System.Windows.Forms

Namespace HisabSys.DGVPrinterHelper
Public Delegate Sub CellOwnerDrawEventHandler(ByVal sender As Object, ByVal e As DGVCellDrawingEventArgs)
End Namespace
