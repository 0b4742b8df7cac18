' Keeps shared references to the main window's status-bar labels and strips, fills them from
' company, business and date settings, and wraps a TripleDES round trip of strings through Base64.
' HisabStatusBar is wired through Config, ConfigUsrDesc and ConfigDbfDesc; Config then calls
' AllREFRESH, so the labels it receives show current values at once. Each writer skips a label
' that was never registered. MainForm stores the strips and two display flags whose setters start
' repaint helpers. Crypto derives its key and IV from SHA1 hashes, so one key string always
' encrypts and decrypts consistently.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Imports oUi = HisabSys.oLIB.Systems.Widgets.Forms

Namespace HisabSys.SystemData

    ''' <summary>
    ''' Every member is Shared, so the process holds one set of registered labels and one
    ''' previous-message slot, used by whichever form registered them.
    ''' </summary>
    Public NotInheritable Class HisabStatusBar   'needs re design 
        '
        Private Shared LabelHisabStatus_v As ToolStripStatusLabel = Nothing
        Private Shared LabelDefaDt_v As ToolStripStatusLabel = Nothing
        Private Shared LabelUsrDesc_v As ToolStripStatusLabel = Nothing
        Private Shared LabelDbfDesc_v As ToolStripStatusLabel = Nothing
        Private Shared LabelCoCode_v As ToolStripStatusLabel = Nothing
        Private Shared LabelCoName_v As ToolStripStatusLabel = Nothing
        Private Shared LabelCoPeriod_v As ToolStripStatusLabel = Nothing

        '
        Public Shared prevMsg As String = ""

        Public Shared ReadOnly Property LabelHisabStatus() As ToolStripStatusLabel
            Get
                Return LabelHisabStatus_v
            End Get
        End Property
        '
        Public Shared ReadOnly Property LabelDefaDt() As ToolStripStatusLabel
            Get
                Return LabelDefaDt_v
            End Get
        End Property
        '
        Public Shared ReadOnly Property LabelUsrDesc() As ToolStripStatusLabel
            Get
                Return LabelUsrDesc_v
            End Get
        End Property
        ''' <summary>
        ''' Only stores the label; no method in this class writes its text, and AllREFRESH leaves it
        ''' alone.
        ''' </summary>
        Public Shared Sub ConfigUsrDesc(ByRef UsrDescLbl As ToolStripStatusLabel)
            LabelUsrDesc_v = UsrDescLbl
        End Sub
        '
        Public Shared ReadOnly Property LabelDbfDesc() As ToolStripStatusLabel
            Get
                Return LabelDbfDesc_v
            End Get
        End Property
        ''' <summary>
        ''' Only stores the label; its text is first set by the next AllREFRESH call.
        ''' </summary>
        Public Shared Sub ConfigDbfDesc(ByRef DbfDescLbl As ToolStripStatusLabel)
            LabelDbfDesc_v = DbfDescLbl
        End Sub
        ''' <summary>
        ''' SetMsgText does nothing until this supplies a status label; any label left as Nothing is
        ''' later skipped. The ByRef arguments are only read.
        ''' </summary>
        Public Shared Sub Config( _
                    ByRef StatusLbl As ToolStripStatusLabel, _
                     ByRef defaDtLbl As ToolStripStatusLabel, _
                     ByRef coCodeLbl As ToolStripStatusLabel, _
                     ByRef coNameLbl As ToolStripStatusLabel, _
                     ByRef coPeriodLbl As ToolStripStatusLabel)
            '
            LabelHisabStatus_v = StatusLbl
            LabelDefaDt_v = defaDtLbl
            '
            LabelCoCode_v = coCodeLbl
            LabelCoName_v = coNameLbl
            LabelCoPeriod_v = coPeriodLbl
            '
            AllREFRESH()
        End Sub
        '
        Public Shared ReadOnly Property LabelCoCode() As ToolStripStatusLabel
            Get
                Return LabelCoCode_v
            End Get
        End Property
        '
        Public Shared ReadOnly Property LabelCoName() As ToolStripStatusLabel
            Get
                Return LabelCoName_v
            End Get
        End Property
        '
        Public Shared ReadOnly Property LabelCoPeriod() As ToolStripStatusLabel
            Get
                Return LabelCoPeriod_v
            End Get
        End Property
        '
        Public Shared ReadOnly Property MessageText() As String
            Get
                ' Gives "" when no status label is registered, which then becomes the stored
                ' previous message.
                Return If(LabelHisabStatus IsNot Nothing, LabelHisabStatus.Text, "")
            End Get
        End Property
        ''' <summary>
        ''' prevMsg holds the text shown before the latest call, so after showing "Saving..." a call
        ''' with bLastMsg True puts back the earlier message. An empty or Nothing result shows
        ''' "Ready".
        ''' </summary>
        Public Shared Sub SetMsgText(ByVal txt As String, Optional ByVal bLastMsg As Boolean = False)
            '
            If LabelHisabStatus IsNot Nothing Then
                If bLastMsg Then txt = prevMsg
                ' IIf returns Object, converted back to String on assignment.
                txt = IIf(Not String.IsNullOrEmpty(txt), txt, "Ready")
                '
                prevMsg = MessageText
                '
                If Master.MainForm.InvokeRequired Then
                    ' BeginInvoke only queues the update, so the label changes after this method
                    ' returns, in call order on the UI thread.
                    Master.MainForm.BeginInvoke(New Action(Sub() LabelHisabStatus.Text = txt))
                Else 'load synchronously on UI thread
                    LabelHisabStatus.Text = txt
                End If
                '
            End If
            '  
        End Sub
        '
        Public Shared Sub SetMsgText(Optional ByVal bLastMsg As Boolean = False)
            '
            If LabelHisabStatus IsNot Nothing Then
                ' Unlike the overload above, this neither updates prevMsg nor marshals to the UI
                ' thread; without bLastMsg it always shows "Ready".
                Dim msgTXT As String = ""
                '
                If bLastMsg Then msgTXT = prevMsg
                msgTXT = IIf(msgTXT <> "", msgTXT, "Ready")
                '
                LabelHisabStatus.Text = msgTXT
                '
            End If
            '
        End Sub

        '
        Public Shared Sub AllREFRESH()
            ' Values are read from Company.Master and BusinessData.Master at call time; rerun
            ' after a company or database change.
            If LabelCoCode IsNot Nothing Then LabelCoCode.Text = HisabSys.SystemData.Company.Master.CurCode
            If LabelCoName IsNot Nothing Then LabelCoName.Text = HisabSys.SystemData.Company.Master.Info.Name
            If LabelCoPeriod IsNot Nothing Then LabelCoPeriod.Text = HisabSys.SystemData.Company.Master.Info.Period
            If LabelDbfDesc IsNot Nothing Then LabelDbfDesc.Text = HisabSys.BusinessData.Master.DataBaseDesc
            '
            DefaDtREFRESH()
        End Sub
        '
        Public Shared Sub DefaDtREFRESH()
            If LabelDefaDt IsNot Nothing Then
                ' CenturyOn picks the ddMMyyyy format, otherwise ddMMyy, for the same Default_dt.
                If Master.CenturyOn Then
                    LabelDefaDt.Text = Master.Default_dt.ToString(oLIB.Dates.Formats.ddMMyyyy)
                Else
                    LabelDefaDt.Text = Master.Default_dt.ToString(oLIB.Dates.Formats.ddMMyy)
                End If
            End If
            'because in earlier if one open HISAB & then change date format 
            'barDefadt + barDefadt1 do not get refreshed on MainSCREEN
        End Sub
        '
    End Class
    'END : class
    '


    Public Class MainForm
        '
        Private Shared WallColorsOn_v As Boolean = False
        ''' <summary>
        ''' Set through WallpaperOn, which acts on every assignment.
        ''' </summary>
        Private Shared WallpaperOn_v As Boolean = False
        '
        Private Shared StripStatus_v As StatusStrip = Nothing
        Private Shared StripMenu_v As MenuStrip = Nothing
        '
        Public Shared ReadOnly Property FormRef() As Form
            Get
                ' Returns Master.MainForm as is; Nothing there gives Nothing here.
                Return Master.MainForm
            End Get
        End Property
        '
        <System.ComponentModel.DefaultValue(False)>
        Public Shared Property WallColorsOn() As Boolean
            Get
                Return WallColorsOn_v
            End Get
            Set(ByVal value As Boolean)
                WallColorsOn_v = value
                ' Runs on every assignment, true or false, even when the value is unchanged.
                WallColors.SetBackPanel(Master.z_code) 'debit default color
            End Set
        End Property
        <System.ComponentModel.DefaultValue(False)>
        Public Shared Property WallpaperOn() As Boolean
            Get
                Return WallpaperOn_v
            End Get
            Set(ByVal value As Boolean)
                WallpaperOn_v = value
                OnWallpaperOnOnChanged()
            End Set
        End Property

        ''' <summary>
        ''' Each switch to true calls WallPaper.SetNew again; switching to false only stores the
        ''' flag.
        ''' </summary>
        Private Shared Sub OnWallpaperOnOnChanged()
            If WallpaperOn Then
                WallPaper.SetNew()
            Else
            End If
        End Sub

        Public Shared ReadOnly Property StripStatus() As StatusStrip
            Get
                Return StripStatus_v
            End Get
        End Property
        ''' <summary>
        ''' Stored for later reads through StripStatus; the ByRef argument is never reassigned.
        ''' </summary>
        Public Shared Sub SetStripStatus(ByRef myStatusStrip As StatusStrip)
            StripStatus_v = myStatusStrip
        End Sub
        '
        Public Shared ReadOnly Property StripMenu() As MenuStrip
            Get
                Return StripMenu_v
            End Get
        End Property
        Public Shared Sub SetStripMenu(ByRef myMenuStrip As MenuStrip)
            StripMenu_v = myMenuStrip
        End Sub

    End Class
    'END: class

    Friend Class Crypto
        '
        Private TripleDes As TripleDESCryptoServiceProvider
        '
        Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
            '
            Dim SHA1 As New SHA1CryptoServiceProvider
            '
            ' Hash the key.
            Dim keyBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(key)
            ' SHA1 always yields 20 bytes, which the resize below cuts to length or extends with
            ' zero bytes.
            Dim hash() As Byte = SHA1.ComputeHash(keyBytes)
            '
            ' Truncate or pad the hash
            ReDim Preserve hash(length - 1)
            Return hash
            '
        End Function
        Sub New(ByVal key As String)
            ' Initialize the crypto provider
            TripleDes = New TripleDESCryptoServiceProvider
            ' KeySize is in bits, so \ 8 gives the byte count; with the provider's default 192-bit
            ' key that is 24 bytes, four of them padding.
            TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
            ' The IV comes from hashing an empty string, so every instance uses the same IV
            ' whatever the key; BlockSize 64 gives 8 bytes.
            TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
        End Sub

        ''' <summary>
        ''' Unicode here is UTF-16, two bytes per character: "abc" becomes 6 bytes, padded to one
        ''' 8-byte block, and returned as 12 Base64 characters.
        ''' </summary>
        Public Function EncryptData(ByVal plaintext As String) As String
            '
            ' Convert the plaintext string to a byte array. 
            Dim plaintextBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(plaintext)
            '
            ' Create the stream.
            Dim ms As New System.IO.MemoryStream
            ' Create the encoder to write to the stream.
            Dim encStream As New CryptoStream(ms, TripleDes.CreateEncryptor(), System.Security.Cryptography.CryptoStreamMode.Write)
            '
            ' Use the crypto stream to write the byte array to the stream.
            encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
            ' Writes the padded last block; without it the stream would hold no complete output
            ' for short input.
            encStream.FlushFinalBlock()
            '
            ' Convert the encrypted stream to a printable string.
            Return Convert.ToBase64String(ms.ToArray)

        End Function
        '
        Public Function DecryptData(ByVal encryptedtext As String) As String
            '
            ' Convert the encrypted text string to a byte array.
            Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)

            ' Create the stream.
            Dim ms As New System.IO.MemoryStream
            ' Create the decoder to write to the stream.
            Dim decStream As New CryptoStream(ms, TripleDes.CreateDecryptor(), System.Security.Cryptography.CryptoStreamMode.Write)
            ''CryptoSTREAM: accepts any stream as output
            ' Use the crypto stream to write the byte array to the stream.
            decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
            ' Input that is not Base64 fails earlier in FromBase64String; a wrong key or corrupt
            ' padding throws a CryptographicException here.
            decStream.FlushFinalBlock()
            '
            ' Convert the plaintext stream to a string.
            Return Encoding.Unicode.GetString(ms.ToArray)

        End Function
        '
    End Class
    'END: class

End Namespace
