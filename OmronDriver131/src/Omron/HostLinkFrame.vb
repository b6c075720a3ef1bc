Imports OmronDriver131.Common
Imports System.Globalization
Imports OmronDriver131.Common.CalculationsAndConversions
Imports System.IO.Ports
Imports System.Collections.ObjectModel
Imports System.Collections.Generic

Namespace Omron
''' <summary>
''' Builds and parses Host Link frames in the form "@", unit number, header code, hex-encoded data,
''' two-character FCS, "*", CR.
''' </summary>
Friend Class HostLinkFrame

    Dim ByteStream() As Byte
    Dim RefreshNotNeeded As Boolean
    Dim FullPacket As New List(Of Byte)
    Dim m_UnitNumber As Byte                    '2 ASCII characters
    Dim m_HeaderCode As String = "FA"
    Dim m_EncapsulatedData As List(Of Byte) 'Must be an even number of bytes

    ''' <summary>
    ''' The PLC Unit Number to which the frame is addressed
    ''' </summary>
    ''' <value>An unsigned 8-bit value</value>
    ''' <returns>The PLC Unit Number of the frame</returns>

    Public Property UnitNumber() As Byte
        Get
            Return m_UnitNumber
        End Get
        Set(value As Byte)
            m_UnitNumber = value

        End Set
    End Property
    ''' <summary>
    ''' The 2 ASCII character Command code for the frame
    ''' </summary>
    ''' <value>A string value, truncated to a maximum length of 2</value>
    ''' <returns>The current frame command code</returns>
    Public Property HeaderCode() As String
        Get
            Return m_HeaderCode
        End Get
        Set(value As String)
            ' Extra characters are dropped and the result is upper-cased, so "fax" becomes "FA".
            If value.Length >= 2 Then
                m_HeaderCode = value.Trim.Substring(0, 2).ToUpper(Globalization.CultureInfo.CurrentCulture)
            Else
                Throw New PlcDriverException("Host Link Header Code Must be 2 characters")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The data encapsulated in the body of the Host Link frame
    ''' </summary>
    ''' <value>A List(Of Byte) containing the bytes of data to be encapsulated within the header
    ''' and checksum. Must be an even number of bytes.</value>
    ''' <returns>The list of bytes contained within the frame body.</returns>
    Public ReadOnly Property EncapsulatedData() As List(Of Byte)
        Get
            Return m_EncapsulatedData
        End Get
    End Property

    Public Sub New(unitNumber As Byte, headerCode As String, data() As Byte)
        Me.UnitNumber = unitNumber
        Me.HeaderCode = headerCode
        m_EncapsulatedData = New List(Of Byte)(data)

    End Sub

    Public Sub New()
        m_EncapsulatedData = New List(Of Byte)
    End Sub

    ''' <summary>
    ''' Parses a received frame. If it is shorter than five bytes, or lacks "@" first and a later
    ''' "*", no field is set and EncapsulatedData stays Nothing.
    ''' </summary>
    Public Sub New(data As Collection(Of Byte))
        If data.Count > 4 Then

            Dim asteriskLocation As Integer = data.IndexOf(42)
            '@ must be the first character in the string
            'The end must be an asterisk
            If (data(0) = Asc("@"c)) And (asteriskLocation > 0) Then
                m_UnitNumber = Byte.Parse(Chr(data(1)) & Chr(data(2)), NumberStyles.None, CultureInfo.InvariantCulture)
                m_HeaderCode = Chr(data(3)) & Chr(data(4))
                m_EncapsulatedData = New List(Of Byte)
                ' Stops before the two checksum characters ahead of "*". With "*" at index 13,
                ' pairs 7-8 and 9-10 are decoded and 11-12 are skipped.
                For i As Integer = 7 To asteriskLocation - 3 Step 2
                    m_EncapsulatedData.Add(HexToByte(Chr(data(i)) & Chr(data(i + 1))))
                Next
            End If
        End If
    End Sub

    Private Sub RefreshByteStream()
        FullPacket.Clear()
        FullPacket.Add(&H40)
        ' The unit number is written as decimal digits, "5" becomes "05". Only the first two
        ' characters are sent, so values up to 99 fit.
        Dim unitDigits As String = Format(m_UnitNumber, "00")
        FullPacket.Add(Convert.ToByte(Asc(unitDigits.Substring(0, 1))))
        FullPacket.Add(Convert.ToByte(Asc(unitDigits.Substring(1, 1))))
        FullPacket.Add(Convert.ToByte(Asc(m_HeaderCode.Substring(0, 1))))
        FullPacket.Add(Convert.ToByte(Asc(m_HeaderCode.Substring(1, 1))))
        ' FA frames carry a "0" character after the header code.
        If m_HeaderCode = "FA" Then FullPacket.Add(&H30)
        Dim index As Integer
        Dim hexPair As String
        While index < m_EncapsulatedData.Count
            hexPair = ByteToHex(m_EncapsulatedData(index))
            FullPacket.Add(Convert.ToByte(Asc(hexPair.Substring(0, 1))))
            FullPacket.Add(Convert.ToByte(Asc(hexPair.Substring(1, 1))))
            index += 1
        End While
        ' The FCS covers everything from "@" through the last data character.
        Dim check As String = ByteToHex(FrameCheckSequence(FullPacket, FullPacket.Count))
        FullPacket.Add(Convert.ToByte(Asc(check.Substring(0, 1))))
        FullPacket.Add(Convert.ToByte(Asc(check.Substring(1, 1))))
        FullPacket.Add(42)
        FullPacket.Add(&HD)
        ByteStream = FullPacket.ToArray
        ' RefreshNotNeeded stays False, so the stream is rebuilt on every GetByteStream call and
        ' changes to the unit number, header code or data are reflected in the returned bytes.
        RefreshNotNeeded = False
    End Sub

    Public Function GetByteStream() As Byte()
        If Not RefreshNotNeeded Then RefreshByteStream()
        Return ByteStream
    End Function

End Class
End Namespace
