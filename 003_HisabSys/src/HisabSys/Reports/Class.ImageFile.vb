' Static entry points that send a picture, given either as a file path or as an Image, to a new
' PrintImageFile object for preview, custom preview or printing. Callers first set the shared
' MkScaled and MkRotate flags and then call one of the methods. Each full overload copies those
' flags into the page settings, hands everything to PictPrint and then clears both flags, so the
' flags act only on the next call. The three method families differ only in the two Boolean values
' passed as PictPrint's fourth and fifth arguments. Each single-argument overload forwards Nothing
' as the page settings, so a fresh tPgSettings is built.
Imports System.Drawing.Printing
Imports HisabSys.ZENVAREX


Namespace HisabSys.Reports

    Public Class ImageFile
        Private Shared ReportFile_v As String = ""
        Public Shared ReadOnly Property ReportFile() As String
            Get
                Return ReportFile_v
            End Get
        End Property
        '''''''''''''''''''''''''''''''''''''''''''''
        Private Shared MkScaled_v As Boolean = False
        ''' <summary>
        ''' One-shot switch that the next Preview, PreviewCustom or Print call copies into
        ''' tPgSettings.iScaled and resets to False when it finishes; being Shared, it is seen by
        ''' every caller in the process.
        ''' </summary>
        Public Shared Property MkScaled() As Boolean
            Get
                Return MkScaled_v
            End Get
            Set(value As Boolean)
                MkScaled_v = value
            End Set
        End Property
        '''''''''''''''''''''''''''''''''''''''''''''
        Private Shared MkRotate_v As Boolean = False
        ''' <summary>
        ''' One-shot switch copied into tPgSettings.iRotate by the next call and cleared afterwards,
        ''' the same way as MkScaled.
        ''' </summary>
        Public Shared Property MkRotate() As Boolean
            Get
                Return MkRotate_v
            End Get
            Set(value As Boolean)
                MkRotate_v = value
            End Set
        End Property
        '''''''''''''''''''''''''''''''''''''''''''''

        Public Shared Sub Preview(ByVal imgFile As String, ByVal PgSettings As tPgSettings, Optional ByVal bPart As Boolean = False _
                                  , Optional ByVal bPrnSettings As Boolean = False)

            ' The path is resolved through Images.GetPicPATH first; an empty result skips the
            ' print entirely, but the flags below are still cleared.
            imgFile = Images.GetPicPATH(imgFile)
            If imgFile.Length > 0 Then
                With New PrintImageFile
                    If PgSettings Is Nothing Then PgSettings = New tPgSettings

                    ' When the caller passed a tPgSettings, this writes into that very object and
                    ' overwrites any iRotate or iScaled the caller set there, so the shared flags
                    ' always win.
                    With PgSettings : .iRotate = MkRotate : .iScaled = MkScaled : End With

                    ' Plain preview passes False, False here; PreviewCustom passes True, False and
                    ' Print passes False, True.
                    .PictPrint(imgFile, PgSettings, bPart, False, False, bPrnSettings)
                End With
            End If
            ' Cleared on every exit path, so a later call that doesn't set the flags again gets
            ' False for both.
            MkScaled_v = False
            MkRotate_v = False
        End Sub
        Public Shared Sub Preview(ByVal imgFile As String)
            ' Nothing page settings make the full overload build a default tPgSettings, and bPart
            ' and bPrnSettings take their False defaults.
            Preview(imgFile, Nothing)
        End Sub

        Public Shared Sub Preview(ByVal img As Image, ByVal PgSettings As tPgSettings, Optional ByVal bPart As Boolean = False _
                                  , Optional ByVal bPrnSettings As Boolean = False)

            ' A Nothing image is ignored silently; only the flag reset below still happens.
            If img IsNot Nothing Then
                With New PrintImageFile
                    If PgSettings Is Nothing Then PgSettings = New tPgSettings

                    With PgSettings : .iRotate = MkRotate : .iScaled = MkScaled : End With

                    .PictPrint(img, PgSettings, bPart, False, False, bPrnSettings)
                End With
            End If
            MkScaled_v = False
            MkRotate_v = False
        End Sub
        Public Shared Sub Preview(ByVal img As Image)
            Preview(img, Nothing)
        End Sub

        Public Shared Sub PreviewCustom(ByVal imgFile As String, ByVal PgSettings As tPgSettings, Optional ByVal bPart As Boolean = False _
                                        , Optional ByVal bPrnSettings As Boolean = False)
            imgFile = Images.GetPicPATH(imgFile)
            If imgFile.Length > 0 Then
                With New PrintImageFile
                    If PgSettings Is Nothing Then PgSettings = New tPgSettings
                    With PgSettings : .iRotate = MkRotate : .iScaled = MkScaled : End With

                    ' The only change from Preview is that the fourth PictPrint argument is True.
                    .PictPrint(imgFile, PgSettings, bPart, True, False, bPrnSettings)
                End With
            End If
            MkScaled_v = False
            MkRotate_v = False
        End Sub
        Public Shared Sub PreviewCustom(ByVal imgFile As String)
            PreviewCustom(imgFile, Nothing)
        End Sub

        Public Shared Sub PreviewCustom(ByVal img As Image, ByVal PgSettings As tPgSettings, Optional ByVal bPart As Boolean = False _
                                        , Optional ByVal bPrnSettings As Boolean = False)
            If img IsNot Nothing Then
                With New PrintImageFile
                    If PgSettings Is Nothing Then PgSettings = New tPgSettings
                    With PgSettings : .iRotate = MkRotate : .iScaled = MkScaled : End With

                    .PictPrint(img, PgSettings, bPart, True, False, bPrnSettings)
                End With
            End If
            MkScaled_v = False
            MkRotate_v = False
        End Sub
        Public Shared Sub PreviewCustom(ByVal img As Image)
            PreviewCustom(img, Nothing)
        End Sub

        Public Shared Sub Print(ByVal imgFile As String, ByVal PgSettings As tPgSettings, Optional ByVal bPart As Boolean = False _
                                , Optional ByVal bPrnSettings As Boolean = False)
            imgFile = Images.GetPicPATH(imgFile)
            If imgFile.Length > 0 Then
                With New PrintImageFile
                    If PgSettings Is Nothing Then PgSettings = New tPgSettings
                    With PgSettings : .iRotate = MkRotate : .iScaled = MkScaled : End With

                    ' The only change from Preview is that the fifth PictPrint argument is True.
                    .PictPrint(imgFile, PgSettings, bPart, False, True, bPrnSettings)
                End With
            End If
            MkScaled_v = False
            MkRotate_v = False
        End Sub
        Public Shared Sub Print(ByVal imgFile As String)
            Print(imgFile, Nothing)
        End Sub


        Public Shared Sub Print(ByVal img As Image, ByVal PgSettings As tPgSettings, Optional ByVal bPart As Boolean = False _
                                , Optional ByVal bPrnSettings As Boolean = False)
            If img IsNot Nothing Then
                With New PrintImageFile
                    If PgSettings Is Nothing Then PgSettings = New tPgSettings
                    With PgSettings : .iRotate = MkRotate : .iScaled = MkScaled : End With

                    .PictPrint(img, PgSettings, bPart, False, True, bPrnSettings)
                End With
            End If
            MkScaled_v = False
            MkRotate_v = False
        End Sub
        Public Shared Sub Print(ByVal img As Image)
            Print(img, Nothing)
        End Sub

    End Class

End Namespace
