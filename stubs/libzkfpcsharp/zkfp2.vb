' Stand-in for the USB fingerprint scanner library libzkfpcsharp: one simulated scanner. A finger is
' "placed" by putting a template file (dedo.txt with base64 text, or dedo.bin with raw bytes) in the
' folder named by the environment variable ZKFP_STANDIN_DIR (default: "escaner" under the program
' folder); the next capture takes it once and deletes it.
Namespace libzkfpcsharp

    ''' <summary>
    ''' Simulates one scanner through shared flags: Init must come first for GetDeviceCount,
    ''' OpenDevice(0) and DBInit to give a device or handle, and the fixed handle from OpenDevice is
    ''' the only one GetParameters, AcquireFingerprint and CloseDevice accept, while DBMatch and
    ''' DBMerge ignore their database handle. A capture copies the taken template into the caller's
    ''' buffer, zero-fills the rest of it and repeats the template bytes to fill the image. Matching
    ''' and merging skip trailing zero bytes, so a padded buffer still counts as its template; for
    ''' example, templates of 10 and 8 used bytes with 6 equal give 600 \ 10 = 60. Terminate clears
    ''' both flags without CloseDevice.
    ''' </summary>
    Public Class zkfp2

        Private Const ImageWidth As Integer = 300
        Private Const ImageHeight As Integer = 400
        Private Const ImageDpi As Integer = 500

        Private Shared ReadOnly DeviceHandle As New IntPtr(1)
        Private Shared ReadOnly DBHandle As New IntPtr(2)

        Private Shared initialised As Boolean = False
        Private Shared deviceOpen As Boolean = False

        Public Shared Function Init() As Integer
            If initialised Then Return zkfperrdef.ZKFP_ERR_ALREADY_INIT
            initialised = True
            Return zkfperrdef.ZKFP_ERR_OK
        End Function

        Public Shared Function Terminate() As Integer
            initialised = False
            deviceOpen = False
            Return zkfperrdef.ZKFP_ERR_OK
        End Function

        Public Shared Function GetDeviceCount() As Integer
            If Not initialised Then Return 0
            Return 1
        End Function

        Public Shared Function OpenDevice(index As Integer) As IntPtr
            If Not initialised OrElse index <> 0 Then Return IntPtr.Zero
            deviceOpen = True
            Return DeviceHandle
        End Function

        Public Shared Function CloseDevice(devHandle As IntPtr) As Integer
            If Not deviceOpen OrElse devHandle <> DeviceHandle Then Return zkfperrdef.ZKFP_ERR_INVALID_HANDLE
            deviceOpen = False
            Return zkfperrdef.ZKFP_ERR_OK
        End Function

        Public Shared Function DBInit() As IntPtr
            If Not initialised Then Return IntPtr.Zero
            Return DBHandle
        End Function

        ' Codes: 1 image width, 2 image height, 3 dpi; each value is written as 4 little-endian bytes.
        Public Shared Function GetParameters(devHandle As IntPtr, code As Integer, ByRef paramValue() As Byte, ByRef size As Integer) As Integer
            If Not deviceOpen OrElse devHandle <> DeviceHandle Then Return zkfperrdef.ZKFP_ERR_INVALID_HANDLE
            Dim value As Integer
            Select Case code
                Case 1
                    value = ImageWidth
                Case 2
                    value = ImageHeight
                Case 3
                    value = ImageDpi
                Case Else
                    Return zkfperrdef.ZKFP_ERR_FAIL
            End Select
            If paramValue Is Nothing OrElse paramValue.Length < 4 Then paramValue = New Byte(3) {}
            For i As Integer = 0 To 3
                paramValue(i) = CByte((value >> (8 * i)) And &HFF)
            Next
            size = 4
            Return zkfperrdef.ZKFP_ERR_OK
        End Function

        Public Shared Function ByteArray2Int(buf() As Byte, ByRef value As Integer) As Boolean
            If buf Is Nothing OrElse buf.Length < 4 Then Return False
            value = buf(0) Or (CInt(buf(1)) << 8) Or (CInt(buf(2)) << 16) Or (CInt(buf(3)) << 24)
            Return True
        End Function

        ' On entry templateSize is the capacity of template; on success it is the template length.
        ' The rest of template is cleared, and imgBuffer gets width*height bytes made from the template.
        Public Shared Function AcquireFingerprint(devHandle As IntPtr, imgBuffer() As Byte, template() As Byte, ByRef templateSize As Integer) As Integer
            If Not deviceOpen OrElse devHandle <> DeviceHandle Then Return zkfperrdef.ZKFP_ERR_INVALID_HANDLE
            Dim placed() As Byte = TakePlacedFinger()
            If placed Is Nothing Then Return zkfperrdef.ZKFP_ERR_NO_FINGER
            If placed.Length = 0 OrElse template Is Nothing OrElse placed.Length > template.Length OrElse placed.Length > templateSize Then
                Return zkfperrdef.ZKFP_ERR_FAIL
            End If
            Array.Copy(placed, template, placed.Length)
            Array.Clear(template, placed.Length, template.Length - placed.Length)
            templateSize = placed.Length
            If imgBuffer IsNot Nothing Then
                Dim n As Integer = Math.Min(imgBuffer.Length, ImageWidth * ImageHeight)
                For i As Integer = 0 To n - 1
                    imgBuffer(i) = placed(i Mod placed.Length)
                Next
            End If
            Return zkfperrdef.ZKFP_ERR_OK
        End Function

        ' 100 when the two templates are equal, otherwise the share of equal bytes (same position)
        ' over the longer template, at most 99. Trailing zero bytes (unused buffer space) are ignored.
        Public Shared Function DBMatch(dbHandle As IntPtr, template1() As Byte, template2() As Byte) As Integer
            Dim len1 As Integer = UsedLength(template1)
            Dim len2 As Integer = UsedLength(template2)
            If len1 = 0 OrElse len2 = 0 Then Return 0
            Dim same As Integer = 0
            For i As Integer = 0 To Math.Min(len1, len2) - 1
                If template1(i) = template2(i) Then same += 1
            Next
            If len1 = len2 AndAlso same = len1 Then Return 100
            Return Math.Min(99, same * 100 \ Math.Max(len1, len2))
        End Function

        ' Byte-wise majority of the three templates (the first one's byte when all three differ).
        Public Shared Function DBMerge(dbHandle As IntPtr, temp1() As Byte, temp2() As Byte, temp3() As Byte, ByRef regTemp() As Byte, ByRef regTempLen As Integer) As Integer
            Dim n As Integer = Math.Max(UsedLength(temp1), Math.Max(UsedLength(temp2), UsedLength(temp3)))
            If n = 0 Then Return zkfperrdef.ZKFP_ERR_FAIL
            If regTemp Is Nothing OrElse regTemp.Length < n Then regTemp = New Byte(n - 1) {}
            For i As Integer = 0 To n - 1
                Dim b1 As Byte = ByteAt(temp1, i)
                Dim b2 As Byte = ByteAt(temp2, i)
                Dim b3 As Byte = ByteAt(temp3, i)
                If b2 = b3 Then
                    regTemp(i) = b2
                Else
                    regTemp(i) = b1
                End If
            Next
            Array.Clear(regTemp, n, regTemp.Length - n)
            regTempLen = n
            Return zkfperrdef.ZKFP_ERR_OK
        End Function

        Public Shared Function Base64ToBlob(base64 As String) As Byte()
            Return Convert.FromBase64String(base64)
        End Function

        Public Shared Function BlobToBase64(blob() As Byte, size As Integer) As String
            Return Convert.ToBase64String(blob, 0, size)
        End Function

        ' Reads and deletes the placed template file; Nothing when no finger is placed.
        Private Shared Function TakePlacedFinger() As Byte()
            Dim folder As String = Environment.GetEnvironmentVariable("ZKFP_STANDIN_DIR")
            If String.IsNullOrEmpty(folder) Then folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "escaner")
            Dim txtFile As String = Path.Combine(folder, "dedo.txt")
            Dim binFile As String = Path.Combine(folder, "dedo.bin")
            Dim data() As Byte
            If File.Exists(txtFile) Then
                Dim text As String = File.ReadAllText(txtFile)
                File.Delete(txtFile)
                Try
                    data = Convert.FromBase64String(text.Trim())
                Catch ex As FormatException
                    data = New Byte() {}
                End Try
            ElseIf File.Exists(binFile) Then
                data = File.ReadAllBytes(binFile)
                File.Delete(binFile)
            Else
                Return Nothing
            End If
            Return data
        End Function

        Private Shared Function UsedLength(buf() As Byte) As Integer
            If buf Is Nothing Then Return 0
            Dim n As Integer = buf.Length
            While n > 0 AndAlso buf(n - 1) = 0
                n -= 1
            End While
            Return n
        End Function

        Private Shared Function ByteAt(buf() As Byte, i As Integer) As Byte
            If buf Is Nothing OrElse i >= buf.Length Then Return 0
            Return buf(i)
        End Function

    End Class

    Public Class zkfp
        Public Const ZKFP_ERR_OK As Integer = 0
    End Class

    Public Class zkfperrdef
        Public Const ZKFP_ERR_OK As Integer = 0
        Public Const ZKFP_ERR_ALREADY_INIT As Integer = 1
        Public Const ZKFP_ERR_FAIL As Integer = -1
        Public Const ZKFP_ERR_INVALID_HANDLE As Integer = -2
        Public Const ZKFP_ERR_NO_FINGER As Integer = -3
    End Class

End Namespace
