' Declares option enums for label-like controls: text rotation method, lines drawn around text,
' background transparency, text alignment, group box frame and caption placement, label kind, and
' progress bar run mode.
Imports System

Namespace HisabSys
Public Enum eRotateTextMethod
  Classic
  Centered
End Enum

Public Enum eLineTxtType
    None = 0
    AboveText
    BelowText
    AboveBelow
    Box
End Enum

Public Enum eBackTransparent
    None = 0
    Parent
End Enum

Public Enum eTextPaintAlign
    Quadrant = 0
    Center = 1
End Enum

Public Enum eGrpBoxStyle
     XpFrame = 0
     WindowsFrame
End Enum

Public Enum eGrpBoxCaptionAlign
     Left = 0
     Center
     Right
End Enum

Public Enum eLabelTyp
    Label = 0
    Divider
    ProgressBar
    Marquee
End Enum

Public Enum eProgressBarRunMode
    RunNormal = 0
    AutoRunNormal
    AutoRunReverse
End Enum
End Namespace
