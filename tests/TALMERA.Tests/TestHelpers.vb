Imports System.Threading
Imports System.Windows.Forms

''' <summary>What the form tests share: running the message loop, and words as the PLC holds them.</summary>
Public Module TestHelpers
    ''' <summary>Runs the message loop until done holds (or the seconds pass).</summary>
    Public Function Pump(done As Func(Of Boolean), Optional seconds As Double = 10) As Boolean
        Dim until = Date.Now.AddSeconds(seconds)
        Do Until done() OrElse Date.Now > until
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return done()
    End Function

    ''' <summary>A number as the PLC holds it: four BCD digits.</summary>
    Public Function Bcd(n As Integer) As UShort
        Return Convert.ToUInt16(n.ToString, 16)
    End Function

    ''' <summary>Puts text in PLC words as the identity words hold it, two characters a word.</summary>
    Public Sub PutText(words As UShort(), address As Integer, text As String)
        For i = 0 To text.Length - 1 Step 2
            words(address + i \ 2) = CUShort(AscW(text(i)) * 256 + AscW(text(i + 1)))
        Next
    End Sub
End Module
