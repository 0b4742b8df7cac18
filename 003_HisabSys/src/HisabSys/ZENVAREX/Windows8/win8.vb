' Supplies drawing state and off-screen buffering. Indicator holds an angle in Degrees and a
' multiplier in Fast, both settable, with Fast starting at 1. GraphicsBuffer is an off-screen
' bitmap with its own Graphics. CreateGraphicsBuffer replaces any old buffer, callers draw through
' Graphic, and RenderGraphicsBuffer copies the finished bitmap onto a target Graphics in one call.
' DeleteGraphicsBuffer and Dispose release the bitmap and its Graphics.
Option Strict On
Option Explicit On
Option Infer Off
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace HisabSys.ZENVAREX.Windows8
Public Class Indicator
    Private m_degrees As Double = 0
    Private m_fast As Double = 1

    Public Sub New()
        Me.Degrees = 0
        Me.Fast = 1
    End Sub

    Public Sub New(degrees__1 As Double)
        Me.Degrees = degrees__1
        Me.Fast = 1
    End Sub

    Public Property Degrees() As Double
        Get
            Return m_degrees
        End Get
        Set(value As Double)
            m_degrees = value
        End Set
    End Property

    Public Property Fast() As Double
        Get
            Return m_fast
        End Get
        Set(value As Double)
            m_fast = value
        End Set
    End Property
End Class

Public Class GraphicsBuffer
    Implements IDisposable

    Private m_bitmap As Bitmap
    Private m_graphics As Graphics
    Private height As Integer
    Private width As Integer

    ''' <summary>
    ''' Here the bitmap is disposed before its Graphics, while DeleteGraphicsBuffer releases them
    ''' the other way round.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (m_bitmap IsNot Nothing) Then
                m_bitmap.Dispose()
            End If
            If (m_graphics IsNot Nothing) Then
                m_graphics.Dispose()
            End If
        End If
        m_bitmap = Nothing
        m_graphics = Nothing
    End Sub
    Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Public Sub New()
        Me.width = 0
        Me.height = 0
    End Sub

    ''' <summary>
    ''' The old buffer is always deleted first, so a call that returns False leaves no buffer and
    ''' Graphic returns Nothing. A zero in either dimension gives False: (120, 0) returns False,
    ''' while (120, 40) makes a 120 by 40 bitmap and returns True.
    ''' </summary>
    Public Function CreateGraphicsBuffer(width As Integer, height As Integer) As Boolean
        Dim retVal As Boolean = True

        Me.DeleteGraphicsBuffer()
        Me.width = 0
        Me.height = 0

        If width = 0 OrElse height = 0 Then
            retVal = False
        Else
            Me.width = width
            Me.height = height

            Me.m_bitmap = New Bitmap(Me.width, Me.height)
            Me.m_graphics = Graphics.FromImage(DirectCast(Me.m_bitmap, Image))
            retVal = True
        End If
        Return retVal
    End Function

    ''' <summary>
    ''' Works when no buffer is held, resets the stored size to zero and always returns Nothing.
    ''' </summary>
    Public Function DeleteGraphicsBuffer() As GraphicsBuffer
        If Me.m_graphics IsNot Nothing Then
            Me.m_graphics.Dispose()
            Me.m_graphics = Nothing
        End If

        If Me.m_bitmap IsNot Nothing Then
            Me.m_bitmap.Dispose()
            Me.m_bitmap = Nothing
        End If

        Me.width = 0
        Me.height = 0

        Return Nothing
    End Function

    ''' <summary>
    ''' Nothing until CreateGraphicsBuffer succeeds and again after the buffer is deleted or
    ''' disposed.
    ''' </summary>
    Public ReadOnly Property Graphic() As Graphics
        Get
            Return Me.m_graphics
        End Get
    End Property

    Public Sub RenderGraphicsBuffer(graphic As Graphics)
        If Me.m_bitmap IsNot Nothing Then
            ' The source and destination rectangles are the same size at the origin, so the copy
            ' is 1:1 in pixels with no scaling; with no bitmap, nothing is drawn.
            graphic.DrawImage(DirectCast(Me.m_bitmap, Image), New Rectangle(0, 0, Me.width, Me.height), New Rectangle(0, 0, Me.width, Me.height), GraphicsUnit.Pixel)
        End If
    End Sub
End Class

End Namespace
