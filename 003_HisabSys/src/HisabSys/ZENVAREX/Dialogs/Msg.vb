' Exposes message boxes through oLIB.Msg. Options writes font, colour and size settings straight
' into oLIB.Msg, and the Show overloads fill in missing arguments, pass the call on and return its
' eYesNoANS answer. Nothing here reads the Options values back or resets them, so they stay in
' oLIB.Msg for later messages.
Imports System
Imports System.Drawing
Imports HisabSys.oLIB.Msg

Namespace HisabSys.ZENVAREX.Dialogs

Public NotInheritable Class Msg
    ''' <summary>
    ''' Write-only: each setter forwards to the oLIB.Msg member of the same name, so this class
    ''' holds no state of its own.
    ''' </summary>
    Public NotInheritable Class Options

        Public Shared WriteOnly Property FontSize() As Single
            Set(ByVal value As Single)
                oLIB.Msg.FontSize = value
            End Set
        End Property
        Public Shared WriteOnly Property FontStyle() As System.Drawing.FontStyle
            Set(ByVal MsgValue As System.Drawing.FontStyle)
                oLIB.Msg.FontStyle = MsgValue
            End Set
        End Property
        Public Shared WriteOnly Property FontColor() As Color
            Set(ByVal MsgValue As Color)
                oLIB.Msg.FontColor = MsgValue
            End Set
        End Property
        Public Shared WriteOnly Property FillColor() As Color
            Set(ByVal MsgValue As Color)
                oLIB.Msg.FillColor = MsgValue
            End Set
        End Property
        Public Shared WriteOnly Property Size() As System.Drawing.Size
            Set(ByVal value As System.Drawing.Size)
                oLIB.Msg.Size = value
            End Set
        End Property

    End Class

    Public Overloads Shared Function Show(ByVal MsgText As String, ByVal title As String, ByVal btn As eMsgBtns, ByVal icon As eMsgIcon, ByVal defaBtn As eMsgBtnDefault, ByVal newLoc As Object) As eYesNoANS
        Return oLIB.Msg.Show(MsgText, title, btn, icon, defaBtn, newLoc)
    End Function
    ''' <summary>
    ''' Only this overload passes Nothing for newLoc explicitly; the shorter ones rely on oLIB.Msg's
    ''' own overloads for it.
    ''' </summary>
    Public Overloads Shared Function Show(ByVal MsgText As String, ByVal title As String, ByVal btn As eMsgBtns, ByVal icon As eMsgIcon, ByVal defaBtn As eMsgBtnDefault) As eYesNoANS
        Return oLIB.Msg.Show(MsgText, title, btn, icon, defaBtn, Nothing)
    End Function
    ''' <summary>
    ''' Adds Button1 as the default button and calls oLIB.Msg's own five-argument overload, not this
    ''' class's.
    ''' </summary>
    Public Overloads Shared Function Show(ByVal MsgText As String, ByVal title As String, ByVal btn As eMsgBtns, ByVal icon As eMsgIcon) As eYesNoANS
        Return oLIB.Msg.Show(MsgText, title, btn, icon, eMsgBtnDefault.Button1)
    End Function
    Public Overloads Shared Function Show(ByVal MsgText As String, ByVal title As String, ByVal btn As eMsgBtns) As eYesNoANS
        Return oLIB.Msg.Show(MsgText, title, btn, eMsgIcon.None)
    End Function
    ''' <summary>
    ''' Buttons default to YesNo. Show("Saved") goes to Show("Saved", "") and then to a YesNo box
    ''' with no icon and an empty title.
    ''' </summary>
    Public Overloads Shared Function Show(ByVal MsgText As String, ByVal title As String) As eYesNoANS
        Return oLIB.Msg.Show(MsgText, title, eMsgBtns.YesNo, eMsgIcon.None)
    End Function
    Public Overloads Shared Function Show(ByVal MsgText As String) As eYesNoANS
        Return Msg.Show(MsgText, "")
    End Function


End Class
End Namespace
