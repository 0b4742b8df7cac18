Imports HisabSys.oLIB.Maintenance
Namespace HisabSys.DataMaster
Public NotInheritable Class GUIDs
    Public Shared Function ByDT() As String
        Dim dtNow As DateTime = Now
        Return dtNow.ToString("yyyyMMdd") & "-" & dtNow.ToString("HHmm") & "-" & dtNow.ToString("ssff") & Right(System.Guid.NewGuid.ToString(), 18)
    End Function
    Public Shared ReadOnly Property hGUID() As String
        Get
            Return getGUID(True)
        End Get
    End Property
    Public Shared ReadOnly Property GUID() As String
        Get
            Return getGUID(False)
        End Get
    End Property

    Public NotInheritable Class Sequential

        Private Shared ReadOnly _rng As New Security.Cryptography.RNGCryptoServiceProvider()

        Private Sub New()
            ' Private constructor prevents instantiation
        End Sub

        Public Shared Function GetNew(ByVal guidType As eSequentialGuidType) As Guid
            ' We start with 10 bytes of cryptographically strong random data.
            Dim randomBytes As Byte() = New Byte(9) {}
            _rng.GetBytes(randomBytes)

            ' Current timestamp in milliseconds (10,000 system ticks per millisecond).
            Dim timestamp As Long = DateTime.UtcNow.Ticks \ 10000L

            ' Convert the timestamp to 8 bytes; on little endian processors
            ' reverse them so that the most significant bytes come first.
            Dim timestampBytes As Byte() = BitConverter.GetBytes(timestamp)
            If BitConverter.IsLittleEndian Then
                Array.Reverse(timestampBytes)
            End If

            ' Build the 16 byte value from the timestamp and random bytes.
            Dim guidBytes As Byte() = New Byte(15) {}

            Select Case guidType
                Case eSequentialGuidType.SequentialAsString, eSequentialGuidType.SequentialAsBinary
                    ' Copy the lower 6 bytes of the timestamp into positions 0 to 5.
                    Buffer.BlockCopy(timestampBytes, 2, guidBytes, 0, 6)

                    ' Copy the random bytes into positions 6 to 15.
                    Buffer.BlockCopy(randomBytes, 0, guidBytes, 6, 10)

                    ' For string formatting, reverse the first groups so that
                    ' the string form keeps the timestamp order.
                    If guidType = eSequentialGuidType.SequentialAsString Then
                        If BitConverter.IsLittleEndian Then
                            Array.Reverse(guidBytes, 0, 4)
                            Array.Reverse(guidBytes, 4, 2)
                        End If
                    End If

                    Exit Select
                Case eSequentialGuidType.SequentialAtEnd
                    ' Copy the random bytes into the first 10 positions.
                    Buffer.BlockCopy(randomBytes, 0, guidBytes, 0, 10)
                    ' Put the timestamp in the last 6 positions.
                    Buffer.BlockCopy(timestampBytes, 2, guidBytes, 10, 6)

                    Exit Select
            End Select

            ' Turn the bytes into a Guid and return
            Return New Guid(guidBytes)
        End Function

        Public Shared Function GetNew() As String
            Return GetNew(eSequentialGuidType.SequentialAsString).ToString()
        End Function
        Public Shared Function GetNewEnd() As String
            Return GetNew(eSequentialGuidType.SequentialAtEnd).ToString()
        End Function
        Public Shared Function GetNewBin() As String
            Return GetNew(eSequentialGuidType.SequentialAsBinary).ToString()
        End Function

    End Class

End Class
End Namespace
